using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;

namespace sylatec
{
	/// <summary>
	/// Interaction logic for ColorTool.xaml
	/// </summary>
	public partial class ColorDlg : Window
	{
		public ColorDlg()
		{
			InitializeComponent();
		}

		/// <summary>
		/// Marks the button whose brush is pColor by giving it a visible border, and sets every
		/// other button's border to zero, so at most one button is marked. The == here compares
		/// references, so a match needs the shared instance from the Brushes class. A
		/// SolidColorBrush built elsewhere with the same colour marks nothing.
		/// </summary>
		private void UpdateColorToolUI(SolidColorBrush pColor)
		{
			// The fourteen checks are separate ifs rather than else-ifs, but the static Brushes
			// are distinct instances, so at most one block runs. If pColor matches none of them
			// (null or an unlisted brush), every border stays as the XAML set it, which is zero.
			if (pColor == Brushes.DarkRed)
			{
				BtDarkRed.BorderThickness = new Thickness(0.3);
				BtRed.BorderThickness = new Thickness(0.0);
				BtDeepPink.BorderThickness = new Thickness(0.0);
				BtOrange.BorderThickness = new Thickness(0.0);
				BtYellow.BorderThickness = new Thickness(0.0);
				BtYellowGreen.BorderThickness = new Thickness(0.0);
				BtLawnGreen.BorderThickness = new Thickness(0.0);
				BtBlue.BorderThickness = new Thickness(0.0);
				BtSkyBlue.BorderThickness = new Thickness(0.0);
				BtCyan.BorderThickness = new Thickness(0.0);
				BtDeepSkyBlue.BorderThickness = new Thickness(0.0);
				BtWhite.BorderThickness = new Thickness(0.0);
				BtBlack.BorderThickness = new Thickness(0.0);
				BtGreen.BorderThickness = new Thickness(0.0);
			}
			if (pColor == Brushes.Red)
			{
				BtDarkRed.BorderThickness = new Thickness(0.0);
				BtRed.BorderThickness = new Thickness(0.3);
				BtDeepPink.BorderThickness = new Thickness(0.0);
				BtOrange.BorderThickness = new Thickness(0.0);
				BtYellow.BorderThickness = new Thickness(0.0);
				BtYellowGreen.BorderThickness = new Thickness(0.0);
				BtLawnGreen.BorderThickness = new Thickness(0.0);
				BtBlue.BorderThickness = new Thickness(0.0);
				BtSkyBlue.BorderThickness = new Thickness(0.0);
				BtCyan.BorderThickness = new Thickness(0.0);
				BtDeepSkyBlue.BorderThickness = new Thickness(0.0);
				BtWhite.BorderThickness = new Thickness(0.0);
				BtBlack.BorderThickness = new Thickness(0.0);
				BtGreen.BorderThickness = new Thickness(0.0);
			}
			if (pColor == Brushes.DeepPink)
			{
				BtDarkRed.BorderThickness = new Thickness(0.0);
				BtRed.BorderThickness = new Thickness(0.0);
				BtDeepPink.BorderThickness = new Thickness(0.3);
				BtOrange.BorderThickness = new Thickness(0.0);
				BtYellow.BorderThickness = new Thickness(0.0);
				BtYellowGreen.BorderThickness = new Thickness(0.0);
				BtLawnGreen.BorderThickness = new Thickness(0.0);
				BtBlue.BorderThickness = new Thickness(0.0);
				BtSkyBlue.BorderThickness = new Thickness(0.0);
				BtCyan.BorderThickness = new Thickness(0.0);
				BtDeepSkyBlue.BorderThickness = new Thickness(0.0);
				BtWhite.BorderThickness = new Thickness(0.0);
				BtBlack.BorderThickness = new Thickness(0.0);
				BtGreen.BorderThickness = new Thickness(0.0);
			}
			if (pColor == Brushes.Orange)
			{
				BtDarkRed.BorderThickness = new Thickness(0.0);
				BtRed.BorderThickness = new Thickness(0.0);
				BtDeepPink.BorderThickness = new Thickness(0.0);
				BtOrange.BorderThickness = new Thickness(0.3);
				BtYellow.BorderThickness = new Thickness(0.0);
				BtYellowGreen.BorderThickness = new Thickness(0.0);
				BtLawnGreen.BorderThickness = new Thickness(0.0);
				BtBlue.BorderThickness = new Thickness(0.0);
				BtSkyBlue.BorderThickness = new Thickness(0.0);
				BtCyan.BorderThickness = new Thickness(0.0);
				BtDeepSkyBlue.BorderThickness = new Thickness(0.0);
				BtWhite.BorderThickness = new Thickness(0.0);
				BtBlack.BorderThickness = new Thickness(0.0);
				BtGreen.BorderThickness = new Thickness(0.0);
			}
			if (pColor == Brushes.Yellow)
			{
				BtDarkRed.BorderThickness = new Thickness(0.0);
				BtRed.BorderThickness = new Thickness(0.0);
				BtDeepPink.BorderThickness = new Thickness(0.0);
				BtOrange.BorderThickness = new Thickness(0.0);
				BtYellow.BorderThickness = new Thickness(0.3);
				BtYellowGreen.BorderThickness = new Thickness(0.0);
				BtLawnGreen.BorderThickness = new Thickness(0.0);
				BtBlue.BorderThickness = new Thickness(0.0);
				BtSkyBlue.BorderThickness = new Thickness(0.0);
				BtCyan.BorderThickness = new Thickness(0.0);
				BtDeepSkyBlue.BorderThickness = new Thickness(0.0);
				BtWhite.BorderThickness = new Thickness(0.0);
				BtBlack.BorderThickness = new Thickness(0.0);
				BtGreen.BorderThickness = new Thickness(0.0);
			}
			if (pColor == Brushes.YellowGreen)
			{
				BtDarkRed.BorderThickness = new Thickness(0.0);
				BtRed.BorderThickness = new Thickness(0.0);
				BtDeepPink.BorderThickness = new Thickness(0.0);
				BtOrange.BorderThickness = new Thickness(0.0);
				BtYellow.BorderThickness = new Thickness(0.0);
				BtYellowGreen.BorderThickness = new Thickness(0.3);
				BtLawnGreen.BorderThickness = new Thickness(0.0);
				BtBlue.BorderThickness = new Thickness(0.0);
				BtSkyBlue.BorderThickness = new Thickness(0.0);
				BtCyan.BorderThickness = new Thickness(0.0);
				BtDeepSkyBlue.BorderThickness = new Thickness(0.0);
				BtWhite.BorderThickness = new Thickness(0.0);
				BtBlack.BorderThickness = new Thickness(0.0);
				BtGreen.BorderThickness = new Thickness(0.0);
			}
			if (pColor == Brushes.LawnGreen)
			{
				BtDarkRed.BorderThickness = new Thickness(0.0);
				BtRed.BorderThickness = new Thickness(0.0);
				BtDeepPink.BorderThickness = new Thickness(0.0);
				BtOrange.BorderThickness = new Thickness(0.0);
				BtYellow.BorderThickness = new Thickness(0.0);
				BtYellowGreen.BorderThickness = new Thickness(0.0);
				BtLawnGreen.BorderThickness = new Thickness(0.3);
				BtBlue.BorderThickness = new Thickness(0.0);
				BtSkyBlue.BorderThickness = new Thickness(0.0);
				BtCyan.BorderThickness = new Thickness(0.0);
				BtDeepSkyBlue.BorderThickness = new Thickness(0.0);
				BtWhite.BorderThickness = new Thickness(0.0);
				BtBlack.BorderThickness = new Thickness(0.0);
				BtGreen.BorderThickness = new Thickness(0.0);
			}
			if (pColor == Brushes.Blue)
			{
				BtDarkRed.BorderThickness = new Thickness(0.0);
				BtRed.BorderThickness = new Thickness(0.0);
				BtDeepPink.BorderThickness = new Thickness(0.0);
				BtOrange.BorderThickness = new Thickness(0.0);
				BtYellow.BorderThickness = new Thickness(0.0);
				BtYellowGreen.BorderThickness = new Thickness(0.0);
				BtLawnGreen.BorderThickness = new Thickness(0.0);
				BtBlue.BorderThickness = new Thickness(0.3);
				BtSkyBlue.BorderThickness = new Thickness(0.0);
				BtCyan.BorderThickness = new Thickness(0.0);
				BtDeepSkyBlue.BorderThickness = new Thickness(0.0);
				BtWhite.BorderThickness = new Thickness(0.0);
				BtBlack.BorderThickness = new Thickness(0.0);
				BtGreen.BorderThickness = new Thickness(0.0);
			}
			if (pColor == Brushes.SkyBlue)
			{
				BtDarkRed.BorderThickness = new Thickness(0.0);
				BtRed.BorderThickness = new Thickness(0.0);
				BtDeepPink.BorderThickness = new Thickness(0.0);
				BtOrange.BorderThickness = new Thickness(0.0);
				BtYellow.BorderThickness = new Thickness(0.0);
				BtYellowGreen.BorderThickness = new Thickness(0.0);
				BtLawnGreen.BorderThickness = new Thickness(0.0);
				BtBlue.BorderThickness = new Thickness(0.0);
				BtSkyBlue.BorderThickness = new Thickness(0.3);
				BtCyan.BorderThickness = new Thickness(0.0);
				BtDeepSkyBlue.BorderThickness = new Thickness(0.0);
				BtWhite.BorderThickness = new Thickness(0.0);
				BtBlack.BorderThickness = new Thickness(0.0);
				BtGreen.BorderThickness = new Thickness(0.0);
			}
			if (pColor == Brushes.Cyan)
			{
				BtDarkRed.BorderThickness = new Thickness(0.0);
				BtRed.BorderThickness = new Thickness(0.0);
				BtDeepPink.BorderThickness = new Thickness(0.0);
				BtOrange.BorderThickness = new Thickness(0.0);
				BtYellow.BorderThickness = new Thickness(0.0);
				BtYellowGreen.BorderThickness = new Thickness(0.0);
				BtLawnGreen.BorderThickness = new Thickness(0.0);
				BtBlue.BorderThickness = new Thickness(0.0);
				BtSkyBlue.BorderThickness = new Thickness(0.0);
				BtCyan.BorderThickness = new Thickness(0.3);
				BtDeepSkyBlue.BorderThickness = new Thickness(0.0);
				BtWhite.BorderThickness = new Thickness(0.0);
				BtBlack.BorderThickness = new Thickness(0.0);
				BtGreen.BorderThickness = new Thickness(0.0);
			}
			if (pColor == Brushes.DeepSkyBlue)
			{
				BtDarkRed.BorderThickness = new Thickness(0.0);
				BtRed.BorderThickness = new Thickness(0.0);
				BtDeepPink.BorderThickness = new Thickness(0.0);
				BtOrange.BorderThickness = new Thickness(0.0);
				BtYellow.BorderThickness = new Thickness(0.0);
				BtYellowGreen.BorderThickness = new Thickness(0.0);
				BtLawnGreen.BorderThickness = new Thickness(0.0);
				BtBlue.BorderThickness = new Thickness(0.0);
				BtSkyBlue.BorderThickness = new Thickness(0.0);
				BtCyan.BorderThickness = new Thickness(0.0);
				BtDeepSkyBlue.BorderThickness = new Thickness(0.3);
				BtWhite.BorderThickness = new Thickness(0.0);
				BtBlack.BorderThickness = new Thickness(0.0);
				BtGreen.BorderThickness = new Thickness(0.0);
			}
			if (pColor == Brushes.White)
			{
				BtDarkRed.BorderThickness = new Thickness(0.0);
				BtRed.BorderThickness = new Thickness(0.0);
				BtDeepPink.BorderThickness = new Thickness(0.0);
				BtOrange.BorderThickness = new Thickness(0.0);
				BtYellow.BorderThickness = new Thickness(0.0);
				BtYellowGreen.BorderThickness = new Thickness(0.0);
				BtLawnGreen.BorderThickness = new Thickness(0.0);
				BtBlue.BorderThickness = new Thickness(0.0);
				BtSkyBlue.BorderThickness = new Thickness(0.0);
				BtCyan.BorderThickness = new Thickness(0.0);
				BtDeepSkyBlue.BorderThickness = new Thickness(0.0);
				BtWhite.BorderThickness = new Thickness(0.3);
				BtBlack.BorderThickness = new Thickness(0.0);
				BtGreen.BorderThickness = new Thickness(0.0);
			}
			if (pColor == Brushes.Black)
			{
				BtDarkRed.BorderThickness = new Thickness(0.0);
				BtRed.BorderThickness = new Thickness(0.0);
				BtDeepPink.BorderThickness = new Thickness(0.0);
				BtOrange.BorderThickness = new Thickness(0.0);
				BtYellow.BorderThickness = new Thickness(0.0);
				BtYellowGreen.BorderThickness = new Thickness(0.0);
				BtLawnGreen.BorderThickness = new Thickness(0.0);
				BtBlue.BorderThickness = new Thickness(0.0);
				BtSkyBlue.BorderThickness = new Thickness(0.0);
				BtCyan.BorderThickness = new Thickness(0.0);
				BtDeepSkyBlue.BorderThickness = new Thickness(0.0);
				BtWhite.BorderThickness = new Thickness(0.0);
				BtBlack.BorderThickness = new Thickness(0.3);
				BtGreen.BorderThickness = new Thickness(0.0);
			}
			if (pColor == Brushes.Green)
			{
				BtDarkRed.BorderThickness = new Thickness(0.0);
				BtRed.BorderThickness = new Thickness(0.0);
				BtDeepPink.BorderThickness = new Thickness(0.0);
				BtOrange.BorderThickness = new Thickness(0.0);
				BtYellow.BorderThickness = new Thickness(0.0);
				BtYellowGreen.BorderThickness = new Thickness(0.0);
				BtLawnGreen.BorderThickness = new Thickness(0.0);
				BtBlue.BorderThickness = new Thickness(0.0);
				BtSkyBlue.BorderThickness = new Thickness(0.0);
				BtCyan.BorderThickness = new Thickness(0.0);
				BtDeepSkyBlue.BorderThickness = new Thickness(0.0);
				BtWhite.BorderThickness = new Thickness(0.0);
				BtBlack.BorderThickness = new Thickness(0.0);
				BtGreen.BorderThickness = new Thickness(1.0);
			}
		}

		/// <summary>
		/// Hands pColor to the drawing object that matches the current paint type and, for line
		/// tools, the current pen slot. It stores the shared Brushes instance itself, which is what
		/// lets UpdateColorToolUI find it again by reference when the palette next opens.
		/// </summary>
		private void SetPaintObjColor(SolidColorBrush pColor)
		{
			// Each line tool keeps three drawing objects, A, B and C, chosen by global.PenType.
			// Shape and flash tools keep one object each and ignore PenType.
			if (global.pPaintType == global.PaintType.ptArbitraryL)
			{
				// Only PenType values 0, 1 and 2 are handled. Any other value leaves every object
				// untouched, and the click still notifies the toolbar and closes the palette.
				if (global.PenType == 0)
				{
					global.PaintArbitraryLObjA.mColor = pColor;
				}
				else if (global.PenType == 1)
				{
					global.PaintArbitraryLObjB.mColor = pColor;
				}
				else if (global.PenType == 2)
				{
					global.PaintArbitraryLObjC.mColor = pColor;
				}
			}
			if (global.pPaintType == global.PaintType.ptArrowL)
			{
				if (global.PenType == 0)
				{
					global.PaintArrowLObjA.mColor = pColor;
				}
				else if (global.PenType == 1)
				{
					global.PaintArrowLObjB.mColor = pColor;
				}
				else if (global.PenType == 2)
				{
					global.PaintArrowLObjC.mColor = pColor;
				}
			}
			if (global.pPaintType == global.PaintType.ptDottedL)
			{
				if (global.PenType == 0)
				{
					global.PaintDottedLObjA.mColor = pColor;
				}
				else if (global.PenType == 1)
				{
					global.PaintDottedLObjB.mColor = pColor;
				}
				else if (global.PenType == 2)
				{
					global.PaintDottedLObjC.mColor = pColor;
				}
			}
			if (global.pPaintType == global.PaintType.ptStraightL)
			{
				if (global.PenType == 0)
				{
					global.PaintStraightLObjA.mColor = pColor;
				}
				else if (global.PenType == 1)
				{
					global.PaintStraightLObjB.mColor = pColor;
				}
				else if (global.PenType == 2)
				{
					global.PaintStraightLObjC.mColor = pColor;
				}
			}
			// For a paint type not listed here, no colour is stored, but the click handlers still
			// notify the owner and close.
			if (global.pPaintType == global.PaintType.ptCircular)
			{
				global.PaintCirlObj.mColor = pColor;
			}
			if (global.pPaintType == global.PaintType.ptRectangle)
			{
				global.PaintRectObj.mColor = pColor;
			}
			if (global.pPaintType == global.PaintType.ptTriangle)
			{
				global.PaintTriaObj.mColor = pColor;
			}
			if (global.pPaintType == global.PaintType.ptDiamond)
			{
				global.PaintDiamondObj.mColor = pColor;
			}
			if (global.pPaintType == global.PaintType.ptFillTriangle)
			{
				global.PaintFillTriaObj.mColor = pColor;
			}
			if (global.pPaintType == global.PaintType.ptFillRectangle)
			{
				global.PaintFillRectObj.mColor = pColor;
			}
			if (global.pPaintType == global.PaintType.ptFillCircular)
			{
				global.PaintFillCirlObj.mColor = pColor;
			}
			if (global.pPaintType == global.PaintType.ptFillDiamond)
			{
				global.PaintFillDiamondObj.mColor = pColor;
			}
			if (global.pPaintType == global.PaintType.ptFlashL)
			{
				global.PaintFlashLObj.mColor = pColor;
			}
		}

		/// <summary>
		/// Reads the colour of the object that SetPaintObjColor would write for the same paint type
		/// and pen slot, and marks it. This must stay in step with SetPaintObjColor, or the marked
		/// button will not match the colour a click changes.
		/// </summary>
		private void Window_Loaded(object sender, RoutedEventArgs e)
		{
			// The handler runs on Loaded, after InitializeComponent has created the named buttons.
			// Running it earlier would touch buttons that do not exist yet.
			if (global.pPaintType == global.PaintType.ptArbitraryL)
			{
				if (global.PenType == 0)
				{
					UpdateColorToolUI(global.PaintArbitraryLObjA.mColor);
				}
				else if (global.PenType == 1)
				{
					UpdateColorToolUI(global.PaintArbitraryLObjB.mColor);
				}
				else if (global.PenType == 2)
				{
					UpdateColorToolUI(global.PaintArbitraryLObjC.mColor);
				}
			}
			if (global.pPaintType == global.PaintType.ptArrowL)
			{
				if (global.PenType == 0)
				{
					UpdateColorToolUI(global.PaintArrowLObjA.mColor);
				}
				else if (global.PenType == 1)
				{
					UpdateColorToolUI(global.PaintArrowLObjB.mColor);
				}
				else if (global.PenType == 2)
				{
					UpdateColorToolUI(global.PaintArrowLObjC.mColor);
				}
			}
			if (global.pPaintType == global.PaintType.ptDottedL)
			{
				if (global.PenType == 0)
				{
					UpdateColorToolUI(global.PaintDottedLObjA.mColor);
				}
				else if (global.PenType == 1)
				{
					UpdateColorToolUI(global.PaintDottedLObjB.mColor);
				}
				else if (global.PenType == 2)
				{
					UpdateColorToolUI(global.PaintDottedLObjC.mColor);
				}
			}
			if (global.pPaintType == global.PaintType.ptStraightL)
			{
				if (global.PenType == 0)
				{
					UpdateColorToolUI(global.PaintStraightLObjA.mColor);
				}
				else if (global.PenType == 1)
				{
					UpdateColorToolUI(global.PaintStraightLObjB.mColor);
				}
				else if (global.PenType == 2)
				{
					UpdateColorToolUI(global.PaintStraightLObjC.mColor);
				}
			}
			if (global.pPaintType == global.PaintType.ptCircular)
			{
				UpdateColorToolUI(global.PaintCirlObj.mColor);
			}
			if (global.pPaintType == global.PaintType.ptRectangle)
			{
				UpdateColorToolUI(global.PaintRectObj.mColor);
			}
			if (global.pPaintType == global.PaintType.ptTriangle)
			{
				UpdateColorToolUI(global.PaintTriaObj.mColor);
			}
			if(global.pPaintType==global.PaintType.ptDiamond)
			{
				UpdateColorToolUI(global.PaintDiamondObj.mColor);
			}
			if (global.pPaintType == global.PaintType.ptFillTriangle)
			{
				UpdateColorToolUI(global.PaintFillTriaObj.mColor);
			}
			if (global.pPaintType == global.PaintType.ptFillRectangle)
			{
				UpdateColorToolUI(global.PaintFillRectObj.mColor);
			}
			if (global.pPaintType == global.PaintType.ptFillCircular)
			{
				UpdateColorToolUI(global.PaintFillCirlObj.mColor);
			}
			if (global.pPaintType == global.PaintType.ptFillDiamond)
			{
				UpdateColorToolUI(global.PaintFillDiamondObj.mColor);
			}
			if (global.pPaintType == global.PaintType.ptFlashL)
			{
				UpdateColorToolUI(global.PaintFlashLObj.mColor);
			}
		}

		/// <summary>
		/// Every colour button follows the same order: store the colour, notify the owning toolbar,
		/// then close.
		/// </summary>
		private void BtDarkRed_Click(object sender, RoutedEventArgs e)
		{
			// The colour is stored before ColorDlgEvent runs, so the toolbar already reads the new
			// colour when it is notified.
			SetPaintObjColor(Brushes.DarkRed);
			// The Owner must be a BottomToolDlg. Any other owner throws InvalidCastException at
			// this cast, and a null Owner throws NullReferenceException on the call below, in both
			// cases after the colour has already been stored.
			BottomToolDlg pBottomToolDlg = (BottomToolDlg)this.Owner;
			pBottomToolDlg.ColorDlgEvent();
			// Closing comes last, so the owner is still reachable through this.Owner while it is
			// being notified.
			this.Close();
		}

		private void BtRed_Click(object sender, RoutedEventArgs e)
		{
			SetPaintObjColor(Brushes.Red);
			BottomToolDlg pBottomToolDlg = (BottomToolDlg)this.Owner;
			pBottomToolDlg.ColorDlgEvent();
			this.Close();
		}

		private void BtDeepPink_Click(object sender, RoutedEventArgs e)
		{
			SetPaintObjColor(Brushes.DeepPink);
			BottomToolDlg pBottomToolDlg = (BottomToolDlg)this.Owner;
			pBottomToolDlg.ColorDlgEvent();
			this.Close();
		}

		private void BtOrange_Click(object sender, RoutedEventArgs e)
		{
			SetPaintObjColor(Brushes.Orange);
			BottomToolDlg pBottomToolDlg = (BottomToolDlg)this.Owner;
			pBottomToolDlg.ColorDlgEvent();
			this.Close();
		}

		private void BtYellow_Click(object sender, RoutedEventArgs e)
		{
			SetPaintObjColor(Brushes.Yellow);
			BottomToolDlg pBottomToolDlg = (BottomToolDlg)this.Owner;
			pBottomToolDlg.ColorDlgEvent();
			this.Close();
		}

		private void BtYellowGreen_Click(object sender, RoutedEventArgs e)
		{
			SetPaintObjColor(Brushes.YellowGreen);
			BottomToolDlg pBottomToolDlg = (BottomToolDlg)this.Owner;
			pBottomToolDlg.ColorDlgEvent();
			this.Close();
		}

		private void BtLawnGreen_Click(object sender, RoutedEventArgs e)
		{
			SetPaintObjColor(Brushes.LawnGreen);
			BottomToolDlg pBottomToolDlg = (BottomToolDlg)this.Owner;
			pBottomToolDlg.ColorDlgEvent();
			this.Close();
		}

		private void BtBlue_Click(object sender, RoutedEventArgs e)
		{
			SetPaintObjColor(Brushes.Blue);
			BottomToolDlg pBottomToolDlg = (BottomToolDlg)this.Owner;
			pBottomToolDlg.ColorDlgEvent();
			this.Close();
		}

		private void BtSkyBlue_Click(object sender, RoutedEventArgs e)
		{
			SetPaintObjColor(Brushes.SkyBlue);
			BottomToolDlg pBottomToolDlg = (BottomToolDlg)this.Owner;
			pBottomToolDlg.ColorDlgEvent();
			this.Close();
		}

		private void BtCyan_Click(object sender, RoutedEventArgs e)
		{
			SetPaintObjColor(Brushes.Cyan);
			BottomToolDlg pBottomToolDlg = (BottomToolDlg)this.Owner;
			pBottomToolDlg.ColorDlgEvent();
			this.Close();
		}

		private void BtDeepSkyBlue_Click(object sender, RoutedEventArgs e)
		{
			SetPaintObjColor(Brushes.DeepSkyBlue);
			BottomToolDlg pBottomToolDlg = (BottomToolDlg)this.Owner;
			pBottomToolDlg.ColorDlgEvent();
			this.Close();
		}

		private void BtWhite_Click(object sender, RoutedEventArgs e)
		{
			SetPaintObjColor(Brushes.White);
			BottomToolDlg pBottomToolDlg = (BottomToolDlg)this.Owner;
			pBottomToolDlg.ColorDlgEvent();
			this.Close();
		}

		private void BtBlack_Click(object sender, RoutedEventArgs e)
		{
			SetPaintObjColor(Brushes.Black);
			BottomToolDlg pBottomToolDlg = (BottomToolDlg)this.Owner;
			pBottomToolDlg.ColorDlgEvent();
			this.Close();
		}

		private void BtGreen_Click(object sender, RoutedEventArgs e)
		{
			SetPaintObjColor(Brushes.Green);
			BottomToolDlg pBottomToolDlg = (BottomToolDlg)this.Owner;
			pBottomToolDlg.ColorDlgEvent();
			this.Close();
		}

	}
}
