/*
 * Declares the native entry points of two capture libraries, DevCapture.dll and DevCaptureB.dll,
 * along with the callback delegate types they call back through. Every import and every delegate
 * uses the cdecl calling convention, so the caller clears the stack. Callers pass strings as byte
 * arrays and read native strings back from returned pointers. Callbacks are registered as managed
 * delegates and then invoked from native code. The class holds no state apart from one static
 * delegate field.
 */
#pragma warning disable 1591

namespace sylatec
{
    using System;
    using System.Runtime.InteropServices;

    internal class CameraHelp 
    {
        /// <summary>
        /// A delegate handed to native code through OpenHidDevice or SetBtCallback must stay
        /// reachable for as long as native code may call it, or the garbage collector can reclaim
        /// it. A static field keeps whatever delegate is stored here reachable until it is
        /// replaced.
        /// </summary>
        public static HIDDEVCALLBACK HidSignalCallBackFunc;

        /// <summary>
        /// Receives a buffer pointer with width and height values. The pointer is only an address,
        /// so any pixel data must be copied or read through Marshal before it is used.
        /// </summary>
        [UnmanagedFunctionPointer(CallingConvention.Cdecl)]
        public delegate int PFCALLBACK(IntPtr buf, int ww, int hh);
        [UnmanagedFunctionPointer(CallingConvention.Cdecl)]
        public delegate int UsbCheckCallback(int in_out, int deviceType);
        /// <summary>
        /// Both bool parameters use default marshaling, which is a 4-byte Win32 BOOL. The file path
        /// arrives as a raw pointer that must be converted, for example with
        /// Marshal.PtrToStringAnsi.
        /// </summary>
        [UnmanagedFunctionPointer(CallingConvention.Cdecl)]
        public delegate int OCRRESULTCALLBACK(bool loadResult, bool isRecogFinish, int value, IntPtr filepath);
        [UnmanagedFunctionPointer(CallingConvention.Cdecl)]
        public delegate int VIDEOPARAMCALLBACK();
        [UnmanagedFunctionPointer(CallingConvention.Cdecl)]
        public delegate void PMYRECORDCALLBACK(int videopts);
        [UnmanagedFunctionPointer(CallingConvention.Cdecl)]
        public delegate int HIDDEVCALLBACK(int signal);

        [DllImport("DevCapture.dll", CallingConvention=CallingConvention.Cdecl)]
        public static extern void SetRotateAngle(int angle);
        /// <summary>
        /// This overload and the single-argument one below bind the same export name. Overload
        /// resolution picks between them by argument count, and their return types differ (pointer
        /// versus int).
        /// </summary>
        [DllImport("DevCapture.dll", CallingConvention=CallingConvention.Cdecl)]
        public static extern IntPtr CaptureFromPreview(byte[] Imagepath, int isBarcode);
        [DllImport("DevCapture.dll", CallingConvention=CallingConvention.Cdecl)]
        public static extern int CloseDevice();
        /// <summary>
        /// Under default marshaling, a bool parameter becomes a 4-byte BOOL, not a single byte.
        /// </summary>
        [DllImport("DevCapture.dll", CallingConvention=CallingConvention.Cdecl)]
        public static extern void FreezeVideo(bool flag);
        [DllImport("DevCapture.dll", CallingConvention=CallingConvention.Cdecl)]
        public static extern void SetColorType(int type);
        /// <summary>
        /// Fills min, max, def and current through ref arguments. Callers must initialise these
        /// before passing them. ParamID selects which property is read.
        /// </summary>
        [DllImport("DevCapture.dll", CallingConvention=CallingConvention.Cdecl)]
        public static extern int GetVideoProcParms(int ParamID, ref int min, ref int max, ref int def, ref int current);
        [DllImport("DevCapture.dll", CallingConvention=CallingConvention.Cdecl)]
        public static extern int SetVideoProcParms(int ParamID, int val);
        [DllImport("DevCapture.dll", CallingConvention=CallingConvention.Cdecl)]
        public static extern int ManualFocus();
        [DllImport("DevCapture.dll", CallingConvention=CallingConvention.Cdecl)]
        public static extern int CaptureFromPreview(byte[] Imagepath);
        /// <summary>
        /// Each path is a byte array passed as a pointer to its first element with no length
        /// argument. Any end marker that the native side relies on must therefore be inside the
        /// array, and the caller chooses the text encoding.
        /// </summary>
        [DllImport("DevCapture.dll", CallingConvention=CallingConvention.Cdecl)]
        public static extern void SavePaintImage(byte[] path1, byte[] path2, byte[] path3);
        /// <summary>
        /// Returns a pointer to native text. No matching release function is declared in this
        /// class.
        /// </summary>
        [DllImport("DevCapture.dll", CallingConvention=CallingConvention.Cdecl)]
        public static extern IntPtr GetBarQrCodeString();
        [DllImport("DevCapture.dll", CallingConvention=CallingConvention.Cdecl)]
        public static extern int RecogQrBarcodeFromFile(byte[] filePath, int type, byte[] result);
        [DllImport("DevCapture.dll", CallingConvention=CallingConvention.Cdecl)]
        public static extern void SetBtCallback(HIDDEVCALLBACK cb);
        [DllImport("DevCapture.dll", CallingConvention=CallingConvention.Cdecl)]
        public static extern int OpenHidDevice(HIDDEVCALLBACK cb);
        [DllImport("DevCapture.dll", CallingConvention=CallingConvention.Cdecl)]
        public static extern int CloseHidDevice();
        [DllImport("DevCapture.dll", CallingConvention=CallingConvention.Cdecl)]
        public static extern void SetUsbCheckCallback(UsbCheckCallback cb);
        [DllImport("DevCapture.dll", CallingConvention=CallingConvention.Cdecl)]
        public static extern void SetVideoParamsCallBack(VIDEOPARAMCALLBACK mCB);

        /// <summary>
        /// The Wf functions form a separate camera path: count, then enumerate by index, then set a
        /// resolution and open. Enumerating index values from 0 to count minus 1 covers each
        /// reported resolution.
        /// </summary>
        [DllImport("DevCapture.dll", CallingConvention=CallingConvention.Cdecl)]
        public static extern int GetWfCamResolutionCount();
        [DllImport("DevCapture.dll", CallingConvention=CallingConvention.Cdecl)]
        public static extern int GetWfCamResolution(int index, ref int width, ref int height);
        [DllImport("DevCapture.dll", CallingConvention=CallingConvention.Cdecl)]
        public static extern int SetWfCamResolution(int width, int height);
        [DllImport("DevCapture.dll", CallingConvention=CallingConvention.Cdecl)]
        public static extern int OpenWfCamera();
        [DllImport("DevCapture.dll", CallingConvention=CallingConvention.Cdecl)]
        public static extern int CloseWfCamera();

        [DllImport("DevCapture.dll", CallingConvention=CallingConvention.Cdecl)]
        public static extern int GetDeviceCount();
        [DllImport("DevCapture.dll", CallingConvention=CallingConvention.Cdecl)]
        public static extern IntPtr GetVidPid(int index);
        /// <summary>
        /// The device name is written into a buffer the caller supplies, with no size given.
        /// </summary>
        [DllImport("DevCapture.dll", CallingConvention=CallingConvention.Cdecl)]
        public static extern int GetDeviceName(int index, byte[] nbuf);
        /// <summary>
        /// Reports a format through videoFormat, which can then be passed to GetResolutionCountEx
        /// for the same device index.
        /// </summary>
        [DllImport("DevCapture.dll", CallingConvention=CallingConvention.Cdecl)]
        public static extern int GetVideoFormatCount(int index, ref int videoFormat);
        [DllImport("DevCapture.dll", CallingConvention=CallingConvention.Cdecl)]
        public static extern int GetResolutionCountEx(int index, int videoFormat);
        [DllImport("DevCapture.dll", CallingConvention=CallingConvention.Cdecl)]
        public static extern int GetResolutionCount(int index);
        /// <summary>
        /// R_index is a resolution position. It is distinct from the device index taken by
        /// GetResolutionCount.
        /// </summary>
        [DllImport("DevCapture.dll", CallingConvention=CallingConvention.Cdecl)]
        public static extern int GetResolution(int R_index, ref int width, ref int height);
        [DllImport("DevCapture.dll", CallingConvention=CallingConvention.Cdecl)]
        public static extern int GetActualPreWidthHeight(ref int width, ref int height);
        /// <summary>
        /// mhwnd is a window handle passed straight through. width and height are requested
        /// dimensions. GetActualPreWidthHeight reports the size actually in use.
        /// </summary>
        [DllImport("DevCapture.dll", CallingConvention=CallingConvention.Cdecl)]
        public static extern int OpenDevice(int index, int width, int height, IntPtr mhwnd, bool isDisplay);
        [DllImport("DevCapture.dll", CallingConvention=CallingConvention.Cdecl)]
        public static extern void SetCallBackFunction(PFCALLBACK mCB);
        [DllImport("DevCapture.dll", CallingConvention=CallingConvention.Cdecl)]
        public static extern void SetFormatType(int format);
        [DllImport("DevCapture.dll", CallingConvention=CallingConvention.Cdecl)]
        public static extern void SetShowReferenceLine(int flag);
        [DllImport("DevCapture.dll", CallingConvention=CallingConvention.Cdecl)]
        public static extern void SetZhanTaiMode(int flag);
        [DllImport("DevCapture.dll", CallingConvention=CallingConvention.Cdecl)]
        public static extern void SetMousedownStop(bool flag);
        [DllImport("DevCapture.dll", CallingConvention=CallingConvention.Cdecl)]
        public static extern int GetVideoProcParmsEx(int ParamID, ref int min, ref int max, ref int def, ref int current, ref int flag);
        [DllImport("DevCapture.dll", CallingConvention=CallingConvention.Cdecl)]
        public static extern int GetCameraCotrolParms(int ParamID, ref int min, ref int max, ref int def, ref int current, ref int flag);
        /// <summary>
        /// The flag argument travels alongside the value, matching the flag output of
        /// GetCameraCotrolParms.
        /// </summary>
        [DllImport("DevCapture.dll", CallingConvention=CallingConvention.Cdecl)]
        public static extern int SetCameraCotrolParms(int ParamID, int val, int flag);
        [DllImport("DevCapture.dll", CallingConvention=CallingConvention.Cdecl)]
        public static extern void SetScreenRect(int left, int top, int width, int height);
        /// <summary>
        /// fps, isAddSound and audioIndex are plain ints. The video path follows the same
        /// byte-array rules as the capture paths.
        /// </summary>
        [DllImport("DevCapture.dll", CallingConvention=CallingConvention.Cdecl)]
        public static extern int Start_REC(byte[] videopath, int fps, int isAddSound, int audioIndex);
        [DllImport("DevCapture.dll", CallingConvention=CallingConvention.Cdecl)]
        public static extern int Stop_REC();
        [DllImport("DevCapture.dll", CallingConvention=CallingConvention.Cdecl)]
        public static extern void SetRECType(int type);
        /// <summary>
        /// The record callback receives a videopts value. As with other callbacks, the delegate
        /// must stay referenced while recording may report.
        /// </summary>
        [DllImport("DevCapture.dll", CallingConvention=CallingConvention.Cdecl)]
        public static extern void SetRECCallBack(PMYRECORDCALLBACK cb);
        [DllImport("DevCapture.dll", CallingConvention=CallingConvention.Cdecl)]
        public static extern void GetDeskTopWidthHeight(ref int width, ref int height);
        [DllImport("DevCapture.dll", CallingConvention=CallingConvention.Cdecl)]
        public static extern void SetCutType(int type);
        [DllImport("DevCapture.dll", CallingConvention=CallingConvention.Cdecl)]
        public static extern void SetDelBlackEdge(int flag);
        [DllImport("DevCapture.dll", CallingConvention=CallingConvention.Cdecl)]
        public static extern void SetDelBgColor(int flag);
        /// <summary>
        /// Register this callback before calling OcrRecogSingleFile if results are to be received
        /// through it.
        /// </summary>
        [DllImport("DevCapture.dll", CallingConvention=CallingConvention.Cdecl)]
        public static extern void SetOcrCallBack(OCRRESULTCALLBACK cb);
        [DllImport("DevCapture.dll", CallingConvention=CallingConvention.Cdecl)]
        public static extern void OCRInit();
        [DllImport("DevCapture.dll", CallingConvention=CallingConvention.Cdecl)]
        public static extern void OCRDeinit();
        [DllImport("DevCapture.dll", CallingConvention=CallingConvention.Cdecl)]
        public static extern int GetOcrLanguageCount();
        /// <summary>
        /// Returns a pointer to a native language name for an index from 0 to GetOcrLanguageCount
        /// minus 1. The pointer must be converted before use.
        /// </summary>
        [DllImport("DevCapture.dll", CallingConvention=CallingConvention.Cdecl)]
        public static extern IntPtr GetOcrLanguageName(int index);
        /// <summary>
        /// The language name is passed back as bytes, so it has to be re-encoded from the string
        /// read through GetOcrLanguageName.
        /// </summary>
        [DllImport("DevCapture.dll", CallingConvention=CallingConvention.Cdecl)]
        public static extern int OcrRecogSingleFile(byte[] imagePath, byte[] language, byte[] outPath);

        /// <summary>
        /// Imports from the second library, DevCaptureB.dll, which mirror a subset of the first.
        /// Each one carries a B suffix so its name does not clash with its DevCapture.dll
        /// counterpart.
        /// </summary>
        [DllImport("DevCaptureB.dll", CallingConvention=CallingConvention.Cdecl)]
        public static extern int SetResolutionB(int stillIndex, int previewIndex);
        [DllImport("DevCaptureB.dll", CallingConvention=CallingConvention.Cdecl)]
        public static extern int OpenDeviceB(int index, int width, int height, IntPtr mhwnd, bool isDisplay);
        [DllImport("DevCaptureB.dll", CallingConvention=CallingConvention.Cdecl)]
        public static extern int CloseDeviceB();
        [DllImport("DevCaptureB.dll", CallingConvention=CallingConvention.Cdecl)]
        public static extern void SetCallBackFunctionB(PFCALLBACK mCB);
        /// <summary>
        /// Returns a native pointer, like the two-argument CaptureFromPreview, but from the B
        /// library.
        /// </summary>
        [DllImport("DevCaptureB.dll", CallingConvention=CallingConvention.Cdecl)]
        public static extern IntPtr CaptureFromPreviewB(byte[] Imagepath, int type);
        [DllImport("DevCaptureB.dll", CallingConvention=CallingConvention.Cdecl)]
        public static extern void SetCutTypeB(int cutType);
        [DllImport("DevCaptureB.dll", CallingConvention=CallingConvention.Cdecl)]
        public static extern void SetFormatTypeB(int format);
        [DllImport("DevCaptureB.dll", CallingConvention=CallingConvention.Cdecl)]
        public static extern void SetColorTypeB(int type);
        [DllImport("DevCaptureB.dll", CallingConvention=CallingConvention.Cdecl)]
        public static extern int GetResolutionCountB(int index);
        /// <summary>
        /// Fills width and height through ref arguments for resolution position R_index.
        /// </summary>
        [DllImport("DevCaptureB.dll", CallingConvention=CallingConvention.Cdecl)]
        public static extern int GetResolutionB(int R_index, ref int width, ref int height);
    }
}
