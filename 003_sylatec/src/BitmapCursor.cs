/*
 * Wraps an icon handle taken from a GDI+ bitmap so WPF can build a Cursor from it; SafeHandle owns
 * the handle, and DestroyIcon frees it on release.
 */
using System;
using System.IO;
using System.Runtime.InteropServices;
using System.Windows;
using System.Windows.Input;
using System.Windows.Interop;

internal class BitmapCursor : SafeHandle
{
    /// <summary>
    /// -1 marks no handle, both before GetHicon runs and after ReleaseHandle.
    /// </summary>
    public override bool IsInvalid => handle == new IntPtr(-1);

    public static Cursor CreateBmpCursor(System.Drawing.Bitmap cursorBitmap)
    {
        var addedCursor = new BitmapCursor(cursorBitmap);
        return CursorInteropHelper.Create(addedCursor);
    }

    protected BitmapCursor(System.Drawing.Bitmap cursorBitmap)
        : base(new IntPtr(-1), true)
    {
        handle = cursorBitmap.GetHicon();
    }

    protected override bool ReleaseHandle()
    {
        var returnValue = DestroyIcon(handle);
        handle = new IntPtr(-1);

        return returnValue;
    }

    [DllImport("user32.dll")]
    public extern static bool DestroyIcon(IntPtr hIcon);
}
