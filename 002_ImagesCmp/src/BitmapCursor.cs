/*
 * Wraps an icon handle made from a GDI+ bitmap in a SafeHandle so WPF can build a Cursor from it,
 * and destroys that icon when the handle is released.
 */
using System;
using System.Drawing;
using System.Runtime.InteropServices;
using System.Windows.Input;
using System.Windows.Interop;

/// <summary>
/// This class allows you to create a WPF cursor from any bitmap you may choose.
/// </summary>
internal class BitmapCursor : SafeHandle
{
    [DllImport("user32.dll", SetLastError = false)]
    public static extern bool DestroyIcon(IntPtr hIcon);

    public override bool IsInvalid
    {
        get
        {
            // The value -1 marks "no handle"; it is passed to the base constructor and restored
            // after release.
            return this.handle == new IntPtr(-1);
        }
    }

    public static Cursor CreateBmpCursor(Bitmap cursorBitmap)
    {
        BitmapCursor bitmapSafeHandle = new BitmapCursor(cursorBitmap);
        return CursorInteropHelper.Create(bitmapSafeHandle);
    }

    protected BitmapCursor(Bitmap cursorBitmap) : base(new IntPtr(-1), true)
    {
        // The new icon handle is owned here and freed in ReleaseHandle via DestroyIcon.
        this.handle = cursorBitmap.GetHicon();
    }

    protected override bool ReleaseHandle()
    {
        bool result = BitmapCursor.DestroyIcon(this.handle);
        // Resetting to -1 makes IsInvalid report true once the icon is destroyed.
        this.handle = new IntPtr(-1);
        return result;
    }
}
