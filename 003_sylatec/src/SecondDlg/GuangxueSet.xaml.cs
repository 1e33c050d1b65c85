/*
 * A small settings window that, on load, merges the language dictionary chosen by global.pLangusge
 * and sizes itself to match, and whose LensControl check box writes its state to
 * global.enableGuangxueCtl.
 */
using System;
using System.Windows;


namespace sylatec.SecondDlg
{
    /// <summary>
    /// Interaction logic for GuangxueSet.xaml
    /// </summary>
    public partial class GuangxueSet : Window
    {
        public GuangxueSet()
        {
            InitializeComponent();
        }

        private void Window_Loaded(object sender, RoutedEventArgs e)
        {
            ResourceDictionary dictionary = null;
            // Values other than 0, 1 or 2 leave dictionary null, and a failed load is swallowed;
            // in both cases the existing resources stay as they are.
            try
            {
                if (global.pLangusge == 0)
                {
                    dictionary = Application.LoadComponent(new Uri("/Language/zh-cn.xaml", UriKind.Relative)) as ResourceDictionary;
                }
                if (global.pLangusge == 1)
                {
                    dictionary = Application.LoadComponent(new Uri("/Language/zh-tw.xaml", UriKind.Relative)) as ResourceDictionary;
                }
                if (global.pLangusge == 2)
                {
                    dictionary = Application.LoadComponent(new Uri("/Language/en-us.xaml", UriKind.Relative)) as ResourceDictionary;
                }
            }
            catch (System.Exception)
            {
            }
            if (null != dictionary)
            {
                if (this.Resources.MergedDictionaries.Count > 0)
                {
                    // Clearing first keeps a single language dictionary merged, so lookups from an
                    // earlier language cannot shadow the new one.
                    this.Resources.MergedDictionaries.Clear();
                }
                this.Resources.MergedDictionaries.Add(dictionary);
            }
            // Only 2 gets the wider window and smaller font; every other value, including
            // unmatched ones, uses the narrower layout.
            if (global.pLangusge == 2)
            {
                this.Width = 208;
                LensControl.FontSize = 12;

            }
            else
            {
                this.Width = 168;
                LensControl.FontSize = 14;
            }
        }

        /// <summary>
        /// Together, Checked and Unchecked keep global.enableGuangxueCtl equal to the box's state.
        /// </summary>
        private void LensControl_Checked(object sender, RoutedEventArgs e)
        {
            global.enableGuangxueCtl = true;
        }

        private void LensControl_Unchecked(object sender, RoutedEventArgs e)
        {
            global.enableGuangxueCtl = false;
        }
    }
}
