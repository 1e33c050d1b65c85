/*
 * Shows one image with an annotation canvas (inkContent) laid exactly over it, and lets the user
 * open, pan, zoom, rotate, annotate and save it. Opening an image sizes both elements to fit the
 * area above ToolPanel. Rotate, zoom, fit and pan each edit a clone of image1's TransformGroup and
 * assign that one clone to both elements, so drawings stay aligned with the picture. Mouse
 * handlers build shapes in inkContent.Children from global.pPaintType and the pen presets, record
 * their corners in pItemLocationsLi for eraser hit tests, and log each finished stroke or shape in
 * PaitRecordObjLi. Most actions raise SelectScreenClick first, and view changes also raise
 * UnionClick so a host can repeat them on other panes.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Media.Imaging;
using System.Windows.Shapes;
using System.IO;
using Microsoft.Win32;
using System.Windows.Ink;
using System.Runtime.InteropServices;
using System.Windows.Resources;

namespace ImagesCmp
{
    /// <summary>
    /// CmpItem.xaml 的交互逻辑
    /// </summary>
    public partial class CmpItem : UserControl
    {
        /// <summary>
        /// 自定义事件，用于标注选中屏幕
        /// </summary>
        public delegate void SelectScreenDelegate(int id);
        public delegate void FullScreenDelegate(int id);
        public delegate void OpenCamDelegate(int id);
        /// <summary>
        /// eventType codes used below: 0 left rotate, 1 right rotate, 2 zoom in, 3 zoom out, 4 fit,
        /// 5 pan. mx and my carry the pan offset for code 5 and are 0 for every other code.
        /// </summary>
        public delegate void UnionDelegate(int id,int eventType, double mx, double my);

        //自定义事件标注选中窗口
        public event SelectScreenDelegate SelectScreenClick;
        //自定义事件标注全屏
        public event FullScreenDelegate FullScreenClick;
        //自定义事件采集
        public event OpenCamDelegate OpenCamClick;
        //一体化事件
        public event UnionDelegate UnionClick;

        //计数旋转 0头朝下 1头朝左 2头朝上 3头朝右
        int RotateCount = 0;

        /// <summary>
        /// Sent with every event so the host can tell which pane raised it. The events are invoked
        /// without a null check, so handlers must be attached before the user clicks anything.
        /// </summary>
        public int id = 0;  //标识画面唯一性

        /// <summary>
        /// Written by SuitableSize: the offset that centres the fitted image inside the free area,
        /// and the fitted size.
        /// </summary>
        private double pImgShowStartX = 0;  //图像显示的起始点X坐标
        private double pImgShowStartY = 0;  //图像显示的起始点Y坐标
        private double pImgShowWidth = 0;   //当前图像宽度
        private double pImgShowHeight = 0;  //当前图像高度

        /// <summary>
        /// Written by CalculateTheFitScale as image width divided by its fitted display width; for
        /// a 1000 wide image shown 800 wide it is 1.25.
        /// </summary>
        double FactScale = 0; //放大到100%的比例
        /// <summary>
        /// Scale that fits the image again after a quarter turn; SuitableImg applies it when
        /// RotateCount is 1 or 3.
        /// </summary>
        double FitScale90 = 0;  //缩放到最适大小的0.9比例

        //图形集合，用于撤销和判断和保存时位置计算
        public List<PaitItemLocations> pItemLocationsLi = new List<PaitItemLocations>();

        /// <summary>
        /// One entry per finished freehand stroke, laser stroke or shape. The laser pen and the
        /// eraser search it to find which child or stroke to remove.
        /// </summary>
        public List<PaitRecordObj> PaitRecordObjLi = new List<PaitRecordObj>();

        /// <summary>
        /// During a drag X and Y hold the press point. Width and Height are then set to the release
        /// (or ellipse bottom-right) coordinates, so the Rect holds two corners, not a size.
        /// </summary>
        private Rect LocationRect;  //计算图像坐标
        private Line mline; //直线
        private Arrow mArrow; //箭头
        private System.Windows.Shapes.Path mPath; //长方体和圆路径
        private RectangleGeometry mRectangleGeometry; //长方体
        private EllipseGeometry mEllipseGeometry; //圆
        private Polyline mPolyline;  //三角形
        /// <summary>
        /// For rectangles mGeoPoint is the press anchor. For triangles and diamonds mGeoPoint2
        /// keeps the anchor and mGeoPoint follows the cursor. For circles mGeoPoint is overwritten
        /// with the cursor.
        /// </summary>
        private Point mGeoPoint = new Point();  
        private Point mGeoPoint2 = new Point();
        /// <summary>
        /// Kept in fields so UserControl_Unloaded can remove the same delegate instances that
        /// UserControl_Loaded added.
        /// </summary>
        private MouseButtonEventHandler iMouseDownEvent;
        private MouseButtonEventHandler iMouseUpEvent;
        private MouseEventHandler iMouseMoveEvent;
        private MouseWheelEventHandler iMouseWheelEvent;
        /// <summary>
        /// Pan and drawing in inkContent_MouseMove run only while this is false.
        /// </summary>
        bool isMultipointTouch = false; //是否触屏
        private double OpenImgWidth = 0; //打开图片宽度
        private double OpenImgHeight = 0;//打开图片高度
        /// <summary>
        /// Empty until OpenImage succeeds; SaveImage returns false while it is empty, and the save
        /// step re-reads this file from disk.
        /// </summary>
        string OpenImgPath = "";//打开图片路径

        //判断鼠标是否按下
        bool isMousedown = false;
        /// <summary>
        /// StartPosition is taken at mouse down; EndPosition is taken on each move while panning.
        /// </summary>
        Point StartPosition;    //鼠标开始移动
        Point EndPosition;  //鼠标移动结束

        /// <summary>
        /// Ids of the first two active touch devices; 0 marks a free slot.
        /// </summary>
        int td1 = 0;    //触摸点1
        int td2 = 0;    //触摸点2
        private TouchPoint movePos1 = null;//触摸移动结束
        private TouchPoint movePos2 = null;//触摸移动结束
        /// <summary>
        /// Finger distance at the last zoom step; 0 means no baseline yet, so the next two-finger
        /// move only records one.
        /// </summary>
        double tmpDistance = 0; //缩放的距离差
        /// <summary>
        /// Pinch zoom runs only while this is 0; TouchUp sets it back to 0.
        /// </summary>
        int rotate_Flag = 0;    //判断是否为旋转

        //判断形状是否相等
        bool dequals(double a, double b)
        {
            // Tolerance used to compare line slopes in JudgePointInObject.
            return Math.Abs(a - b)<0.1d;
        }

        //判断形状是否相等
        bool dequalsB(double a, double b)
        {
            // Tighter tolerance used when mouse up decides whether a new item is kept in
            // pItemLocationsLi.
            return Math.Abs(a - b) < 0.002d;
        }

        //绘图类型
        public enum PaintType
        {
            /// <summary>
            /// MouseLeftButtonUp casts global.PaintType to this enum by its integer value, so both
            /// enums must keep the same member order.
            /// </summary>
            ptMove, //非绘图
            ptArbitraryL,   //任意线
            ptStraightL,    //直线
            ptArrowL,   //箭头
            ptDottedL,  //虚线
            ptFlashL,   //激光笔
            ptTriangle, //三角形
            ptRectangle,    //长方体
            ptCircular, //圆
            ptEraser,   //橡皮擦
            ptDiamond,   //菱形0.2.0
            ptFillTriangle, //三角形(填充)0.3.0
            ptFillRectangle,    //长方体(填充)0.3.0
            ptFillCircular,   //圆(填充)0.3.0
            ptFillDiamond,   //菱形(填充)0.3.0
        }
        //记录图形位置
        public struct PaitItemLocations
        {
            /// <summary>
            /// X and Y are the smaller corner, Width and Height the larger corner, all in image1
            /// coordinates; reverse is true for a line whose start and end lie on the other
            /// diagonal of that box.
            /// </summary>
            public double X;
            public double Y;
            public double Width;
            public double Height;
            public bool reverse;
            public PaintType ptype;//记录图形标记，用于撤销
        }

        //记录绘画内容，用于撤销和判断是否有内容修改
        public struct PaitRecordObj
        {
            /// <summary>
            /// inktype is 0 for a freehand stroke, 1 for a shape child and 2 for a laser stroke.
            /// inkChildIndex is the count of earlier records of the same group when the record was
            /// made.
            /// </summary>
            public int inktype;//0.2.0为记录绘画 原为处理激光笔临时数据
            public int inkChildIndex;//记录标记index
        }

        /// <summary>
        /// SaveImage calls this with 0, 1, 2 or 3 for a bmp, jpg, png or ppm file name.
        /// </summary>
        [DllImport("DevCapture.dll", CallingConvention = CallingConvention.Cdecl)]
        public static extern void SetFormatType(int type);

        [DllImport("DevCapture.dll", CallingConvention = CallingConvention.Cdecl)]
        public static extern void SavePaintImage(byte[] path1,byte[] path2,byte[] path3);

        [DllImport("gdi32.dll")]
        public static extern bool DeleteObject(IntPtr hObject);


        //构造函数
        public CmpItem()
        {
            InitializeComponent();
        }

        //适应显示图片，并显示背景颜色
        void SuitableSize(double ImgWidth, double ImgHeight)
        {
            // The free area is the control minus ToolPanel's height; barsize and imgsize are the
            // width-to-height ratios of that area and of the image.
            double tmpWidth = this.ActualWidth;
            double tmpHeight = this.ActualHeight - ToolPanel.ActualHeight;
            double barsize = tmpWidth / tmpHeight;
            double imgsize = ImgWidth / ImgHeight;

            // Taken when the area is relatively wider than the image. Example: area 800x600 (1.33)
            // and image 1000x500 (2.0) take the else branch, giving 800x400.
            if (barsize > imgsize)//图片的宽高比大于界面的宽高比时
            {
                pImgShowHeight = tmpHeight;
                pImgShowWidth = tmpHeight * ImgWidth / ImgHeight;
            }
            else
            {
                pImgShowWidth = tmpWidth;
                pImgShowHeight = tmpWidth * ImgHeight / ImgWidth;
            }

            // Centres the image; in the example above the start becomes (0, 100).
            pImgShowStartX = (tmpWidth - pImgShowWidth) / 2;
            pImgShowStartY = (tmpHeight - pImgShowHeight) / 2;

            image1.SetValue(Canvas.LeftProperty, pImgShowStartX);
            image1.SetValue(Canvas.TopProperty, pImgShowStartY);
            image1.SetValue(WidthProperty, pImgShowWidth);
            image1.SetValue(HeightProperty, pImgShowHeight);

            // inkContent gets the same bounds, so points measured in image1 and in inkContent
            // coordinates match.
            inkContent.SetValue(Canvas.LeftProperty, pImgShowStartX);
            inkContent.SetValue(Canvas.TopProperty, pImgShowStartY);
            inkContent.SetValue(WidthProperty, pImgShowWidth);
            inkContent.SetValue(HeightProperty, pImgShowHeight);

        }

        //计算放大比例
        void CalculateTheFitScale(double pw, double ph)
        {
            // The 640 defaults are overwritten in every branch below.
            double pScalePW = 640;
            double pScalePH = 640;

            double tmpWidth = this.ActualWidth;
            double tmpHeight = this.ActualHeight - ToolPanel.ActualHeight;

            double imgWHScale = pw / ph;
            double panelWHScale = tmpWidth / tmpHeight;


            // pScalePW is the displayed width of the unrotated image. For area 800x600 and image
            // 1000x500 the image ratio 2.0 is not below 1.33, so pScalePW = 800 and FactScale =
            // 1.25.
            if (imgWHScale < panelWHScale)
            {
                pScalePW = tmpHeight / ph * pw;
            }
            else
            {
                pScalePW = tmpWidth;
            }

            FactScale = pw / pScalePW;

            // Second pass with the ratio inverted, as for a quarter-turned image. In the example
            // 0.5 < 1.33, so pScalePH = 600 and FitScale90 = 600 / 800 = 0.75, which shrinks the
            // turned 800 wide image to fit 600 high.
            imgWHScale = ph / pw;
            panelWHScale = tmpWidth / tmpHeight;

            if (imgWHScale < panelWHScale)
            {
                pScalePH = tmpHeight;

            }
            else
            {
                pScalePH = tmpWidth / ph * pw;
            }

            FitScale90 = pScalePH / pScalePW;
        }

        //打开某个文件 click
        private void OpenFileBt_Click(object sender, RoutedEventArgs e)
        {
            // Marks this pane selected before the dialog opens; SelectFile returns an empty string
            // on cancel.
            SelectScreenClick(id);
            string path = SelectFile();
            if (path == "")
            {
                return;
            }
            OpenImage(path, false);
        }

        //保存图片 click
        private void SaveBt_Click(object sender, RoutedEventArgs e)
        {
            SelectScreenClick(id);
            SaveImage();
        }

        //左旋转 click
        private void LeftRoBt_Click(object sender, RoutedEventArgs e)
        {
            SelectScreenClick(id);
            LeftRotate();
            // Code 0 lets the host repeat the left turn on linked panes; the other buttons send 1
            // to 4 in the same way.
            UnionClick(id, 0, 0.0d, 0.0d);
        }

        //右旋转 click
        private void RightRoBt_Click(object sender, RoutedEventArgs e)
        {
            SelectScreenClick(id);
            RightRotate();
            UnionClick(id, 1, 0.0d, 0.0d);
        }

        //扩大图片 click
        private void ZoomInBt_Click(object sender, RoutedEventArgs e)
        {
            SelectScreenClick(id);
            ZoomIn();
            UnionClick(id, 2, 0.0d, 0.0d);
        }

        //缩小图片 click
        private void ZoomOutBt_Click(object sender, RoutedEventArgs e)
        {
            SelectScreenClick(id);
            ZoomOut();
            UnionClick(id, 3, 0.0d, 0.0d);
        }

        //合适大小 click
        private void SuitableBt_Click(object sender, RoutedEventArgs e)
        {
            SelectScreenClick(id);
            SuitableImg();
            UnionClick(id, 4, 0.0d, 0.0d);
        }

        //全屏 click
        private void FullSnBt_Click(object sender, RoutedEventArgs e)
        {
            SelectScreenClick(id);
            // Full screen and capture are left to the host; this control only reports its id.
            FullScreenClick(id);
        }

        //打开采集 click
        private void OpenCamBt_Click(object sender, RoutedEventArgs e)
        {
            SelectScreenClick(id);
            OpenCamClick(id);
        }

        //打开图片
        public void OpenImage(string path, bool isdelete)
        {
            // The whole file is read into a byte array and decoded from a MemoryStream, so the
            // bitmap refers to the in-memory copy and not to the file stream that the using block
            // closes.
            using (BinaryReader reader = new BinaryReader(File.Open(path, FileMode.Open)))
            {
                OpenImgPath = path;
                FileInfo finfo = new FileInfo(path);
                int totalcount = (int)finfo.Length;
                byte[] btfile = new byte[totalcount];
                btfile = reader.ReadBytes((int)finfo.Length);
                reader.Close();
                BitmapImage bi = new BitmapImage();
                bi.BeginInit();
                bi.StreamSource = new MemoryStream(btfile);
                bi.EndInit();
                image1.Source = bi;

                GC.Collect();


                // Kept so UserControl_SizeChanged can refit without reloading; the same values set
                // the layout and the fit scale.
                OpenImgWidth = bi.Width;
                OpenImgHeight = bi.Height;
                SuitableSize(bi.Width, bi.Height);
                CalculateTheFitScale(bi.Width, bi.Height);
            }

        }

        //选择图片
        public string SelectFile()
        {
            OpenFileDialog openFileDialog = new OpenFileDialog();
            openFileDialog.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Desktop);
            // The filter label comes from application-level resource Filter_03; the patterns list
            // the accepted extensions.
            openFileDialog.Filter = System.Windows.Application.Current.Resources["Filter_03"] + "|*.bmp;*.ppm;*.pgm;*.pbm;*.jpg;*.jpeg;*.png;*.gif;";
            if (openFileDialog.ShowDialog() == true)
            {
                return openFileDialog.FileName;
            }
            return "";
        }

        //获取结果图
        public void GetResultImage(string path)
        {
            // Output is fixed at 1024x768, or 768x1024 when RotateCount is 1 or 3 so the shape
            // matches a quarter-turned image.
            Rect printRect = new Rect(0, 0, 1024, 768);
            if (RotateCount == 0 || RotateCount == 2) //头朝下或朝上
            {
                printRect = new Rect(0, 0, 1024, 768);

            }
            if (RotateCount == 1 || RotateCount == 3) //头朝左或朝右
            {
                printRect = new Rect(0, 0, 768, 1024);
            }


            Rect rect = new Rect();
            rect.X = printRect.X;
            rect.Y = printRect.Y;
            rect.Width = printRect.Width;
            rect.Height = printRect.Height;


            RectangleGeometry rg = new RectangleGeometry();
            rg.Rect = rect;
            // Renders inkContent stretched into that fixed size, then writes it as PNG; SaveImage
            // later stretches this layer again over the full image.
            RenderTargetBitmap renderBitmap = CopyUIElementToClipboard(inkContent, rect);
            FileStream fs = new FileStream(path, FileMode.Create, FileAccess.Write);
            PngBitmapEncoder encoder = new PngBitmapEncoder();
            encoder.Frames.Add(BitmapFrame.Create(renderBitmap));
            encoder.Save(fs);
            fs.Close();
            inkContent.Clip = null;
        }

        /// <summary>
        /// 将指定的元素保存指定的区域到剪贴板。
        /// </summary>
        /// <param name="ui">元素对象</param>
        /// <param name="rect">区域</param>
        /// <returns>返回处理后的图片。</returns>
        public RenderTargetBitmap CopyUIElementToClipboard(FrameworkElement ui, Rect rect)
        {
            double width = rect.Width;
            double height = rect.Height;
            // At 96 dpi one unit is one pixel, so the bitmap is exactly rect's width by height.
            RenderTargetBitmap renderBitmap = new RenderTargetBitmap((Int32)width, (Int32)height, 96, 96, PixelFormats.Default);
            DrawingVisual dv = new DrawingVisual();
            using (DrawingContext dc = dv.RenderOpen())
            {
                // The VisualBrush paints the element to fill the rectangle, so the element's whole
                // content is scaled into the output.
                VisualBrush vb = new VisualBrush(ui);
                dc.DrawRectangle(vb, null, new Rect(new System.Windows.Point(), new System.Windows.Size(width, height)));


            }
            renderBitmap.Render(dv);
            // Also puts the rendered bitmap on the system clipboard as a side effect of every
            // save.
            Clipboard.SetImage(renderBitmap);
            return renderBitmap;
        }

        //保存
        public bool SaveImage()
        {
            // Nothing has been opened, so there is no source image to combine with.
            if (OpenImgPath == "")
            {
                return false;
            }

            SaveFileDialog saveFileDialog = new SaveFileDialog();
            saveFileDialog.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Desktop);
            saveFileDialog.Filter = System.Windows.Application.Current.Resources["Filter_04"] + "|*.bmp|Jpeg|*.jpg|Png|*.png|Ppm|*.ppm";
            if (saveFileDialog.ShowDialog() == true)
            {
                //根据不同的扩展名，生成不同的图片  
                try
                {
                    #region
                    string path = saveFileDialog.FileName;
                    // The format is chosen from the last three characters of the name. A name like
                    // x.jpeg gives "peg", matches no branch and leaves the format type unchanged.
                    string path_ext = path.Substring(path.Length - 3, 3);

                    if (path_ext == "bmp")
                    {
                        SetFormatType(0);
                    }
                    else if (path_ext == "jpg")
                    {
                        SetFormatType(1);
                    }
                    else if (path_ext == "png")
                    {
                        SetFormatType(2);
                    }
                    else if (path_ext == "ppm")
                    {
                        SetFormatType(3);
                    }


                    string savePath;
                    string srcpath = OpenImgPath;

                    //根据不同的扩展名，生成不同的图片  
                    savePath = Environment.GetFolderPath(Environment.SpecialFolder.Personal) + "\\newiamegs.png";
                    //保存图像 
                    GetResultImage(savePath);

                    // The source is read again from disk rather than taken from image1, so zoom
                    // and pan are not applied to the output; only rotation is.
                    FileStream oldfs = File.Open(srcpath, FileMode.Open);

                    System.Drawing.Image iamgeSrc;
                    // Copying into a new Bitmap lets the decoded image and its stream be released
                    // before the file is closed.
                    using (System.Drawing.Image decodedSrc = System.Drawing.Image.FromStream(oldfs))
                    {
                        iamgeSrc = new System.Drawing.Bitmap(decodedSrc);
                    }
                    oldfs.Close();
                    // RotateCount 1, 2 and 3 map to 90, 180 and 270 degree clockwise turns, the
                    // same angles the rotate buttons set on the RotateTransform.
                    if (RotateCount == 3)
                    {
                        iamgeSrc.RotateFlip(System.Drawing.RotateFlipType.Rotate270FlipNone);
                    }
                    if (RotateCount == 2)
                    {
                        iamgeSrc.RotateFlip(System.Drawing.RotateFlipType.Rotate180FlipNone);
                    }
                    if (RotateCount == 1)
                    {
                        iamgeSrc.RotateFlip(System.Drawing.RotateFlipType.Rotate90FlipNone);
                    }


                    //标注层生成的图片  
                    System.Drawing.Image iamgePanel;
                    FileStream fs = File.Open(savePath, FileMode.Open);
                    using (System.Drawing.Image decodedPanel = System.Drawing.Image.FromStream(fs))
                    {
                        iamgePanel = new System.Drawing.Bitmap(decodedPanel);
                    }
                    fs.Close();
                    //合并后的图片对象  
                    System.Drawing.Image iamgeCombined = new System.Drawing.Bitmap(iamgeSrc.Width, iamgeSrc.Height);
                    System.Drawing.Graphics gCombined = System.Drawing.Graphics.FromImage(iamgeCombined);
                    //把2个图片组装在一起  
                    gCombined.DrawImage(iamgeSrc, 0, 0, iamgeSrc.Width, iamgeSrc.Height);
                    gCombined.DrawImage(iamgePanel, 0, 0, iamgeSrc.Width, iamgeSrc.Height);
                    iamgeCombined.Save(saveFileDialog.FileName);

                    gCombined.Dispose();
                    iamgeCombined.Dispose();
                    iamgePanel.Dispose();
                    iamgeSrc.Dispose();

                    #endregion
                }
                catch
                {
                    // Any exception while writing or combining makes the method return false; true
                    // means the combined file was saved.
                    return false;
                }
                return true;
            }
            return false;
        }

        //左旋转
        public void LeftRotate()
        {
            // The transform is edited on a clone and then reassigned. The group's children are
            // read by position: 0 translate, 1 scale, 2 rotate.
            TransformGroup transGroup = image1.RenderTransform as TransformGroup;
            TransformGroup tmp = transGroup.CloneCurrentValue();
            if (tmp != null)
            {
                RotateTransform ro = tmp.Children[2] as RotateTransform;
                image1.RenderTransformOrigin = new Point(0.5, 0.5);
                // RotateCount steps 0, 3, 2, 1, 0 and the angle is always 90 times RotateCount;
                // from 0, one left turn gives RotateCount 3 and angle 270.
                RotateCount--;
                if (RotateCount < 0)
                {
                    RotateCount = 3;
                }
                if (RotateCount == 0)
                {
                    ro.Angle = 0;
                }
                if (RotateCount == 1)
                {
                    ro.Angle = 90;
                }
                if (RotateCount == 2)
                {
                    ro.Angle = 180;
                }
                if (RotateCount == 3)
                {
                    ro.Angle = 270;
                }
            }
            // Both elements receive the same clone so annotations turn with the image.
            image1.RenderTransform = tmp;
            inkContent.RenderTransform = tmp;
        }

        //右旋转
        public void RightRotate()
        {
            TransformGroup transGroup = image1.RenderTransform as TransformGroup;
            TransformGroup tmp = transGroup.CloneCurrentValue();
            if (tmp != null)
            {
                RotateTransform ro = tmp.Children[2] as RotateTransform;
                image1.RenderTransformOrigin = new Point(0.5, 0.5);
                // Steps 0, 1, 2, 3, 0; from 3, one right turn gives 0 and angle 0.
                RotateCount++;
                if (RotateCount > 3)
                {
                    RotateCount = 0;
                }
                if (RotateCount == 0)
                {
                    ro.Angle = 0;
                }
                if (RotateCount == 1)
                {
                    ro.Angle = 90;
                }
                if (RotateCount == 2)
                {
                    ro.Angle = 180;
                }
                if (RotateCount == 3)
                {
                    ro.Angle = 270;
                }
            }
            image1.RenderTransform = tmp;
            inkContent.RenderTransform = tmp;
        }

        //放大
        public void ZoomIn()
        {
            TransformGroup transGroup = image1.RenderTransform as TransformGroup;
            TransformGroup tmp = transGroup.CloneCurrentValue();
            ScaleTransform sa = null;
            if (tmp != null)
            {
                sa = tmp.Children[1] as ScaleTransform;
                image1.RenderTransformOrigin = new Point(0.5, 0.5);
                // Each step adds 0.05 to both axes with a ceiling of 5; from 4.98 the result 5.03
                // is clamped to 5.
                sa.ScaleX = sa.ScaleX + 0.05;
                sa.ScaleY = sa.ScaleY + 0.05;
                if (sa.ScaleX > 5)
                {
                    sa.ScaleX = 5;
                    sa.ScaleY = 5;
                }
            }
            image1.RenderTransform = tmp;
            inkContent.RenderTransform = tmp;
        }

        //缩小
        public void ZoomOut()
        {
            TransformGroup transGroup = image1.RenderTransform as TransformGroup;
            TransformGroup tmp = transGroup.CloneCurrentValue();
            if (tmp != null)
            {
                ScaleTransform sa = tmp.Children[1] as ScaleTransform;
                image1.RenderTransformOrigin = new Point(0.5, 0.5);
                // Each step subtracts 0.05 with a floor of 0.5; from 0.52 the result 0.47 is
                // clamped to 0.5.
                sa.ScaleX = sa.ScaleX - 0.05;
                sa.ScaleY = sa.ScaleY - 0.05;
                if (sa.ScaleX < 0.5)
                {
                    sa.ScaleX = 0.5;
                    sa.ScaleY = 0.5;
                }
            }
            image1.RenderTransform = tmp;
            inkContent.RenderTransform = tmp;
        }

        //合适大小
        public void SuitableImg()
        {
            TransformGroup transGroup = image1.RenderTransform as TransformGroup;
            TransformGroup tmp = transGroup.CloneCurrentValue();
            if (tmp != null)
            {
                ScaleTransform sa = tmp.Children[1] as ScaleTransform;
                image1.RenderTransformOrigin = new Point(0.5, 0.5);
                // Unturned, scale 1 restores the SuitableSize fit. Quarter-turned, FitScale90
                // (0.75 in the CalculateTheFitScale example) keeps the turned image inside the
                // area.
                if ((RotateCount == 0) || (RotateCount == 2))
                {
                    sa.ScaleX = 1 * 1;
                    sa.ScaleY = 1 * 1;
                }
                if ((RotateCount == 1) || (RotateCount == 3))
                {
                    sa.ScaleX = 1 * FitScale90;
                    sa.ScaleY = 1 * FitScale90;
                }

                // Fitting also clears any pan.
                TranslateTransform tl = tmp.Children[0] as TranslateTransform;
                tl.X = 0;
                tl.Y = 0;
            }
            image1.RenderTransform = tmp;
            inkContent.RenderTransform = tmp;
        }

        //判断坐标点是否在物体上
        private bool JudgePointInObject(PaitItemLocations pItem, Point p)
        {
            #region
            // A line is hit when the point is inside its corner box and its slope from the start
            // corner is within 0.1 of the line's slope. Example: line (10,10) to (110,60) has
            // slope 0.5; point (50,30) gives 20/40 = 0.5, a hit.
            if ((pItem.ptype == PaintType.ptStraightL) || (pItem.ptype == PaintType.ptDottedL) || (pItem.ptype == PaintType.ptArrowL))
            {
                if ((p.X >= pItem.X) && (p.X <= pItem.Width) && (p.Y >= pItem.Y) && (p.Y <= pItem.Height))
                {
                    if (pItem.Width != pItem.X)
                    {
                        double pRx = pItem.X;
                        double pRy = pItem.Y;
                        double pRW = pItem.Width;
                        double pRH = pItem.Height;
                        // For a reversed line the endpoints are (X, Height) and (Width, Y), so the
                        // slope is measured from the lower-left corner instead.
                        if (pItem.reverse)
                        {
                            pRx = pItem.X;
                            pRy = pItem.Height;
                            pRW = pItem.Width;
                            pRH = pItem.Y;

                        }

                        double xxxf = (pRH - pRy) / (pRW - pRx);
                        double yyyf = (p.Y - pRy) / ((p.X - pRx));
                        if (dequals(xxxf, yyyf))
                        {
                            return true;
                        }
                    }
                    else
                    {
                        // A vertical line has no finite slope, so being inside its box counts as a
                        // hit.
                        return true;
                    }
                }
            }
            #endregion
            #region    
            // Every closed shape, filled or not, is hit anywhere inside its corner box, not only
            // on its outline.
            if ((pItem.ptype == PaintType.ptTriangle) || (pItem.ptype == PaintType.ptRectangle) || (pItem.ptype == PaintType.ptCircular) ||
                (pItem.ptype == PaintType.ptDiamond) || (pItem.ptype == PaintType.ptFillTriangle) || (pItem.ptype == PaintType.ptFillRectangle) ||
                (pItem.ptype == PaintType.ptFillCircular) || (pItem.ptype == PaintType.ptFillDiamond))
            {
                if ((p.X >= pItem.X) && (p.X <= pItem.Width) && (p.Y >= pItem.Y) && (p.Y <= pItem.Height))
                {
                    return true;
                }

            }
            #endregion
            return false;
        }

        //移动画面
        public void MoveImage(double mx, double my)
        {
            TransformGroup transGroup = image1.RenderTransform as TransformGroup;
            TransformGroup tmp = transGroup.CloneCurrentValue();
            if (tmp != null)
            {
                TranslateTransform tl = tmp.Children[0] as TranslateTransform;
                double tmp1 = mx;
                double tmp2 = my;
                // The offset is added to the translate, the first child of the group, so it moves
                // the image before scale and rotation are applied.
                tl.X = tl.X + tmp1;
                tl.Y = tl.Y + tmp2;



            }
            inkContent.RenderTransform = tmp;
            image1.RenderTransform = tmp;

        }

        private void inkContent_MouseWheel(object sender, MouseWheelEventArgs e)
        {
            // Only the sign of Delta matters: each wheel event is one 0.05 zoom step, and a Delta
            // of 0 falls into the zoom-out branch.
            double f = e.Delta / 5000.0;
            if (f > 0)
            {
                ZoomIn();
                UnionClick(id, 2, 0.0d, 0.0d);
            }
            else
            {
                ZoomOut();
                UnionClick(id, 3, 0.0d, 0.0d);
            }
        }

        private void inkContent_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {
            // Any press selects this pane. StartPosition is in inkContent coordinates, which match
            // image1 because both share bounds and transform.
            SelectScreenClick(id);
            isMousedown = true;
            StartPosition = e.GetPosition(inkContent);

            if (global.isDrawing)
            {

                #region

                // The line starts with zero length at the press point; MouseMove moves its second
                // end.
                if (global.pPaintType == global.PaintType.ptStraightL) //直线
                {
                    mline = new Line();
                    Point pR = new Point();
                    pR = Mouse.GetPosition(image1);
                    // PenType 0, 1 and 2 select presets A, B and C; any other value leaves the
                    // default stroke.
                    if (global.PenType == 0)
                    {
                        mline.Stroke = global.PaintStraightLObjA.mColor;
                        mline.StrokeThickness = global.PaintStraightLObjA.mLineWidth;
                    }
                    else if (global.PenType == 1)
                    {
                        mline.Stroke = global.PaintStraightLObjB.mColor;
                        mline.StrokeThickness = global.PaintStraightLObjB.mLineWidth;
                    }
                    else if (global.PenType == 2)
                    {
                        mline.Stroke = global.PaintStraightLObjC.mColor;
                        mline.StrokeThickness = global.PaintStraightLObjC.mLineWidth;
                    }

                    mline.X1 = pR.X;
                    mline.Y1 = pR.Y;
                    mline.X2 = pR.X;
                    mline.Y2 = pR.Y;

                    inkContent.Children.Add(mline);
                    // Stores the press point as the first corner for the bounds recorded at mouse
                    // up.
                    LocationRect.X = pR.X;
                    LocationRect.Y = pR.Y;


                }

                if (global.pPaintType == global.PaintType.ptDottedL) //虚线
                {
                    mline = new Line();
                    Point pR = new Point();
                    pR = Mouse.GetPosition(image1);
                    if (global.PenType == 0)
                    {
                        mline.Stroke = global.PaintDottedLObjA.mColor;
                        mline.StrokeThickness = global.PaintDottedLObjA.mLineWidth;
                    }
                    else if (global.PenType == 1)
                    {
                        mline.Stroke = global.PaintDottedLObjB.mColor;
                        mline.StrokeThickness = global.PaintDottedLObjB.mLineWidth;
                    }
                    else if (global.PenType == 2)
                    {
                        mline.Stroke = global.PaintDottedLObjC.mColor;
                        mline.StrokeThickness = global.PaintDottedLObjC.mLineWidth;
                    }

                    mline.X1 = pR.X;
                    mline.Y1 = pR.Y;
                    mline.X2 = pR.X;
                    mline.Y2 = pR.Y;

                    // Dash and gap of 1 each, measured in multiples of the stroke thickness.
                    DoubleCollection doubleCollection = new DoubleCollection();
                    doubleCollection.Add(1);
                    doubleCollection.Add(1);
                    mline.StrokeDashArray = doubleCollection;//虚线间隔
                    inkContent.Children.Add(mline);
                    LocationRect.X = pR.X;
                    LocationRect.Y = pR.Y;


                }

                if (global.pPaintType == global.PaintType.ptArrowL) //箭头
                {
                    mArrow = new Arrow();
                    Point pR = new Point();
                    pR = Mouse.GetPosition(image1);
                    if (global.PenType == 0)
                    {
                        mArrow.Stroke = global.PaintArrowLObjA.mColor;
                    }
                    else if (global.PenType == 1)
                    {
                        mArrow.Stroke = global.PaintArrowLObjB.mColor;
                    }
                    else if (global.PenType == 2)
                    {
                        mArrow.Stroke = global.PaintArrowLObjC.mColor;
                    }

                    mArrow.X1 = pR.X;
                    mArrow.Y1 = pR.Y;
                    mArrow.X2 = pR.X;
                    mArrow.Y2 = pR.Y;
                    // The arrow starts with zero thickness and head size so nothing shows until
                    // the first move sets its size.
                    mArrow.StrokeThickness = 0d;
                    mArrow.HeadHeight = 0d;
                    mArrow.HeadWidth = 0d;

                    inkContent.Children.Remove(mArrow);
                    inkContent.Children.Add(mArrow);
                    LocationRect.X = pR.X;
                    LocationRect.Y = pR.Y;


                }

                if (global.pPaintType == global.PaintType.ptRectangle || global.pPaintType == global.PaintType.ptFillRectangle) //长方体
                {
                    mPath = new System.Windows.Shapes.Path();
                    mRectangleGeometry = new RectangleGeometry();
                    mPath.Data = mRectangleGeometry;
                    Point pR = new Point();
                    pR = Mouse.GetPosition(image1);
                    // mGeoPoint is the rectangle's fixed corner; MouseMove builds the Rect from it
                    // and the cursor.
                    mGeoPoint = pR;
                    Rect _Rect = new Rect(mGeoPoint, mGeoPoint);
                    mRectangleGeometry.Rect = _Rect;
                    inkContent.Children.Add(mPath);
                    LocationRect.X = pR.X;
                    LocationRect.Y = pR.Y;

                }

                if (global.pPaintType == global.PaintType.ptCircular || global.pPaintType == global.PaintType.ptFillCircular) //圆
                {
                    mPath = new System.Windows.Shapes.Path();
                    mEllipseGeometry = new EllipseGeometry();
                    mPath.Data = mEllipseGeometry;
                    Point pR = new Point();
                    pR = Mouse.GetPosition(image1);
                    // The circle is centred on the press point with radius 0 until the mouse
                    // moves.
                    mEllipseGeometry.Center = pR;
                    mEllipseGeometry.RadiusX = pR.X - mEllipseGeometry.Center.X;
                    mEllipseGeometry.RadiusY = pR.Y - mEllipseGeometry.Center.Y;
                    inkContent.Children.Add(mPath);
                    LocationRect.X = mEllipseGeometry.Bounds.X;
                    LocationRect.Y = mEllipseGeometry.Bounds.Y;


                }

                if (global.pPaintType == global.PaintType.ptTriangle || global.pPaintType == global.PaintType.ptFillTriangle)//三角形
                {
                    Point pR = new Point();
                    mPolyline = new Polyline();
                    pR = Mouse.GetPosition(image1);
                    mGeoPoint = pR;
                    PointCollection pointCollTP = new PointCollection();
                    Point pt = new Point();
                    Point pt2 = new Point();
                    pt = mGeoPoint;
                    // All four points start at the press point; mGeoPoint2 keeps it as the base
                    // corner that MouseMove reads.
                    mGeoPoint2 = mGeoPoint;
                    pt2 = mGeoPoint;
                    pointCollTP.Add(mGeoPoint);
                    pointCollTP.Add(mGeoPoint2);
                    pointCollTP.Add(pt);
                    pointCollTP.Add(pt2);
                    mPolyline.Points = pointCollTP;
                    inkContent.Children.Add(mPolyline);
                    LocationRect.X = pR.X;
                    LocationRect.Y = pR.Y;

                }

                if (global.pPaintType == global.PaintType.ptDiamond || global.pPaintType == global.PaintType.ptFillDiamond)//菱形
                {
                    Point pR = new Point();
                    mPolyline = new Polyline();
                    pR = Mouse.GetPosition(image1);
                    mGeoPoint = pR;
                    PointCollection pointCollTP = new PointCollection();
                    // Two points at the press point; MouseMove replaces them with the five diamond
                    // points.
                    mGeoPoint2 = mGeoPoint;
                    pointCollTP.Add(mGeoPoint);
                    pointCollTP.Add(mGeoPoint2);
                    mPolyline.Points = pointCollTP;
                    inkContent.Children.Add(mPolyline);
                    LocationRect.X = pR.X;
                    LocationRect.Y = pR.Y;

                }

                // A press with the laser pen removes only the newest laser stroke: the last record
                // with inktype 2 gives the index to remove from Strokes, then its record is
                // dropped. Example: records [0,2,2] remove the stroke at the third record's index.
                if (global.pPaintType == global.PaintType.ptFlashL)
                {
                    if (inkContent.Strokes.Count > 0)
                    {
                        for (int i = PaitRecordObjLi.Count - 1; i > -1; i--)
                        {
                            if (PaitRecordObjLi[i].inktype == 2)
                            {
                                inkContent.Strokes.RemoveAt(PaitRecordObjLi[i].inkChildIndex);
                                PaitRecordObjLi.RemoveAt(i);
                                return;
                            }
                        }
                    }


                }

                #endregion




            }

        }

        //鼠标左键释放
        private void inkContent_MouseLeftButtonUp(object sender, MouseButtonEventArgs e)
        {
            // Only closed drag shapes and straight, dotted and arrow lines get corner records
            // here; circles are handled below, and eraser, freehand, move and laser make none.
            if (global.isDrawing && isMousedown)
            {
                if (global.pPaintType != global.PaintType.ptCircular)
                {
                    if (global.pPaintType != global.PaintType.ptEraser)
                    {
                        if (global.pPaintType != global.PaintType.ptArbitraryL)
                        {
                            if (global.pPaintType != global.PaintType.ptMove)
                            {
                                if (global.pPaintType != global.PaintType.ptFlashL)
                                {
                                    PaitItemLocations pItem1 = new PaitItemLocations();

                                    Point pR = new Point();
                                    pR = Mouse.GetPosition(image1);
                                    // The release point is stored in Width and Height as the
                                    // second corner.
                                    LocationRect.Width = pR.X;
                                    LocationRect.Height = pR.Y;
                                    // reverse is set when the drag goes down-left or up-right.
                                    // Example: press (100,50), release (40,90) gives reverse, then
                                    // swapping X yields X 40, Y 50, Width 100, Height 90.
                                    if ((((pR.X < LocationRect.X) && (pR.Y > LocationRect.Y)) || ((pR.X > LocationRect.X) && (pR.Y < LocationRect.Y))))
                                    {
                                        pItem1.reverse = true;
                                    }
                                    if (pR.X < LocationRect.X)
                                    {
                                        double tmpD = LocationRect.X;
                                        LocationRect.X = pR.X;
                                        LocationRect.Width = tmpD;
                                    }
                                    if (pR.Y < LocationRect.Y)
                                    {
                                        double tmpD = LocationRect.Y;

                                        LocationRect.Y = pR.Y;
                                        LocationRect.Height = tmpD;
                                    }
                                    pItem1.X = LocationRect.X;
                                    pItem1.Y = LocationRect.Y;
                                    pItem1.Width = LocationRect.Width;
                                    pItem1.Height = LocationRect.Height;
                                    pItem1.ptype = (PaintType)global.pPaintType;

                                    // Items whose stored right or bottom coordinate is within
                                    // 0.002 of 0 are not recorded.
                                    if (!dequalsB(0, pItem1.Width) && !dequalsB(0, pItem1.Height))
                                    {
                                        pItemLocationsLi.Add(pItem1);
                                    }

                                }
                            }
                        }
                    }
                }

                // The circle's corners come from the ellipse bounds copied into LocationRect
                // during MouseMove, and reverse stays false.
                if (global.pPaintType == global.PaintType.ptCircular)
                {
                    PaitItemLocations pItem2 = new PaitItemLocations();
                    pItem2.X = LocationRect.X;
                    pItem2.Y = LocationRect.Y;
                    pItem2.Width = LocationRect.Width;
                    pItem2.Height = LocationRect.Height;
                    pItem2.ptype = (PaintType)global.pPaintType;
                    if (!dequalsB(0, pItem2.Width) && !dequalsB(0, pItem2.Height))
                    {
                        pItemLocationsLi.Add(pItem2);
                    }
                }

                if (global.pPaintType != global.PaintType.ptEraser)
                {
                    PaitRecordObj RecordObj = new PaitRecordObj();

                    // Freehand and laser strokes share one counter. The new inkChildIndex is the
                    // number of earlier inktype 0 or 2 records. Example: records [0,1,2] give a
                    // new stroke index 2.
                    if ((global.pPaintType == global.PaintType.ptArbitraryL) || global.pPaintType == global.PaintType.ptFlashL)
                    {
                        if (global.pPaintType == global.PaintType.ptArbitraryL)
                        {
                            RecordObj.inktype = 0;
                        }
                        if (global.pPaintType == global.PaintType.ptFlashL)
                        {
                            RecordObj.inktype = 2;
                        }
                        if (PaitRecordObjLi.Count == 0)
                        {
                            RecordObj.inkChildIndex = 0;
                        }
                        else
                        {
                            int ink = 0;
                            for (int i = 0; i < PaitRecordObjLi.Count; i++)
                            {
                                if (PaitRecordObjLi[i].inktype == 0 || PaitRecordObjLi[i].inktype == 2)
                                {
                                    ink = ink + 1;
                                }
                            }
                            RecordObj.inkChildIndex = ink;
                        }

                    }
                    else
                    {
                        // Shapes count only earlier inktype 1 records; with records [0,1,2] a new
                        // shape gets index 1.
                        RecordObj.inktype = 1;
                        if (PaitRecordObjLi.Count == 0)
                        {
                            RecordObj.inkChildIndex = 0;
                        }
                        else
                        {
                            int tc = 0;
                            for (int i = 0; i < PaitRecordObjLi.Count; i++)
                            {
                                if (PaitRecordObjLi[i].inktype == 1)
                                {
                                    tc = tc + 1;
                                }
                            }
                            RecordObj.inkChildIndex = tc;
                        }
                    }
                    PaitRecordObjLi.Add(RecordObj);

                }

            }


            // Cleared on every release, which also ends a pan started with drawing off.
            isMousedown = false;
        }

        //鼠标左键移动
        private void inkContent_MouseMove(object sender, MouseEventArgs e)
        {
            #region
            // Panning with drawing off. Both positions are in the element's own coordinates, so
            // each move shifts it by the gap between the grab point and the cursor, bringing the
            // grab point back under the cursor.
            if (e.LeftButton == MouseButtonState.Pressed && global.isDrawing == false && isMousedown && isMultipointTouch == false)
            {
                EndPosition = e.GetPosition(image1);
                double x = EndPosition.X - StartPosition.X;
                double y = EndPosition.Y - StartPosition.Y;
                MoveImage(x, y);
                // Code 5 passes the same offset so linked panes pan by it too.
                UnionClick(id, 5, x, y);
            }
            #endregion

            #region
            if (e.LeftButton == MouseButtonState.Pressed && global.isDrawing && isMousedown && isMultipointTouch == false)
            {

                #region

                if (global.pPaintType == global.PaintType.ptStraightL) //直线
                {
                    Point pR = new Point();
                    pR = Mouse.GetPosition(image1);
                    // Pen settings are reapplied on every move, so a preset changed mid-drag takes
                    // effect at once.
                    mline.StrokeStartLineCap = PenLineCap.Round;
                    mline.StrokeEndLineCap = PenLineCap.Round;
                    if (global.PenType == 0)
                    {
                        mline.Stroke = global.PaintStraightLObjA.mColor;
                        mline.StrokeThickness = global.PaintStraightLObjA.mLineWidth;
                    }
                    else if (global.PenType == 1)
                    {
                        mline.Stroke = global.PaintStraightLObjB.mColor;
                        mline.StrokeThickness = global.PaintStraightLObjB.mLineWidth;
                    }
                    else if (global.PenType == 2)
                    {
                        mline.Stroke = global.PaintStraightLObjC.mColor;
                        mline.StrokeThickness = global.PaintStraightLObjC.mLineWidth;
                    }

                    mline.X2 = pR.X;
                    mline.Y2 = pR.Y;

                }
                if (global.pPaintType == global.PaintType.ptDottedL) //虚线
                {
                    Point pR = new Point();
                    pR = Mouse.GetPosition(image1);
                    mline.StrokeStartLineCap = PenLineCap.Round;
                    mline.StrokeEndLineCap = PenLineCap.Round;
                    if (global.PenType == 0)
                    {
                        mline.Stroke = global.PaintDottedLObjA.mColor;
                        mline.StrokeThickness = global.PaintDottedLObjA.mLineWidth;
                    }
                    else if (global.PenType == 1)
                    {
                        mline.Stroke = global.PaintDottedLObjB.mColor;
                        mline.StrokeThickness = global.PaintDottedLObjB.mLineWidth;
                    }
                    else if (global.PenType == 2)
                    {
                        mline.Stroke = global.PaintDottedLObjC.mColor;
                        mline.StrokeThickness = global.PaintDottedLObjC.mLineWidth;
                    }

                    mline.X2 = pR.X;
                    mline.Y2 = pR.Y;

                    // Same 1,1 dash as at mouse down.
                    DoubleCollection doubleCollection = new DoubleCollection();
                    doubleCollection.Add(1);
                    doubleCollection.Add(1);
                    mline.StrokeDashArray = doubleCollection;//虚线间隔

                }

                if (global.pPaintType == global.PaintType.ptArrowL)//箭头
                {
                    mArrow.StrokeStartLineCap = PenLineCap.Round;
                    mArrow.StrokeEndLineCap = PenLineCap.Round;
                    if (global.PenType == 0)
                    {
                        mArrow.StrokeThickness = global.PaintArrowLObjA.mLineWidth;
                        // The head is twice the line width in both directions.
                        mArrow.HeadHeight = global.PaintArrowLObjA.mLineWidth * 2;
                        mArrow.HeadWidth = global.PaintArrowLObjA.mLineWidth * 2;
                        mArrow.Stroke = global.PaintArrowLObjA.mColor;
                    }
                    else if (global.PenType == 1)
                    {
                        mArrow.StrokeThickness = global.PaintArrowLObjB.mLineWidth;
                        mArrow.HeadHeight = global.PaintArrowLObjB.mLineWidth * 2;
                        mArrow.HeadWidth = global.PaintArrowLObjB.mLineWidth * 2;
                        mArrow.Stroke = global.PaintArrowLObjB.mColor;
                    }
                    else if (global.PenType == 2)
                    {
                        mArrow.StrokeThickness = global.PaintArrowLObjC.mLineWidth;
                        mArrow.HeadHeight = global.PaintArrowLObjC.mLineWidth * 2;
                        mArrow.HeadWidth = global.PaintArrowLObjC.mLineWidth * 2;
                        mArrow.Stroke = global.PaintArrowLObjC.mColor;
                    }
                    Point pR = new Point();
                    pR = Mouse.GetPosition(image1);
                    mArrow.X2 = pR.X;
                    mArrow.Y2 = pR.Y;
                }

                if (global.pPaintType == global.PaintType.ptRectangle || global.pPaintType == global.PaintType.ptFillRectangle) //长方体
                {
                    // mPath is created only if mouse down did not already create it.
                    if (mPath == null)
                    {
                        mPath = new System.Windows.Shapes.Path();
                    }
                    if (global.pPaintType == global.PaintType.ptRectangle)
                    {
                        mPath.Stroke = global.PaintRectObj.mColor;
                        mPath.StrokeStartLineCap = PenLineCap.Round;
                        mPath.StrokeThickness = global.PaintRectObj.mLineWidth;
                    }
                    else if (global.pPaintType == global.PaintType.ptFillRectangle)
                    {
                        mPath.Fill = global.PaintFillRectObj.mColor;
                    }

                    mPath.Data = mRectangleGeometry;
                    Point pR = new Point();
                    pR = Mouse.GetPosition(image1);
                    // Rect normalises the two corners, so dragging in any direction gives a
                    // positive-size rectangle.
                    Rect _Rect = new Rect(mGeoPoint, pR);
                    mRectangleGeometry.Rect = _Rect;
                }

                if (global.pPaintType == global.PaintType.ptCircular || global.pPaintType == global.PaintType.ptFillCircular) //圆
                {
                    if (mPath == null)
                    {
                        mPath = new System.Windows.Shapes.Path();
                    }
                    if (global.pPaintType == global.PaintType.ptCircular)
                    {
                        mPath.Stroke = global.PaintCirlObj.mColor;
                        mPath.StrokeThickness = global.PaintCirlObj.mLineWidth;
                    }
                    else if (global.pPaintType == global.PaintType.ptFillCircular)
                    {
                        mPath.Fill = global.PaintFillCirlObj.mColor;
                    }
                    mPath.Data = mEllipseGeometry;
                    mGeoPoint = Mouse.GetPosition(image1);

                    // Radii follow the cursor's offset from the centre on each axis; the ellipse
                    // bounds are then copied into LocationRect for mouse up.
                    mEllipseGeometry.RadiusX = mGeoPoint.X - mEllipseGeometry.Center.X;
                    mEllipseGeometry.RadiusY = mGeoPoint.Y - mEllipseGeometry.Center.Y;
                    LocationRect.X = mEllipseGeometry.Bounds.TopLeft.X;
                    LocationRect.Y = mEllipseGeometry.Bounds.TopLeft.Y;
                    LocationRect.Width = mEllipseGeometry.Bounds.BottomRight.X;
                    LocationRect.Height = mEllipseGeometry.Bounds.BottomRight.Y;

                }

                if (global.pPaintType == global.PaintType.ptTriangle || global.pPaintType == global.PaintType.ptFillTriangle)//三角形
                {
                    if (mPolyline == null)
                    {
                        mPolyline = new Polyline();

                    }
                    Point pR = new Point();
                    pR = Mouse.GetPosition(image1);
                    mGeoPoint = pR;
                    if (global.pPaintType == global.PaintType.ptTriangle)
                    {
                        mPolyline.Stroke = global.PaintTriaObj.mColor;
                        mPolyline.StrokeStartLineCap = PenLineCap.Round;
                        mPolyline.StrokeEndLineCap = PenLineCap.Round;
                        mPolyline.StrokeThickness = global.PaintTriaObj.mLineWidth;
                    }
                    else if (global.pPaintType == global.PaintType.ptFillTriangle)
                    {
                        mPolyline.Fill = global.PaintFillTriaObj.mColor;
                    }
                    PointCollection pointCollTP = new PointCollection();
                    Point pe = new Point();
                    Point pf = new Point();
                    // pe mirrors the cursor's X about the anchor at the anchor's height. Example:
                    // anchor (100,100), cursor (130,40) gives pe (160,100). The points (130,40),
                    // (100,100), (160,100), (130,40) form a closed triangle with its apex over the
                    // base midpoint.
                    if (mGeoPoint2.X > mGeoPoint.X)
                    {
                        pe.X = mGeoPoint2.X - ((mGeoPoint2.X - mGeoPoint.X) * 2);
                    }
                    else
                    {
                        pe.X = mGeoPoint2.X + ((mGeoPoint.X - mGeoPoint2.X) * 2);
                    }
                    pe.Y = mGeoPoint2.Y;
                    pf = mGeoPoint;
                    pointCollTP.Add(mGeoPoint);
                    pointCollTP.Add(mGeoPoint2);
                    pointCollTP.Add(pe);
                    pointCollTP.Add(pf);
                    mPolyline.Points = pointCollTP;


                }

                if (global.pPaintType == global.PaintType.ptDiamond || global.pPaintType == global.PaintType.ptFillDiamond)//菱形
                {
                    if (mPolyline == null)
                    {
                        mPolyline = new Polyline();

                    }
                    Point pR = new Point();
                    pR = Mouse.GetPosition(image1);
                    mGeoPoint = pR;
                    if (global.pPaintType == global.PaintType.ptDiamond)
                    {
                        mPolyline.Stroke = global.PaintDiamondObj.mColor;
                        mPolyline.StrokeStartLineCap = PenLineCap.Round;
                        mPolyline.StrokeEndLineCap = PenLineCap.Round;
                        mPolyline.StrokeThickness = global.PaintDiamondObj.mLineWidth;
                    }
                    else if (global.pPaintType == global.PaintType.ptFillDiamond)
                    {
                        mPolyline.Fill = global.PaintFillDiamondObj.mColor;
                    }
                    PointCollection pointCollTP = new PointCollection();
                    Point pq = new Point();
                    Point pw = new Point();
                    Point pa = new Point();
                    Point ps = new Point();
                    Point pz = new Point();
                    // Each vertex sits at the midpoint of one side of the drag box. Example:
                    // anchor (0,0), cursor (80,40) gives (0,20), (40,40), (80,20), (40,0) and back
                    // to (0,20).
                    pq.X = mGeoPoint2.X;
                    if (mGeoPoint.Y > mGeoPoint2.Y)
                    {
                        pq.Y = mGeoPoint.Y - (((mGeoPoint.Y - mGeoPoint2.Y)) / 2);
                    }
                    else
                    {
                        pq.Y = mGeoPoint.Y + (((mGeoPoint2.Y - mGeoPoint.Y)) / 2);
                    }
                    if (mGeoPoint.X > mGeoPoint2.X)
                    {
                        pw.X = mGeoPoint.X - (((mGeoPoint.X - mGeoPoint2.X)) / 2);
                    }
                    else
                    {
                        pw.X = mGeoPoint.X + (((mGeoPoint2.X - mGeoPoint.X)) / 2);
                    }
                    pw.Y = mGeoPoint.Y;
                    pa.X = mGeoPoint.X;
                    pa.Y = pq.Y;
                    ps.X = pw.X;
                    ps.Y = mGeoPoint2.Y;
                    pz = pq;
                    pointCollTP.Add(pq);
                    pointCollTP.Add(pw);
                    pointCollTP.Add(pa);
                    pointCollTP.Add(ps);
                    pointCollTP.Add(pz);
                    mPolyline.Points = pointCollTP;

                }

                if (global.pPaintType == global.PaintType.ptEraser)
                {
                    Point pR = new Point();
                    pR = Mouse.GetPosition(image1);
                    //判断是否在删除范围，清除
                    for (int i = 0; i < pItemLocationsLi.Count; i++)
                    {
                        // The first item hit removes the child with the same index, so
                        // inkContent.Children and pItemLocationsLi must stay in the same order. At
                        // most one item is removed per mouse move.
                        bool tmpB = JudgePointInObject(pItemLocationsLi[i], pR);
                        if (tmpB)
                        {
                            //移除
                            inkContent.Children.RemoveAt(i);
                            pItemLocationsLi.RemoveAt(i);
                            //撤消用
                            for (int index = 0; index < PaitRecordObjLi.Count; index++)
                            {
                                // Drops the first shape record whose index equals the removed
                                // position.
                                if (PaitRecordObjLi[index].inktype == 1 && PaitRecordObjLi[index].inkChildIndex == i)
                                {
                                    PaitRecordObjLi.RemoveAt(index);
                                    break;
                                }
                            }
                            break;
                        }
                    }
                }

                #endregion

            }
            #endregion


        }

        #region

        //单击切换选中的画面接口
        private void CamCanvas_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {
            SelectScreenClick(id);
        }

        /// <summary>
        /// 开始触摸
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void inkContent_TouchDown(object sender, TouchEventArgs e)
        {
            // Only the first two touch devices are tracked; later touches are ignored until a slot
            // is freed.
            TouchDevice device = e.TouchDevice;

            if (td1 == 0)
            {
                td1 = device.Id;
            }
            else if (td2 == 0)
            {
                td2 = device.Id;
            }
        }

        /// <summary>
        /// 移动触摸点
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void inkContent_TouchMove(object sender, TouchEventArgs e)
        {
            if (td1 != 0 && td2 != 0)//已经有两个触摸点
            {
                TouchDevice device = e.TouchDevice;

                if (td1 == device.Id)
                {
                    movePos1 = e.GetTouchPoint(inkContent);
                }
                if (td2 == device.Id)
                {
                    movePos2 = e.GetTouchPoint(inkContent);
                }

                // Pinch zoom: the finger distance is truncated to whole units, the first reading
                // is only a baseline, and a change above 10 gives one zoom step and a new
                // baseline. Example: baseline 200, then 212 zooms in and stores 212. Unlike the
                // buttons and wheel, pinch raises no UnionClick.
                if (movePos1 != null && movePos2 != null)
                {
                    if (rotate_Flag == 0)
                    {
                        double distance = 0;
                        Point p = movePos1.Position;
                        distance = Math.Pow((p.X - movePos2.Position.X), 2) + Math.Pow((movePos1.Position.Y - movePos2.Position.Y), 2);
                        distance = (int)Math.Sqrt(distance);
                        if (tmpDistance == 0)
                        {
                            tmpDistance = distance;
                            return;
                        }


                        if ((distance - tmpDistance) > 10)
                        {
                            ZoomIn();
                            tmpDistance = distance;
                        }
                        if ((tmpDistance - distance) > 10)
                        {
                            ZoomOut();
                            tmpDistance = distance;
                        }
                    }
                }

            }
        }

        //结束触摸
        private void inkContent_TouchUp(object sender, TouchEventArgs e)
        {
            // Frees the lifted finger's slot and clears the baseline and positions so the next
            // pinch starts fresh.
            TouchDevice device = e.TouchDevice;
            if (device.Id == td1)
            {
                td1 = 0;
            }
            if (device.Id == td2)
            {
                td2 = 0;
            }
            tmpDistance = 0;
            movePos1 = null;
            movePos2 = null;
            //旋转标记
            rotate_Flag = 0;
        }

        #endregion

        private void UserControl_Loaded(object sender, RoutedEventArgs e)
        {
            //资源
            ResourceDictionary tmp = null;
            try
            {
                // pLangusge 0, 1 and 2 choose the simplified Chinese, traditional Chinese and
                // English dictionaries. Any other value or a load failure leaves tmp null and the
                // resources unchanged.
                if (global.pLangusge == 0)
                {
                    tmp = Application.LoadComponent(new Uri("Resource/string.zh-cn.xaml", UriKind.Relative)) as ResourceDictionary;
                }
                if (global.pLangusge == 1)
                {
                    tmp = Application.LoadComponent(new Uri("Resource/string.zh-tw.xaml", UriKind.Relative)) as ResourceDictionary;
                }
                if (global.pLangusge == 2)
                {
                    tmp = Application.LoadComponent(new Uri("Resource/string.en-us.xaml", UriKind.Relative)) as ResourceDictionary;
                }

            }
            catch (Exception)
            {

            }

            if (tmp != null)
            {
                // Clearing first keeps a second load from stacking dictionaries.
                if (this.Resources.MergedDictionaries.Count > 0)
                {
                    this.Resources.MergedDictionaries.Clear();
                }

                this.Resources.MergedDictionaries.Add(tmp);
            }

            //资源

            iMouseDownEvent = new MouseButtonEventHandler(inkContent_MouseLeftButtonDown);
            iMouseUpEvent = new MouseButtonEventHandler(inkContent_MouseLeftButtonUp);
            iMouseMoveEvent = new MouseEventHandler(inkContent_MouseMove);
            iMouseWheelEvent = new MouseWheelEventHandler(inkContent_MouseWheel);


            // The final true makes the handlers run even for mouse events inkContent has already
            // marked handled.
            inkContent.AddHandler(MouseLeftButtonDownEvent, iMouseDownEvent, true);
            inkContent.AddHandler(MouseLeftButtonUpEvent, iMouseUpEvent, true);
            inkContent.AddHandler(MouseMoveEvent, iMouseMoveEvent, true);
            inkContent.AddHandler(MouseWheelEvent, iMouseWheelEvent, true);
        }

        private void UserControl_Unloaded(object sender, RoutedEventArgs e)
        {
            // Removes the exact delegates Loaded added; a later Loaded adds new ones.
            inkContent.RemoveHandler(UIElement.MouseLeftButtonDownEvent, iMouseDownEvent);
            inkContent.RemoveHandler(UIElement.MouseLeftButtonUpEvent, iMouseUpEvent);
            inkContent.RemoveHandler(UIElement.MouseMoveEvent, iMouseMoveEvent);
            inkContent.RemoveHandler(UIElement.MouseWheelEvent, iMouseWheelEvent);
        }

        private void UserControl_SizeChanged(object sender, SizeChangedEventArgs e)
        {
            // Only after an image is open: refits layout and fit scale, then resets scale and pan,
            // so resizing discards zoom and pan but keeps rotation.
            if (image1.Source != null)
            {
                SuitableSize(OpenImgWidth, OpenImgHeight);
                CalculateTheFitScale(OpenImgWidth, OpenImgHeight);
                SuitableImg();
            }
        }

    }
}
