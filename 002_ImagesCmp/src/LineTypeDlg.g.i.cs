namespace ImagesCmp {
    using System;
    using System.CodeDom.Compiler;
    using System.Diagnostics;
    using System.Resources;
    using System.Runtime.CompilerServices;
    using System.Windows;
    using System.Windows.Automation;
    using System.Windows.Controls;
    using System.Windows.Controls.Primitives;
    using System.Windows.Ink;
    using System.Windows.Markup;
    using System.Windows.Media.Animation;
    using System.Windows.Media.Effects;
    using System.Windows.Media.Media3D;
    using System.Windows.Media.TextFormatting;
    
    
    /// <summary>
    /// LineTypeDlg
    /// </summary>
    public partial class LineTypeDlg : System.Windows.Window, System.Windows.Markup.IComponentConnector {
        
        #line 18 "..\..\LineTypeDlg.xaml"
        internal ImagesCmp.ImageButtonB BtLineType1;
        
        #line default
        #line hidden
        
        #line 36 "..\..\LineTypeDlg.xaml"
        internal ImagesCmp.ImageButtonB BtLineType2;
        
        #line default
        #line hidden
        
        #line 50 "..\..\LineTypeDlg.xaml"
        internal ImagesCmp.ImageButtonB BtLineType3;
        
        #line default
        #line hidden
        
        #line 69 "..\..\LineTypeDlg.xaml"
        internal ImagesCmp.ImageButtonB BtLineType4;
        
        #line default
        #line hidden
        
        private bool _contentLoaded;
        
        /// <summary>
        /// InitializeComponent
        /// </summary>
        [System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1822:MarkMembersAsStatic")]
        [System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0")]
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        public void InitializeComponent() {
            if (_contentLoaded) {
                return;
            }
            _contentLoaded = true;
            System.Uri resourceLocater = new System.Uri("/English;component/linetypedlg.xaml", System.UriKind.Relative);
            
            #line 1 "..\..\LineTypeDlg.xaml"
            System.Windows.Application.LoadComponent(this, resourceLocater);
            
            #line default
            #line hidden
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        [System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0")]
        internal System.Delegate _CreateDelegate(System.Type delegateType, string handler) {
            return System.Delegate.CreateDelegate(delegateType, this, handler);
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        [System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0")]
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)]
        [System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Design", "CA1033:InterfaceMethodsShouldBeCallableByChildTypes")]
        [System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Maintainability", "CA1502:AvoidExcessiveComplexity")]
        [System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1800:DoNotCastUnnecessarily")]
        [System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Maintainability", "CA1506:AvoidExcessiveClassCoupling")]
        void System.Windows.Markup.IComponentConnector.Connect(int connectionId, object target) {
            switch (connectionId)
            {
            case 1:
            ((ImagesCmp.LineTypeDlg)(target)).Loaded += new System.Windows.RoutedEventHandler(this.Window_Loaded);
            
            #line default
            #line hidden
            return;
            case 2:
            this.BtLineType1 = ((ImagesCmp.ImageButtonB)(target));
            return;
            case 3:
            this.BtLineType2 = ((ImagesCmp.ImageButtonB)(target));
            return;
            case 4:
            this.BtLineType3 = ((ImagesCmp.ImageButtonB)(target));
            return;
            case 5:
            this.BtLineType4 = ((ImagesCmp.ImageButtonB)(target));
            return;
            }
            this._contentLoaded = true;
        }
    }
}
