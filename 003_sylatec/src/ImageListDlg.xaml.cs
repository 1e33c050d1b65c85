/*
 * Shows a list of image previews and lets the user open them, open their folder or delete them,
 * with each action acting on the PreviewPhoto items held in PreviewImgList. Opening goes through
 * global.OpenFileAndPreview, and deleting removes both the file on disk and the list entry. The
 * window can be dragged only while the left button went down on the image panel, and the hide
 * button hides it without closing it, so the same instance can be shown again by its owner.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.IO;

namespace sylatec
{
    /// <summary>
    /// Interaction logic for ImageListDlg.xaml
    /// </summary>
    public partial class ImageListDlg : System.Windows.Window
    {
        /// <summary>
        /// Set by a left-button press on the image panel and cleared on release, so Dlg_MouseMove
        /// drags the window only for presses that began on that panel.
        /// </summary>
        public bool isImgListPanelMouseDown = false;
        public ImageListDlg()
        {
            InitializeComponent();
        }

        private void PreviewImgList_MouseDoubleClick(object sender, MouseButtonEventArgs e)
        {
            if (this.PreviewImgList.SelectedItems.Count > 0)
            {
                // Unlike the menu Open item, a double click opens every selected item whose file
                // still exists, one call per item.
                for (int i = 0; i < this.PreviewImgList.SelectedItems.Count; i++)
                {
                    PreviewPhoto thePic = (PreviewPhoto)this.PreviewImgList.SelectedItems[i];
                    String path = thePic.ImagePath;
                    if (System.IO.File.Exists(path))
                    {
                        global.OpenFileAndPreview(path);
                    }
                }
            }
        }

        private void MI_Open_Click(object sender, RoutedEventArgs e)
        {
            if (this.PreviewImgList.SelectedItems.Count > 0)
            {
                    // Only SelectedItem, the first selected entry, is opened even when several are
                    // selected.
                    PreviewPhoto thePic = (PreviewPhoto)this.PreviewImgList.SelectedItem;
                    String path = thePic.ImagePath;
                    if (File.Exists(path))
                    {
                        global.OpenFileAndPreview(path);
                    }
            }
        }

        private void MI_OpenFolder_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                if (this.PreviewImgList.SelectedItems.Count > 0)
                {
                    PreviewPhoto thePic = (PreviewPhoto)this.PreviewImgList.SelectedItem;

                    String path = thePic.ImagePath;
                    // The folder is everything before the last backslash, so "C:\pics\a.jpg" gives
                    // n = 7 and "C:\pics".
                    int n = path.LastIndexOf("\\");
                    // n > 0 skips paths with no backslash (n = -1) and paths whose only backslash
                    // is the first character.
                    if (n > 0)
                    {
                        String newpath = path.Substring(0, n);

                        if (Directory.Exists(newpath))
                        {

                            global.OpenFileAndPreview(newpath);

                        }
                    }
                }
            }
            catch (Exception)
            {
                // Any exception, such as a failed cast or a null path, is ignored and nothing is
                // opened.
                ;
            }
        }

        private void MI_Delete_Click(object sender, RoutedEventArgs e)
        {
            // Each pass removes the current SelectedItem from the list, which shrinks the
            // selection, so the loop ends once every selected entry is gone.
            while (this.PreviewImgList.SelectedItems.Count > 0)
            {
                PreviewPhoto thePic = (PreviewPhoto)this.PreviewImgList.SelectedItem;
                String path = thePic.ImagePath;
                if (File.Exists(path))
                {
                    try
                    {
                        File.Delete(path);
                    }
                    catch (Exception)
                    {
                        ;
                    }
                }
                // The entry is removed even when its file was missing or could not be deleted.
                this.PreviewImgList.Items.Remove(this.PreviewImgList.SelectedItem);
            }
        }

        private void MI_SeleteAll_Click(object sender, RoutedEventArgs e)
        {
            if (this.PreviewImgList.Items.Count > 0)
                this.PreviewImgList.SelectAll();
        }

        private void ImgListPanel_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {
            isImgListPanelMouseDown = true;
        }

        private void ImgListPanel_MouseLeftButtonUp(object sender, MouseButtonEventArgs e)
        {
            isImgListPanelMouseDown = false;
        }

        private void Dlg_MouseMove(object sender, MouseEventArgs e)
        {
            if(e.LeftButton == MouseButtonState.Pressed && isImgListPanelMouseDown)
                this.DragMove();
        }

        private void HideImageListBt_Click(object sender, RoutedEventArgs e)
        {
            // Hiding instead of closing keeps the window and its list alive for later reuse.
            this.Visibility = Visibility.Hidden;
            // The cast requires the Owner to be a MainWindow, and focus goes back to it.
            MainWindow mainWindow = (MainWindow)this.Owner;
            mainWindow.Focus();
        }

        private void Window_Loaded(object sender, RoutedEventArgs e)
        {
            ResourceDictionary dict = null;
            dict = global.GetResourceDictionary(global.pLangusge);
            if (dict != null)
            {
                // Clearing first leaves the language dictionary as the only merged one; when no
                // dictionary is returned the existing resources are kept.
                if (this.Resources.MergedDictionaries.Count > 0)
                {
                    this.Resources.MergedDictionaries.Clear();
                }
                this.Resources.MergedDictionaries.Add(dict);
            }
        }

        private void bt_delete_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                Button btn = (Button)sender;
                // The button sits inside an item template, so ContainerFromElement finds the
                // ListBoxItem holding it, and that item's Content is the PreviewPhoto.
                ListBoxItem pp = (ListBoxItem)(this.PreviewImgList.ContainerFromElement((Button)btn)); //获取事件源
                Object aa = pp.Content;
                PreviewPhoto thePic = (PreviewPhoto)aa;
                String path = thePic.ImagePath;
                if (System.IO.File.Exists(path))
                {
                    File.Delete(path);
                }
                // If File.Delete throws, control jumps to the catch and the entry stays in the
                // list.
                this.PreviewImgList.Items.Remove(thePic);
            }
            catch (Exception err)
            { ; }
        }
    }
}
