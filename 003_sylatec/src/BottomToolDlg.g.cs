#pragma warning disable 1591

namespace sylatec {
    
    
    /// <summary>
    /// BottomToolDlg
    /// </summary>
    public partial class BottomToolDlg : System.Windows.Window, System.Windows.Markup.IComponentConnector {
        
        
        #line 222 "..\..\BottomToolDlg.xaml"
        internal System.Windows.Controls.Image hide_bt;
        
        #line default
        #line hidden
        
        
        #line 227 "..\..\BottomToolDlg.xaml"
        internal System.Windows.Controls.Border BottomToolPanel;
        
        #line default
        #line hidden
        
        
        #line 231 "..\..\BottomToolDlg.xaml"
        internal sylatec.ImageButtonB BtMove;
        
        #line default
        #line hidden
        
        
        #line 237 "..\..\BottomToolDlg.xaml"
        internal sylatec.ImageButtonB BtPen;
        
        #line default
        #line hidden
        
        
        #line 247 "..\..\BottomToolDlg.xaml"
        internal sylatec.ImageButtonB BtLFlash;
        
        #line default
        #line hidden
        
        
        #line 253 "..\..\BottomToolDlg.xaml"
        internal sylatec.ImageButtonB BtTrans;
        
        #line default
        #line hidden
        
        
        #line 257 "..\..\BottomToolDlg.xaml"
        internal sylatec.ImageButtonB BtEraser;
        
        #line default
        #line hidden
        
        
        #line 263 "..\..\BottomToolDlg.xaml"
        internal sylatec.ImageButtonB BtLType;
        
        #line default
        #line hidden
        
        
        #line 271 "..\..\BottomToolDlg.xaml"
        internal sylatec.ImageButtonB BtShape;
        
        #line default
        #line hidden
        
        
        #line 275 "..\..\BottomToolDlg.xaml"
        internal sylatec.ImageButtonB BtWord;
        
        #line default
        #line hidden
        
        
        #line 282 "..\..\BottomToolDlg.xaml"
        internal sylatec.ImageButtonB BtUndo;
        
        #line default
        #line hidden
        
        
        #line 289 "..\..\BottomToolDlg.xaml"
        internal sylatec.ImageButtonB BtClear;
        
        #line default
        #line hidden
        
        
        #line 293 "..\..\BottomToolDlg.xaml"
        internal sylatec.ImageButtonB BtZoom;
        
        #line default
        #line hidden
        
        
        #line 297 "..\..\BottomToolDlg.xaml"
        internal sylatec.ImageButtonB BtRotateL;
        
        #line default
        #line hidden
        
        
        #line 301 "..\..\BottomToolDlg.xaml"
        internal sylatec.ImageButtonB BtRotateR;
        
        #line default
        #line hidden
        
        
        #line 305 "..\..\BottomToolDlg.xaml"
        internal sylatec.ImageButtonB BtRotate;
        
        #line default
        #line hidden
        
        
        #line 310 "..\..\BottomToolDlg.xaml"
        internal sylatec.ImageButtonB BtHD;
        
        #line default
        #line hidden
        
        
        #line 314 "..\..\BottomToolDlg.xaml"
        internal sylatec.ImageButtonB BtMax;
        
        #line default
        #line hidden
        
        
        #line 318 "..\..\BottomToolDlg.xaml"
        internal sylatec.ImageButtonB FocusBt;
        
        #line default
        #line hidden
        
        
        #line 322 "..\..\BottomToolDlg.xaml"
        internal sylatec.ImageButtonB BtAutoCrop;
        
        #line default
        #line hidden
        
        
        #line 327 "..\..\BottomToolDlg.xaml"
        internal sylatec.ImageButtonB BtCaptureFile;
        
        #line default
        #line hidden
        
        
        #line 332 "..\..\BottomToolDlg.xaml"
        internal sylatec.ImageButtonB BtOCR;
        
        #line default
        #line hidden
        
        
        #line 334 "..\..\BottomToolDlg.xaml"
        internal sylatec.ImageButtonB BtSave;
        
        #line default
        #line hidden
        
        
        #line 339 "..\..\BottomToolDlg.xaml"
        internal sylatec.ImageButtonB AssistBt;
        
        #line default
        #line hidden
        
        
        #line 344 "..\..\BottomToolDlg.xaml"
        internal sylatec.ImageButtonB ShowImgListBt;
        
        #line default
        #line hidden
        
        
        #line 348 "..\..\BottomToolDlg.xaml"
        internal sylatec.ImageButtonB PaintListBt;
        
        #line default
        #line hidden
        
        
        #line 353 "..\..\BottomToolDlg.xaml"
        internal sylatec.ImageButtonB BtSet;
        
        #line default
        #line hidden
        
        
        #line 358 "..\..\BottomToolDlg.xaml"
        internal sylatec.ImageButtonB BtZoomIn;
        
        #line default
        #line hidden
        
        
        #line 362 "..\..\BottomToolDlg.xaml"
        internal sylatec.ImageButtonB BtZoomOut;
        
        #line default
        #line hidden
        
        
        #line 366 "..\..\BottomToolDlg.xaml"
        internal sylatec.ImageButtonB BtTrueSize;
        
        #line default
        #line hidden
        
        
        #line 370 "..\..\BottomToolDlg.xaml"
        internal sylatec.ImageButtonB BtBestSize;
        
        #line default
        #line hidden
        
        
        #line 374 "..\..\BottomToolDlg.xaml"
        internal sylatec.ImageButtonB BtFreeze;
        
        #line default
        #line hidden
        
        
        #line 378 "..\..\BottomToolDlg.xaml"
        internal sylatec.ImageButtonB BtShoot;
        
        #line default
        #line hidden
        
        
        #line 382 "..\..\BottomToolDlg.xaml"
        internal sylatec.ImageButtonB BtVideo;
        
        #line default
        #line hidden
        
        
        #line 388 "..\..\BottomToolDlg.xaml"
        internal sylatec.ImageButtonB BtQrSccan;
        
        #line default
        #line hidden
        
        
        #line 407 "..\..\BottomToolDlg.xaml"
        internal sylatec.ImageButtonB BtPic;
        
        #line default
        #line hidden
        
        
        #line 411 "..\..\BottomToolDlg.xaml"
        internal sylatec.ImageButtonB BtImgCompare;
        
        #line default
        #line hidden
        
        
        #line 420 "..\..\BottomToolDlg.xaml"
        internal sylatec.ImageButtonB BtHelp;
        
        #line default
        #line hidden
        
        
        #line 425 "..\..\BottomToolDlg.xaml"
        internal sylatec.ImageButtonB BtMin;
        
        #line default
        #line hidden
        
        
        #line 429 "..\..\BottomToolDlg.xaml"
        internal sylatec.ImageButtonB BtExit;
        
        #line default
        #line hidden
        
        private bool _contentLoaded;

        /// <summary>
        /// InitializeComponent
        /// </summary>
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        [System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0")]
        public void InitializeComponent() {
            if (_contentLoaded) {
                return;
            }
            _contentLoaded = true;
            System.Uri resourceLocater = new System.Uri("/sylatec;component/bottomtooldlg.xaml", System.UriKind.Relative);
            
            #line 1 "..\..\BottomToolDlg.xaml"
            System.Windows.Application.LoadComponent(this, resourceLocater);
            
            #line default
            #line hidden
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        [System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0")]
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)]
        void System.Windows.Markup.IComponentConnector.Connect(int connectionId, object target) {
            switch (connectionId)
            {
            case 1:
            this.Loaded += new System.Windows.RoutedEventHandler(this.Window_Loaded);
            
            #line 7 "..\..\BottomToolDlg.xaml"
            this.Closing += new System.ComponentModel.CancelEventHandler(this.Window_Closing);
            
            #line default
            #line hidden
            return;
            case 2:
            this.hide_bt = ((System.Windows.Controls.Image)(target));
            
            #line 224 "..\..\BottomToolDlg.xaml"
            this.hide_bt.MouseEnter += new System.Windows.Input.MouseEventHandler(this.hide_bt_MouseEnter);
            
            #line default
            #line hidden
            
            #line 224 "..\..\BottomToolDlg.xaml"
            this.hide_bt.MouseLeave += new System.Windows.Input.MouseEventHandler(this.hide_bt_MouseLeave);
            
            #line default
            #line hidden
            
            #line 225 "..\..\BottomToolDlg.xaml"
            this.hide_bt.MouseDown += new System.Windows.Input.MouseButtonEventHandler(this.hide_bt_MouseDown);
            
            #line default
            #line hidden
            return;
            case 3:
            this.BottomToolPanel = ((System.Windows.Controls.Border)(target));
            
            #line 227 "..\..\BottomToolDlg.xaml"
            this.BottomToolPanel.MouseEnter += new System.Windows.Input.MouseEventHandler(this.BottomToolPanel_MouseEnter);
            
            #line default
            #line hidden
            
            #line 227 "..\..\BottomToolDlg.xaml"
            this.BottomToolPanel.MouseLeave += new System.Windows.Input.MouseEventHandler(this.BottomToolPanel_MouseLeave);
            
            #line default
            #line hidden
            return;
            case 4:
            this.BtMove = ((sylatec.ImageButtonB)(target));
            return;
            case 5:
            this.BtPen = ((sylatec.ImageButtonB)(target));
            return;
            case 6:
            this.BtLFlash = ((sylatec.ImageButtonB)(target));
            return;
            case 7:
            this.BtTrans = ((sylatec.ImageButtonB)(target));
            return;
            case 8:
            this.BtEraser = ((sylatec.ImageButtonB)(target));
            return;
            case 9:
            this.BtLType = ((sylatec.ImageButtonB)(target));
            return;
            case 10:
            this.BtShape = ((sylatec.ImageButtonB)(target));
            return;
            case 11:
            this.BtWord = ((sylatec.ImageButtonB)(target));
            return;
            case 12:
            this.BtUndo = ((sylatec.ImageButtonB)(target));
            return;
            case 13:
            this.BtClear = ((sylatec.ImageButtonB)(target));
            return;
            case 14:
            this.BtZoom = ((sylatec.ImageButtonB)(target));
            return;
            case 15:
            this.BtRotateL = ((sylatec.ImageButtonB)(target));
            return;
            case 16:
            this.BtRotateR = ((sylatec.ImageButtonB)(target));
            return;
            case 17:
            this.BtRotate = ((sylatec.ImageButtonB)(target));
            return;
            case 18:
            this.BtHD = ((sylatec.ImageButtonB)(target));
            return;
            case 19:
            this.BtMax = ((sylatec.ImageButtonB)(target));
            return;
            case 20:
            this.FocusBt = ((sylatec.ImageButtonB)(target));
            return;
            case 21:
            this.BtAutoCrop = ((sylatec.ImageButtonB)(target));
            return;
            case 22:
            this.BtCaptureFile = ((sylatec.ImageButtonB)(target));
            return;
            case 23:
            this.BtOCR = ((sylatec.ImageButtonB)(target));
            return;
            case 24:
            this.BtSave = ((sylatec.ImageButtonB)(target));
            return;
            case 25:
            this.AssistBt = ((sylatec.ImageButtonB)(target));
            return;
            case 26:
            this.ShowImgListBt = ((sylatec.ImageButtonB)(target));
            return;
            case 27:
            this.PaintListBt = ((sylatec.ImageButtonB)(target));
            return;
            case 28:
            this.BtSet = ((sylatec.ImageButtonB)(target));
            return;
            case 29:
            this.BtZoomIn = ((sylatec.ImageButtonB)(target));
            return;
            case 30:
            this.BtZoomOut = ((sylatec.ImageButtonB)(target));
            return;
            case 31:
            this.BtTrueSize = ((sylatec.ImageButtonB)(target));
            return;
            case 32:
            this.BtBestSize = ((sylatec.ImageButtonB)(target));
            return;
            case 33:
            this.BtFreeze = ((sylatec.ImageButtonB)(target));
            return;
            case 34:
            this.BtShoot = ((sylatec.ImageButtonB)(target));
            return;
            case 35:
            this.BtVideo = ((sylatec.ImageButtonB)(target));
            return;
            case 36:
            this.BtQrSccan = ((sylatec.ImageButtonB)(target));
            return;
            case 37:
            this.BtPic = ((sylatec.ImageButtonB)(target));
            return;
            case 38:
            this.BtImgCompare = ((sylatec.ImageButtonB)(target));
            return;
            case 39:
            this.BtHelp = ((sylatec.ImageButtonB)(target));
            return;
            case 40:
            this.BtMin = ((sylatec.ImageButtonB)(target));
            return;
            case 41:
            this.BtExit = ((sylatec.ImageButtonB)(target));
            return;
            }
            this._contentLoaded = true;
        }
    }
}

#pragma warning restore 1591
