Imports Microsoft.Win32

Public Class RenameTests
    ''' <summary>
    ''' Creates a part whose Default configuration section holds the given key=value lines.
    ''' </summary>
    Private Function Part(ByVal h As Harness, ByVal name As String, ByVal ParamArray props() As String) As String
        Return h.Doc(name, {"[Configuration:Default]"}.Concat(props).ToArray())
    End Function

    ''' <summary>
    ''' Creates a drawing with one reference line that points at model in configuration Default.
    ''' </summary>
    Private Function Drawing(ByVal h As Harness, ByVal name As String, ByVal model As String) As String
        Return h.Doc(name, "[References:Default]", model & "|Default|0|0")
    End Function

    <Fact>
    Public Sub RenameAssemblyTreeKeepsReferencesAndSavesThePath()
        Using h As New Harness
            Dim p = Part(h, "p.SLDPRT", "代号=P1", "名称=底板")
            Dim o = Part(h, "o.SLDPRT")
            ' A drawing of two models: only the renamed model's reference follows.
            Dim d = h.Doc("p.SLDDRW", "[References:Default]", o & "|Default|0|0", p & "|Default|0|0")
            Dim asm = h.Doc("asm.SLDASM", "[Configuration:Default]", "代号=A1", "名称=总装", "[References:Default]", p & "|Default|0|0")
            Dim f = h.Start()
            h.ChooseFiles(asm)
            f.btnBrowse_SW.PerformClick()
            ' A template with no placeholder is the new name as it stands.
            f.BC_Rename.Text = "[名称=底板]:底板件|" & f.BC_Rename.Text
            ' p matches the 名称=底板 rule and becomes 底板件. The assembly matches no rule and falls
            ' through to the original template, which fills <代号> A1 and <名称> 总装.
            f.btnRename.PerformClick()
            Dim newPart = h.WinFolder & "\底板件.SLDPRT"
            Dim newAsm = h.WinFolder & "\MelvoVia_A1_总装.SLDASM"
            Assert.Contains(newPart & "|Default", h.Text(newAsm))
            ' The drawing carries p's base name, so it is renamed along with p to 底板件.SLDDRW.
            Assert.Contains(newPart & "|Default", h.Text(h.WinFolder & "\底板件.SLDDRW"))
            Assert.Contains(o & "|Default", h.Text(h.WinFolder & "\底板件.SLDDRW"))
            ' File.Exists is given the old drawing path with forward slashes; that file must be
            ' gone.
            Assert.False(File.Exists(d.Replace("\", "/")))
            ' Columns 1 and 2 of the row hold the new full path and the new file name.
            Assert.Equal({newAsm, "MelvoVia_A1_总装.SLDASM"}, h.Row(0).Skip(1).Take(2))
            Assert.Equal(newAsm, f.SelectedFilePath.Text)
            Assert.Contains(h.Messages, Function(m) m.StartsWith("批量重命名完毕。"))
            ' The renamed top file's path is stored as SKNewPath under the current user's registry
            ' key.
            Assert.Equal(newAsm, Registry.CurrentUser.OpenSubKey("Software\MelvoVia").GetValue("SKNewPath"))
        End Using
    End Sub

    <Fact>
    Public Sub RenameFileListUpdatesUpperAssembliesInTheFolder()
        Using h As New Harness
            Dim p = Part(h, "p.SLDPRT", "代号=P1", "名称=底板")
            Dim asm = h.Doc("up\asm.SLDASM", "[Configuration:Default]", "[References:Default]", p & "|Default|0|0")
            Dim asm2 = h.Doc("up2\asm.SLDASM", "[Configuration:Default]", "[References:Default]", p & "|Default|0|0")
            Dim f = h.Start()
            ' Two sibling folders, one name the start of the other: both are scanned.
            f.BC_PathLevel.Text = "-1"
            f.BC_PathInclude.Text = "\up" & vbCrLf & "\up2"
            h.AddFiles(p)
            ' The part is renamed with the default template, and both scanned assemblies must then
            ' reference the new path.
            f.重新命名ToolStripMenuItem.PerformClick()
            Dim newPart = h.WinFolder & "\MelvoVia_P1_底板.SLDPRT"
            Assert.True(File.Exists(newPart.Replace("\", "/")))
            Assert.Contains(newPart & "|Default", h.Text(asm))
            Assert.Contains(newPart & "|Default", h.Text(asm2))
            Assert.Equal({newPart, "MelvoVia_P1_底板.SLDPRT"}, h.Row(0).Skip(1).Take(2))
            Assert.Contains("更新参考操作完毕。", h.Messages)

            ' An assembly listed before a part: each file is named from its own row.
            f.重置ToolStripMenuItem.PerformClick()
            Dim a = h.Doc("a.SLDASM", "[Configuration:Default]", "代号=A1")
            h.AddFiles(a, newPart)
            ' The renamed part's name starts with the ^ prefix, so it takes its 代号 P1. a matches
            ' no rule and keeps its name.
            f.BC_Rename.Text = "[^Melvo=1]:<代号>"
            f.重新命名ToolStripMenuItem.PerformClick()
            Assert.Equal({"a.SLDASM", "P1.SLDPRT"}, {h.Row(0)(2), h.Row(1)(2)})
            f.BC_ReplaceReName.Checked = True
            f.BC_Prefix.Text = "X_"
            f.重新命名ToolStripMenuItem.PerformClick()
            ' a becomes X_A: in this mode the current base name is upper-cased and the prefix is
            ' added. P1 keeps the name the previous step gave it.
            Assert.Equal({"X_A.SLDASM", "X_P1.SLDPRT"}, {h.Row(0)(2), h.Row(1)(2)})
        End Using
    End Sub

    <Fact>
    Public Sub DirectRenameFollowsTheRules()
        Using h As New Harness
            Dim s = Part(h, "s.SLDPRT", "类型=标准件", "代号=S1", "名称=螺栓", "规格=M6")
            Drawing(h, "s.SLDDRW", s)
            Part(h, "m.SLDPRT", "类型=自制", "代号=M1", "名称=板")
            Part(h, "SK-1.SLDPRT", "类型=标准件", "代号=K1", "名称=键", "规格=A")
            Part(h, "t.SLDPRT", "类型=自制", "代号=T1", "名称=板")
            ' Takes the name that t's rule would produce, T1_板, so t has to keep its own name.
            Part(h, "T1_板.SLDPRT")
            Dim f = h.Start()
            h.AddFiles({"s", "m", "SK-1", "t"}.Select(Function(n) h.WinFolder & "\" & n & ".SLDPRT").ToArray())
            ' Rules are tried in order and the first match wins. SK-1 is also a 标准件, yet it gets
            ' K_K1 from the earlier ^SK rule. !标准件 matches any other 类型.
            f.BC_Rename.Text = "[^SK=1]:K_<代号>|[类型=标准件]:<代号>_<名称>_<规格>|[类型=!标准件]:<代号>_<名称>"
            f.CheckBoxRnOnly.Checked = True
            f.btnRename.PerformClick()
            Assert.Equal({"S1_螺栓_M6.SLDPRT", "M1_板.SLDPRT", "K_K1.SLDPRT", "t.SLDPRT"}, Enumerable.Range(0, 4).Select(Function(i) h.Row(i)(2)))
            ' The drawing follows its model; an existing target is never overwritten.
            Assert.Contains(h.WinFolder & "\S1_螺栓_M6.SLDPRT|", h.Text(h.WinFolder & "\S1_螺栓_M6.SLDDRW"))
            Assert.True(File.Exists(Path.Combine(h.Folder, "t.SLDPRT")))
            ' The first message is skipped. Next comes the direct-rename warning, then the
            ' completion notice.
            Assert.Equal({"【直接改名】，仅修改文件名称，不修改关联，" & vbCrLf & "此操作仅针对于尚未建立装配关系的新物料改名操作。", "直接改名完毕。"}, h.Messages.Skip(1))

            ' Text replacement, upper-cased, with prefix and suffix.
            f.BC_ReplaceReName.Checked = True
            f.BC_SearchStr.Text = "k_"
            f.BC_NewStr.Text = "key-"
            f.BC_Prefix.Text = "X_"
            f.BC_Suffix.Text = "_r"
            f.btnRename.PerformClick()
            ' K_K1 has its K_ replaced by key- even though the search text is lower-case, and the
            ' result is upper-cased to KEY-K1. The prefix and suffix are then added as typed, and
            ' the lower-case r shows they come after upper-casing.
            Assert.Equal("X_KEY-K1_r.SLDPRT", h.Row(2)(2))
        End Using
    End Sub
End Class
