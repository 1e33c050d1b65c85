// WPF cannot run here, so these tests read what the build produced: ImagesCmp.exe's IL (with
// Mono.Cecil), its compiled pages and resources (ImagesCmp.g.resources), and the XAML it was built
// from. Each test fails when a job's joining breaks.
using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Resources;
using System.Text;
using System.Text.RegularExpressions;
using System.Xml.Linq;
using Mono.Cecil;
using Mono.Cecil.Cil;
using Xunit;

public class WiringTests
{
    static readonly string Src = FindSrc();
    static readonly ModuleDefinition Exe = ModuleDefinition.ReadModule(Path.Combine(Src, "bin", "Debug", "net48", "ImagesCmp.exe"));
    static readonly Dictionary<string, byte[]> Res = ReadResources();
    static readonly XNamespace X = "http://schemas.microsoft.com/winfx/2006/xaml";

    static string FindSrc()
    {
        var dir = new DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory);
        while (!File.Exists(Path.Combine(dir.FullName, "src", "ImagesCmp.csproj")))
            dir = dir.Parent;
        return Path.Combine(dir.FullName, "src");
    }

    static Dictionary<string, byte[]> ReadResources()
    {
        var res = Exe.Resources.OfType<EmbeddedResource>().Single(r => r.Name == "ImagesCmp.g.resources");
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

    static TypeDefinition Type(string name) => Exe.GetType("ImagesCmp." + name);

    static IEnumerable<MethodDefinition> Methods(params string[] types) =>
        types.SelectMany(t => Type(t).Methods).Where(m => m.HasBody);

    static bool Calls(Instruction i, string method)
    {
        var m = (i.OpCode == OpCodes.Call || i.OpCode == OpCodes.Callvirt) ? (MethodReference)i.Operand : null;
        return m != null && (m.Name == method || m.DeclaringType.Name + "::" + m.Name == method);
    }

    // (literal, the call that takes it) for each string literal that reaches one of the methods
    // ("Name" or "Type::Name") before the next literal, with whether it was joined to a number
    // first ("ctlCmpScreen" + i).
    static List<Tuple<string, string, bool>> Literals(IEnumerable<MethodDefinition> methods, params string[] callees)
    {
        var found = new List<Tuple<string, string, bool>>();
        foreach (var m in methods)
            foreach (var i in m.Body.Instructions.Where(i => i.OpCode == OpCodes.Ldstr))
            {
                bool joined = false;
                for (var n = i.Next; n != null && n.OpCode != OpCodes.Ldstr && n.Offset - i.Offset < 40; n = n.Next)
                {
                    if (Calls(n, "Concat")) joined = true;
                    var callee = callees.FirstOrDefault(c => Calls(n, c));
                    if (callee != null) { found.Add(Tuple.Create((string)i.Operand, callee, joined)); break; }
                }
            }
        return found;
    }

    static string ResourceKey(string uri)
    {
        var m = Regex.Match(uri, "^/([^;/]+);component/(.*)$");
        if (m.Success)
        {
            Assert.True(m.Groups[1].Value == "ImagesCmp", uri + " is loaded from another assembly");
            uri = m.Groups[2].Value;
        }
        return Regex.Replace(uri.Replace('\\', '/').ToLowerInvariant(), @"\.xaml$", ".baml");
    }

    static bool BamlHas(string baml, string text)
    {
        byte[] data = Res[baml], find = Encoding.UTF8.GetBytes(text);
        for (int i = 0, j; i + find.Length <= data.Length; i++)
        {
            for (j = 0; j < find.Length && data[i + j] == find[j]; j++) { }
            if (j == find.Length) return true;
        }
        return false;
    }

    static IEnumerable<string> Pages() =>
        Directory.GetFiles(Src, "*.xaml", SearchOption.AllDirectories).Where(f => !f.Contains(Path.DirectorySeparatorChar + "obj" + Path.DirectorySeparatorChar));

    [Fact]
    public void StartRunsAppAndOpensMainWindow()
    {
        Assert.Equal("ImagesCmp.App", Exe.EntryPoint.DeclaringType.FullName);
        var start = Literals(Type("App").Methods.Where(m => m.Name == "InitializeComponent"), "set_StartupUri");
        Assert.Equal("MainWindow.xaml", start.Single().Item1);
        Assert.True(Res.ContainsKey("mainwindow.baml") && Res.ContainsKey("app.baml"));
    }

    [Fact]
    public void EveryHandlerNamedInXamlIsBuiltAndExists()
    {
        int count = 0;
        foreach (var file in Pages())
        {
            var root = XDocument.Load(file).Root;
            var cls = (string)root.Attribute(X + "Class");
            if (cls == null) continue;
            var type = Exe.GetType(cls);
            Assert.True(type != null, cls + " is not built");
            var baml = ResourceKey(Path.GetFileName(file));
            var connect = new HashSet<string>(type.Methods.Where(m => m.Name.EndsWith("Connect")).SelectMany(m => m.Body.Instructions)
                .Where(i => i.OpCode == OpCodes.Ldftn).Select(i => ((MethodReference)i.Operand).Name));
            foreach (var a in root.DescendantsAndSelf().Attributes().Where(a => !a.IsNamespaceDeclaration && a.Name.Namespace == XNamespace.None))
                if (Regex.IsMatch(a.Value, @"^[A-Za-z]\w*_[A-Za-z]\w*$"))
                {
                    Assert.True(type.Methods.Any(m => m.Name == a.Value), cls + " has no " + a.Value);
                    // Handlers of framework elements are attached by the generated Connect, those of
                    // this assembly's controls by the page's BAML when it loads.
                    Assert.True(connect.Contains(a.Value) || BamlHas(baml, a.Value), cls + " never attaches " + a.Value);
                    count++;
                }
        }
        Assert.True(count > 80, "only " + count + " handlers found");
    }

    [Theory]
    [InlineData("MainWindow.xaml", "OneSnBt TwoSnBt ThreeSnBt FourSnBt SixteenSnBt UnionBt")]
    [InlineData("CmpItem.xaml", "OpenFileBt SaveBt LeftRoBt RightRoBt ZoomInBt ZoomOutBt FullSnBt OpenCamBt")]
    [InlineData("LineTypeDlg.xaml", "BtLineType1 BtLineType2 BtLineType3 BtLineType4")]
    public void ButtonsAreJoinedToTheirHandlers(string page, string buttons)
    {
        var root = XDocument.Load(Path.Combine(Src, page)).Root;
        foreach (var name in buttons.Split(' '))
        {
            var bt = root.Descendants().Single(e => (string)e.Attribute(X + "Name") == name);
            Assert.Equal(name + "_Click", (string)bt.Attribute("Click"));
        }
    }

    [Fact]
    public void PicturesCursorsAndDictionariesTheCodeLoadsAreShipped()
    {
        var uris = Exe.Types.SelectMany(t => t.Methods).Where(m => m.HasBody)
            .SelectMany(m => m.Body.Instructions).Where(i => i.OpCode == OpCodes.Ldstr).Select(i => (string)i.Operand)
            .Where(s => Regex.IsMatch(s, @"^[^:|\\][^:|]*\.(png|cur|xaml)$", RegexOptions.IgnoreCase)).ToList();
        uris.AddRange(Pages().SelectMany(f => XDocument.Load(f).Descendants().Attributes("Source")).Select(a => a.Value).Where(v => !v.StartsWith("{")));
        Assert.True(uris.Count > 30);
        foreach (var uri in uris)
            Assert.True(Res.ContainsKey(ResourceKey(uri)), uri + " is not in the assembly");
    }

    [Fact]
    public void StringKeysTheCodeReadsAreShipped()
    {
        foreach (var l in Literals(Methods("CmpItem"), "ResourceDictionary::get_Item"))
            Assert.True(BamlHas("app.baml", l.Item1), "App.xaml lacks " + l.Item1);
        var camKeys = Literals(Methods("CamWindow"), "FindStringResource").Select(l => l.Item1).ToList();
        Assert.Equal(new[] { "change1", "change2" }, camKeys);
        foreach (var table in Res.Keys.Where(k => k.StartsWith("resources/stringtable_")))
            Assert.True(camKeys.All(k => BamlHas(table, k)), table);
    }

    [Fact]
    public void ToolboxClosesDialogsWithKeysDialogCloseTests()
    {
        var tested = Literals(Type("MainWindow").Methods.Where(m => m.Name == "DialogClose"), "op_Equality").Select(l => l.Item1).ToList();
        var passed = Literals(Methods("PaintToolDlg"), "DialogClose").Select(l => l.Item1).Distinct().ToList();
        Assert.Equal(7, passed.Count);
        Assert.Empty(passed.Except(tested));
    }

    [Fact]
    public void PanesAreLookedUpUnderTheNamesMainWindowRegisters()
    {
        var registered = Literals(Methods("MainWindow"), "RegisterName");
        var looked = Literals(Methods("MainWindow", "PaintToolDlg"), "FindName");
        Assert.True(looked.Count > 30);
        foreach (var l in looked)
            Assert.True(registered.Any(r => r.Item3 == l.Item3 && r.Item1 == l.Item1)
                || !l.Item3 && registered.Any(r => r.Item3 && Regex.IsMatch(l.Item1, "^" + r.Item1 + @"\d+$")),
                "FindName(\"" + l.Item1 + "\"" + (l.Item3 ? " + i" : "") + ") finds nothing MainWindow registers");
    }

    [Fact]
    public void LineStyleDialogPassesItsEditingModeToThePanes()
    {
        var body = Type("MainWindow").Methods.Single(m => m.Name == "SetCmpItemInkContentEditingMode").Body.Instructions;
        Assert.Contains(body, i => Calls(i, "set_EditingMode") && i.Previous.OpCode == OpCodes.Ldarg_1);
    }

    [Fact]
    public void PaintTypeOrdinalsMatchBetweenGlobalAndCmpItem()
    {
        Func<string, IEnumerable<string>> names = t => Exe.GetType("ImagesCmp." + t).Fields
            .Where(f => f.HasConstant).OrderBy(f => Convert.ToInt32(f.Constant)).Select(f => f.Name + "=" + f.Constant);
        Assert.Equal(names("global/PaintType"), names("CmpItem/PaintType"));
    }

    [Fact]
    public void ShotFolderIsMadeBeforeTheShot()
    {
        var body = Type("CamWindow").Methods.Single(m => m.Name == "ShootBt_Click").Body.Instructions.ToList();
        int made = body.FindIndex(i => Calls(i, "CreateDirectory")), shot = body.FindIndex(i => Calls(i, "CaptureFromPreview"));
        Assert.InRange(made, 0, shot);
    }
}
