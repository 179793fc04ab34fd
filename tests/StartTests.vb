Public Class StartTests
    <Fact>
    Public Sub StartLoadsSettingsRuleColumnsAndTrial()
        Using h As New Harness
            Dim f = h.Start()
            Assert.Contains("【免费体验版】", f.Text)
            Assert.Equal("软件授权类型：免费体验版", f.LabelLic.Text)
            Dim headers = f.DataGridViewFiles.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.HeaderText).ToList()
            Assert.Equal({"编码标识", "产品分类", "名称", "序号", "修改日期"}, headers.Skip(6))
            Assert.DoesNotContain(h.Messages, Function(m) m.Contains("编码规则信息读取失败") Or m.Contains("SOLIDWORKS接口调用失败"))
        End Using
    End Sub
End Class
