/*
 * Runs a floating paint toolbar window whose Owner must be the MainWindow, since every handler
 * casts Owner to it. Each tool button writes the shared drawing state in global (isDrawing,
 * pPaintType, PenType) and then configures the main window's inkContent canvas. In order, it
 * refreshes the tool UI, sets the InkCanvas editing mode and pen attributes, and then resets the
 * cursor. Popup buttons toggle a child dialog stored on the main window and place it beside this
 * toolbar. Save combines the camera frame or the opened image with the drawing through CameraHelp.
 * It then shows a shrinking thumbnail and adds the result to the image list.
 */
using System;
using System.IO;
using System.Text;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Ink;

namespace sylatec
{
    public partial class PaintToolDlg : Window
    {
        public bool isPaintToolPanelMouseDown;
        public PaintToolDlg()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Swaps in the language resource dictionary before the UI is refreshed, so the toolbar
        /// text follows global.pLangusge.
        /// </summary>
        private void Window_Loaded(object sender, RoutedEventArgs e)
        {
            ResourceDictionary rd = null;

            rd = global.GetResourceDictionary(global.pLangusge);
            if (rd != null)
            {
                // Removes any earlier language dictionary so that only one stays merged.
                if (this.Resources.MergedDictionaries.Count > 0)
                {
                    this.Resources.MergedDictionaries.Clear();
                }

                this.Resources.MergedDictionaries.Add(rd);

            }

            MainWindow mMainWindow = (MainWindow)this.Owner;
            mMainWindow.UpdatePaintToolsUI();
        }



        /// <summary>
        /// Switches to move mode: drawing is turned off and the canvas takes no ink, then every
        /// popup dialog is closed.
        /// </summary>
        private void BtMove_Click(object sender, RoutedEventArgs e)
        {
            MainWindow mMainWindow = (MainWindow)this.Owner;
            
            global.isDrawing = false;
            global.pPaintType = global.PaintType.ptMove;
            mMainWindow.UpdatePaintToolsUI();
            mMainWindow.inkContent.EditingMode = InkCanvasEditingMode.None;
            mMainWindow.SetInkContentCursor();

            mMainWindow.DialogClose("GeomDlg");
            mMainWindow.DialogClose("FillGeomDlg");
            mMainWindow.DialogClose("TransDlg");
            mMainWindow.DialogClose("LineTypeDlg");
            mMainWindow.DialogClose("LineWidthDlg");
            mMainWindow.DialogClose("ColorDlg");
            mMainWindow.DialogClose("SetDlg");
        }

        /// <summary>
        /// Removes only the most recent stroke. When no strokes are left, it also clears the
        /// recorded paint objects in global.PaitRecordObjLi and logs the event.
        /// </summary>
        private void BtUndo_Click(object sender, RoutedEventArgs e)
        {
            MainWindow mMainWindow = (MainWindow)this.Owner;
            try
            {
                if (mMainWindow.inkContent.Strokes.Count > 0)
                {
                    mMainWindow.inkContent.Strokes.RemoveAt(mMainWindow.inkContent.Strokes.Count - 1);
                }
                else
                {
                    global.WriteMessage("BtUndo_Click->Clear all!!!");
                    mMainWindow.inkContent.Strokes.Clear();                   
                    global.PaitRecordObjLi.Clear();                   
                    
                }
            }
            catch (Exception ex)
            { }

            mMainWindow.DialogClose("GeomDlg");
            mMainWindow.DialogClose("FillGeomDlg");
            mMainWindow.DialogClose("TransDlg");
            mMainWindow.DialogClose("LineTypeDlg");
            mMainWindow.DialogClose("LineWidthDlg");
            mMainWindow.DialogClose("ColorDlg");
            mMainWindow.DialogClose("SetDlg");

        }

        /// <summary>
        /// Clears every stroke together with the recorded paint object list, so the canvas and the
        /// record stay in step.
        /// </summary>
        private void BtClear_Click(object sender, RoutedEventArgs e)
        {
            MainWindow mMainWindow = (MainWindow)this.Owner;
            try
            {
                    mMainWindow.inkContent.Strokes.Clear();
                    global.PaitRecordObjLi.Clear();
            }
            catch (Exception ex)
            { }

            mMainWindow.DialogClose("GeomDlg");
            mMainWindow.DialogClose("FillGeomDlg");
            mMainWindow.DialogClose("TransDlg");
            mMainWindow.DialogClose("LineTypeDlg");
            mMainWindow.DialogClose("LineWidthDlg");
            mMainWindow.DialogClose("ColorDlg");
            mMainWindow.DialogClose("SetDlg");
        }

        /// <summary>
        /// Selects pen slot 0. The actual line style comes from global.pLineTypeA, which the
        /// line-type popup chooses. Only the freehand style puts the canvas in Ink mode, using pen
        /// A's colour and a square width and height. The straight, dotted and arrow styles set the
        /// canvas to take no ink. Any other value leaves the editing mode as it was.
        /// </summary>
        private void BtLArbitrary_Click(object sender, RoutedEventArgs e)
        {
            MainWindow mMainWindow = (MainWindow)this.Owner;
            
            global.isDrawing = true;
            global.PenType = 0;
            global.pPaintType = global.pLineTypeA;
            mMainWindow.UpdatePaintToolsUI();
            DrawingAttributes _inkDa = new DrawingAttributes();
            if (global.pPaintType == global.PaintType.ptArbitraryL)
            {
                mMainWindow.inkContent.EditingMode = InkCanvasEditingMode.Ink;               
                _inkDa.Color = global.PaintArbitraryLObjA.mColor.Color;
                _inkDa.Width = global.PaintArbitraryLObjA.mLineWidth;
                _inkDa.Height = global.PaintArbitraryLObjA.mLineWidth;
                mMainWindow.inkContent.DefaultDrawingAttributes = _inkDa;
            }

            if (global.pPaintType == global.PaintType.ptStraightL)
            {
                mMainWindow.inkContent.EditingMode = InkCanvasEditingMode.None;

            }

            if (global.pPaintType == global.PaintType.ptDottedL)
            {
                mMainWindow.inkContent.EditingMode = InkCanvasEditingMode.None;
            }
            if (global.pPaintType == global.PaintType.ptArrowL)
            {
                mMainWindow.inkContent.EditingMode = InkCanvasEditingMode.None;

            }

            mMainWindow.SetInkContentCursor();


            mMainWindow.DialogClose("GeomDlg");
            mMainWindow.DialogClose("FillGeomDlg");
            mMainWindow.DialogClose("TransDlg");
            mMainWindow.DialogClose("LineTypeDlg");
            mMainWindow.DialogClose("LineWidthDlg");
            mMainWindow.DialogClose("ColorDlg");
            mMainWindow.DialogClose("SetDlg");

        }

        /// <summary>
        /// Same as pen slot 0 but for slot 1, using pLineTypeB and PaintArbitraryLObjB.
        /// </summary>
        private void BtLArbitrary1_Click(object sender, RoutedEventArgs e)
        {
            MainWindow mMainWindow = (MainWindow)this.Owner;
            
            global.isDrawing = true;
            global.PenType = 1;
            global.pPaintType = global.pLineTypeB;
            mMainWindow.UpdatePaintToolsUI();
            DrawingAttributes _inkDa = new DrawingAttributes();
            if (global.pPaintType == global.PaintType.ptArbitraryL)
            {
                mMainWindow.inkContent.EditingMode = InkCanvasEditingMode.Ink;                
                _inkDa.Color = global.PaintArbitraryLObjB.mColor.Color;
                _inkDa.Width = global.PaintArbitraryLObjB.mLineWidth;
                _inkDa.Height = global.PaintArbitraryLObjB.mLineWidth;
                mMainWindow.inkContent.DefaultDrawingAttributes = _inkDa;
            }

            if (global.pPaintType == global.PaintType.ptStraightL)
            {
                mMainWindow.inkContent.EditingMode = InkCanvasEditingMode.None;

            }

            if (global.pPaintType == global.PaintType.ptDottedL)
            {
                mMainWindow.inkContent.EditingMode = InkCanvasEditingMode.None;
            }
            if (global.pPaintType == global.PaintType.ptArrowL)
            {
                mMainWindow.inkContent.EditingMode = InkCanvasEditingMode.None;

            }

            mMainWindow.SetInkContentCursor();


            mMainWindow.DialogClose("GeomDlg");
            mMainWindow.DialogClose("FillGeomDlg");
            mMainWindow.DialogClose("TransDlg");
            mMainWindow.DialogClose("LineTypeDlg");
            mMainWindow.DialogClose("LineWidthDlg");
            mMainWindow.DialogClose("ColorDlg");
            mMainWindow.DialogClose("SetDlg");

        }

        /// <summary>
        /// Same as pen slot 0 but for slot 2, using pLineTypeC and PaintArbitraryLObjC.
        /// </summary>
        private void BtLArbitrary2_Click(object sender, RoutedEventArgs e)
        {
            MainWindow mMainWindow = (MainWindow)this.Owner;
            
            global.isDrawing = true;
            global.PenType = 2;
            global.pPaintType = global.pLineTypeC;
            mMainWindow.UpdatePaintToolsUI();
            DrawingAttributes _inkDa = new DrawingAttributes();
            if (global.pPaintType == global.PaintType.ptArbitraryL)
            {
                mMainWindow.inkContent.EditingMode = InkCanvasEditingMode.Ink;                
                _inkDa.Color = global.PaintArbitraryLObjC.mColor.Color;
                _inkDa.Width = global.PaintArbitraryLObjC.mLineWidth;
                _inkDa.Height = global.PaintArbitraryLObjC.mLineWidth;
                mMainWindow.inkContent.DefaultDrawingAttributes = _inkDa;
            }

            if (global.pPaintType == global.PaintType.ptStraightL)
            {
                mMainWindow.inkContent.EditingMode = InkCanvasEditingMode.None;

            }

            if (global.pPaintType == global.PaintType.ptDottedL)
            {
                mMainWindow.inkContent.EditingMode = InkCanvasEditingMode.None;
            }
            if (global.pPaintType == global.PaintType.ptArrowL)
            {
                mMainWindow.inkContent.EditingMode = InkCanvasEditingMode.None;

            }

            mMainWindow.SetInkContentCursor();

            mMainWindow.DialogClose("GeomDlg");
            mMainWindow.DialogClose("FillGeomDlg");
            mMainWindow.DialogClose("TransDlg");
            mMainWindow.DialogClose("LineTypeDlg");
            mMainWindow.DialogClose("LineWidthDlg");
            mMainWindow.DialogClose("ColorDlg");
            mMainWindow.DialogClose("SetDlg");
        }

        /// <summary>
        /// Unlike the three pen slots, this always uses Ink mode, with colour and width taken from
        /// PaintFlashLObj.
        /// </summary>
        private void BtLFlash_Click(object sender, RoutedEventArgs e)
        {
            MainWindow mMainWindow = (MainWindow)this.Owner;
            
            global.isDrawing = true;
            global.pPaintType = global.PaintType.ptFlashL;
            mMainWindow.UpdatePaintToolsUI();
            mMainWindow.inkContent.EditingMode = InkCanvasEditingMode.Ink;



            DrawingAttributes _inkDa = new DrawingAttributes();

            _inkDa.Color = global.PaintFlashLObj.mColor.Color;
            _inkDa.Width = global.PaintFlashLObj.mLineWidth;
            _inkDa.Height = global.PaintFlashLObj.mLineWidth;
            mMainWindow.inkContent.DefaultDrawingAttributes = _inkDa;

            mMainWindow.SetInkContentCursor();


            mMainWindow.DialogClose("GeomDlg");
            mMainWindow.DialogClose("FillGeomDlg");
            mMainWindow.DialogClose("TransDlg");
            mMainWindow.DialogClose("LineTypeDlg");
            mMainWindow.DialogClose("LineWidthDlg");
            mMainWindow.DialogClose("ColorDlg");
            mMainWindow.DialogClose("SetDlg");
        }

        /// <summary>
        /// Toggles the shape popup: a second click while it is visible closes it and returns. Note
        /// that isDrawing is already set to true before that early return. On open, the paint type
        /// becomes the last chosen shape in global.pGemoType.
        /// </summary>
        private void BtGeom_Click(object sender, RoutedEventArgs e)
        {
            MainWindow mMainWindow = (MainWindow)this.Owner;
            
            global.isDrawing = true;
            if (mMainWindow.mGeomDlg != null && mMainWindow.mGeomDlg.IsVisible == true)
            {
                mMainWindow.mGeomDlg.Close();
                return;
            }
            global.pPaintType = global.pGemoType;
            mMainWindow.mGeomDlg = new GeomDlg();
            // The popup goes 236 units to the left of the toolbar. When the toolbar is within 180
            // of the screen's left edge, it goes to the right instead. The vertical offsets of the
            // popups step by 38: 228, 266, 304, 342, 380, 418.
            mMainWindow.mGeomDlg.Left = this.Left - 236;
            if (this.Left < 180) {
                mMainWindow.mGeomDlg.Left = this.Left + this.Width;
            }
            mMainWindow.mGeomDlg.Top = this.Top + 30 + 228;  
            // The popup is owned by this toolbar, not by the main window.
            mMainWindow.mGeomDlg.Owner = this;
            mMainWindow.mGeomDlg.Show();

            mMainWindow.UpdatePaintToolsUI();
            mMainWindow.inkContent.EditingMode = InkCanvasEditingMode.None;
            mMainWindow.DialogClose("GeomDlg");
            mMainWindow.SetInkContentCursor();
            

        }

        /// <summary>
        /// Toggles the filled-shape popup in the same way as the shape popup, using pFillGemoType
        /// and vertical offset 266.
        /// </summary>
        private void BtFillGeom_Click(object sender, RoutedEventArgs e)
        {
            MainWindow mMainWindow = (MainWindow)this.Owner;
            
            global.isDrawing = true;
            if (mMainWindow.mFillGeomDlg != null && mMainWindow.mFillGeomDlg.IsVisible == true)
            {
                mMainWindow.mFillGeomDlg.Close();
                return;
            }
            global.pPaintType = global.pFillGemoType;
            mMainWindow.mFillGeomDlg = new FillGeomDlg();
            mMainWindow.mFillGeomDlg.Left = this.Left - 236;
            if (this.Left < 180) {
                mMainWindow.mFillGeomDlg.Left = this.Left + this.Width;
            }
            mMainWindow.mFillGeomDlg.Top = this.Top + 30 + 266;
            mMainWindow.mFillGeomDlg.Owner = this;
            mMainWindow.mFillGeomDlg.Show();

            mMainWindow.UpdatePaintToolsUI();
            mMainWindow.inkContent.EditingMode = InkCanvasEditingMode.None;
            mMainWindow.DialogClose("FillGeomDlg");
            mMainWindow.SetInkContentCursor();
        }

        /// <summary>
        /// Puts the canvas into point-erase mode and keeps the current pen colour.
        /// </summary>
        private void BtEraser_Click(object sender, RoutedEventArgs e)
        {
            MainWindow mMainWindow = (MainWindow)this.Owner;
            
            global.isDrawing = true;
            global.pPaintType = global.PaintType.ptEraser;
            mMainWindow.UpdatePaintToolsUI();

            mMainWindow.inkContent.EditingMode = InkCanvasEditingMode.EraseByPoint;


            DrawingAttributes _inkDa = new DrawingAttributes();

            _inkDa.Color = mMainWindow.inkContent.DefaultDrawingAttributes.Color;
            // Maps the eraser setting to a diameter: 2 or 3 gives 3, 5 gives 5, 8, 12 or 16 gives
            // 12, and 20 or 25 gives 30. Any other width falls back to 30. For example, a setting
            // of 16 gives a 12 by 12 elliptical eraser.
            double es = 30;
            if (global.PaintEraserObj.mLineWidth == 2 || global.PaintEraserObj.mLineWidth == 3) { es = 3; }
            if (global.PaintEraserObj.mLineWidth == 5) { es = 5; }
            if (global.PaintEraserObj.mLineWidth == 8 || global.PaintEraserObj.mLineWidth == 12 || global.PaintEraserObj.mLineWidth == 16) { es = 12; }
            if (global.PaintEraserObj.mLineWidth == 20 || global.PaintEraserObj.mLineWidth == 25) { es = 30; }

            _inkDa.Width = es;
            _inkDa.Height = es;
            mMainWindow.inkContent.EraserShape = new EllipseStylusShape(es, es);


            mMainWindow.inkContent.DefaultDrawingAttributes = _inkDa;

            mMainWindow.SetInkContentCursor();


            mMainWindow.DialogClose("GeomDlg");
            mMainWindow.DialogClose("FillGeomDlg");
            mMainWindow.DialogClose("TransDlg");
            mMainWindow.DialogClose("LineTypeDlg");
            mMainWindow.DialogClose("LineWidthDlg");
            mMainWindow.DialogClose("ColorDlg");
            mMainWindow.DialogClose("SetDlg");
        }

        /// <summary>
        /// Toggles the line-type popup. Before opening, it sets pPaintType to the line style of the
        /// current pen slot, 0, 1 or 2. Any other PenType leaves pPaintType unchanged.
        /// </summary>
        private void BtLType_Click(object sender, RoutedEventArgs e)
        {
            MainWindow mMainWindow = (MainWindow)this.Owner;

            if (mMainWindow.mLineTypeDlg != null && mMainWindow.mLineTypeDlg.IsVisible == true)
            {
                mMainWindow.mLineTypeDlg.Close();
                return;
            }

            if (global.PenType == 0)
            {
                global.pPaintType = global.pLineTypeA;
            }
            else
                if (global.PenType == 1)
                {
                    global.pPaintType = global.pLineTypeB;
                }
                else
                    if (global.PenType == 2)
                    {
                        global.pPaintType = global.pLineTypeC;
                    }
            mMainWindow.mLineTypeDlg = new LineTypeDlg();
            // The side threshold here, 265, equals the popup's offset. The shape popups use an
            // offset of 236 with a threshold of 180.
            mMainWindow.mLineTypeDlg.Left = this.Left - 265;
            if (this.Left < 265) {
                mMainWindow.mLineTypeDlg.Left = this.Left + this.Width;
            }
            mMainWindow.mLineTypeDlg.Top = this.Top + 30 + 304;
            mMainWindow.mLineTypeDlg.Owner = this;
            mMainWindow.mLineTypeDlg.Show();
            mMainWindow.DialogClose("LineTypeDlg");
            mMainWindow.SetInkContentCursor();

        }

        /// <summary>
        /// Toggles the line-width popup, placing it 118 to the left of the toolbar, or to the right
        /// near the screen edge.
        /// </summary>
        private void BtLWidth_Click(object sender, RoutedEventArgs e)
        {
            
            MainWindow mMainWindow = (MainWindow)this.Owner;
            if (mMainWindow.mLineWidthDlg != null && mMainWindow.mLineWidthDlg.IsVisible == true)
            {
                mMainWindow.mLineWidthDlg.Close();
                return;
            }
            mMainWindow.mLineWidthDlg = new LineWidthDlg();
            mMainWindow.mLineWidthDlg.Left = this.Left - 118;
            if (this.Left < 118) {
                mMainWindow.mLineWidthDlg.Left = this.Left + this.Width;
            }
            mMainWindow.mLineWidthDlg.Top = this.Top + 30 + 342;
            mMainWindow.mLineWidthDlg.Owner = this;
            mMainWindow.mLineWidthDlg.Show();
            mMainWindow.DialogClose("LineWidthDlg");
        }

        /// <summary>
        /// Toggles the colour popup with an offset of 228 and a vertical position of 380.
        /// </summary>
        private void BtColor_Click(object sender, RoutedEventArgs e)
        {
            
            MainWindow mMainWindow = (MainWindow)this.Owner;
            if (mMainWindow.mColorDlg != null && mMainWindow.mColorDlg.IsVisible == true)
            {
                mMainWindow.mColorDlg.Close();
                return;

            }
            mMainWindow.mColorDlg = new ColorDlg();
            mMainWindow.mColorDlg.Left = this.Left - 228;
            if (this.Left < 228) {
                mMainWindow.mColorDlg.Left = this.Left + this.Width;
            }
            mMainWindow.mColorDlg.Top = this.Top + 30 + 380;
            mMainWindow.mColorDlg.Owner = this;
            mMainWindow.mColorDlg.Show();
            mMainWindow.DialogClose("ColorDlg");
        }

        /// <summary>
        /// Toggles the transparency popup with an offset of 160 and a vertical position of 418.
        /// </summary>
        private void BtTrans_Click(object sender, RoutedEventArgs e)
        {
            
            MainWindow mMainWindow = (MainWindow)this.Owner;
            if (mMainWindow.mTransDlg != null && mMainWindow.mTransDlg.IsVisible == true)
            {
                mMainWindow.mTransDlg.Close();
                return;
            }
            mMainWindow.mTransDlg = new TransDlg();
            mMainWindow.mTransDlg.Left = this.Left - 160;
            if (this.Left < 160) {
                mMainWindow.mTransDlg.Left = this.Left + this.Width;
            }
            mMainWindow.mTransDlg.Top = this.Top + 30 + 418;
            mMainWindow.mTransDlg.Owner = this;
            mMainWindow.mTransDlg.Show();
            mMainWindow.DialogClose("TransDlg");

        }



        /// <summary>
        /// Saving needs a live camera or an opened image; with neither, the click does nothing.
        /// </summary>
        private void BtSave_Click(object sender, RoutedEventArgs e)
        {

            if (global.isOpenCameraA == false && global.isImageMode == false) { return; }
            MainWindow mMainWindow = (MainWindow)this.Owner;

            mMainWindow.DialogClose("GeomDlg");
            mMainWindow.DialogClose("FillGeomDlg");
            mMainWindow.DialogClose("TransDlg");
            mMainWindow.DialogClose("LineTypeDlg");
            mMainWindow.DialogClose("LineWidthDlg");
            mMainWindow.DialogClose("ColorDlg");
            mMainWindow.DialogClose("SetDlg");


            // cam.jpg and paint.png are fixed working files in the user's documents folder and are
            // overwritten on every save.
            String defalutName = Environment.GetFolderPath(Environment.SpecialFolder.Personal) + @"\cam.jpg";

            String defalutName1 = Environment.GetFolderPath(Environment.SpecialFolder.Personal) + @"\paint.png";
            // Camera saves get a new timestamped name in ImagesFolder. In image mode the opened
            // file itself is the output path, so it is overwritten.
            String name = DateTime.Now.ToString("yyyyMMddHHmmss");
            global.ImgSavePath = global.ImagesFolder + @"\" + name + ".jpg";
            if (global.isImageMode == true)
            {
                global.ImgSavePath = global.OpenImgPath;
            }

            // The paths are passed to CameraHelp as byte arrays in the system default encoding
            // rather than as .NET strings.
            byte[] bytes = Encoding.Default.GetBytes(defalutName);
            byte[] bytes1 = Encoding.Default.GetBytes(defalutName1);


            byte[] bytes2 = Encoding.Default.GetBytes(global.ImgSavePath);


            // GetResultImage gets paint.png, and in camera mode the preview frame is captured to
            // cam.jpg. Both happen before SavePaintImage receives all three paths. In image mode
            // the opened file is copied to cam.jpg instead.
            mMainWindow.GetResultImage(defalutName1);
            if (global.isImageMode == false)
                CameraHelp.CaptureFromPreview(bytes);
            else
                File.Copy(global.OpenImgPath, defalutName, true);

            CameraHelp.SavePaintImage(bytes, bytes1, bytes2);
            string path = global.ImgSavePath;
            // Everything after this runs only if the save produced the output file.
            if (File.Exists(path))
            {
                global.PlaySound();
                // The thumbnail sits 180 above the bottom toolbar and is rendered at 280 by 210.
                PhotoDlg mPhotoDlg = new PhotoDlg();
                mPhotoDlg.Owner = this;
                mPhotoDlg.Top = mMainWindow.mBottomToolDlg.Top - 180;
                mPhotoDlg.Left = mMainWindow.mBottomToolDlg.Left;
                mPhotoDlg.sImage.Source = mMainWindow.CreateImageSourceThumbnia(path, 280, 210);
                mPhotoDlg.Show();

                // Every 5 ms the dialog shrinks by 40 in width and 30 in height and is kept
                // anchored above the bottom toolbar. It closes once either side is under 50. For
                // example, a dialog starting at 280 by 210 goes to 240 by 180, then 200 by 150,
                // and so on down to 40 by 30. It closes on the seventh tick.
                System.Windows.Threading.DispatcherTimer timer = new System.Windows.Threading.DispatcherTimer();
                timer.Interval = new TimeSpan(0, 0, 0, 0, 5);
                timer.Tick += new EventHandler((ss, ee) =>
                {
                    if (mPhotoDlg.Width < 50 || mPhotoDlg.Height < 50)
                    {
                        timer.Stop();
                        mPhotoDlg.Close();
                    }
                    else
                    {
                        if (mPhotoDlg.Width > 20)
                        {
                            mPhotoDlg.Width = mPhotoDlg.Width - 40;
                        }
                        if (mPhotoDlg.Height > 20)
                        {
                            mPhotoDlg.Height = mPhotoDlg.Height - 30;
                        }
                        mPhotoDlg.Top = mMainWindow.mBottomToolDlg.Top - mPhotoDlg.Height;
                        mPhotoDlg.Left = mMainWindow.mBottomToolDlg.Left;
                    }
                });
                timer.Start();

                // Takes the part after the last backslash as the file name. For example, a path
                // ending in \abc.jpg gives abc.jpg.
                int len = path.LastIndexOf(@"\");
                string fileName = path.Substring(len + 1, path.Length - len - 1);
                PreviewPhoto _PreviewPhoto = new PreviewPhoto();
                string ImagePath = path;
                _PreviewPhoto.SourceImage = mMainWindow.CreateImageSourceThumbnia(ImagePath, 100, 75);
                _PreviewPhoto.ImageName = fileName;
                _PreviewPhoto.ImagePath = path;
                // The new entry is added with a 100 by 75 thumbnail and is scrolled into view as
                // the last item in the list.
                mMainWindow.mImageListDlg.PreviewImgList.Items.Add(_PreviewPhoto);
                mMainWindow.mImageListDlg.PreviewImgList.ScrollIntoView(mMainWindow.mImageListDlg.PreviewImgList.Items[mMainWindow.mImageListDlg.PreviewImgList.Items.Count - 1]);

            }


        }


        private void PaintToolPanel_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {
            isPaintToolPanelMouseDown = true;
        }

        private void PaintToolPanel_MouseLeftButtonUp(object sender, MouseButtonEventArgs e)
        {
            isPaintToolPanelMouseDown = false;
        }

        /// <summary>
        /// While the left button is held, the toolbar can be dragged from its panel.
        /// </summary>
        private void PaintToolPanel_MouseMove(object sender, MouseEventArgs e)
        {
            if (e.LeftButton == MouseButtonState.Pressed)
            {
                this.DragMove();
            }
        }

        private void HidePaintToolBt_Click(object sender, RoutedEventArgs e)
        {
        }
    }
}
