Imports System.Reflection
Imports ImgContrast

' WinForms under Mono: one form at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the form tests share: a folder of their own with bribevan.ini and its pictures folder,
''' the shown ImageVSImage form, and reading or calling its private members.
''' </summary>
Public MustInherit Class FormFixture
    Implements IDisposable

    Protected Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic
    Protected ReadOnly dir As String
    Protected ReadOnly pics As String
    Protected form As ImageVSImage

    Protected Sub New(prefix As String)
        dir = Path.Combine(Path.GetTempPath(), prefix & Guid.NewGuid().ToString("N"))
        pics = Path.Combine(dir, "pics")
        ' The form reads %APPDATA%\bribevan.ini; on Mono AppData is XDG_CONFIG_HOME.
        Directory.CreateDirectory(pics)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", dir)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' closing stops the camera first
        If form IsNot Nothing Then
            If Not form.IsDisposed Then form.Close()
            form.Dispose()
        End If
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Nothing)
        Try : Directory.Delete(dir, True) : Catch : End Try
    End Sub

    Protected Sub WriteIni(Optional lang As Integer? = Nothing)
        File.WriteAllText(Path.Combine(dir, "bribevan.ini"), "[Set]" & vbLf & "FolderPath=" & pics & vbLf & If(lang.HasValue, "pLangusge=" & lang & vbLf, ""))
    End Sub

    ''' <summary>A red a.png, a green b.png and a blue c.png in the pictures folder.</summary>
    Protected Sub MakePictures(height As Integer)
        For Each c In {("a.png", Color.Red), ("b.png", Color.Lime), ("c.png", Color.Blue)}
            Using b As New Bitmap(200, height)
                Using g = Graphics.FromImage(b)
                    g.Clear(c.Item2)
                End Using
                b.Save(Path.Combine(pics, c.Item1))
            End Using
        Next
    End Sub

    ''' <summary>The program's My.Forms.ImageVSImage.</summary>
    Protected Shared Function DefaultForm() As ImageVSImage
        Dim forms = GetType(ImageVSImage).Assembly.GetType("ImgContrast.My.MyProject").GetProperty("Forms", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing)
        Return CType(forms.GetType().GetProperty("ImageVSImage").GetValue(forms), ImageVSImage)
    End Function

    ''' <summary>Shows the form and waits for its one-shot init timer, which lays out the panes;
    ''' with cameras, also for Timer_check to find them.</summary>
    Protected Sub ShowForm(shown As ImageVSImage, Optional cameras As Boolean = False)
        form = shown
        form.Show()
        WaitFor(Function() Not CType(F("TimerInit"), Timer).Enabled AndAlso (Not cameras OrElse CInt(F("DevCount")) > 0))
    End Sub

    ''' <summary>A private field or property of o, by default of the form.</summary>
    Protected Function F(name As String, Optional o As Object = Nothing) As Object
        If o Is Nothing Then o = form
        Dim fi = o.GetType().GetField(name, Flags)
        If fi IsNot Nothing Then Return fi.GetValue(o)
        Return o.GetType().GetProperty(name, Flags).GetValue(o)
    End Function

    Protected Shared Function Call_(o As Object, name As String, ParamArray args() As Object) As Object
        Return o.GetType().GetMethod(name, Flags).Invoke(o, args)
    End Function

    Protected Shared Function WaitFor(cond As Func(Of Boolean), Optional seconds As Double = 5) As Boolean
        Dim t = Date.Now
        Do
            Application.DoEvents()
            If cond() Then Return True
            Threading.Thread.Sleep(10)
        Loop While (Date.Now - t).TotalSeconds < seconds
        Return False
    End Function

    Protected Function Pane(i As Integer) As imageVSform.imageVSform
        Return CType(F("ImgForm"), imageVSform.imageVSform())(i)
    End Function

End Class
