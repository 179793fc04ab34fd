''' <summary>
''' Checks that writing properties from the file grid stores the grid's code and values in the
''' part's configuration sections. AddPart creates a part from Part with a Default and an Alt
''' configuration, lists it, and fills the first row with code MV302100001 and value 30. Section
''' cuts one bracketed section out of the file text, so each assertion looks at a single
''' configuration or cut list. The second test uses one form for three writes, so each step starts
''' from the file state the step before it left.
''' </summary>
Public Class PropertyTests
    ''' <summary>
    ''' Lines of a part document, split on the pipe character in AddPart: Default is named as the
    ''' active configuration, and both sections carry the same 名称 line.
    ''' </summary>
    Private Const Part As String = "ActiveConfiguration=Default|[Configuration:Default]|名称=底板|[Configuration:Alt]|名称=底板"

    Private Function AddPart(ByVal h As Harness, ByVal f As BatchCoding) As String
        Dim p = h.Doc("p.SLDPRT", Part.Split("|"c))
        h.AddFiles(p)
        ' The assertions read cell 4 back as Number= and cell 7 back as 产品分类=.
        f.DataGridViewFiles.Rows(0).Cells(4).Value = "MV302100001"
        f.DataGridViewFiles.Rows(0).Cells(7).Value = "30"
        Return p
    End Function

    ''' <summary>
    ''' Returns the text from the [name] header up to the next line feed that is followed by '['.
    ''' For "[A]" &amp; vbLf &amp; "x=1" &amp; vbLf &amp; "[B]", i is 0 and j is 7, which gives
    ''' "[A]" &amp; vbLf &amp; "x=1". A missing header gives "".
    ''' </summary>
    Private Function Section(ByVal text As String, ByVal name As String) As String
        Dim i = text.IndexOf("[" & name & "]")
        If i < 0 Then Return ""
        Dim j = text.IndexOf(vbLf & "[", i + 1)
        Return If(j < 0, text.Substring(i), text.Substring(i, j - i))
    End Function

    <Fact>
    Public Sub WritePropertiesWritesCodeRulesAndCombinedValue()
        Using h As New Harness
            ' Adds a 组合 column built from the template [编码标识]-[产品分类]; for the row AddPart fills,
            ' the test expects MV-30.
            h.Sql("INSERT INTO SK_SQLTableColumn VALUES ('BC_MainTable', 'BC_MainTable|#|组合|#|组合|#|Y|#|[组合值]|#|文本输入|#|[编码标识]-[产品分类]', 'MelvoVia')")
            Dim f = h.Start()
            Dim p = AddPart(h, f)
            f.btnPropSet.PerformClick()
            Dim s = Section(h.Text(p), "Configuration:Default")
            Assert.Contains("Number=MV302100001", s)
            Assert.Contains("产品分类=30", s)
            Assert.Contains("组合=MV-30", s)
            ' With the form's default configuration choice, only Default, the active
            ' configuration, receives the code.
            Assert.DoesNotContain("Number", Section(h.Text(p), "Configuration:Alt"))
            ' Column 11 of the first row shows the combined value, and column 5 shows the status
            ' text.
            Assert.Equal({"MV-30", "#属性写入成功"}, {h.Row(0)(11), h.Row(0)(5)})
            Assert.Contains("共有【1】个文件成功写入属性。", h.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub WriteBackGoesToAllConfigurationsOneConfigurationOrTheCutList()
        Using h As New Harness
            Dim f = h.Start()
            Dim p = AddPart(h, f)
            ' [所有配置] writes every configuration and also a Properties section, which Part lacks,
            ' so the write must create it.
            f.BC_CfgName.Text = "[所有配置]"
            f.写入属性ToolStripMenuItem.PerformClick()
            Dim t = h.Text(p)
            Assert.Contains("Number=MV302100001", Section(t, "Configuration:Alt"))
            Assert.Contains("Number=MV302100001", Section(t, "Configuration:Default"))
            Assert.Contains("Number=MV302100001", Section(t, "Properties"))

            f.DataGridViewFiles.Rows(0).Cells(4).Value = "MV302100002"
            ' A new code written only to Alt must leave Default holding the earlier code.
            f.BC_CfgName.Text = "Alt"
            f.btnPropSet.PerformClick()
            t = h.Text(p)
            Assert.Contains("Number=MV302100002", Section(t, "Configuration:Alt"))
            Assert.Contains("Number=MV302100001", Section(t, "Configuration:Default"))

            Dim weld = h.Doc("weld.SLDPRT", "[Configuration:Default]", "[CutList:方管1]", "名称=方管", "[CutList:板2]", "名称=钢板")
            f.BC_CfgName.Text = "[当前配置]"
            h.ChooseFiles(weld)
            f.btnBrowse_SW.PerformClick()
            f.DataGridViewFiles.Rows(1).Cells(0).Value = True
            f.DataGridViewFiles.Rows(1).Cells(4).Value = "W-9"
            ' Only the first cut list gets the code, its existing 名称 line survives, and the second
            ' cut list stays untouched.
            f.btnPropSet.PerformClick()
            t = h.Text(weld)
            Assert.Contains("Number=W-9", Section(t, "CutList:方管1"))
            Assert.Contains("名称=方管", Section(t, "CutList:方管1"))
            Assert.DoesNotContain("Number", Section(t, "CutList:板2"))
            Assert.Equal("#属性写入成功", h.Row(1)(5))
        End Using
    End Sub
End Class
