''' <summary>
''' Checks 文件名提取, which takes part of each file name by the chosen rule and writes it into column 4.
''' For the separator and Chinese-character rules, it also writes the parts into the document's
''' properties.
''' </summary>
Public Class ExtractTests
    <Fact>
    Public Sub ExtractFromFileNamesByEachRule()
        Using h As New Harness
            Dim a = h.Doc("AB12_底板.SLDPRT", "[Configuration:Default]")
            Dim c = h.Doc("CD34侧板.SLDPRT", "[Configuration:Default]")
            Dim f = h.Start()
            h.AddFiles(a, c)
            f.BC_NotPopWin.Checked = True
            ' Each entry is a rule, a length and the expected result for AB12_底板: four left
            ' characters give AB12, two right characters give 底板, and 3-2 takes two characters
            ' from the third, giving 12.
            For Each rule In {"L-提取左侧长度|4|AB12", "R-提取右侧长度|2|底板", "M-提取中间长度|3-2|12"}
                Dim r = rule.Split("|"c)
                f.BC_NameRule.Text = r(0)
                f.BC_NameLen.Text = r(1)
                f.BC_NameVal.Text = "代号"
                f.文件名提取ToolStripMenuItem.PerformClick()
                Assert.Equal(r(2), h.Row(0)(4))
            Next
            f.BC_NameRule.Text = "S-利用分隔符"
            f.BC_NameLen.Text = "_"
            f.BC_NameVal.Text = "<代号>_<名称>"
            f.文件名提取ToolStripMenuItem.PerformClick()
            Assert.Equal({"AB12", "提取写入成功"}, h.Row(0).Skip(4).Take(2))
            Assert.Contains("代号=AB12" & vbLf & "名称=底板", h.Text(a))
            ' CD34侧板 has no _, so the separator rule leaves its whole base name.
            Assert.Equal("CD34侧板", h.Row(1)(4))
            ' C splits at the first Chinese character.
            f.BC_NameRule.Text = "C-按汉字进行拆分"
            f.文件名提取ToolStripMenuItem.PerformClick()
            Assert.Equal("CD34", h.Row(1)(4))
            Assert.Contains("代号=CD34" & vbLf & "名称=侧板", h.Text(c))
        End Using
    End Sub
End Class
