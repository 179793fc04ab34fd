''' <summary>
''' Drives the real BatchCoding form through Harness to check the code-table tab and the library
''' menus. Without the needed licence, each action answers with a message instead of acting. Reverse
''' lookup copies the name found for a number into the name column. Each test runs on its own
''' database copy, so rows inserted with Sql stay inside that test.
''' </summary>
Public Class CodeTableTests
    <Fact>
    Public Sub CodeTableActionsNeedALicence()
        Using h As New Harness
            Dim f = h.Start()
            f.TabControlMain.SelectedTab = f.TabPageCodeTable
            Assert.False(f.btnSearchCode.Enabled)
            f.InputExcelCode.Text = Path.Combine(h.Folder, "codes.xlsx")
            f.btnExcelCode.PerformClick()
            f.ToolStripMenuItemAddCode.PerformClick()
            f.ToolStripMenuItemDelCode.PerformClick()
            ' Harness records every message box in order, so three equal texts mean the import
            ' button and both menu items were each refused once.
            Assert.Equal({"本操作需管理员高级权限。", "本操作需管理员高级权限。", "本操作需管理员高级权限。"}, h.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub StandardPartsLibraryNeedsALicence()
        Using h As New Harness
            Dim p = h.Doc("p.SLDPRT", "[Configuration:Default]")
            Dim f = h.Start()
            h.AddFiles(p)
            f.标准件入库ToolStripMenuItem.PerformClick()
            Assert.Equal("MelvoVia批量编码器未获得所需授权。", h.Messages.Last())
        End Using
    End Sub

    <Fact>
    Public Sub ReverseLookupFillsTheNameFieldsFromTheQueryTable()
        Using h As New Harness
            h.Sql("INSERT INTO SK_SQLTableColumn VALUES ('BC_MainTable', 'BC_MainTable|#|物料名|#||#|N|#||#|查询列表|#|{Name}', 'MelvoVia')")
            h.Sql("INSERT INTO SK_SQLTableColumn VALUES ('BC_MainTable', 'BC_MainTable|#|物料号|#||#|N|#||#|查询输入|#|{Number}', 'MelvoVia')")
            h.Sql("CREATE TABLE SK_CodeTable3 (Name nvarchar(50), Number nvarchar(50))")
            h.Sql("INSERT INTO SK_CodeTable3 VALUES ('轴承', 'B-01')")
            ' A query server that refuses at once, for the lookups the grid starts on its own.
            PublicVariables.SetOption("BC_Server3", "localhost,1;Connect Timeout=1")
            Dim p = h.Doc("p.SLDPRT", "[Configuration:Default]")
            Dim f = h.Start()
            h.AddFiles(p)
            f.DataGridViewFiles.Rows(0).Cells(12).Value = "B-01"
            f.DataGridViewFiles.CurrentCell = f.DataGridViewFiles.Rows(0).Cells(12)
            f.反向查询ToolStripMenuItem.PerformClick()
            ' The two rules fill columns 11 and 12 in the order they were inserted. Looking up
            ' B-01 from column 12 in SK_CodeTable3 therefore writes 轴承 into column 11.
            Assert.Equal("轴承", h.Row(0)(11))
        End Using
    End Sub
End Class
