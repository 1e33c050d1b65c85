/*
 * Hosts a grid of comparison panes (CmpItem) on a canvas registered as "cnvMuliScreen" and
 * rebuilds that canvas whenever the split count changes. Panes are found again by their registered
 * names "ctlCmpScreen0", "ctlCmpScreen1" and so on, with every lookup loop probing ids 0 to 31,
 * and global.ScreenId marks the pane that image loading, undo, clear and full-screen act on. On
 * load the window reads a language number from an INI file, merges the matching string dictionary,
 * builds a two-pane layout and shows the paint toolbox; the toolbox then calls back in to set
 * pens, cursors and editing modes on the panes. A union toggle makes rotate, zoom, fit and move
 * events from one pane repeat on all the others, and closing the window closes the camera window
 * and any open popup dialogs.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows;
using System.Windows.Input;
using System.Windows.Controls;
using System.Windows.Media;
using System.Windows.Media.Effects;
using System.Windows.Ink;
using System.Windows.Media.Imaging;

using System.Text;
using System.Runtime.InteropServices;

using System.Windows.Threading;
using System.Windows.Media.Media3D;

namespace ImagesCmp
{
    /// <summary>
    /// MainWindow.xaml 的交互逻辑
    /// </summary>
    public partial class MainWindow : Window
    {
        /// <summary>
        /// Bounds recorded once in the constructor, after the window has been set to the work area,
        /// so it starts equal to the work-area rectangle at (0, 0).
        /// </summary>
        private Rect rcNormal;
        /// <summary>
        /// This class only reads this value, copying it into the camera window when that window is
        /// first created in ItemOpenCamClick.
        /// </summary>
        public int OpenWidth = 0;			//进入最大化以前窗口的实际宽度
        /// <summary>
        /// Handled like OpenWidth: read only here and passed on to the camera window at its
        /// creation.
        /// </summary>
        public int OpenHeight = 0;			//进入最大化以前窗口的实际高度

        /// <summary>
        /// Flipped by UnionBt_Click. While it is true, ItemUnionClick repeats a pane's rotate,
        /// zoom, fit or move on every other pane; while it is false such events are ignored.
        /// </summary>
        private bool isUnion = false;       //是否统一
        /// <summary>
        /// True while one pane is enlarged to the work area and the rest are collapsed.
        /// ItemFullScreenClick reads it to decide between enlarging and restoring, and flips it on
        /// each call.
        /// </summary>
        private bool IsItemFullScreen = false;

        /// <summary>
        /// Created on the first open-camera event and reused afterwards; it stays null until then,
        /// which is why Window_Closing checks it for null.
        /// </summary>
        private CamWindow iCamWindow;
        private bool isMaxStatus;


        /// <summary>
        /// Grid rectangle of one pane as placed by SplitScreen, kept so that a pane enlarged by
        /// ItemFullScreenClick can be put back at its exact size and position.
        /// </summary>
        public struct ItemLocation
        {
            public double ItemTempWidth;
            public double ItemTempHeight;
            public double ItemTempTop;
            public double ItemTempLeft;
        }
        /// <summary>
        /// One entry per pane, appended in the same loop that hands out pane ids from 0 upward, so
        /// entry i always belongs to pane "ctlCmpScreen" + i. It is cleared and refilled on every
        /// SplitScreen call.
        /// </summary>
        private List<ItemLocation> pCtlLocationsLi = new List<ItemLocation>();

        #region 从INI文件中，读或写一个字符串
        //从INI文件中，读或写一个字符串  
        [System.Runtime.InteropServices.DllImport("kernel32.dll")]
        public static extern int WritePrivateProfileString(string lpApplicationName, string lpKeyName, string lpString, string lpFileName);
        /// <summary>
        /// Win32 call that copies the value into the buffer and returns the number of characters
        /// copied. With an empty default it returns 0 both when the key is missing and when its
        /// value is empty.
        /// </summary>
        [System.Runtime.InteropServices.DllImport("kernel32.dll")]
        public static extern int GetPrivateProfileString(string lpApplicationName, string lpKeyName, string lpDefault, StringBuilder lpReturnedString, int nSize, string lpFileName);
        #endregion

        #region  导入摄像机SDK方法
        //--显示或隐藏参考线
        [DllImport("DevCapture.dll", CallingConvention = CallingConvention.Cdecl)]
        public static extern void SetShowReferenceLine(int flag);
        #endregion

        /// <summary>
        /// Loads the language number from the INI file at global.IniPath, and only if that file
        /// exists. A missing or empty key is written back with the current global.pLangusge so the
        /// file gains the entry; otherwise the stored text is parsed into global.pLangusge. A
        /// non-numeric value makes Convert.ToInt32 throw FormatException. Example: with no
        /// "Langusge" key and pLangusge 0, the file gains Langusge=0 and pLangusge stays 0.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        //读取配置
        private void ReadConfigParams()
        {
            // When the file is absent nothing is read or written, so global.pLangusge keeps
            // whatever value it already had.
            if (System.IO.File.Exists(global.IniPath) == true)
            {
                int i;
                // The buffer holds 256 characters and the same size is passed as nSize, so a
                // longer stored value comes back cut short.
                StringBuilder temp = new StringBuilder(256);

                // A result of 0 covers both the missing key and a key with an empty value; both
                // take the write-back branch.
                i = GetPrivateProfileString("ImagesCmpConfig", "Langusge", "", temp, 256, global.IniPath);
                if (i == 0)
                {
                    // Writes the current language number so that later runs find the key and take
                    // the read branch.
                    WritePrivateProfileString("ImagesCmpConfig", "Langusge", Convert.ToString(global.pLangusge), global.IniPath);
                }
                else
                {
                    string tempLangusge = temp.ToString();
                    if (tempLangusge != "")
                    { global.pLangusge = Convert.ToInt32(tempLangusge); }
                }
            }
        }

        /// <summary>
        /// Places the window at the top-left corner and sizes it to the work area, but leaves it in
        /// the Normal state, so it covers the screen without being maximized. rcNormal is recorded
        /// last, after the size has been set.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        public MainWindow()
        {
            InitializeComponent();

            this.Left = 0;
            this.Top = 0;

            // SystemParameters.WorkArea is the primary screen area minus the taskbar, in
            // device-independent units.
            this.Width = SystemParameters.WorkArea.Width;
            this.Height = SystemParameters.WorkArea.Height;
            this.WindowState = System.Windows.WindowState.Normal;

            rcNormal = new Rect(Left, Top, Width, Height);
        }

        #region 分屏功能
        /// <summary>
        /// Replaces the pane canvas with a fresh grid of num panes. Old panes are unhooked, removed
        /// and unregistered, and then the canvas itself is; new panes are sized from the window's
        /// ActualWidth and ActualHeight, so this must run after layout (it is first called from
        /// Window_Loaded). Images and ink in the old panes are not carried over. The selected id is
        /// kept when it still exists in the new grid; otherwise pane 0 gets the highlight border.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        private void SplitScreen(int num)
        {
            // Horizontal frame allowance; at 0, only the gaps are taken from the width.
            double cw = 0;  //边框
            // The top panel's rendered height is taken from the space available to the panes, so
            // the grid starts below it.
            double ch = TopPanel.ActualHeight;
            // Gap in device-independent units placed before the first pane, between panes and
            // after the last pane, on both axes.
            double CanvasMargen = 0.8;

            // Because the canvas name is registered in the window's name scope, this lookup finds
            // the canvas from the previous call; it is null only on the first call.
            Canvas cnv = (Canvas)this.ControlPanel.FindName("cnvMuliScreen");
            if (cnv != null)
            {
                // 32 is above the largest layout (16 panes), so every pane that could exist is
                // visited; ids with no pane return null and are skipped.
                for (int i = 0; i < 32; i++)
                {
                    string CtlName = "ctlCmpScreen" + Convert.ToString(i);
                    CmpItem ctlCmp = (CmpItem)cnv.FindName(CtlName);
                    if (ctlCmp != null)
                    {
                        // The same four handlers that were attached when the pane was built are
                        // detached, so a discarded pane can no longer call back into this window.
                        ctlCmp.SelectScreenClick -= ItemSelectScreenClick;
                        ctlCmp.FullScreenClick -= ItemFullScreenClick;
                        ctlCmp.OpenCamClick -= ItemOpenCamClick;
                        ctlCmp.UnionClick -= ItemUnionClick;
                        cnv.Children.Remove(ctlCmp);
                        // The names sit in the enclosing name scope, not in the canvas, so they
                        // outlive the canvas. Registering an existing name throws
                        // ArgumentException, so each one has to be freed before the rebuild
                        // registers it again.
                        cnv.UnregisterName(CtlName);
                    }
                }
                ControlPanel.Children.Remove(cnv);
                // The canvas name is freed for the same reason, because the new canvas is
                // registered under the same name.
                ControlPanel.UnregisterName("cnvMuliScreen");
            }

            // The canvas is added to ControlPanel before any names are registered through it, so
            // the names reach the same scope that later FindName calls search.
            Canvas tempcnv = new Canvas();
            this.ControlPanel.Children.Add(tempcnv);
            this.ControlPanel.RegisterName("cnvMuliScreen", tempcnv);

            // These defaults apply to any num not listed below; for example, 5 or 0 gives the same
            // 2 columns by 1 row as 2.
            int screenCol = 2;      //分屏列
            int screenRow = 1;       //分屏行

            // Supported counts and their grids: 1 is 1×1, 2 is 2×1, 3 is 3×1, 4 is 2×2, 8 is 4×2
            // and 16 is 4×4 (columns × rows).
            if (num == 1)
            {
                screenCol = 1; screenRow = 1;
            }
            else if (num == 2)
            {
                screenCol = 2; screenRow = 1;
            }
            else if (num == 3)
            {
                screenCol = 3; screenRow = 1;
            }
            else if (num == 4)
            {
                screenCol = 2; screenRow = 2;
            }
            else if (num == 8)
            {
                screenCol = 4; screenRow = 2;
            }
            else if (num == 16)
            {
                screenCol = 4; screenRow = 4;
            }



            // Records whether the previously selected pane id exists in the new grid; if it does
            // not, pane 0 is highlighted after the loop.
            bool isFind = false;
            // Pane ids run row by row from 0, so in a 4×2 grid the second row holds ids 4 to 7.
            int id = 0;         //ID
            // Emptied so that list positions line up with the ids handed out below.
            pCtlLocationsLi.Clear();

            for (int iRow = 0; iRow < screenRow; iRow++)
            {
                for (int iCol = 0; iCol < screenCol; iCol++)
                {
                    CmpItem ctlCmp = new CmpItem();
                    ctlCmp.id = id;
                    // Width is the window width minus one gap per column plus one, split evenly.
                    // Example: ActualWidth 1920 with 2 columns gives (1920 − 0 − 0.8 × 3) / 2 =
                    // 958.8.
                    ctlCmp.Width = ((ActualWidth - cw) - (CanvasMargen * (screenCol + 1))) / screenCol;
                    // Height also subtracts 2 units and the top panel. Example: ActualHeight 1040,
                    // top panel 60, 2 rows gives (1040 − 2 − 60 − 0.8 × 3) / 2 = 487.8.
                    ctlCmp.Height = ((ActualHeight - 2 - ch) - (CanvasMargen * (screenRow + 1))) / screenRow;

                    // These four hooks are what let a pane report selection, full-screen, camera
                    // and union events back to this window; SplitScreen removes them again on the
                    // next rebuild.
                    ctlCmp.SelectScreenClick += ItemSelectScreenClick;
                    ctlCmp.FullScreenClick += ItemFullScreenClick;
                    ctlCmp.OpenCamClick += ItemOpenCamClick;
                    ctlCmp.UnionClick += ItemUnionClick;


                    // The pane is added to the canvas before its name is registered, so
                    // registration reaches the window's name scope through the canvas.
                    tempcnv.Children.Add(ctlCmp);
                    string CtlName = "ctlCmpScreen" + Convert.ToString(id);
                    tempcnv.RegisterName(CtlName, ctlCmp);
                    // Each row and column is offset by one more gap plus the sizes of the panes
                    // before it. Example with the sizes above: the pane at row 1, column 1 has top
                    // 0.8 × 2 + 487.8 = 489.4 and left 0.8 × 2 + 958.8 = 960.4, so its right edge
                    // is 1919.2 and a final 0.8 gap reaches 1920.
                    double itemtop = (CanvasMargen * (iRow + 1)) + (iRow * ctlCmp.Height);
                    double itemleft = (CanvasMargen * (iCol + 1)) + (iCol * ctlCmp.Width);

                    ctlCmp.SetValue(Canvas.TopProperty, itemtop);
                    ctlCmp.SetValue(Canvas.LeftProperty, itemleft);

                    // The placement is saved so that ItemFullScreenClick can restore this pane
                    // after enlarging it.
                    ItemLocation m_pCtlItemLocation = new ItemLocation();
                    m_pCtlItemLocation.ItemTempTop = itemtop;
                    m_pCtlItemLocation.ItemTempLeft = itemleft;
                    m_pCtlItemLocation.ItemTempWidth = ctlCmp.Width;
                    m_pCtlItemLocation.ItemTempHeight = ctlCmp.Height;
                    pCtlLocationsLi.Add(m_pCtlItemLocation);


                    // Only the selected pane is given a 1-unit border here; the other new panes
                    // keep whatever border CmpItem starts with.
                    if (id == global.ScreenId)
                    {
                        isFind = true;

                        ctlCmp.CamPanel.BorderThickness = new Thickness(1, 1, 1, 1);
                    }

                    id++;
                }
            }

            // Example: pane 5 was selected and the layout drops to 4 panes. Pane 0 is highlighted
            // instead, but global.ScreenId itself stays 5.
            if (isFind == false)
            {
                CmpItem cmpD = (CmpItem)tempcnv.FindName("ctlCmpScreen0");
                if (cmpD != null)
                {
                    cmpD.CamPanel.BorderThickness = new Thickness(1, 1, 1, 1);
                }
            }
        }
        #endregion

        #region 查找字符串资源
        /// <summary>
        /// Returns the first string found under key across all open windows, in the order
        /// Application.Current.Windows lists them. It returns null when no window has the key, or
        /// when every match is not a string.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        public static string FindStringResource(string key)
        {
            // A string table is merged into the window that loads it (CamWindow loads its own),
            // so every open window is searched.
            foreach (Window win in Application.Current.Windows)
            {
                // TryFindResource returns null instead of throwing when the key is not found, and
                // the cast turns a non-string value into null too, so the loop moves on to the
                // next window.
                string str = win.TryFindResource(key) as string;
                if (str != null)
                    return str;
            }
            return null;
        }
        #endregion

        #region 窗口加载事件
        /// <summary>
        /// Runs once layout has given the window its real ActualWidth and ActualHeight, which
        /// SplitScreen needs to size panes; in the constructor they are still 0. The order matters:
        /// the config is read before choosing the language file, the language is merged before the
        /// panes are built, the paint objects are set up after the panes, and the toolbox is shown
        /// last, once.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        private void Window_Loaded(object sender, RoutedEventArgs e)
        {
            //读取配置文件
            ReadConfigParams();

            //初始化语言包
            ResourceDictionary langRd = null;
            // Any failure while loading a language file is swallowed and leaves langRd null, so
            // the window keeps its current dictionaries. A language number other than 0, 1 or 2
            // has the same result.
            try
            {
                if (global.pLangusge == 0)
                {
                    langRd = Application.LoadComponent(new Uri(@"Assets/Lang/lang.zh-CN.xaml", UriKind.Relative)) as ResourceDictionary; //加载语言文件
                }
                if (global.pLangusge == 1)
                {
                    langRd = Application.LoadComponent(new Uri(@"Assets/Lang/lang.en-US.xaml", UriKind.Relative)) as ResourceDictionary; //加载语言文件
                }
                if (global.pLangusge == 2)
                {
                    langRd = Application.LoadComponent(new Uri(@"Assets/Lang/lang.ja-JP.xaml", UriKind.Relative)) as ResourceDictionary; //加载语言文件
                }
            }
            catch (Exception)
            {

            }
            // Clearing first leaves exactly one language dictionary merged into this window, so a
            // key resolves to that language only.
            if (langRd != null)
            {
                if (this.Resources.MergedDictionaries.Count > 0)
                {
                    this.Resources.MergedDictionaries.Clear();
                }
                this.Resources.MergedDictionaries.Add(langRd);
            }

            //初始化二分屏
            SplitScreen(2);

            //初始化数据
            global.InitPaintObject();

            //默认显示工具栏
            if (mPaintToolDlg == null)
            {
                // Owning the toolbox keeps it above the main window and minimizes it along with
                // the main window.
                mPaintToolDlg = new PaintToolDlg();
                mPaintToolDlg.Owner = this;
                mPaintToolDlg.Show();
            }

            //设置参考线
            SetShowReferenceLine(0);
        }
        #endregion

        /// <summary>
        /// Does nothing. Pane sizes are fixed when SplitScreen runs and change only when it runs
        /// again.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        private void Window_SizeChanged(object sender, SizeChangedEventArgs e)
        {

        }

        #region 窗口关闭事件
        /// <summary>
        /// Closes each secondary window before the main window goes. The camera window and the six
        /// popup dialogs are closed only if they exist and are visible; the toolbox is closed
        /// whenever it exists.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        private void Window_Closing(object sender, CancelEventArgs e)
        {
            if (iCamWindow != null)
            {
                if (iCamWindow.IsVisible)
                {
                    iCamWindow.Close();
                }
            }

            if (mGeomDlg != null)
            {
                if (mGeomDlg.IsVisible)
                {
                    mGeomDlg.Close();
                }
            }

            if (mFillGeomDlg != null)
            {
                if (mFillGeomDlg.IsVisible)
                {
                    mFillGeomDlg.Close();
                }
            }

            if (mLineTypeDlg != null)
            {
                if (mLineTypeDlg.IsVisible)
                {
                    mLineTypeDlg.Close();
                }
            }

            if (mLineWidthDlg != null)
            {
                if (mLineWidthDlg.IsVisible)
                {
                    mLineWidthDlg.Close();
                }
            }

            if (mColorDlg != null)
            {
                if (mColorDlg.IsVisible)
                {
                    mColorDlg.Close();
                }
            }

            if (mTransDlg != null)
            {
                if (mTransDlg.IsVisible)
                {
                    mTransDlg.Close();
                }
            }

            if (mPaintToolDlg != null)
            {
                mPaintToolDlg.Close();
            }
        }
        #endregion

        #region 标题栏鼠标按下事件
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        private void TitleTop_MouseDown(object sender, MouseButtonEventArgs e)
        {
        }
        #endregion

        #region 拖移本窗体
        /// <summary>
        /// DragMove throws InvalidOperationException unless the left button is down, so the button
        /// state is checked on each move event before calling it.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        private void TitleTop_MouseMove(object sender, MouseEventArgs e)
        {
            if (e.LeftButton == MouseButtonState.Pressed)
            {
                DragMove();
            }
        }
        #endregion

        #region 中英日文切换
        //进入事件
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        private void langbt_MouseEnter(object sender, MouseEventArgs e)
        {
        }

        //离开事件
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        private void langbt_MouseLeave(object sender, MouseEventArgs e)
        {
        }

        //点击事件
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        private void langbt_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {
        }
        #endregion

        #region 最小化
        /// <summary>
        /// Hover images: min1 while the pointer is over the button, min2 once it leaves.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        private void minbt_MouseEnter(object sender, MouseEventArgs e)
        {
            minbt.Source = new BitmapImage(new Uri(@"Assets/Image/min1.png", UriKind.Relative));
        }

        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        private void minbt_MouseLeave(object sender, MouseEventArgs e)
        {
            minbt.Source = new BitmapImage(new Uri(@"Assets/Image/min2.png", UriKind.Relative));
        }

        /// <summary>
        /// Only minimizes; any owned windows, such as the toolbox, minimize along with it.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        private void minbt_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {
            this.WindowState = System.Windows.WindowState.Minimized;
        }
        #endregion

        #region 关闭
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        private void closebt_MouseEnter(object sender, MouseEventArgs e)
        {
            // The close button uses the same hover swap: close1 while the pointer is over it,
            // close2 after it leaves.
            closebt.Source = new BitmapImage(new Uri(@"Assets/Image/close1.png", UriKind.Relative));
        }

        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        private void closebt_MouseLeave(object sender, MouseEventArgs e)
        {
            closebt.Source = new BitmapImage(new Uri(@"Assets/Image/close2.png", UriKind.Relative));
        }

        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        private void closebt_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {
            // Close raises Window_Closing, which closes the camera window and the dialogs.
            this.Close();
        }
        #endregion

        #region 分屏按钮事件
        /// <summary>
        /// Each split button calls SplitScreen with its count. That rebuilds every pane from
        /// scratch, so loaded images and annotations in the old panes are discarded.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        private void OneSnBt_Click(object sender, RoutedEventArgs e)
        {
            SplitScreen(1);
        }

        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        private void TwoSnBt_Click(object sender, RoutedEventArgs e)
        {
            SplitScreen(2);
        }

        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        private void ThreeSnBt_Click(object sender, RoutedEventArgs e)
        {
            SplitScreen(3);
        }

        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        private void FourSnBt_Click(object sender, RoutedEventArgs e)
        {
            SplitScreen(4);
        }

        /// <summary>
        /// 8 panes are laid out as 4 columns by 2 rows.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        private void EightSnBt_Click(object sender, RoutedEventArgs e)
        {
            SplitScreen(8);
        }

        /// <summary>
        /// 16 panes are laid out as 4 columns by 4 rows, the largest grid SplitScreen builds.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        private void SixteenSnBt_Click(object sender, RoutedEventArgs e)
        {
            SplitScreen(16);
        }
        #endregion

        #region 屏 点击选中事件
        /// <summary>
        /// Makes the clicked pane the target of later image, undo and clear calls. It draws a
        /// 1-unit border on that pane and sets 0 on every other pane, so exactly one visible
        /// highlight remains.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        private void ItemSelectScreenClick(int num)
        {
            global.ScreenId = num;


            Canvas pChild = (Canvas)ControlPanel.FindName("cnvMuliScreen");
            if (pChild != null)
            {
                for (int i = 0; i < 32; i++)
                {
                    string CtlName = "ctlCmpScreen" + Convert.ToString(i);
                    CmpItem ctlCmp = (CmpItem)pChild.FindName(CtlName);
                    if (ctlCmp != null)
                    {
                        if (i == global.ScreenId)
                        {
                            ctlCmp.CamPanel.BorderThickness = new Thickness(1, 1, 1, 1);
                        }
                        else
                        {
                            ctlCmp.CamPanel.BorderThickness = new Thickness(0, 0, 0, 0);
                        }
                    }
                }
            }
        }
        #endregion

        #region 最大化 点击事件
        /// <summary>
        /// Toggles full-screen for the clicked pane, which also becomes the selected pane.
        /// Enlarging collapses every other pane and the split buttons, then moves the pane to (0,
        /// 0) at work-area size. Restoring shows the others again and puts the pane back at its
        /// saved grid rectangle. Example in a 2×2 grid: the first click on pane 2 enlarges it; the
        /// next click reads pCtlLocationsLi[2] to restore it.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        private void ItemFullScreenClick(int num)
        {
            global.ScreenId = num;

            if (IsItemFullScreen == true)
            {
                IsItemFullScreen = false;


                // The split-button panel comes back together with the hidden panes.
                DivSnPanel.Visibility = Visibility.Visible;

                Canvas pChild = (Canvas)ControlPanel.FindName("cnvMuliScreen");
                if (pChild != null)
                {
                    for (int i = 0; i < 32; i++)
                    {
                        string CtlName = "ctlCmpScreen" + Convert.ToString(i);
                        CmpItem ctlCmp = (CmpItem)pChild.FindName(CtlName);
                        if (ctlCmp != null)
                        {
                            // The current pane is never hidden, so only the other panes need to be
                            // made visible again.
                            if (global.ScreenId != i)
                                ctlCmp.Visibility = Visibility.Visible;
                        }
                    }
                    // A second pass finds the current pane and restores it; the loop breaks as
                    // soon as that one pane is handled.
                    for (int i = 0; i < 32; i++)
                    {
                        string CtlName = "ctlCmpScreen" + Convert.ToString(i);
                        CmpItem ctlCmp = (CmpItem)pChild.FindName(CtlName);
                        if (ctlCmp != null)
                        {
                            if (global.ScreenId == i)
                            {
                                // Indexing the saved list by i is valid because SplitScreen
                                // appends one entry per pane in id order.
                                ctlCmp.SetValue(FrameworkElement.WidthProperty, pCtlLocationsLi[i].ItemTempWidth);
                                ctlCmp.SetValue(FrameworkElement.HeightProperty, pCtlLocationsLi[i].ItemTempHeight);
                                ctlCmp.SetValue(Canvas.TopProperty, pCtlLocationsLi[i].ItemTempTop);
                                ctlCmp.SetValue(Canvas.LeftProperty, pCtlLocationsLi[i].ItemTempLeft);
                                break;
                            }
                        }
                    }
                }
            }
            else
            {
                IsItemFullScreen = true;

                // The split-button panel is collapsed along with every other pane while one pane
                // fills the view.
                DivSnPanel.Visibility = Visibility.Collapsed;

                Canvas pChild = (Canvas)ControlPanel.FindName("cnvMuliScreen");
                if (pChild != null)
                {
                    for (int i = 0; i < 32; i++)
                    {
                        string CtlName = "ctlCmpScreen" + Convert.ToString(i);
                        CmpItem ctlCmp = (CmpItem)pChild.FindName(CtlName);
                        if (ctlCmp != null)
                        {
                            // Collapsed panes take no space and are not drawn, which leaves the
                            // current pane alone on the canvas.
                            if (global.ScreenId != i)
                                ctlCmp.Visibility = Visibility.Collapsed;
                        }
                    }
                    for (int i = 0; i < 32; i++)
                    {
                        string CtlName = "ctlCmpScreen" + Convert.ToString(i);
                        CmpItem ctlCmp = (CmpItem)pChild.FindName(CtlName);
                        if (ctlCmp != null)
                        {
                            if (global.ScreenId == i)
                            {
                                double t = 0;
                                double l = 0;

                                // The enlarged size comes from the work area, not from the window.
                                // The height leaves out the title bar's rendered height, and the
                                // pane is placed at the canvas origin.
                                ctlCmp.SetValue(FrameworkElement.WidthProperty, SystemParameters.WorkArea.Width);
                                ctlCmp.SetValue(FrameworkElement.HeightProperty, ((SystemParameters.WorkArea.Height - TitleTop.ActualHeight)));
                                ctlCmp.SetValue(Canvas.TopProperty, t);
                                ctlCmp.SetValue(Canvas.LeftProperty, l);
                                break;
                            }
                        }
                    }
                }
            }
        }
        #endregion

        #region 打开视频界面 点击事件
        /// <summary>
        /// Shows the camera window for the clicked pane after recording it in global.ScreenId. On
        /// first use the window is created, given the stored open size, owned by this window and
        /// shown, and the camera is opened 100 ms later. Later calls act only when the window is
        /// not visible: they show it again and open the camera after 10 ms. When it is already
        /// visible, only ScreenId changes.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        private void ItemOpenCamClick(int num)
        {
            global.ScreenId = num;
            if (iCamWindow == null)
            {
                iCamWindow = new CamWindow();
                iCamWindow.OpenWidth = this.OpenWidth;
                iCamWindow.OpenHeight = this.OpenHeight;

                iCamWindow.Owner = this;
                iCamWindow.Show();

                //延迟器
                DispatcherTimer timer = new DispatcherTimer();
                // The tick runs on the UI thread after the interval, so OpenTheCamera is called
                // after the dispatcher has had a turn to process the window's pending show and
                // layout work.
                timer.Interval = new TimeSpan(0, 0, 0, 0, 100);
                timer.Tick += delegate
                {
                    // The timer is stopped inside its own tick, so OpenTheCamera runs exactly once
                    // per timer.
                    timer.Stop();

                    iCamWindow.OpenTheCamera();
                };
                timer.Start();
            }
            else
            {
                if (iCamWindow.Visibility != Visibility.Visible)
                {
                    iCamWindow.Show();

                    //延迟器
                    DispatcherTimer timer = new DispatcherTimer();
                    // Same deferral as above, with a shorter delay, for a window that already
                    // exists.
                    timer.Interval = new TimeSpan(0, 0, 0, 0, 10);
                    timer.Tick += delegate
                    {
                        timer.Stop();

                        iCamWindow.OpenTheCamera();
                    };
                    timer.Start();
                }
            }
        }
        #endregion

        #region 更换图片
        /// <summary>
        /// Loads an image into the currently selected pane by passing path and isdelete straight to
        /// CmpItem.OpenImage. If global.ScreenId names no pane in the current grid, for example 5
        /// in a 4-pane layout, nothing happens.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        public void UpdateScreenImage(String path, bool isdelete)
        {
            Canvas pChild = (Canvas)ControlPanel.FindName("cnvMuliScreen");
            if (pChild != null)
            {
                string CtlName = "ctlCmpScreen" + Convert.ToString(global.ScreenId);
                CmpItem ctlCmp = (CmpItem)pChild.FindName(CtlName);
                if (ctlCmp != null)
                {
                    ctlCmp.OpenImage(path, isdelete);
                }
            }
        }

        #endregion

        #region 统一按钮
        /// <summary>
        /// Toggles union mode and swaps the button picture: BMJYBT2 while union is on, BMJYBT while
        /// it is off.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        private void UnionBt_Click(object sender, RoutedEventArgs e)
        {
            if (this.isUnion == true)
            {
                this.UnionBt.Image = new BitmapImage(new Uri(@"Assets/Image/BMJYBT.png", UriKind.Relative));
                this.isUnion = false;
            }
            else
            {
                this.UnionBt.Image = new BitmapImage(new Uri(@"Assets/Image/BMJYBT2.png", UriKind.Relative));
                this.isUnion = true;
            }
        }
        #endregion


        #region 统一操作
        /// <summary>
        /// Repeats one pane's action on every other pane while union mode is on. Event codes: 0 is
        /// LeftRotate, 1 is RightRotate, 2 is ZoomIn, 3 is ZoomOut, 4 is SuitableImg and 5 is
        /// MoveImage(mx, my); any other code does nothing. The pane that raised the event is
        /// skipped, and mx and my are used only by code 5.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        private void ItemUnionClick(int id, int eventType, double mx, double my)
        {
            // With union off, a pane's actions stay local to that pane.
            if (this.isUnion == false)
                return;

            Canvas cnv = (Canvas)ControlPanel.FindName("cnvMuliScreen");
            if (cnv == null)
                return;

            if (eventType == 0)
            {
                for (int i = 0; i < 32; i++)
                {
                    // Skipping the source id keeps the raising pane from receiving its own action
                    // a second time.
                    if (id == i)
                        continue;

                    string CtlName = "ctlCmpScreen" + Convert.ToString(i);
                    CmpItem ctlCmp = (CmpItem)cnv.FindName(CtlName);
                    if (ctlCmp != null)
                    {
                        ctlCmp.LeftRotate();
                    }
                }
            }
            else if (eventType == 1)
            {
                for (int i = 0; i < 32; i++)
                {
                    if (id == i)
                        continue;

                    string CtlName = "ctlCmpScreen" + Convert.ToString(i);
                    CmpItem ctlCmp = (CmpItem)cnv.FindName(CtlName);
                    if (ctlCmp != null)
                    {
                        ctlCmp.RightRotate();
                    }
                }
            }
            else if (eventType == 2)
            {
                for (int i = 0; i < 32; i++)
                {
                    if (id == i)
                        continue;

                    string CtlName = "ctlCmpScreen" + Convert.ToString(i);
                    CmpItem ctlCmp = (CmpItem)cnv.FindName(CtlName);
                    if (ctlCmp != null)
                    {
                        ctlCmp.ZoomIn();
                    }
                }
            }
            else if (eventType == 3)
            {
                for (int i = 0; i < 32; i++)
                {
                    if (id == i)
                        continue;

                    string CtlName = "ctlCmpScreen" + Convert.ToString(i);
                    CmpItem ctlCmp = (CmpItem)cnv.FindName(CtlName);
                    if (ctlCmp != null)
                    {
                        ctlCmp.ZoomOut();
                    }
                }
            }
            else if (eventType == 4)
            {
                for (int i = 0; i < 32; i++)
                {
                    if (id == i)
                        continue;

                    string CtlName = "ctlCmpScreen" + Convert.ToString(i);
                    CmpItem ctlCmp = (CmpItem)cnv.FindName(CtlName);
                    if (ctlCmp != null)
                    {
                        ctlCmp.SuitableImg();
                    }
                }
            }
            else if (eventType == 5)
            {
                for (int i = 0; i < 32; i++)
                {
                    if (id == i)
                        continue;

                    string CtlName = "ctlCmpScreen" + Convert.ToString(i);
                    CmpItem ctlCmp = (CmpItem)cnv.FindName(CtlName);
                    if (ctlCmp != null)
                    {
                        // The same offset is passed to each pane, so they all move by equal
                        // amounts.
                        ctlCmp.MoveImage(mx, my);
                    }
                }
            }

        }

        #endregion




        #region 标注功能


        /// <summary>
        /// Gives every pane's ink surface the same cursor object; SetInkContentCursor picks which
        /// cursor that is.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        private void ToSetInkContentCursor(Cursor iCursor)
        {
            Canvas cnv = (Canvas)ControlPanel.FindName("cnvMuliScreen");
            if (cnv != null)
            {
                for (int i = 0; i < 32; i++)
                {
                    string CtlName = "ctlCmpScreen" + Convert.ToString(i);
                    CmpItem ctlCmp = (CmpItem)cnv.FindName(CtlName);
                    if (ctlCmp != null)
                    {
                        ctlCmp.inkContent.Cursor = iCursor;
                    }
                }
            }
        }

        /// <summary>
        /// Sets the same InkCanvas editing mode on every pane, so all panes respond to the pointer
        /// in the same way.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        public void SetCmpItemInkContentEditingMode(InkCanvasEditingMode mode)
        {
            Canvas cnv = (Canvas)this.ControlPanel.FindName("cnvMuliScreen");
            if (cnv != null)
            {
                for (int i = 0; i < 32; i++)
                {
                    string CtlName = "ctlCmpScreen" + Convert.ToString(i);
                    CmpItem ctlCmp = (CmpItem)cnv.FindName(CtlName);
                    if (ctlCmp != null)
                    {
                        ctlCmp.inkContent.EditingMode = mode;
                    }
                }
            }
        }



        #region
        /// <summary>
        /// Created once in Window_Loaded and closed in Window_Closing; UpdatePaintToolsUI writes
        /// its button styles.
        /// </summary>
        private PaintToolDlg mPaintToolDlg;
        /// <summary>
        /// This class only reads these dialog fields, to close the visible ones in DialogClose and
        /// Window_Closing.
        /// </summary>
        public GeomDlg mGeomDlg;
        public FillGeomDlg mFillGeomDlg;
        public LineTypeDlg mLineTypeDlg;
        public LineWidthDlg mLineWidthDlg;
        public ColorDlg mColorDlg;
        public TransDlg mTransDlg;
        #endregion
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        public void DialogClose(string dlgDame)
        {
            // Each key closes a fixed set of popup dialogs. A dialog left out of a set, such as
            // mGeomDlg for "partColor", stays open when that key is used. The toolbox passes the
            // second name of each set: the one that keeps open the dialog it has just shown.
            if (dlgDame == "partColor" || dlgDame == "LineWidth")
            {
                // "partColor" and "LineWidth" close the line type, line width, colour, trans and
                // fill dialogs, and leave mGeomDlg open.
                if (mLineTypeDlg != null)
                {
                    if (mLineTypeDlg.IsVisible)
                    {
                        mLineTypeDlg.Close();
                    }
                }
                if (mLineWidthDlg != null)
                {
                    if (mLineWidthDlg.IsVisible)
                    {
                        mLineWidthDlg.Close();
                    }
                }
                if (mColorDlg != null)
                {
                    if (mColorDlg.IsVisible)
                    {
                        mColorDlg.Close();
                    }
                }
                if (mTransDlg != null)
                {
                    if (mTransDlg.IsVisible)
                    {
                        mTransDlg.Close();
                    }
                }
                if (mFillGeomDlg != null)
                {
                    if (mFillGeomDlg.IsVisible)
                    {
                        mFillGeomDlg.Close();
                    }
                }
            }
            // "partGeom" and "Trans" close the geometry, line width, colour, trans and fill
            // dialogs, and leave mLineTypeDlg open.
            if (dlgDame == "partGeom" || dlgDame == "Trans")
            {
                if (mGeomDlg != null)
                {
                    if (mGeomDlg.IsVisible)
                    {
                        mGeomDlg.Close();
                    }
                }
                if (mLineWidthDlg != null)
                {
                    if (mLineWidthDlg.IsVisible)
                    {
                        mLineWidthDlg.Close();
                    }
                }
                if (mColorDlg != null)
                {
                    if (mColorDlg.IsVisible)
                    {
                        mColorDlg.Close();
                    }
                }
                if (mTransDlg != null)
                {
                    if (mTransDlg.IsVisible)
                    {
                        mTransDlg.Close();
                    }
                }
                if (mFillGeomDlg != null)
                {
                    if (mFillGeomDlg.IsVisible)
                    {
                        mFillGeomDlg.Close();
                    }
                }
            }

            // "penFlash" and "Geom" close the geometry, line type, colour, trans and fill dialogs,
            // and leave mLineWidthDlg open.
            if (dlgDame == "penFlash" || dlgDame == "Geom")
            {
                if (mGeomDlg != null)
                {
                    if (mGeomDlg.IsVisible)
                    {
                        mGeomDlg.Close();
                    }
                }
                if (mLineTypeDlg != null)
                {
                    if (mLineTypeDlg.IsVisible)
                    {
                        mLineTypeDlg.Close();
                    }
                }
                if (mColorDlg != null)
                {
                    if (mColorDlg.IsVisible)
                    {
                        mColorDlg.Close();
                    }
                }
                if (mTransDlg != null)
                {
                    if (mTransDlg.IsVisible)
                    {
                        mTransDlg.Close();
                    }
                }
                if (mFillGeomDlg != null)
                {
                    if (mFillGeomDlg.IsVisible)
                    {
                        mFillGeomDlg.Close();
                    }
                }
            }
            // "radDlg" and "FillGeom" close the geometry, line type, line width, trans and fill
            // dialogs, and leave mColorDlg open.
            if (dlgDame == "radDlg" || dlgDame == "FillGeom")
            {

                if (mGeomDlg != null)
                {
                    if (mGeomDlg.IsVisible)
                    {
                        mGeomDlg.Close();
                    }
                }
                if (mLineTypeDlg != null)
                {
                    if (mLineTypeDlg.IsVisible)
                    {
                        mLineTypeDlg.Close();
                    }
                }
                if (mLineWidthDlg != null)
                {
                    if (mLineWidthDlg.IsVisible)
                    {
                        mLineWidthDlg.Close();
                    }
                }
                if (mTransDlg != null)
                {
                    if (mTransDlg.IsVisible)
                    {
                        mTransDlg.Close();
                    }
                }
                if (mFillGeomDlg != null)
                {
                    if (mFillGeomDlg.IsVisible)
                    {
                        mFillGeomDlg.Close();
                    }
                }
            }
            // "radColor" and "Color" close the geometry, line type, line width, colour and fill
            // dialogs, and leave mTransDlg open.
            if (dlgDame == "radColor" || dlgDame == "Color")
            {
                if (mGeomDlg != null)
                {
                    if (mGeomDlg.IsVisible)
                    {
                        mGeomDlg.Close();
                    }
                }
                if (mLineTypeDlg != null)
                {
                    if (mLineTypeDlg.IsVisible)
                    {
                        mLineTypeDlg.Close();
                    }
                }
                if (mLineWidthDlg != null)
                {
                    if (mLineWidthDlg.IsVisible)
                    {
                        mLineWidthDlg.Close();
                    }
                }
                if (mColorDlg != null)
                {
                    if (mColorDlg.IsVisible)
                    {
                        mColorDlg.Close();
                    }
                }
                if (mFillGeomDlg != null)
                {
                    if (mFillGeomDlg.IsVisible)
                    {
                        mFillGeomDlg.Close();
                    }
                }
            }
            // "radFillGeom" and "LineTypeDlg" are the only keys that close all six dialogs.
            if (dlgDame == "radFillGeom" || dlgDame == "LineTypeDlg")
            {
                if (mGeomDlg != null)
                {
                    if (mGeomDlg.IsVisible)
                    {
                        mGeomDlg.Close();
                    }
                }
                if (mLineTypeDlg != null)
                {
                    if (mLineTypeDlg.IsVisible)
                    {
                        mLineTypeDlg.Close();
                    }
                }
                if (mLineWidthDlg != null)
                {
                    if (mLineWidthDlg.IsVisible)
                    {
                        mLineWidthDlg.Close();
                    }
                }
                if (mColorDlg != null)
                {
                    if (mColorDlg.IsVisible)
                    {
                        mColorDlg.Close();
                    }
                }
                if (mTransDlg != null)
                {
                    if (mTransDlg.IsVisible)
                    {
                        mTransDlg.Close();
                    }
                }
                if (mFillGeomDlg != null)
                {
                    if (mFillGeomDlg.IsVisible)
                    {
                        mFillGeomDlg.Close();
                    }
                }
            }
            // "radLineType" and "LineType" close the line type, line width, colour, trans and
            // geometry dialogs, and leave mFillGeomDlg open. The keys in the blocks are all
            // distinct, so at most one block runs, and an unknown key closes nothing.
            if (dlgDame == "radLineType" || dlgDame == "LineType")
            {
                if (mLineTypeDlg != null)
                {
                    if (mLineTypeDlg.IsVisible)
                    {
                        mLineTypeDlg.Close();
                    }
                }
                if (mLineWidthDlg != null)
                {
                    if (mLineWidthDlg.IsVisible)
                    {
                        mLineWidthDlg.Close();
                    }
                }
                if (mColorDlg != null)
                {
                    if (mColorDlg.IsVisible)
                    {
                        mColorDlg.Close();
                    }
                }
                if (mTransDlg != null)
                {
                    if (mTransDlg.IsVisible)
                    {
                        mTransDlg.Close();
                    }
                }
                if (mGeomDlg != null)
                {
                    if (mGeomDlg.IsVisible)
                    {
                        mGeomDlg.Close();
                    }
                }
            }


        }

        /// <summary>
        /// Chooses a cursor for the current tool and applies it to every pane. Tool types with no
        /// branch here leave the cursors unchanged.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        public void SetInkContentCursor()
        {
            // The tool types are tested one after another, and at most one branch matches. For
            // ptMove the arrow cursor is restored.
            if (global.pPaintType == global.PaintType.ptMove)
            {
                this.ToSetInkContentCursor(System.Windows.Input.Cursors.Arrow);
            }
            if (global.pPaintType == global.PaintType.ptArbitraryL)
            {
                // The .cur file is read from the application's resources by relative URI, and one
                // Cursor built from it is shared by every pane.
                var temp = System.Windows.Application.GetResourceStream(new Uri(@"Assets/Image/laser.cur", UriKind.Relative));
                this.ToSetInkContentCursor(new Cursor(temp.Stream));
            }
            if (global.pPaintType == global.PaintType.ptArrowL)
            {
                var temp = System.Windows.Application.GetResourceStream(new Uri(@"Assets/Image/jian.cur", UriKind.Relative));
                this.ToSetInkContentCursor(new Cursor(temp.Stream));
            }
            if (global.pPaintType == global.PaintType.ptDottedL)
            {
                var temp = System.Windows.Application.GetResourceStream(new Uri(@"Assets/Image/dian.cur", UriKind.Relative));
                this.ToSetInkContentCursor(new Cursor(temp.Stream));
            }
            if (global.pPaintType == global.PaintType.ptStraightL)
            {
                var temp = System.Windows.Application.GetResourceStream(new Uri(@"Assets/Image/xian.cur", UriKind.Relative));
                this.ToSetInkContentCursor(new Cursor(temp.Stream));
            }

            // Outlined and filled variants of a shape share a cursor, as do the line-type tools
            // with theirs.
            if (global.pPaintType == global.PaintType.ptCircular || global.pPaintType == global.PaintType.ptFillCircular)
            {
                var temp = System.Windows.Application.GetResourceStream(new Uri(@"Assets/Image/yuan.cur", UriKind.Relative));
                this.ToSetInkContentCursor(new Cursor(temp.Stream));
            }
            if (global.pPaintType == global.PaintType.ptRectangle || global.pPaintType == global.PaintType.ptFillRectangle)
            {
                var temp = System.Windows.Application.GetResourceStream(new Uri(@"Assets/Image/fang.cur", UriKind.Relative));
                this.ToSetInkContentCursor(new Cursor(temp.Stream));
            }
            if (global.pPaintType == global.PaintType.ptTriangle || global.pPaintType == global.PaintType.ptFillTriangle)
            {
                var temp = System.Windows.Application.GetResourceStream(new Uri(@"Assets/Image/san.cur", UriKind.Relative));
                this.ToSetInkContentCursor(new Cursor(temp.Stream));
            }
            if (global.pPaintType == global.PaintType.ptDiamond || global.pPaintType == global.PaintType.ptFillDiamond)
            {
                // The diamond tools reuse fang.cur, the same cursor as the rectangle tools.
                var temp = System.Windows.Application.GetResourceStream(new Uri(@"Assets/Image/fang.cur", UriKind.Relative));
                this.ToSetInkContentCursor(new Cursor(temp.Stream));
            }

            if (global.pPaintType == global.PaintType.ptFlashL)
            {
                var temp = System.Windows.Application.GetResourceStream(new Uri(@"Assets/Image/transl.cur", UriKind.Relative));
                this.ToSetInkContentCursor(new Cursor(temp.Stream));
            }
            if (global.pPaintType == global.PaintType.ptEraser)
            {
                // The eraser cursor is picked by width bucket: 2 or 3 gives czx, 5 gives czx5, 8,
                // 12 or 16 give czx10, and 20 or 25 give czx20. Any other width leaves the
                // previous cursor in place.
                if (global.PaintEraserObj.mLineWidth == 2 || global.PaintEraserObj.mLineWidth == 3)
                {
                    var temp = System.Windows.Application.GetResourceStream(new Uri(@"Assets/Image/czx.cur", UriKind.Relative));
                    this.ToSetInkContentCursor(new Cursor(temp.Stream));
                }
                if (global.PaintEraserObj.mLineWidth == 5)
                {
                    var temp = System.Windows.Application.GetResourceStream(new Uri(@"Assets/Image/czx5.cur", UriKind.Relative));
                    this.ToSetInkContentCursor(new Cursor(temp.Stream));
                }
                if (global.PaintEraserObj.mLineWidth == 8 || global.PaintEraserObj.mLineWidth == 12 || global.PaintEraserObj.mLineWidth == 16)
                {
                    var temp = System.Windows.Application.GetResourceStream(new Uri(@"Assets/Image/czx10.cur", UriKind.Relative));
                    this.ToSetInkContentCursor(new Cursor(temp.Stream));
                }
                if (global.PaintEraserObj.mLineWidth == 20 || global.PaintEraserObj.mLineWidth == 25)
                {
                    var temp = System.Windows.Application.GetResourceStream(new Uri(@"Assets/Image/czx20.cur", UriKind.Relative));
                    this.ToSetInkContentCursor(new Cursor(temp.Stream));
                }

            }

        }

        /// <summary>
        /// Highlights the toolbox button for the current tool with a 1-unit border and a
        /// DeepSkyBlue background, and resets every other button to no border and a transparent
        /// background. Only the ptMove branch checks mPaintToolDlg for null; the other branches
        /// require the toolbox that Window_Loaded creates.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        public void UpdatePaintToolsUI()
        {
            if (global.pPaintType == global.PaintType.ptMove)
            {
                if (mPaintToolDlg != null)
                {
                    mPaintToolDlg.BtMove.BorderThickness = new Thickness(1, 1, 1, 1);
                    mPaintToolDlg.BtMove.Background = System.Windows.Media.Brushes.DeepSkyBlue;

                    mPaintToolDlg.BtLArbitrary.BorderThickness = new Thickness(0, 0, 0, 0);
                    mPaintToolDlg.BtLArbitrary.Background = System.Windows.Media.Brushes.Transparent;

                    mPaintToolDlg.BtLArbitrary1.BorderThickness = new Thickness(0, 0, 0, 0);
                    mPaintToolDlg.BtLArbitrary1.Background = System.Windows.Media.Brushes.Transparent;
                    mPaintToolDlg.BtLArbitrary2.BorderThickness = new Thickness(0, 0, 0, 0);
                    mPaintToolDlg.BtLArbitrary2.Background = System.Windows.Media.Brushes.Transparent;

                    mPaintToolDlg.BtLFlash.BorderThickness = new Thickness(0, 0, 0, 0);
                    mPaintToolDlg.BtLFlash.Background = System.Windows.Media.Brushes.Transparent;

                    mPaintToolDlg.BtGeom.BorderThickness = new Thickness(0, 0, 0, 0);
                    mPaintToolDlg.BtGeom.Background = System.Windows.Media.Brushes.Transparent;

                    mPaintToolDlg.BtFillGeom.BorderThickness = new Thickness(0, 0, 0, 0);
                    mPaintToolDlg.BtFillGeom.Background = System.Windows.Media.Brushes.Transparent;

                    mPaintToolDlg.BtEraser.BorderThickness = new Thickness(0, 0, 0, 0);
                    mPaintToolDlg.BtEraser.Background = System.Windows.Media.Brushes.Transparent;
                }
            }

            // All four line tools share one group of three buttons. Which of the three is lit
            // depends on global.PenType, not on the line type.
            if (global.pPaintType == global.PaintType.ptArbitraryL ||
                global.pPaintType == global.PaintType.ptArrowL ||
                global.pPaintType == global.PaintType.ptDottedL ||
                global.pPaintType == global.PaintType.ptStraightL)
            {

                mPaintToolDlg.BtMove.BorderThickness = new Thickness(0, 0, 0, 0);
                mPaintToolDlg.BtMove.Background = System.Windows.Media.Brushes.Transparent;

                mPaintToolDlg.BtLArbitrary.BorderThickness = new Thickness(0, 0, 0, 0);
                mPaintToolDlg.BtLArbitrary.Background = System.Windows.Media.Brushes.Transparent;
                mPaintToolDlg.BtLArbitrary1.BorderThickness = new Thickness(0, 0, 0, 0);
                mPaintToolDlg.BtLArbitrary1.Background = System.Windows.Media.Brushes.Transparent;
                mPaintToolDlg.BtLArbitrary2.BorderThickness = new Thickness(0, 0, 0, 0);
                mPaintToolDlg.BtLArbitrary2.Background = System.Windows.Media.Brushes.Transparent;

                // PenType 0, 1 or 2 lights BtLArbitrary, BtLArbitrary1 or BtLArbitrary2; any other
                // value leaves all three cleared.
                if (global.PenType == 0)
                {
                    mPaintToolDlg.BtLArbitrary.BorderThickness = new Thickness(1, 1, 1, 1);
                    mPaintToolDlg.BtLArbitrary.Background = System.Windows.Media.Brushes.DeepSkyBlue;
                }
                else if (global.PenType == 1)
                {
                    mPaintToolDlg.BtLArbitrary1.BorderThickness = new Thickness(1, 1, 1, 1);
                    mPaintToolDlg.BtLArbitrary1.Background = System.Windows.Media.Brushes.DeepSkyBlue;
                }
                else if (global.PenType == 2)
                {
                    mPaintToolDlg.BtLArbitrary2.BorderThickness = new Thickness(1, 1, 1, 1);
                    mPaintToolDlg.BtLArbitrary2.Background = System.Windows.Media.Brushes.DeepSkyBlue;
                }

                mPaintToolDlg.BtLFlash.BorderThickness = new Thickness(0, 0, 0, 0);
                mPaintToolDlg.BtLFlash.Background = System.Windows.Media.Brushes.Transparent;
                mPaintToolDlg.BtGeom.BorderThickness = new Thickness(0, 0, 0, 0);
                mPaintToolDlg.BtGeom.Background = System.Windows.Media.Brushes.Transparent;

                mPaintToolDlg.BtFillGeom.BorderThickness = new Thickness(0, 0, 0, 0);
                mPaintToolDlg.BtFillGeom.Background = System.Windows.Media.Brushes.Transparent;
                mPaintToolDlg.BtEraser.BorderThickness = new Thickness(0, 0, 0, 0);
                mPaintToolDlg.BtEraser.Background = System.Windows.Media.Brushes.Transparent;
            }

            if (global.pPaintType == global.PaintType.ptFlashL)
            {
                mPaintToolDlg.BtMove.BorderThickness = new Thickness(0, 0, 0, 0);
                mPaintToolDlg.BtMove.Background = System.Windows.Media.Brushes.Transparent;

                mPaintToolDlg.BtLArbitrary.BorderThickness = new Thickness(0, 0, 0, 0);
                mPaintToolDlg.BtLArbitrary.Background = System.Windows.Media.Brushes.Transparent;
                mPaintToolDlg.BtLArbitrary1.BorderThickness = new Thickness(0, 0, 0, 0);
                mPaintToolDlg.BtLArbitrary1.Background = System.Windows.Media.Brushes.Transparent;
                mPaintToolDlg.BtLArbitrary2.BorderThickness = new Thickness(0, 0, 0, 0);
                mPaintToolDlg.BtLArbitrary2.Background = System.Windows.Media.Brushes.Transparent;

                mPaintToolDlg.BtLFlash.BorderThickness = new Thickness(1, 1, 1, 1);
                mPaintToolDlg.BtLFlash.Background = System.Windows.Media.Brushes.DeepSkyBlue;

                mPaintToolDlg.BtGeom.BorderThickness = new Thickness(0, 0, 0, 0);
                mPaintToolDlg.BtGeom.Background = System.Windows.Media.Brushes.Transparent;

                mPaintToolDlg.BtFillGeom.BorderThickness = new Thickness(0, 0, 0, 0);
                mPaintToolDlg.BtFillGeom.Background = System.Windows.Media.Brushes.Transparent;
                mPaintToolDlg.BtEraser.BorderThickness = new Thickness(0, 0, 0, 0);
                mPaintToolDlg.BtEraser.Background = System.Windows.Media.Brushes.Transparent;
            }
            // The outlined shapes all light BtGeom.
            if (global.pPaintType == global.PaintType.ptRectangle ||
                global.pPaintType == global.PaintType.ptTriangle ||
                global.pPaintType == global.PaintType.ptCircular ||
                global.pPaintType == global.PaintType.ptDiamond)
            {
                mPaintToolDlg.BtMove.BorderThickness = new Thickness(0, 0, 0, 0);
                mPaintToolDlg.BtMove.Background = System.Windows.Media.Brushes.Transparent;

                mPaintToolDlg.BtLArbitrary.BorderThickness = new Thickness(0, 0, 0, 0);
                mPaintToolDlg.BtLArbitrary.Background = System.Windows.Media.Brushes.Transparent;
                mPaintToolDlg.BtLArbitrary1.BorderThickness = new Thickness(0, 0, 0, 0);
                mPaintToolDlg.BtLArbitrary1.Background = System.Windows.Media.Brushes.Transparent;
                mPaintToolDlg.BtLArbitrary2.BorderThickness = new Thickness(0, 0, 0, 0);
                mPaintToolDlg.BtLArbitrary2.Background = System.Windows.Media.Brushes.Transparent;

                mPaintToolDlg.BtLFlash.BorderThickness = new Thickness(0, 0, 0, 0);
                mPaintToolDlg.BtLFlash.Background = System.Windows.Media.Brushes.Transparent;

                mPaintToolDlg.BtGeom.BorderThickness = new Thickness(1, 1, 1, 1);
                mPaintToolDlg.BtGeom.Background = System.Windows.Media.Brushes.DeepSkyBlue;

                mPaintToolDlg.BtFillGeom.BorderThickness = new Thickness(0, 0, 0, 0);
                mPaintToolDlg.BtFillGeom.Background = System.Windows.Media.Brushes.Transparent;
                mPaintToolDlg.BtEraser.BorderThickness = new Thickness(0, 0, 0, 0);
                mPaintToolDlg.BtEraser.Background = System.Windows.Media.Brushes.Transparent;
            }
            // The filled shapes all light BtFillGeom.
            if (global.pPaintType == global.PaintType.ptFillRectangle ||
                global.pPaintType == global.PaintType.ptFillTriangle ||
                global.pPaintType == global.PaintType.ptFillCircular ||
                global.pPaintType == global.PaintType.ptFillDiamond)
            {
                mPaintToolDlg.BtMove.BorderThickness = new Thickness(0, 0, 0, 0);
                mPaintToolDlg.BtMove.Background = System.Windows.Media.Brushes.Transparent;

                mPaintToolDlg.BtLArbitrary.BorderThickness = new Thickness(0, 0, 0, 0);
                mPaintToolDlg.BtLArbitrary.Background = System.Windows.Media.Brushes.Transparent;
                mPaintToolDlg.BtLArbitrary1.BorderThickness = new Thickness(0, 0, 0, 0);
                mPaintToolDlg.BtLArbitrary1.Background = System.Windows.Media.Brushes.Transparent;
                mPaintToolDlg.BtLArbitrary2.BorderThickness = new Thickness(0, 0, 0, 0);
                mPaintToolDlg.BtLArbitrary2.Background = System.Windows.Media.Brushes.Transparent;

                mPaintToolDlg.BtLFlash.BorderThickness = new Thickness(0, 0, 0, 0);
                mPaintToolDlg.BtLFlash.Background = System.Windows.Media.Brushes.Transparent;

                mPaintToolDlg.BtGeom.BorderThickness = new Thickness(0, 0, 0, 0);
                mPaintToolDlg.BtGeom.Background = System.Windows.Media.Brushes.Transparent;

                mPaintToolDlg.BtFillGeom.BorderThickness = new Thickness(1, 1, 1, 1);
                mPaintToolDlg.BtFillGeom.Background = System.Windows.Media.Brushes.DeepSkyBlue;
                mPaintToolDlg.BtEraser.BorderThickness = new Thickness(0, 0, 0, 0);
                mPaintToolDlg.BtEraser.Background = System.Windows.Media.Brushes.Transparent;
            }

            // The eraser lights BtEraser alone.
            if (global.pPaintType == global.PaintType.ptEraser)
            {
                mPaintToolDlg.BtMove.BorderThickness = new Thickness(0, 0, 0, 0);
                mPaintToolDlg.BtMove.Background = System.Windows.Media.Brushes.Transparent;

                mPaintToolDlg.BtLArbitrary.BorderThickness = new Thickness(0, 0, 0, 0);
                mPaintToolDlg.BtLArbitrary.Background = System.Windows.Media.Brushes.Transparent;
                mPaintToolDlg.BtLArbitrary1.BorderThickness = new Thickness(0, 0, 0, 0);
                mPaintToolDlg.BtLArbitrary1.Background = System.Windows.Media.Brushes.Transparent;
                mPaintToolDlg.BtLArbitrary2.BorderThickness = new Thickness(0, 0, 0, 0);
                mPaintToolDlg.BtLArbitrary2.Background = System.Windows.Media.Brushes.Transparent;

                mPaintToolDlg.BtLFlash.BorderThickness = new Thickness(0, 0, 0, 0);
                mPaintToolDlg.BtLFlash.Background = System.Windows.Media.Brushes.Transparent;

                mPaintToolDlg.BtGeom.BorderThickness = new Thickness(0, 0, 0, 0);
                mPaintToolDlg.BtGeom.Background = System.Windows.Media.Brushes.Transparent;

                mPaintToolDlg.BtFillGeom.BorderThickness = new Thickness(0, 0, 0, 0);
                mPaintToolDlg.BtFillGeom.Background = System.Windows.Media.Brushes.Transparent;
                mPaintToolDlg.BtEraser.BorderThickness = new Thickness(1, 1, 1, 1);
                mPaintToolDlg.BtEraser.Background = System.Windows.Media.Brushes.DeepSkyBlue;
            }

        }

        //撤销
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        public void CmpItemInkUndo()
        {
            // Undoes the last annotation on the selected pane. Records in PaitRecordObjLi hold an
            // inktype (0 and 2 are strokes, 1 is a mark) and, for strokes, an inkChildIndex. Stale
            // records are purged first, then the last record's object is removed along with the
            // record. Example: records [0, 1, 2] with no strokes left and two children purge to
            // [1]; that record then removes both children and the last saved location, and the
            // list ends up empty. With no records at all, the pane is wiped.
            Canvas cnv = (Canvas)ControlPanel.FindName("cnvMuliScreen");
            if (cnv != null)
            {
                for (int i = 0; i < 32; i++)
                {
                    string CtlName = "ctlCmpScreen" + Convert.ToString(i);
                    CmpItem ctlCmp = (CmpItem)cnv.FindName(CtlName);
                    if (ctlCmp != null)
                    {
                        if (global.ScreenId == i)
                        {
                            //Ink
                            if (ctlCmp.PaitRecordObjLi.Count > 0)
                            {
                                // When no strokes remain on the surface, for example after
                                // erasing, every stroke record (type 0 or 2) is dropped, so undo
                                // never targets a stroke that is already gone.
                                if (ctlCmp.inkContent.Strokes.Count == 0)
                                {
                                    for (int j = 0; j < ctlCmp.PaitRecordObjLi.Count; j++)
                                    {
                                        if (ctlCmp.PaitRecordObjLi[j].inktype == 0 || ctlCmp.PaitRecordObjLi[j].inktype == 2)
                                        {
                                            ctlCmp.PaitRecordObjLi.RemoveAt(j);
                                            // RemoveAt shifts later entries down, so the scan
                                            // restarts from index 0 after each removal (j becomes
                                            // −1, then ++ makes it 0).
                                            j = -1;
                                        }
                                    }
                                }
                                // In the same way, when the surface holds no child elements, every
                                // mark record (type 1) is dropped.
                                if (ctlCmp.inkContent.Children.Count == 0)
                                {
                                    for (int j = 0; j < ctlCmp.PaitRecordObjLi.Count; j++)
                                    {
                                        if (ctlCmp.PaitRecordObjLi[j].inktype == 1)
                                        {
                                            ctlCmp.PaitRecordObjLi.RemoveAt(j);
                                            j = -1;
                                        }
                                    }
                                }

                                int reclen = ctlCmp.PaitRecordObjLi.Count;
                                // If the purge emptied the list, there is nothing left to undo.
                                if (reclen == 0)
                                {
                                    return;
                                }
                                int temptype = ctlCmp.PaitRecordObjLi[reclen - 1].inktype;
                                if (temptype == 0 || temptype == 2)       //0画线，1图标标记,2荧光
                                {
                                    if (ctlCmp.inkContent.Strokes.Count > 0)
                                    {
                                        // A stroke record removes the stroke at its stored index;
                                        // the index has to still be within range of the stroke
                                        // collection.
                                        ctlCmp.inkContent.Strokes.RemoveAt(ctlCmp.PaitRecordObjLi[reclen - 1].inkChildIndex);
                                    }
                                }
                                else
                                {
                                    // A mark record removes the last two child elements and the
                                    // last entry of pItemLocationsLi. The return below exits
                                    // before the record itself is removed.
                                    int lenchild = ctlCmp.inkContent.Children.Count;
                                    if (lenchild == 0)
                                    {
                                        return;
                                    }
                                    if (lenchild > 0)
                                    {
                                        ctlCmp.inkContent.Children.RemoveAt(lenchild - 1);
                                    }

                                    lenchild = ctlCmp.inkContent.Children.Count;
                                    if (lenchild > 0)
                                    {
                                        // The count is re-read after the first removal, so a
                                        // surface holding only one child loses just that one.
                                        ctlCmp.inkContent.Children.RemoveAt(lenchild - 1);
                                    }

                                    lenchild = ctlCmp.pItemLocationsLi.Count;
                                    if (lenchild > 0)
                                    {
                                        ctlCmp.pItemLocationsLi.RemoveAt(lenchild - 1);
                                    }
                                }
                                // The record is removed last, after the object it describes.
                                ctlCmp.PaitRecordObjLi.RemoveAt(reclen - 1);
                            }
                            else
                            {
                                // With no records at all, everything on the pane is cleared:
                                // strokes, children, saved locations and records.
                                ctlCmp.inkContent.Strokes.Clear();
                                ctlCmp.inkContent.Children.Clear();
                                ctlCmp.pItemLocationsLi.Clear();
                                ctlCmp.PaitRecordObjLi.Clear();
                            }
                        }
                    }
                }
            }


        }

        //清空
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        public void CmpItemInkClear()
        {
            // Empties the selected pane's strokes, child elements, saved locations and records all
            // together, so undo finds nothing left on it; the other panes are untouched.
            Canvas cnv = (Canvas)ControlPanel.FindName("cnvMuliScreen");
            if (cnv != null)
            {
                for (int i = 0; i < 32; i++)
                {
                    string CtlName = "ctlCmpScreen" + Convert.ToString(i);
                    CmpItem ctlCmp = (CmpItem)cnv.FindName(CtlName);
                    if (ctlCmp != null)
                    {
                        if (global.ScreenId == i)
                        {
                            ctlCmp.inkContent.Strokes.Clear();
                            ctlCmp.inkContent.Children.Clear();
                            ctlCmp.pItemLocationsLi.Clear();
                            ctlCmp.PaitRecordObjLi.Clear();
                        }
                    }
                }
            }
        }


        //设置画笔状态
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        public void SetCmpItemInkPen(int pen)
        {
            // Configures every pane for the current line tool. ptArbitraryL switches to Ink mode
            // with the colour and width of pen object A, B or C for pen 1, 2 or 3; any other pen
            // value applies a default DrawingAttributes, which is black and 2 × 2. The straight,
            // dotted and arrow tools set mode None, so the InkCanvas does not collect strokes
            // itself. Other tool types are left unchanged.
            Canvas cnv = (Canvas)ControlPanel.FindName("cnvMuliScreen");
            if (cnv != null)
            {
                for (int i = 0; i < 32; i++)
                {
                    string CtlName = "ctlCmpScreen" + Convert.ToString(i);
                    CmpItem ctlCmp = (CmpItem)cnv.FindName(CtlName);
                    if (ctlCmp != null)
                    {
                        var defatt = new System.Windows.Ink.DrawingAttributes();
                        if (global.pPaintType == global.PaintType.ptArbitraryL)
                        {
                            ctlCmp.inkContent.EditingMode = InkCanvasEditingMode.Ink;
                            if (pen == 1)
                            {
                                defatt.Color = (global.PaintArbitraryLObjA.mColor.Color);
                                // Width and height get the same value, so the tip is round and the
                                // stroke thickness is the same in every direction.
                                defatt.Width = global.PaintArbitraryLObjA.mLineWidth;
                                defatt.Height = global.PaintArbitraryLObjA.mLineWidth;
                            }
                            else if (pen == 2)
                            {
                                defatt.Color = (global.PaintArbitraryLObjB.mColor.Color);
                                defatt.Width = global.PaintArbitraryLObjB.mLineWidth;
                                defatt.Height = global.PaintArbitraryLObjB.mLineWidth;
                            }
                            else if (pen == 3)
                            {
                                defatt.Color = (global.PaintArbitraryLObjC.mColor.Color);
                                defatt.Width = global.PaintArbitraryLObjC.mLineWidth;
                                defatt.Height = global.PaintArbitraryLObjC.mLineWidth;
                            }
                            ctlCmp.inkContent.DefaultDrawingAttributes = defatt;
                        }
                        if (global.pPaintType == global.PaintType.ptStraightL)
                        {
                            ctlCmp.inkContent.EditingMode = InkCanvasEditingMode.None;
                        }
                        if (global.pPaintType == global.PaintType.ptDottedL)
                        {
                            ctlCmp.inkContent.EditingMode = InkCanvasEditingMode.None;
                        }
                        if (global.pPaintType == global.PaintType.ptArrowL)
                        {
                            ctlCmp.inkContent.EditingMode = InkCanvasEditingMode.None;
                        }
                    }
                }
            }
        }

        //设置荧光笔状态
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        public void SetCmpItemInkFlashPen()
        {
            Canvas cnv = (Canvas)ControlPanel.FindName("cnvMuliScreen");
            if (cnv != null)
            {
                for (int i = 0; i < 32; i++)
                {
                    string CtlName = "ctlCmpScreen" + Convert.ToString(i);
                    CmpItem ctlCmp = (CmpItem)cnv.FindName(CtlName);
                    if (ctlCmp != null)
                    {
                        // Applies the flash pen's colour and width to every pane in Ink mode,
                        // whatever the current pen number.
                        ctlCmp.inkContent.EditingMode = InkCanvasEditingMode.Ink;
                        var defatt = new System.Windows.Ink.DrawingAttributes();
                        defatt.Color = (global.PaintFlashLObj.mColor.Color);
                        defatt.Width = global.PaintFlashLObj.mLineWidth;
                        defatt.Height = global.PaintFlashLObj.mLineWidth;
                        ctlCmp.inkContent.DefaultDrawingAttributes = defatt;
                    }
                }
            }
        }

        //设置橡皮擦状态
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        public void SetCmpItemInkEraser()
        {
            // Puts every pane in point-erasing mode with a fixed 50 × 50 ellipse eraser.
            // PaintEraserObj.mLineWidth is not read here; it only picks the cursor in
            // SetInkContentCursor.
            Canvas cnv = (Canvas)ControlPanel.FindName("cnvMuliScreen");
            if (cnv != null)
            {
                for (int i = 0; i < 32; i++)
                {
                    string CtlName = "ctlCmpScreen" + Convert.ToString(i);
                    CmpItem ctlCmp = (CmpItem)cnv.FindName(CtlName);
                    if (ctlCmp != null)
                    {
                        ctlCmp.inkContent.EditingMode = InkCanvasEditingMode.EraseByPoint;
                        var defatt = new DrawingAttributes();
                        // The pane's current ink colour is carried over into the new drawing
                        // attributes, whose size is set to 50.
                        defatt.Color = ctlCmp.inkContent.DefaultDrawingAttributes.Color;
                        defatt.Width = 50;
                        defatt.Height = 50;

                        // EraseByPoint removes only the parts of strokes that this ellipse passes
                        // over, so a stroke crossed in the middle is split in two.
                        ctlCmp.inkContent.EraserShape = new EllipseStylusShape(50, 50);
                        ctlCmp.inkContent.DefaultDrawingAttributes = defatt;
                    }
                }
            }
        }
        #endregion



    }
}
