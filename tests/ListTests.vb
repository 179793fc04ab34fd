''' <summary>
''' Checks the list menus on three files: a part with 产品分类=10, an assembly, and a part named with -N
''' and 产品分类=20. Every test starts from StartWithThree and reads column 0 ticks through Marks. Most
''' menus rewrite every tick at once, so each assertion depends on the previous step's marks.
''' </summary>
Public Class ListTests
    Private Function StartWithThree(ByVal h As Harness) As BatchCoding
        Dim a = h.Doc("a.SLDPRT", "[Configuration:Default]", "产品分类=10")
        Dim b = h.Doc("b.SLDASM", "[Configuration:Default]")
        Dim c = h.Doc("c-N.SLDPRT", "[Configuration:Default]", "产品分类=20")
        ' The staggered write times make a the oldest file, b newer and c the newest, which gives
        ' the date filter something to split.
        File.SetLastWriteTime(a.Replace("\", "/"), Now.AddHours(-2))
        File.SetLastWriteTime(b.Replace("\", "/"), Now.AddHours(-1))
        Dim f = h.Start()
        h.AddFiles(a, b, c)
        Return f
    End Function

    Private Function Marks(ByVal f As BatchCoding) As String
        ' Gives one character per row in grid order, such as 101 when the first and last rows are
        ' ticked.
        Return String.Join("", f.DataGridViewFiles.Rows.Cast(Of DataGridViewRow).Select(Function(r) If(CBool(r.Cells(0).Value), "1", "0")))
    End Function

    <Fact>
    Public Sub ExportWritesCheckedRowsToANewCsv()
        Using h As New Harness
            Dim f = StartWithThree(h)
            f.DataGridViewFiles.Rows(1).Cells(0).Value = False
            ' Exporting twice keeps the first file, and the second export writes a(1).csv instead
            ' of overwriting a.csv.
            f.导出ToolStripMenuItem.PerformClick()
            f.导出ToolStripMenuItem.PerformClick()
            Dim lines = File.ReadAllLines(Path.Combine(h.Folder, "a.csv"), Text.Encoding.Default)
            ' The file holds a header line plus the two ticked rows, since row b was unticked.
            Assert.Equal(3, lines.Length)
            Assert.StartsWith("""标记"",""路径"",""文件名"",""配置""", lines(0))
            Assert.StartsWith("""True"",""" & h.WinFolder & "\c-N.SLDPRT"",""c-N.SLDPRT""", lines(2))
            Assert.True(File.Exists(Path.Combine(h.Folder, "a(1).csv")))
            Assert.Equal("日志导出完毕，文件路径：" & vbCrLf & h.WinFolder & "\a(1).csv", h.Messages.Last())
        End Using
    End Sub

    <Fact>
    Public Sub MarkingMenusSelectRows()
        Using h As New Harness
            Dim f = StartWithThree(h)
            f.TSM_CLS.PerformClick()
            Assert.Equal("000", Marks(f))
            f.TSM_SEL.PerformClick()
            Assert.Equal("111", Marks(f))
            f.DataGridViewFiles.Rows(1).Cells(0).Value = False
            ' Inverting every tick turns 101 into 010.
            f.TSM_USEL.PerformClick()
            Assert.Equal("010", Marks(f))
            f.选择零件ToolStripMenuItem.PerformClick()
            Assert.Equal("101", Marks(f))
            f.选择部件ToolStripMenuItem.PerformClick()
            Assert.Equal("010", Marks(f))
            f.DataGridViewFiles.ClearSelection()
            f.DataGridViewFiles.Rows(0).Cells(3).Selected = True
            f.DataGridViewFiles.Rows(2).Cells(4).Selected = True
            ' Rows 0 and 2 each hold a selected cell, so those two are ticked.
            f.标记选中ToolStripMenuItem.PerformClick()
            Assert.Equal("101", Marks(f))
            f.DataGridViewFiles.CurrentCell = f.DataGridViewFiles.Rows(1).Cells(1)
            ' With the current cell on b, only files at least as new as b stay ticked, so the
            ' older a drops out.
            f.日期过滤ToolStripMenuItem.PerformClick()
            Assert.Equal("011", Marks(f))
            f.BC_NewCodFile.Text = "-N"
            ' Only c-N.SLDPRT carries the -N mark in its name.
            f.标识筛选ToolStripMenuItem.PerformClick()
            Assert.Equal("001", Marks(f))
            f.BC_NewCodProp.Text = "[产品分类=10]"
            f.属性筛选ToolStripMenuItem.PerformClick()
            Assert.Equal("100", Marks(f))
            ' The ! negates the match, so every file whose 产品分类 is not 10 is ticked, including b,
            ' which has no such property.
            f.BC_NewCodProp.Text = "[产品分类=!10]"
            f.属性筛选ToolStripMenuItem.PerformClick()
            Assert.Equal("011", Marks(f))
        End Using
    End Sub

    <Fact>
    Public Sub RowsMoveUpAndDownAreRemovedAndReset()
        Using h As New Harness
            Dim f = StartWithThree(h)
            ' "+" marks a ticked box: Mono draws one ticked only for a Boolean True.
            Dim names = Function() String.Join(",", f.DataGridViewFiles.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(2).Value & If(Equals(r.Cells(0).Value, True), "+", "")))
            f.DataGridViewFiles.Rows(0).Cells(0).Value = False
            f.DataGridViewFiles.CurrentCell = f.DataGridViewFiles.Rows(1).Cells(2)
            ' Moving a row carries its tick with it.
            f.TSM_Up.PerformClick()
            Assert.Equal("b.SLDASM+,a.SLDPRT,c-N.SLDPRT+", names())
            f.DataGridViewFiles.CurrentCell = f.DataGridViewFiles.Rows(1).Cells(2)
            f.TSM_Down.PerformClick()
            Assert.Equal("b.SLDASM+,c-N.SLDPRT+,a.SLDPRT", names())
            f.DataGridViewFiles.CurrentCell = f.DataGridViewFiles.Rows(0).Cells(2)
            f.TSM_Del.PerformClick()
            Assert.Equal("c-N.SLDPRT+,a.SLDPRT", names())
            ' 重读列表变量 reads each moved row from its own file, with an M rule of start and count.
            f.BC_Coding.Text = "<产品分类>"
            f.BC_CodingRule.Text = "M1-1"
            ' M1-1 takes one character starting at position 1 of 产品分类, read again from each file
            ' after the moves. This gives 2 for c (20) and 1 for a (10).
            f.刷新列表ToolStripMenuItem.PerformClick()
            Assert.Equal({"2", "1"}, {h.Row(0)(3), h.Row(1)(3)})
            f.重置ToolStripMenuItem.PerformClick()
            ' Reset empties the grid and leaves the folder button enabled and the subfolder box
            ' ticked.
            Assert.Equal(0, f.DataGridViewFiles.Rows.Count)
            Assert.True(f.btnAddFolder.Enabled And f.CheckBoxSubFolder.Checked)
        End Using
    End Sub

    <Fact>
    Public Sub BatchFillCopiesTheSelectedCellToCheckedRowsBelow()
        Using h As New Harness
            Dim f = StartWithThree(h)
            f.DataGridViewFiles.Rows(0).Cells(8).Value = "板"
            f.DataGridViewFiles.Rows(1).Cells(0).Value = False
            f.DataGridViewFiles.ClearSelection()
            f.DataGridViewFiles.Rows(0).Cells(8).Selected = True
            ' The value selected in row 0 is copied to row 2 but skips row 1, which is unticked.
            f.批量填充ToolStripMenuItem.PerformClick()
            Assert.Equal({"板", "", "板"}, Enumerable.Range(0, 3).Select(Function(i) h.Row(i)(8)))
        End Using
    End Sub
End Class
