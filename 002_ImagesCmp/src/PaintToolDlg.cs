/*
 * Implements a floating paint-tool window that switches the drawing mode of the owning MainWindow
 * and opens the tool option popups. Every handler casts Owner to MainWindow, so Owner must be set
 * to a MainWindow before the window loads or any button is pressed. Button handlers record the
 * chosen tool in the shared static fields of global (isDrawing, PenType, pPaintType). They then
 * ask MainWindow to update its tool UI, editing mode and cursor, and close the other popups by
 * name. The public *Event methods rebuild a DrawingAttributes from global's pen objects and assign
 * it to every comparison pane found on the canvas.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Ink;
using System.ComponentModel;
using System.Windows.Controls.Primitives;
using System.Drawing;

namespace ImagesCmp
{
    /// <summary>
    /// PaintToolDlg.xaml 的交互逻辑
    /// </summary>
    public partial class PaintToolDlg : Window
    {
        /// <summary>
        /// Builds the window from its XAML; the PaintToolsObjectA local is created first and then
        /// discarded.
        /// </summary>
        public PaintToolDlg()
        {
            PaintToolsObjectA aa = new PaintToolsObjectA();
            InitializeComponent();
        }
        /// <summary>
        /// Runs after layout, so ActualWidth and ActualHeight are available here for placing the
        /// window against its owner.
        /// </summary>
        private void Window_Loaded(object sender, RoutedEventArgs e)
        {
            // Stays null when global.pLangusge is not 0, 1 or 2, or when loading throws; the
            // window then keeps whatever dictionaries it already had.
            ResourceDictionary myResourceDictionary = null;
            try
            {
                // Each language index maps to one packed resource dictionary inside the ImagesCmp
                // assembly; any load failure is swallowed by the empty catch below.
                if (global.pLangusge == 0)
                {
                    myResourceDictionary = Application.LoadComponent(new Uri("/ImagesCmp;component/Themes/ResourceDictCHS.xaml", UriKind.Relative)) as ResourceDictionary;
                }
                if (global.pLangusge == 1)
                {
                    myResourceDictionary = Application.LoadComponent(new Uri("/ImagesCmp;component/Themes/ResourceDictCHT.xaml", UriKind.Relative)) as ResourceDictionary;
                }
                if (global.pLangusge == 2)
                {
                    myResourceDictionary = Application.LoadComponent(new Uri("/ImagesCmp;component/Themes/ResourceDictEN.xaml", UriKind.Relative)) as ResourceDictionary;
                }
            }
            catch (Exception)
            {
            }
            // Existing merged dictionaries are cleared before the new one is added, so only one
            // language dictionary is merged at a time.
            if (myResourceDictionary != null)
            {
                if (this.Resources.MergedDictionaries.Count > 0)
                    this.Resources.MergedDictionaries.Clear();
                this.Resources.MergedDictionaries.Add(myResourceDictionary);
            }
            // A null Owner casts to null and makes the next line throw; an owner of another window
            // type throws InvalidCastException.
            MainWindow pMainWindow = (MainWindow)this.Owner;
            // Uses only the owner's size, not its Top, so the result is measured from the screen
            // origin; for example, an owner 900 high and a panel 700 high gives Top = 100.
            this.Top = (pMainWindow.Height-this.ActualHeight) / 2;
            // Places the panel flush against the owner's right-hand width; an owner 1600 wide and
            // a panel 60 wide gives Left = 1540.
            this.Left = pMainWindow.Width - this.ActualWidth;
        }
        private void Window_Closing(object sender, CancelEventArgs e)
        {
        }
        /// <summary>
        /// 几何图形
        /// </summary>
        public void GeomDlgEvent()
        {
            //get owner
            MainWindow pMainWindow = (MainWindow)this.Owner;
            // Only refreshes the ink cursor in the owner; no drawing attributes are changed here.
            pMainWindow.SetInkContentCursor();
        }
        /// <summary>
        /// 透明度
        /// </summary>
        public void TransDlgEvent()
        {
            //get owner
            MainWindow pMainWindow = (MainWindow)this.Owner;

            // One instance is shared by every pane it is assigned to below, because
            // DrawingAttributes is a reference type.
            DrawingAttributes pDrawingAttributes = new DrawingAttributes();
            // Only freehand and flash lines get attributes pushed; for any other paint type the
            // new object is built and dropped.
            if (global.pPaintType == global.PaintType.ptArbitraryL)
            {
                // PenType 0, 1 and 2 select the A, B and C pen objects; any other value leaves the
                // default DrawingAttributes values, which are then still applied to the panes.
                if (global.PenType == 0)
                {
                    pDrawingAttributes.Color = global.PaintArbitraryLObjA.mColor.Color;
                    pDrawingAttributes.Width = global.PaintArbitraryLObjA.mLineWidth;
                    pDrawingAttributes.Height = global.PaintArbitraryLObjA.mLineWidth;
                }
                else if (global.PenType == 1)
                {
                    pDrawingAttributes.Color = global.PaintArbitraryLObjB.mColor.Color;
                    pDrawingAttributes.Width = global.PaintArbitraryLObjB.mLineWidth;
                    pDrawingAttributes.Height = global.PaintArbitraryLObjB.mLineWidth;
                }
                else if (global.PenType == 2)
                {
                    pDrawingAttributes.Color = global.PaintArbitraryLObjC.mColor.Color;
                    pDrawingAttributes.Width = global.PaintArbitraryLObjC.mLineWidth;
                    pDrawingAttributes.Height = global.PaintArbitraryLObjC.mLineWidth;
                }

                // A missing canvas skips the whole update without error.
                Canvas pCanvas = (Canvas)pMainWindow.ControlPanel.FindName("cnvMuliScreen");
                if (pCanvas != null)
                {
                    // The panes are looked up by name, from ctlCmpScreen0 to ctlCmpScreen31. Names that are
                    // not found are skipped, so fewer than 32 panes is fine. A pane numbered 32 or
                    // higher would never receive the new attributes.
                    for (int i = 0; i < 32; i++)
                    {
                        string name = "ctlCmpScreen" + Convert.ToString(i);
                        CmpItem pCmpItem = (CmpItem)pCanvas.FindName(name);
                        if (pCmpItem != null)
                        {
                            // Replaces the pane's default attributes, so strokes drawn after this
                            // use the new color and width, and existing strokes keep their own.
                            pCmpItem.inkContent.DefaultDrawingAttributes = pDrawingAttributes;
                        }
                    }
                }
            }
            // Flash lines use their single shared pen object, whatever the value of PenType.
            if (global.pPaintType == global.PaintType.ptFlashL)
            {
                pDrawingAttributes.Color = global.PaintFlashLObj.mColor.Color;
                pDrawingAttributes.Width = global.PaintFlashLObj.mLineWidth;
                pDrawingAttributes.Height = global.PaintFlashLObj.mLineWidth;

                // Same pane walk as the freehand branch, over ctlCmpScreen0 to ctlCmpScreen31.
                Canvas pCanvas = (Canvas)pMainWindow.ControlPanel.FindName("cnvMuliScreen");
                if (pCanvas != null)
                {
                    for (int i = 0; i < 32; i++)
                    {
                        string name = "ctlCmpScreen" + Convert.ToString(i);
                        CmpItem pCmpItem = (CmpItem)pCanvas.FindName(name);
                        if (pCmpItem != null)
                        {
                            pCmpItem.inkContent.DefaultDrawingAttributes = pDrawingAttributes;
                        }
                    }
                }
            }
        }
        /// <summary>
        /// 线条粗细
        /// </summary>
        public void LineWidthEvent()
        {
            //get owner
            MainWindow pMainWindow = (MainWindow)this.Owner;

            // Rebuilds the full attributes, color included, from global's stored pen values, so
            // the width set elsewhere must already be stored in the pen object before this is
            // called.
            DrawingAttributes pDrawingAttributes = new DrawingAttributes();
            // The A/B/C choice follows PenType exactly as in TransDlgEvent.
            if (global.pPaintType == global.PaintType.ptArbitraryL)
            {
                if (global.PenType == 0)
                {
                    pDrawingAttributes.Color = global.PaintArbitraryLObjA.mColor.Color;
                    pDrawingAttributes.Width = global.PaintArbitraryLObjA.mLineWidth;
                    pDrawingAttributes.Height = global.PaintArbitraryLObjA.mLineWidth;
                }
                else if (global.PenType == 1)
                {
                    pDrawingAttributes.Color = global.PaintArbitraryLObjB.mColor.Color;
                    pDrawingAttributes.Width = global.PaintArbitraryLObjB.mLineWidth;
                    pDrawingAttributes.Height = global.PaintArbitraryLObjB.mLineWidth;
                }
                else if (global.PenType == 2)
                {
                    pDrawingAttributes.Color = global.PaintArbitraryLObjC.mColor.Color;
                    pDrawingAttributes.Width = global.PaintArbitraryLObjC.mLineWidth;
                    pDrawingAttributes.Height = global.PaintArbitraryLObjC.mLineWidth;
                }

                Canvas pCanvas = (Canvas)pMainWindow.ControlPanel.FindName("cnvMuliScreen");
                if (pCanvas != null)
                {
                    for (int i = 0; i < 32; i++)
                    {
                        string name = "ctlCmpScreen" + Convert.ToString(i);
                        CmpItem pCmpItem = (CmpItem)pCanvas.FindName(name);
                        if (pCmpItem != null)
                        {
                            pCmpItem.inkContent.DefaultDrawingAttributes = pDrawingAttributes;
                        }
                    }
                }
            }
            // Flash lines take color and width from PaintFlashLObj and ignore PenType.
            if (global.pPaintType == global.PaintType.ptFlashL)
            {
                pDrawingAttributes.Color = global.PaintFlashLObj.mColor.Color;
                pDrawingAttributes.Width = global.PaintFlashLObj.mLineWidth;
                pDrawingAttributes.Height = global.PaintFlashLObj.mLineWidth;

                Canvas pCanvas = (Canvas)pMainWindow.ControlPanel.FindName("cnvMuliScreen");
                if (pCanvas != null)
                {
                    for (int i = 0; i < 32; i++)
                    {
                        string name = "ctlCmpScreen" + Convert.ToString(i);
                        CmpItem pCmpItem = (CmpItem)pCanvas.FindName(name);
                        if (pCmpItem != null)
                        {
                            pCmpItem.inkContent.DefaultDrawingAttributes = pDrawingAttributes;
                        }
                    }
                }
            }
        }
        /// <summary>
        /// 线型
        /// </summary>
        public void LineTypeDlgEvent()
        {
            //get owner
            MainWindow pMainWindow = (MainWindow)this.Owner;

            // Runs after a line type is chosen; the result depends on global.pPaintType having
            // been set before the call.
            DrawingAttributes pDrawingAttributes = new DrawingAttributes();
            if (global.pPaintType == global.PaintType.ptArbitraryL)
            {
                // Freehand lines need Ink mode so the panes collect strokes with the attributes
                // assigned below.
                pMainWindow.SetCmpItemInkContentEditingMode(InkCanvasEditingMode.Ink);
                if (global.PenType == 0)
                {
                    pDrawingAttributes.Color = global.PaintArbitraryLObjA.mColor.Color;
                    pDrawingAttributes.Width = global.PaintArbitraryLObjA.mLineWidth;
                    pDrawingAttributes.Height = global.PaintArbitraryLObjA.mLineWidth;
                }
                else if (global.PenType == 1)
                {
                    pDrawingAttributes.Color = global.PaintArbitraryLObjB.mColor.Color;
                    pDrawingAttributes.Width = global.PaintArbitraryLObjB.mLineWidth;
                    pDrawingAttributes.Height = global.PaintArbitraryLObjB.mLineWidth;
                }
                else if (global.PenType == 2)
                {
                    pDrawingAttributes.Color = global.PaintArbitraryLObjC.mColor.Color;
                    pDrawingAttributes.Width = global.PaintArbitraryLObjC.mLineWidth;
                    pDrawingAttributes.Height = global.PaintArbitraryLObjC.mLineWidth;
                }

                Canvas pCanvas = (Canvas)pMainWindow.ControlPanel.FindName("cnvMuliScreen");
                if (pCanvas != null)
                {
                    for (int i = 0; i < 32; i++)
                    {
                        string name = "ctlCmpScreen" + Convert.ToString(i);
                        CmpItem pCmpItem = (CmpItem)pCanvas.FindName(name);
                        if (pCmpItem != null)
                        {
                            pCmpItem.inkContent.DefaultDrawingAttributes = pDrawingAttributes;
                        }
                    }
                }
            }
            // Straight, dotted and arrow lines all turn off the InkCanvas editing mode, so the
            // panes collect no ink strokes for these types.
            if (global.pPaintType == global.PaintType.ptStraightL)
            {
                pMainWindow.SetCmpItemInkContentEditingMode(InkCanvasEditingMode.None);
            }
            if (global.pPaintType == global.PaintType.ptDottedL)
            {
                pMainWindow.SetCmpItemInkContentEditingMode(InkCanvasEditingMode.None);
            }
            if (global.pPaintType == global.PaintType.ptArrowL)
            {
                pMainWindow.SetCmpItemInkContentEditingMode(InkCanvasEditingMode.None);
            }
            // Runs for every paint type, including ones that matched no branch above.
            pMainWindow.UpdatePaintToolsUI();
            pMainWindow.SetInkContentCursor();
        }
        /// <summary>
        /// 颜色
        /// </summary>
        public void ColorDlgEvent()
        {
            //get owner
            MainWindow pMainWindow = (MainWindow)this.Owner;

            // Same freehand attribute rebuild as the other events.
            DrawingAttributes pDrawingAttributes = new DrawingAttributes();
            // Only freehand lines are updated here; a flash-line color is not pushed to the panes
            // by this method.
            if (global.pPaintType == global.PaintType.ptArbitraryL)
            {
                if (global.PenType == 0)
                {
                    pDrawingAttributes.Color = global.PaintArbitraryLObjA.mColor.Color;
                    pDrawingAttributes.Width = global.PaintArbitraryLObjA.mLineWidth;
                    pDrawingAttributes.Height = global.PaintArbitraryLObjA.mLineWidth;
                }
                else if (global.PenType == 1)
                {
                    pDrawingAttributes.Color = global.PaintArbitraryLObjB.mColor.Color;
                    pDrawingAttributes.Width = global.PaintArbitraryLObjB.mLineWidth;
                    pDrawingAttributes.Height = global.PaintArbitraryLObjB.mLineWidth;
                }
                else if (global.PenType == 2)
                {
                    pDrawingAttributes.Color = global.PaintArbitraryLObjC.mColor.Color;
                    pDrawingAttributes.Width = global.PaintArbitraryLObjC.mLineWidth;
                    pDrawingAttributes.Height = global.PaintArbitraryLObjC.mLineWidth;
                }

                Canvas pCanvas = (Canvas)pMainWindow.ControlPanel.FindName("cnvMuliScreen");
                if (pCanvas != null)
                {
                    for (int i = 0; i < 32; i++)
                    {
                        string name = "ctlCmpScreen" + Convert.ToString(i);
                        CmpItem pCmpItem = (CmpItem)pCanvas.FindName(name);
                        if (pCmpItem != null)
                        {
                            pCmpItem.inkContent.DefaultDrawingAttributes = pDrawingAttributes;
                        }
                    }
                }
            }
        }
        /// <summary>
        /// 移动
        /// </summary>
        private void BtMove_Click(object sender, RoutedEventArgs e)
        {
            //get owner
            MainWindow pMainWindow = (MainWindow)this.Owner;

            // Clearing isDrawing together with ptMove marks that no drawing tool is active.
            global.isDrawing = false;
            global.pPaintType = global.PaintType.ptMove;
            pMainWindow.UpdatePaintToolsUI();
            // Editing mode None stops the panes from taking ink while in move mode.
            pMainWindow.SetCmpItemInkContentEditingMode(InkCanvasEditingMode.None);
            pMainWindow.SetInkContentCursor();
            // Closes each option popup by name; the list of names differs slightly between
            // handlers.
            pMainWindow.DialogClose("LineWidth");
            pMainWindow.DialogClose("LineType");
            pMainWindow.DialogClose("Color");
            pMainWindow.DialogClose("Trans");
            pMainWindow.DialogClose("Geom");
            pMainWindow.DialogClose("FillGeom");
        }
        /// <summary>
        /// 撤消
        /// </summary>
        private void BtUndo_Click(object sender, RoutedEventArgs e)
        {
            //get owner
            MainWindow pMainWindow = (MainWindow)this.Owner;

            // Undo and the popup closing both go through the owner; this panel keeps no stroke
            // history itself.
            pMainWindow.CmpItemInkUndo();
            pMainWindow.DialogClose("LineWidth");
            pMainWindow.DialogClose("LineType");
            pMainWindow.DialogClose("Color");
            pMainWindow.DialogClose("Trans");
            pMainWindow.DialogClose("Geom");
            pMainWindow.DialogClose("FillGeom");
            // Unlike BtMove, this also closes the popup named LineTypeDlg.
            pMainWindow.DialogClose("LineTypeDlg");
        }
        /// <summary>
        /// 清除
        /// </summary>
        private void BtClear_Click(object sender, RoutedEventArgs e)
        {
            //get owner
            MainWindow pMainWindow = (MainWindow)this.Owner;
            // Clearing is delegated to the owner and does not change the selected tool.
            pMainWindow.CmpItemInkClear();
            pMainWindow.DialogClose("LineWidth");
            pMainWindow.DialogClose("LineType");
            pMainWindow.DialogClose("Color");
            pMainWindow.DialogClose("Trans");
            pMainWindow.DialogClose("Geom");
            pMainWindow.DialogClose("FillGeom");
        }
        /// <summary>
        /// 任意线1
        /// </summary>
        private void BtLArbitrary_Click(object sender, RoutedEventArgs e)
        {
            //get owner
            MainWindow pMainWindow = (MainWindow)this.Owner;

            // Freehand pen 1 sets PenType 0, the index the *Event methods use to pick
            // PaintArbitraryLObjA.
            global.isDrawing = true;
            global.PenType = 0;
            // pLineTypeA holds the line type last stored for this pen, so switching pens brings
            // back each pen's own line type.
            global.pPaintType = global.pLineTypeA;
            pMainWindow.UpdatePaintToolsUI();
            // The owner's pen number is one above PenType: pen 1 here goes with PenType 0.
            pMainWindow.SetCmpItemInkPen(1);
            pMainWindow.SetInkContentCursor();
            pMainWindow.DialogClose("LineWidth");
            pMainWindow.DialogClose("LineType");
            pMainWindow.DialogClose("Color");
            pMainWindow.DialogClose("Trans");
            pMainWindow.DialogClose("Geom");
            pMainWindow.DialogClose("FillGeom");
        }
        /// <summary>
        /// 任意线2
        /// </summary>
        private void BtLArbitrary1_Click(object sender, RoutedEventArgs e)
        {
            //get owner
            MainWindow pMainWindow = (MainWindow)this.Owner;

            // Second freehand pen: PenType 1, line type B, owner pen 2.
            global.isDrawing = true;
            global.PenType = 1;
            global.pPaintType = global.pLineTypeB;
            pMainWindow.UpdatePaintToolsUI();
            // Owner pen 2 pairs with PenType 1.
            pMainWindow.SetCmpItemInkPen(2);
            pMainWindow.SetInkContentCursor();
            pMainWindow.DialogClose("LineWidth");
            pMainWindow.DialogClose("LineType");
            pMainWindow.DialogClose("Color");
            pMainWindow.DialogClose("Trans");
            pMainWindow.DialogClose("Geom");
            pMainWindow.DialogClose("FillGeom");
            pMainWindow.DialogClose("LineTypeDlg");
        }
        /// <summary>
        /// 任意线3
        /// </summary>
        private void BtLArbitrary2_Click(object sender, RoutedEventArgs e)
        {
            //get owner
            MainWindow pMainWindow = (MainWindow)this.Owner;

            // Third freehand pen: PenType 2, line type C, owner pen 3.
            global.isDrawing = true;
            global.PenType = 2;
            global.pPaintType = global.pLineTypeC;
            pMainWindow.UpdatePaintToolsUI();
            // Owner pen 3 pairs with PenType 2.
            pMainWindow.SetCmpItemInkPen(3);
            pMainWindow.SetInkContentCursor();
            pMainWindow.DialogClose("LineWidth");
            pMainWindow.DialogClose("LineType");
            pMainWindow.DialogClose("Color");
            pMainWindow.DialogClose("Trans");
            pMainWindow.DialogClose("Geom");
            pMainWindow.DialogClose("FillGeom");
            pMainWindow.DialogClose("LineTypeDlg");
        }
        /// <summary>
        /// 闪电线
        /// </summary>
        private void BtLFlash_Click(object sender, RoutedEventArgs e)
        {
            //get owner
            MainWindow pMainWindow = (MainWindow)this.Owner;

            global.isDrawing = true;
            // Flash lines are a paint type of their own and leave PenType unchanged, so the pen
            // chosen last is kept for later.
            global.pPaintType = global.PaintType.ptFlashL;
            pMainWindow.UpdatePaintToolsUI();
            // The owner sets the flash pen on the panes; the attributes come from PaintFlashLObj
            // in the *Event methods.
            pMainWindow.SetCmpItemInkFlashPen();
            pMainWindow.SetInkContentCursor();
            pMainWindow.DialogClose("LineWidth");
            pMainWindow.DialogClose("LineType");
            pMainWindow.DialogClose("Color");
            pMainWindow.DialogClose("Trans");
            pMainWindow.DialogClose("Geom");
            pMainWindow.DialogClose("FillGeom");
        }
        /// <summary>
        /// 几何图形
        /// </summary>
        private void BtGeom_Click(object sender, RoutedEventArgs e)
        {
            //get owner
            MainWindow pMainWindow = (MainWindow)this.Owner;

            // Set before the toggle check, so even a click that only closes the popup leaves
            // isDrawing true.
            global.isDrawing = true;

            // Works as a toggle: a second click while the popup is visible closes it and returns
            // without changing the paint type.
            if (pMainWindow.mGeomDlg != null && pMainWindow.mGeomDlg.IsVisible)
            {
                pMainWindow.mGeomDlg.Close();
                return;
            }
            // Restores the geometry type last stored in global as the active paint type.
            global.pPaintType = global.pGemoType;
            pMainWindow.mGeomDlg = new GeomDlg();
            // The popup goes 236 to the left of the panel, or to its right when the panel's Left
            // is below 180; for example, Left 400 gives 164, and Left 150 gives 150 + Width.
            pMainWindow.mGeomDlg.Left = this.Left - 236;
            if (this.Left < 180)
            {
                pMainWindow.mGeomDlg.Left = this.Left + this.Width;
            }
            // Each popup is offset 30 plus its row index times 38 below the panel top; row 6 with
            // Top 100 gives 100 + 30 + 228 = 358.
            pMainWindow.mGeomDlg.Top = this.Top + 30 + 6 * 38;
            // Owned by this panel rather than MainWindow, so the popup stays above the panel and
            // is minimized and closed with it.
            pMainWindow.mGeomDlg.Owner = this;
            pMainWindow.mGeomDlg.Show();
            pMainWindow.UpdatePaintToolsUI();
            pMainWindow.SetCmpItemInkContentEditingMode(InkCanvasEditingMode.None);
            pMainWindow.DialogClose("LineWidth");
            pMainWindow.SetInkContentCursor();
        }
        /// <summary>
        /// 填充几何图形
        /// </summary>
        private void BtFillGeom_Click(object sender, RoutedEventArgs e)
        {
            //get owner
            MainWindow pMainWindow = (MainWindow)this.Owner;

            global.isDrawing = true;

            // Same toggle and placement as the geometry popup, using pFillGemoType and row 7.
            if (pMainWindow.mFillGeomDlg != null && pMainWindow.mFillGeomDlg.IsVisible)
            {
                pMainWindow.mFillGeomDlg.Close();
                return;
            }
            global.pPaintType = global.pFillGemoType;
            pMainWindow.mFillGeomDlg = new FillGeomDlg();
            pMainWindow.mFillGeomDlg.Left = this.Left - 236;
            if (this.Left < 180)
            {
                pMainWindow.mFillGeomDlg.Left = this.Left + this.Width;
            }
            // Row 7 puts this popup 38 below the geometry popup's row.
            pMainWindow.mFillGeomDlg.Top = this.Top + 30 + 7 * 38;
            pMainWindow.mFillGeomDlg.Owner = this;
            pMainWindow.mFillGeomDlg.Show();
            pMainWindow.UpdatePaintToolsUI();
            pMainWindow.SetCmpItemInkContentEditingMode(InkCanvasEditingMode.None);
            // Closes only the LineType popup; the other open popups stay.
            pMainWindow.DialogClose("LineType");
            pMainWindow.SetInkContentCursor();
        }
        /// <summary>
        /// 橡皮
        /// </summary>
        private void BtEraser_Click(object sender, RoutedEventArgs e)
        {
            //get owner
            MainWindow pMainWindow = (MainWindow)this.Owner;

            global.isDrawing = true;
            // The eraser is chosen through the paint type and the owner's eraser mode, and PenType
            // is left as it was.
            global.pPaintType = global.PaintType.ptEraser;
            pMainWindow.UpdatePaintToolsUI();
            // The owner puts the panes into eraser mode; this panel sets no editing mode here.
            pMainWindow.SetCmpItemInkEraser();
            pMainWindow.SetInkContentCursor();
            pMainWindow.DialogClose("LineWidth");
            pMainWindow.DialogClose("LineType");
            pMainWindow.DialogClose("Color");
            pMainWindow.DialogClose("Trans");
            pMainWindow.DialogClose("Geom");
            pMainWindow.DialogClose("FillGeom");
            pMainWindow.DialogClose("LineTypeDlg");
        }
        /// <summary>
        /// 线型
        /// </summary>
        private void BtLType_Click(object sender, RoutedEventArgs e)
        {
            //get owner
            MainWindow pMainWindow = (MainWindow)this.Owner;

            // Toggle: a second click closes the open line-type popup.
            if (pMainWindow.mLineTypeDlg != null && pMainWindow.mLineTypeDlg.IsVisible)
            {
                pMainWindow.mLineTypeDlg.Close();
                return;
            }
            // Restores the current pen's stored line type before the popup opens, so the popup
            // starts from that pen's setting; a PenType outside 0 to 2 leaves pPaintType
            // unchanged.
            if (global.PenType == 0)
            {
                global.pPaintType = global.pLineTypeA;
            }
            else if (global.PenType == 1)
            {
                global.pPaintType = global.pLineTypeB;
            }
            else if (global.PenType == 2)
            {
                global.pPaintType = global.pLineTypeC;
            }
            pMainWindow.mLineTypeDlg = new LineTypeDlg();
            // Here the offset and the threshold are both 265, so the popup is placed to the left
            // only when it can start at 0 or more, else to the right of the panel; row 8.
            pMainWindow.mLineTypeDlg.Left = this.Left - 265;
            if (this.Left < 265)
            {
                pMainWindow.mLineTypeDlg.Left = this.Left + this.Width;
            }
            pMainWindow.mLineTypeDlg.Top = this.Top + 30 + 8 * 38;
            pMainWindow.mLineTypeDlg.Owner = this;
            pMainWindow.mLineTypeDlg.Show();
            pMainWindow.DialogClose("Trans");
            pMainWindow.SetInkContentCursor();
        }
        /// <summary>
        /// 线条粗细
        /// </summary>
        private void BtLWidth_Click(object sender, RoutedEventArgs e)
        {
            //get owner
            MainWindow pMainWindow = (MainWindow)this.Owner;

            if (pMainWindow.mLineWidthDlg != null && pMainWindow.mLineWidthDlg.IsVisible)
            {
                pMainWindow.mLineWidthDlg.Close();
                return;
            }
            pMainWindow.mLineWidthDlg = new LineWidthDlg();
            // Width popup: offset and threshold 118, row 9; for example, Left 118 gives a popup at
            // Left 0.
            pMainWindow.mLineWidthDlg.Left = this.Left - 118;
            if (this.Left < 118)
            {
                pMainWindow.mLineWidthDlg.Left = this.Left + this.Width;
            }
            pMainWindow.mLineWidthDlg.Top = this.Top + 30 + 9*38;
            pMainWindow.mLineWidthDlg.Owner = this;
            pMainWindow.mLineWidthDlg.Show();
            pMainWindow.DialogClose("Geom");
        }
        /// <summary>
        /// 颜色
        /// </summary>
        private void BtColor_Click(object sender, RoutedEventArgs e)
        {
            //get owner
            MainWindow pMainWindow = (MainWindow)this.Owner;

            if (pMainWindow.mColorDlg != null && pMainWindow.mColorDlg.IsVisible)
            {
                pMainWindow.mColorDlg.Close();
                return;
            }
            pMainWindow.mColorDlg = new ColorDlg();
            // Color popup: offset and threshold 228, row 10; closing FillGeom afterwards is the
            // only other popup this opening affects.
            pMainWindow.mColorDlg.Left = this.Left - 228;
            if (this.Left < 228)
            {
                pMainWindow.mColorDlg.Left = this.Left + this.Width;
            }
            pMainWindow.mColorDlg.Top = this.Top + 30 + 10 * 38;
            pMainWindow.mColorDlg.Owner = this;
            pMainWindow.mColorDlg.Show();
            pMainWindow.DialogClose("FillGeom");
        }
        /// <summary>
        /// 透明度
        /// </summary>
        private void BtTrans_Click(object sender, RoutedEventArgs e)
        {
            // Transparency popup: toggled like the others and placed on row 11.
            MainWindow pMainWindow = (MainWindow)this.Owner;

            if (pMainWindow.mTransDlg != null && pMainWindow.mTransDlg.IsVisible)
            {
                pMainWindow.mTransDlg.Close();
                return;
            }
            pMainWindow.mTransDlg = new TransDlg();
            // Offset and threshold are both 160; for example, Left 300 places the popup at 140.
            pMainWindow.mTransDlg.Left = this.Left - 160;
            if (this.Left < 160)
            {
                pMainWindow.mTransDlg.Left = this.Left + this.Width;
            }
            pMainWindow.mTransDlg.Top = this.Top + 30 + 11 * 38;
            pMainWindow.mTransDlg.Owner = this;
            pMainWindow.mTransDlg.Show();
            pMainWindow.DialogClose("Color");
        }
        /// <summary>
        /// 移动绘图窗口
        /// </summary>
        private void PaintToolPanel_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {
        }

        private void PaintToolPanel_MouseLeftButtonUp(object sender, MouseButtonEventArgs e)
        {
        }

        private void PaintToolPanel_MouseMove(object sender, MouseEventArgs e)
        {
            // DragMove throws unless the left button is down, which this check ensures; while
            // held, it moves the whole tool window with the mouse until release.
            if (e.LeftButton == MouseButtonState.Pressed)
                this.DragMove();
        }
    }
}
