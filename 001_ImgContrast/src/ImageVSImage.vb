' Holds the state, designer control fields and native entry points of a Windows Forms form that
' works with camera devices, image bitmaps, a file list and drawing tools. Camera libraries are
' bound twice over: Declare statements use the default Winapi convention, and DllImport entries
' state Cdecl explicitly. Callback delegates are kept in fields so they stay reachable while
' native code may call them. Settings are read and written through the kernel32 INI profile
' functions, and other windows are reached with FindWindow and SendMessage carrying WM_COPYDATA.
' Option Strict Off allows implicit narrowing conversions and late binding throughout the class.
Option Strict Off
Option Explicit On

Imports System.Runtime
Imports System.Text
Imports System.Runtime.InteropServices
Imports mTrack
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ImageVSImage
    Inherits System.Windows.Forms.Form

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents fields start as Nothing; assigning a control to one attaches every handler that
    ''' names it in a Handles clause, and reassigning moves those handlers to the new control.
    ''' </summary>
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    ''' <summary>
    ''' Windows Forms timers raise Tick through the message loop on the UI thread, so their handlers
    ''' may touch controls directly, but a slow handler freezes the form.
    ''' </summary>
    Friend WithEvents Timer切换 As System.Windows.Forms.Timer
    Friend WithEvents Timer_check As System.Windows.Forms.Timer
    Friend WithEvents Timer画线 As System.Windows.Forms.Timer
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents BtSelectFolder As System.Windows.Forms.Button
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 删除ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 重命名ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 复制ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Button2 As System.Windows.Forms.Button

    ''' <summary>
    ''' A delegate passed to native code becomes a bare function pointer the garbage collector
    ''' cannot see; holding it in this field keeps it alive for as long as the form is.
    ''' </summary>
    Private callback As CamCallFunc

    Private callbackEx As PFCALLBACK

    ''' <summary>
    ''' Starts as IntPtr.Zero; the garbage collector neither tracks nor frees whatever native memory
    ''' is later stored here.
    ''' </summary>
    Private bufo As IntPtr = IntPtr.Zero
    ' The camera thread writes bufo and the UI thread draws from it, one at a time.
    Private ReadOnly bufoLock As New Object()

#Disable Warning BC42105 ' Function doesn't return a value on all code paths
    ''' <summary>
    ''' Declare with no charset keyword marshals strings as ANSI and uses the Winapi convention
    ''' (stdcall on 32-bit Windows); on x86 a convention that differs from the export unbalances the
    ''' stack.
    ''' </summary>
    Public Declare Function previewDeviceA Lib "KHCAPDLL.dll" (ByVal id As Integer, ByVal isJpg As Integer, ByVal ww As Integer, _
                            ByVal hh As Integer, ByVal callback As CamCallFunc) As Integer


    Public Declare Function previewDeviceB Lib "KHCAPDLL.dll" (ByVal id As Integer, ByVal isJpg As Integer, ByVal ww As Integer, _
                            ByVal hh As Integer, ByVal callback As CamCallFunc) As Integer

    Public Declare Function CloseDevice Lib "KHCAPDLL.dll" (ByVal id As Integer, ByVal isJpg As Integer, ByVal ww As Integer, _
                            ByVal hh As Integer, ByVal callback As CamCallFunc) As Integer
#Enable Warning BC42105 ' Function doesn't return a value on all code paths

    ''' <summary>
    ''' All four share one signature: a source pointer, a width, a height and a destination pointer.
    ''' </summary>
    Public Declare Sub rora0 Lib "KHCAPDLL.dll" (ByVal ptr As IntPtr, ByVal ww As Integer, ByVal hh As Integer, ByVal bufo As IntPtr)
    Public Declare Sub rora90 Lib "KHCAPDLL.dll" (ByVal ptr As IntPtr, ByVal ww As Integer, ByVal hh As Integer, ByVal bufo As IntPtr)
    Public Declare Sub rora180 Lib "KHCAPDLL.dll" (ByVal ptr As IntPtr, ByVal ww As Integer, ByVal hh As Integer, ByVal bufo As IntPtr)
    Public Declare Sub rora270 Lib "KHCAPDLL.dll" (ByVal ptr As IntPtr, ByVal ww As Integer, ByVal hh As Integer, ByVal bufo As IntPtr)
    ''' <summary>
    ''' The returned pointer refers to memory owned on the native side, outside the managed heap.
    ''' </summary>
    Public Declare Function getbuf Lib "KHCAPDLL.dll" (ByVal size As Integer) As IntPtr
    Public Declare Function getbuf2 Lib "KHCAPDLL.dll" (ByVal size As Integer) As IntPtr

    Public Declare Function CAM_showDLGA Lib "KHCAPDLL.dll" () As Integer
    Public Declare Function CAM_showDLGB Lib "KHCAPDLL.dll" () As Integer

    Public Declare Function CloseDeviceA Lib "KHCAPDLL.dll" () As Integer

    Public Declare Function CloseDeviceB Lib "KHCAPDLL.dll" () As Integer

    ''' <summary>
    ''' Each ByRef Integer is passed as a pointer, so one call fills min, max, ste, def, flag and
    ''' val; the matching Set call takes only the value and the flag.
    ''' </summary>
    Declare Function CAM_ProGetA Lib "KHCAPDLL.dll" (ByVal id As Integer, ByRef min As Integer, ByRef max As Integer, ByRef ste As Integer, ByRef def As Integer, ByRef flag As Integer, ByRef val As Integer) As Integer
    Declare Function CAM_ProSetA Lib "KHCAPDLL.dll" (ByVal id As Integer, ByVal val As Integer, ByVal flag As Integer) As Integer
    Declare Function CAM_CtlGetA Lib "KHCAPDLL.dll" (ByVal id As Integer, ByRef min As Integer, ByRef max As Integer, ByRef ste As Integer, ByRef def As Integer, ByRef flag As Integer, ByRef val As Integer) As Integer
    Declare Function CAM_CtlSetA Lib "KHCAPDLL.dll" (ByVal id As Integer, ByVal val As Integer, ByVal flag As Integer) As Integer

    ''' <summary>
    ''' The arrays are marshaled as pointers to their first elements and carry no length, so they
    ''' must already be large enough for anything the native side writes.
    ''' </summary>
    Declare Function CAM_EnumFormat Lib "KHCAPDLL.dll" (ByVal id As Integer, ByVal format() As Integer, ByVal path() As Byte) As Integer
    Declare Function CAM_GetDevCount Lib "KHCAPDLL.dll" () As Integer

    Public Declare Function initdll Lib "KHCAPDLL.dll" () As Integer

    ''' <summary>
    ''' nBufferSize is the only length the native side sees for sName, so it should not exceed
    ''' sName.Length.
    ''' </summary>
    Declare Function CAMAPI_CameraName Lib "hgbcap2.dll" (ByVal nCamID As Integer, ByVal sName() As Byte, ByVal nBufferSize As Integer) As Integer


    Private goflag As Boolean = True

    Public 显示区域缓冲 As System.Drawing.Bitmap

    Private isHaveOpen As Boolean = False

    Private selectPanel As Byte = 8

    Private isNewWifiDevice As Integer = 0

    Private newWifiDevList As String

    ''' <summary>
    ''' The tick count is milliseconds since boot; held in a signed Integer it turns negative after
    ''' about 24.8 days (2^31 ms).
    ''' </summary>
    Private Declare Function GetTickCount Lib "kernel32.dll" () As Integer

    ''' <summary>
    ''' With DllImport the empty body is never executed; calls bind to the export named by
    ''' EntryPoint.
    ''' </summary>
    <DllImport("DevCapture.dll", EntryPoint:="NW_sdk_init", CallingConvention:=CallingConvention.Cdecl)> _
    Public Shared Function NW_sdk_init() As Integer
    End Function

    <DllImport("DevCapture.dll", EntryPoint:="NW_sdk_uninit", CallingConvention:=CallingConvention.Cdecl)> _
    Public Shared Function NW_sdk_uninit() As Integer
    End Function
    <DllImport("DevCapture.dll", EntryPoint:="NW_choose_device", CallingConvention:=CallingConvention.Cdecl)> _
    Public Shared Function NW_choose_device(ByVal index As Integer) As Integer
    End Function
    <DllImport("DevCapture.dll", EntryPoint:="NW_Open_Camera", CallingConvention:=CallingConvention.Cdecl)> _
    Public Shared Function NW_Open_Camera(ByVal resolution As Integer) As Integer
    End Function
    <DllImport("DevCapture.dll", EntryPoint:="NW_Stop_Camera", CallingConvention:=CallingConvention.Cdecl)> _
    Public Shared Function NW_Stop_Camera(ByVal resolution As Integer) As Integer
    End Function

    ''' <summary>
    ''' The PFCALLBACK delegate is converted to a Cdecl function pointer, which is why callbackEx
    ''' keeps a reference to it.
    ''' </summary>
    <DllImport("DevCapture.dll", EntryPoint:="SetCallBackFunction", CallingConvention:=CallingConvention.Cdecl)> _
    Public Shared Sub SetCallBackFunction(ByVal pCb As PFCALLBACK)
    End Sub
    <DllImport("DevCapture.dll", EntryPoint:="SetWifiRotateAngle", CallingConvention:=CallingConvention.Cdecl)> _
    Public Shared Sub SetWifiRotateAngle(ByVal angle As Integer)
    End Sub
    ''' <summary>
    ''' The A alias forces the ANSI export; GetPrivateProfileInt returns nDefault when the section
    ''' or key is absent.
    ''' </summary>
    Private Declare Function GetPrivateProfileInt Lib "kernel32" Alias "GetPrivateProfileIntA" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal nDefault As Integer, ByVal lpFileName As String) As Integer

    Private Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer


    ''' <summary>
    ''' With CharSet.Unicode and no ExactSpelling the runtime binds GetPrivateProfileStringW; size
    ''' counts characters and should match retVal's capacity, and the return value is the number of
    ''' characters copied.
    ''' </summary>
    <DllImport("kernel32", EntryPoint:="GetPrivateProfileString", CharSet:=CharSet.Unicode)> _
    Private Shared Function GetPrivateProfileString(ByVal section As String, ByVal key As String, ByVal def As String, ByVal retVal As StringBuilder, ByVal size As Integer, ByVal filePath As String) As Integer
    End Function

    ''' <summary>
    ''' Auto selects the wide export; passing COPYDATASTRUCT ByRef makes lParam the structure's
    ''' address, which WM_COPYDATA requires, and the call returns only after the target window has
    ''' handled the message.
    ''' </summary>
    Private Declare Auto Function SendMessage Lib "user32" (ByVal hWnd As Integer, ByVal Msg As Integer, ByVal wParam As Integer, ByRef lParam As COPYDATASTRUCT) As Integer

    ''' <summary>
    ''' FindWindow returns zero when no top-level window matches the class and title.
    ''' </summary>
    Private Declare Auto Function FindWindow Lib "user32" (ByVal lpClassName As String, ByVal lpWindowName As String) As Integer

    Public ScreenType As Byte = 0

    Private SavePath As String

    Public language As Integer

    Public tipsPath As String

    Private isAddingItems As Boolean = False

    ''' <summary>
    ''' Field initializers run before the body of New, so the desktop path is fixed before
    ''' InitializeComponent executes.
    ''' </summary>
    Private AutoPath As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.DesktopDirectory)

    Private 画笔对象1 As pObject
    Private 画笔对象2 As pObject
    Private 画笔对象3 As pObject
    Private 荧光笔对象 As pObject
    Private 橡皮刷对象 As pObject
    Private 图形对象 As pObject
    Private mIsPaint As Boolean = False

    Private myCursor As Cursor
    Private BackBmp As Bitmap
    Private bufBmp As Bitmap
    Private seeBmp As Bitmap
    Private glitterBmp As Bitmap
    Private mshape As Integer
    Private formId As Integer
    Private VideoFormID As Integer
    ''' <summary>
    ''' Declared with an upper bound of 63, the array has 64 slots, indices 0 through 63, all
    ''' Nothing until filled.
    ''' </summary>
    Private ImgForm(63) As imageVSform.imageVSform
    Private imgstr() As String
    Private IsPanel1Down As Boolean = False
    Private p1_x As Integer
    Private p1_y As Integer
    Private pColor As Color
    Private 线宽 As Byte
    Private 颜色 As Color
    Private 透明度 As Integer



    Private startPoint As Point
    Private endPoint As Point
    Private shapeState As Integer
    Private Lpen As Pen

    Private bbbb As Integer = 0
    Private mMainCam As mainCam
    Private DevCount As Integer
    Private AllDevCount As Integer = 0
    Private isOpenMainCam As Boolean = False
    Private mImgWidth() As Integer
    Private mImgHeight() As Integer
    Private frame_num As Integer = 0
    Private ImgWidth As Integer
    Private ImgHeight As Integer
    Private 放大倍数 As Integer
    Private RoateCount As Integer
    Private 图片起始X As Integer
    Private 图片起始Y As Integer
    Private 图片宽度 As Integer
    Private 图片高度 As Integer
    Public 临时文字 As String = ""
    Public 临时文字时间 As Integer = 0

    Private bm_All As Bitmap
    Private gr_All As Graphics
    Private bm_缓存 As Bitmap
    Private 绘图模式 As Integer = 0
    Private isGetBmp As Boolean = False
    Private GetBmp As Bitmap
    ''' <summary>
    ''' Upper bound 3 gives four elements, re(0) through re(3).
    ''' </summary>
    Private re(3) As Integer
    Private 翻转角度 As Integer = 0
    Private ptr As IntPtr
    Private bm As Bitmap
    Private count As Integer
    Private frame As Integer = 0


    Private 上次坐标 As Point
    Private 左键按下 As Boolean = False
    ''' <summary>
    ''' Each form instance gets its own GraphicsPath, created together with the form.
    ''' </summary>
    Private LinePath As New Drawing2D.GraphicsPath

    Private isAllMove As Boolean = False
    Private changcount As Integer = 0
    Private isMouseDown As Boolean = False
    Private oldFilenName As String
    Private newFilenName As String
    Private mIndex As Integer
    Private CharIsNormal As Boolean = True
    Private isHide As Boolean = False

    ''' <summary>
    ''' 74 is 0x4A, the standard WM_COPYDATA message number.
    ''' </summary>
    Private Const WM_COPYDATA As Integer = 74

    ''' <summary>
    ''' InitializeComponent has to run before anything uses the WithEvents control fields, which are
    ''' Nothing until it assigns them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes MyBase.Dispose run even if disposing the component container
        ' throws; components stays Nothing when the designer never created a container.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
