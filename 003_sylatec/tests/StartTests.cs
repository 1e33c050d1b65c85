// WPF cannot run here, so these tests follow the start (App -> ShowStand -> MainWindow ->
// BottomToolDlg) through what the build produced: sylatec.exe's IL (Mono.Cecil), its compiled
// pages and resources (sylatec.g.resources), and the source it was built from. Each fails when a
// window, picture or string the start loads is missing, a handler is joined to nothing, or a list
// shows another property than the one the code fills.
using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Resources;
using System.Text.RegularExpressions;
using System.Xml.Linq;
using Mono.Cecil;
using Mono.Cecil.Cil;
using Xunit;

public class StartTests
{
    static readonly string Src = FindSrc();
    static readonly string Out = Path.Combine(Src, "bin", "Debug", "net48");
    static readonly ModuleDefinition Exe = ModuleDefinition.ReadModule(Path.Combine(Out, "sylatec.exe"));
    static readonly Dictionary<string, byte[]> Res = ReadResources();
    // Every method the program's code hooks or calls, as "Type::Method".
    static readonly HashSet<string> Called = new HashSet<string>(Exe.Types.SelectMany(t => t.Methods)
        .Where(m => m.HasBody).SelectMany(m => m.Body.Instructions).Select(i => i.Operand)
        .OfType<MethodReference>().Select(m => m.DeclaringType.FullName + "::" + m.Name));

    static string FindSrc()
    {
        var dir = new DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory);
        while (!File.Exists(Path.Combine(dir.FullName, "src", "sylatec.csproj")))
            dir = dir.Parent;
        return Path.Combine(dir.FullName, "src");
    }

    static Dictionary<string, byte[]> ReadResources()
    {
        var res = Exe.Resources.OfType<EmbeddedResource>().Single(r => r.Name == "sylatec.g.resources");
        var all = new Dictionary<string, byte[]>();
        using (var reader = new ResourceReader(res.GetResourceStream()))
            foreach (DictionaryEntry e in reader)
            {
                var ms = new MemoryStream();
                ((Stream)e.Value).CopyTo(ms);
                all[(string)e.Key] = ms.ToArray();
            }
        return all;
    }

    static string Read(string file) => File.ReadAllText(Path.Combine(Src, file));

    static IEnumerable<string> SourceFiles(string pattern) =>
        Directory.GetFiles(Src, pattern, SearchOption.AllDirectories)
            .Where(f => !f.Contains(Path.DirectorySeparatorChar + "obj" + Path.DirectorySeparatorChar)
                     && !f.Contains(Path.DirectorySeparatorChar + "bin" + Path.DirectorySeparatorChar));

    // The page InitializeComponent of a window class loads, e.g. "/sylatec;component/bottomtooldlg.xaml".
    static string PageOf(string className)
    {
        var type = Exe.GetType(className);
        Assert.True(type != null, className + " is not built");
        var init = type.Methods.Single(m => m.Name == "InitializeComponent");
        return init.Body.Instructions.Where(i => i.OpCode == OpCodes.Ldstr).Select(i => (string)i.Operand)
            .Single(s => s.StartsWith("/sylatec;component/"));
    }

    static string Baml(string page) =>
        Regex.Replace(page.Substring("/sylatec;component/".Length), @"\.xaml$", ".baml");

    [Fact]
    public void Start_EveryWindowItCreatesHasItsCompiledPage()
    {
        // App's StartupUri, then ShowStand's MainWindow field, then MainWindow's dialog fields
        // (BottomToolDlg first, which has only generated code in the first commit).
        var startup = Regex.Match(Read("App.xaml"), "StartupUri=\"([^\"]+)\"").Groups[1].Value;
        Assert.True(Res.ContainsKey(startup.ToLowerInvariant().Replace(".xaml", ".baml")), startup);

        var windows = new List<string> { "ShowStand", "MainWindow" };
        foreach (var file in new[] { "ShowStand.xaml.cs", "MainWindow.xaml.cs" })
            foreach (Match m in Regex.Matches(Read(file), @"public\s+[\w.]+\s+\w+\s*=\s*new\s+([\w.]+)\(\);"))
                windows.Add(m.Groups[1].Value);
        Assert.Contains("BottomToolDlg", windows);

        foreach (var w in windows.Distinct())
        {
            var name = w.StartsWith("sylatec.") ? w : "sylatec." + w;
            Assert.True(Res.ContainsKey(Baml(PageOf(name))), name + ": " + PageOf(name) + " is not built in");
        }
    }

    [Fact]
    public void EveryPictureCursorAndLanguagePageTheCodeLoadsIsBuiltIn()
    {
        var rx = new Regex(@"[""/\\](Images[/\\][\w]+\.(?:png|cur)|Language/[\w-]+\.xaml)""", RegexOptions.IgnoreCase);
        var wanted = SourceFiles("*.cs").Concat(SourceFiles("*.xaml"))
            .SelectMany(f => rx.Matches(File.ReadAllText(f)).Cast<Match>())
            .Select(m => m.Groups[1].Value.Replace('\\', '/').ToLowerInvariant().Replace(".xaml", ".baml"))
            .Distinct().ToList();
        Assert.Contains("images/hide_a.png", wanted);
        // GetResourceDictionary builds its page names: 0 zh-cn, 1 zh-tw, 2 en-us.
        wanted.AddRange(new[] { "language/zh-cn.baml", "language/zh-tw.baml", "language/en-us.baml" });
        Assert.Empty(wanted.Where(w => !Res.ContainsKey(w)));
    }

    [Fact]
    public void EveryStringKeyTheWindowsReadIsInEachLanguage()
    {
        var rx = new Regex(@"\{DynamicResource (\w+)\}|SetResourceReference\([^,]+,\s*""(\w+)""");
        var keys = SourceFiles("*.cs").Concat(SourceFiles("*.xaml"))
            .Where(f => !f.Contains(Path.DirectorySeparatorChar + "Language" + Path.DirectorySeparatorChar))
            .SelectMany(f => rx.Matches(File.ReadAllText(f)).Cast<Match>())
            .Select(m => m.Groups[1].Success ? m.Groups[1].Value : m.Groups[2].Value).Distinct().ToList();
        Assert.Contains("Tip_CheckDevice", keys);
        foreach (var lang in new[] { "zh-cn", "zh-tw", "en-us" })
        {
            var dict = Read(Path.Combine("Language", lang + ".xaml"));
            Assert.Empty(keys.Where(k => !dict.Contains("x:Key=\"" + k + "\"")).Select(k => lang + ":" + k));
        }
    }

    [Fact]
    public void EveryHandlerOfTheWindowsTheProgramOpensIsJoined()
    {
        // A handler is joined when its page names it (events of the program's own controls are
        // joined by name when the page loads) or when code hooks or calls it (the page's generated
        // Connect, or the program's own code). PaintToolDlg and GuangXueDlg are never opened.
        var windows = Exe.Types.Where(t => t.Methods.Any(m => m.Name == "InitializeComponent")
            && t.Name != "PaintToolDlg" && t.Name != "GuangXueDlg").ToList();
        Assert.Contains(windows, t => t.Name == "BottomToolDlg");
        // WndProc too: ShowStand's closes the OCR progress dialog, BottomToolDlg's takes the
        // device's messages.
        var unjoined = windows.SelectMany(t => t.Methods.Where(m => m.Name == "WndProc" || m.Parameters.Count == 2
                && m.Parameters[0].ParameterType.FullName == "System.Object"
                && m.Parameters[1].ParameterType.Name.EndsWith("EventArgs"))
            .Where(m => !Called.Contains(t.FullName + "::" + m.Name)
                && !System.Text.Encoding.UTF8.GetString(Res[Baml(PageOf(t.FullName))]).Contains(m.Name))
            .Select(m => t.Name + "." + m.Name));
        Assert.Empty(unjoined);
    }

    [Fact]
    public void ImageLists_ShowTheThumbnailsTheCodeFillsIn()
    {
        // The shot, OCR and slide lists hold PreviewPhoto items; their pictures show its thumbnail
        // (an OCR result's ImagePath is a document, not a picture).
        var props = Exe.GetType("PreviewPhoto").Properties.Where(p => p.PropertyType.Name == "ImageSource"
            && Called.Contains("PreviewPhoto::" + p.SetMethod.Name)).Select(p => p.Name).ToList();
        foreach (var page in new[] { "ImageListDlg.xaml", "PPTShowDlg.xaml", "PPTListDlg.xaml" })
        {
            var bound = Regex.Match(Read(page), @"Source=""\{Binding (\w+)\}""").Groups[1].Value;
            Assert.True(props.Contains(bound), page + " shows " + bound);
        }
    }

    [Fact]
    public void PictureButtonsWithNeitherPictureNorText_StillHaveAClickableSize()
    {
        // ZoomDlg's, VideoRecDlg's and MainWindow's CloseImgBt are sized by their style alone.
        var styles = XDocument.Parse(Read("Themes/Generic.xaml")).Descendants().Where(e => e.Name.LocalName == "Style");
        foreach (var type in new[] { "ImageButtonB", "OnlyImageBt", "OnlyImageBtB" })
        {
            var setters = styles.Single(s => (string)s.Attribute("TargetType") == "{x:Type local:" + type + "}").Elements()
                .ToDictionary(e => (string)e.Attribute("Property"), e => (string)e.Attribute("Value"));
            Assert.True(double.Parse(setters["MinWidth"]) > 0 && double.Parse(setters["MinHeight"]) > 0, type);
        }
    }

    [Fact]
    public void SecondCameraWindow_IsShownAndHiddenOnlyByAssistBt()
    {
        // AssistBt_Click sets Visibility on it: a close box of its own would leave a closed window.
        Assert.Equal("None", (string)XDocument.Parse(Read("AssistCamDlg.xaml")).Root.Attribute("WindowStyle"));
    }

    static MethodDefinition Method(string type, string name) => Exe.GetType("sylatec." + type).Methods.Single(m => m.Name == name);

    [Fact]
    public void Save_KeepsTheOpenedPictureAndEarlierShots()
    {
        // In image mode the ink is merged onto cam.jpg and written over the opened file, so the
        // opened file must be copied there first, not an old camera frame left in it.
        Assert.Contains(Method("BottomToolDlg", "BtSave_Click").Body.Instructions,
            i => (i.Operand as MethodReference)?.FullName == "System.Void System.IO.File::Copy(System.String,System.String,System.Boolean)");
        // Names are taken from the time to the second: on a 12-hour clock 9 am and 9 pm are alike.
        var formats = Exe.Types.SelectMany(t => t.Methods).Where(m => m.HasBody).SelectMany(m => m.Body.Instructions)
            .Where(i => i.OpCode == OpCodes.Ldstr).Select(i => (string)i.Operand).Where(s => s.StartsWith("yyyyMMdd")).ToList();
        Assert.Contains("yyyyMMddHHmmss", formats);
        Assert.DoesNotContain(formats, f => f.Contains("hh"));
    }

    [Fact]
    public void Slides_AFileThatWillNotLoadEndsTheProgressInsteadOfTheProgram()
    {
        // ProgressRunPro runs on its own thread, where an uncaught exception ends the process.
        var body = Method("PPTShowDlg", "ProgressRunPro").Body;
        var load = body.Instructions.Single(i => (i.Operand as MethodReference)?.Name == "LoadFromFile");
        Assert.Contains(body.ExceptionHandlers, h => h.HandlerType == ExceptionHandlerType.Catch
            && h.TryStart.Offset <= load.Offset && load.Offset < h.TryEnd.Offset);
    }

    [Fact]
    public void Compare_ImagesCmpAndTheLibrariesLandBesideSylatec()
    {
        // BtImgCompare_Click starts StartupPath\ImagesCmp.exe; VideoRecDlg maps RisCaptureLib2.
        foreach (var f in new[] { "ImagesCmp.exe", "RisCaptureLib2.dll", "Spire.Presentation.dll" })
            Assert.True(File.Exists(Path.Combine(Out, f)), f + " is not beside sylatec.exe");
    }
}
