' Switches a form's interface language at run time by setting the thread's cultures, then
' re-reading Text values from the form's own resources. ChangeLanguage walks the control tree
' first, then the context menus of controls placed directly on the form, and both paths use
' SetItemText for menu items. Each step swallows exceptions, so an unknown culture name or a
' missing key leaves the current text unchanged.
Imports System.ComponentModel
Imports System.Globalization
Imports System.Threading
Imports System.Windows.Forms

Public Module LanguageHelper
    Public Sub ChangeLanguage(lang As String, form As Form)
        Try
            ' GetString uses CurrentUICulture to pick the resource set; CurrentCulture is set as
            ' well so that formatting matches the chosen language.
            Thread.CurrentThread.CurrentUICulture = New CultureInfo(lang)
            Thread.CurrentThread.CurrentCulture = New CultureInfo(lang)

            ' Only the resources compiled for this form's type are searched, so keys must match
            ' the names the designer gave its controls.
            Dim rm As New ComponentResourceManager(form.GetType())

            ApplyTextOnly(rm, form)
            ApplyContextMenuStrip(rm, form)
        Catch ex As Exception
            ' ignore
        End Try
    End Sub

    Private Sub ApplyTextOnly(rm As ComponentResourceManager, ctrl As Control)
        Try
            ' 1. 处理普通控件文本（不处理ContextMenuStrip）
            If Not String.IsNullOrEmpty(ctrl.Name) Then
                ' A Nothing result means no entry under "Name.Text", and the control keeps its
                ' text.
                Dim txt As String = rm.GetString(ctrl.Name & ".Text")
                If txt IsNot Nothing Then ctrl.Text = txt
            End If
            If TypeOf ctrl Is Form Then
                ' The designer stores the form's own title under "$this.Text" rather than under
                ' the form's name.
                Dim formTxt As String = rm.GetString("$this.Text")
                If formTxt IsNot Nothing Then ctrl.Text = formTxt
            End If

            ' 2. 递归子控件（普通容器）
            For Each child As Control In ctrl.Controls
                ApplyTextOnly(rm, child)
            Next

            ' 3. 处理工具栏和菜单栏的项文本
            If TypeOf ctrl Is ToolStrip Then
                ' Tool strip items are not child controls, so the recursion above never reaches
                ' them.
                For Each item As ToolStripItem In DirectCast(ctrl, ToolStrip).Items
                    SetItemText(rm, item)
                Next
            End If

            If TypeOf ctrl Is MenuStrip Then
                For Each item As ToolStripItem In DirectCast(ctrl, MenuStrip).Items
                    SetItemText(rm, item)
                Next
            End If

        Catch : End Try
    End Sub

    
    Private Sub ApplyContextMenuStrip(rm As ComponentResourceManager, form As Form)
        ' 只遍历窗体上的顶层控件，不遍历右键菜单本身
        For Each ctrl As Control In form.Controls
            Try
                ' 只处理有绑定右键的普通控件（如PictureBox）
                If ctrl.ContextMenuStrip IsNot Nothing Then
                    Dim originalMenu As ContextMenuStrip = ctrl.ContextMenuStrip

                    ' 翻译控件原有的右键菜单（不克隆）
                    For Each item As ToolStripItem In originalMenu.Items
                        SetItemText(rm, item)
                    Next
                End If
            Catch
            End Try
        Next
    End Sub

    ' 只负责设置文本，不处理任何菜单绑定
    Private Sub SetItemText(rm As ComponentResourceManager, item As ToolStripItem)
        Try
            ' Without a name, no resource key can be built.
            If String.IsNullOrEmpty(item.Name) Then Exit Sub

            ' 自动查找资源中带 "proAreaToolStripMenuItem.Text" 的文本
            Dim txt As String = rm.GetString(item.Name & ".Text")
            If txt IsNot Nothing Then item.Text = txt

            ' 递归子菜单
            If TypeOf item Is ToolStripMenuItem Then
                ' Nested menus are translated depth-first, to any depth.
                For Each sub1 As ToolStripItem In DirectCast(item, ToolStripMenuItem).DropDownItems
                    SetItemText(rm, sub1)
                Next
            End If
        Catch
        End Try
    End Sub

End Module
