''' <summary>
''' Shows the path held in ImageVSImage.tipsPath and lets the user open that target, or the folder
''' that contains it, through the shell, closing the dialog after either click. On load it centers
''' itself over the ImageVSImage form and chooses Chinese or English text from
''' ImageVSImage.language. The two clickable labels turn blue while the pointer is over them and
''' return to cornflower blue when it leaves.
''' </summary>
Public Class SaveTips
    ' The strings go in as plain LPStr. A Declare's default for them (VBByRefStr) copies them back
    ' after the call, and Mono throws doing that for vbNullString.
    Private Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" _
        (ByVal hwnd As Integer, <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpOperation As String, _
         <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpFile As String, <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpParameters As String, _
         <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer

    
    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click
        ' Passing vbNullString as the operation sends a null verb, so the shell uses the default
        ' action for the target.
        ShellExecute(0, vbNullString, ImageVSImage.tipsPath, vbNullString, vbNullString, 3)
        Me.Close()
    End Sub

    Private Sub Label2_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.MouseEnter
        Label2.ForeColor = Color.Blue
    End Sub

    Private Sub Label2_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.MouseLeave
        Label2.ForeColor = Color.CornflowerBlue
    End Sub

    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click
        ' Keeps the text before the last backslash, so "C:\out\tips.txt" becomes "C:\out". If the
        ' path has no backslash, LastIndexOf returns -1 and Substring throws.
        Dim dir As String = ImageVSImage.tipsPath.Substring(0, ImageVSImage.tipsPath.LastIndexOf("\"))
        ShellExecute(0, vbNullString, dir, vbNullString, vbNullString, 3)
        Me.Close()
    End Sub

    Private Sub Label3_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.MouseEnter
        Label3.ForeColor = Color.Blue
    End Sub

    Private Sub Label3_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.MouseLeave
        Label3.ForeColor = Color.CornflowerBlue
    End Sub

    Private Sub SaveTips_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Centers the dialog over the main form. For example, Top 100, Height 600 and dialog
        ' height 200 give 100 + 200 = 300.
        Me.Top = ImageVSImage.Top + (ImageVSImage.Height - Me.Height) / 2
        Me.Left = ImageVSImage.Left + (ImageVSImage.Width - Me.Width) / 2

        ' Language values 0 and 1 both select zh-CN, and any other value selects en-US.
        If ImageVSImage.language = 0 Or ImageVSImage.language = 1 Then
            LanguageHelper.ChangeLanguage("zh-CN", Me)
        Else
            LanguageHelper.ChangeLanguage("en-US", Me)
        End If
    End Sub

    Private Sub SaveTips_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Dim path As String = ImageVSImage.tipsPath
        ' The label is refreshed on every repaint, so it shows whatever tipsPath holds at that
        ' moment.
        Label1.Text = path
    End Sub
End Class
