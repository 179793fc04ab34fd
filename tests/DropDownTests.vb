Imports System.Reflection

Public Class DropDownTests
    ''' <summary>
    ''' Expands short rule text: each | becomes the |#| separator, then each / becomes a bare |, and
    ''' the table name goes in front. For example, 大类||N|编码分类 becomes
    ''' BC_MainTable|#|大类|#||#|N|#|编码分类.
    ''' </summary>
    Private Shared Sub Rule(ByVal h As Harness, ByVal cells As String)
        h.Sql("INSERT INTO SK_SQLTableColumn VALUES ('BC_MainTable', @p0, 'MelvoVia')", "BC_MainTable|#|" & cells.Replace("|", "|#|").Replace("/", "|"))
    End Sub

    Private Shared Function Items(ByVal f As BatchCoding) As String
        Return String.Join(",", f.DGVComboList.Items.Cast(Of Object))
    End Function

    ''' <summary>
    ''' Entering the cell must show the combo list, and moving to column 1 must hide it and write
    ''' the typed value into the cell, so leaving a cell commits it.
    ''' </summary>
    Private Shared Sub Choose(ByVal f As BatchCoding, ByVal col As Integer, ByVal value As String)
        f.DataGridViewFiles.CurrentCell = f.DataGridViewFiles.Rows(0).Cells(col)
        Assert.True(f.DGVComboList.Visible)
        f.DGVComboList.Text = value
        f.DataGridViewFiles.CurrentCell = f.DataGridViewFiles.Rows(0).Cells(1)
        Assert.False(f.DGVComboList.Visible)
        Assert.Equal(value, f.DataGridViewFiles.Rows(0).Cells(col).Value)
    End Sub

    <Fact>
    Public Sub DropDownsOfferTheirListsAndCommitOnLeaveOrScroll()
        Using h As New Harness
            ' Columns 11 to 14: a 下拉对照 list, a 查询对照 list chosen by it, two 编码分类 levels.
            Rule(h, "材料|材料|N||下拉对照|[材料表]")
            Rule(h, "规格|规格|N||查询对照|<材料>")
            Rule(h, "大类||N|编码分类|查询列表|[分类表]")
            Rule(h, "小类||N|编码分类|查询列表|[分类表]")
            ' Each entry is a value, its corresponding value and its table. 钢 and 铝 belong to 材料表
            ' and each points to its own grade table.
            For Each r In {"钢|钢规格|材料表", "铝|铝规格|材料表", "Q235||钢规格", "Q345||钢规格", "6061||铝规格"}
                Dim v = r.Split("|"c)
                h.Sql("INSERT INTO SK_CheckList (MatchedRule, MatchedValue, CorrespondingValue, ActualValue, TBName) VALUES ('', @p0, @p1, '', @p2)", v(0), v(1), v(2))
            Next
            ' The fields are ID, level, parent path, child ID and child name. 机械 and 电气 sit at
            ' level 1 under /, 轴 under /1/ and 线缆 under /2/.
            For Each r In {"1|1|/|1|机械", "2|1|/|2|电气", "3|2|/1/|11|轴", "4|2|/2/|21|线缆"}
                Dim v = r.Split("|"c)
                h.Sql("INSERT INTO SK_CodeLevelTable (ID, CLevel, ParentLevel, ChildrenID, ChildrenLevel, TBName) VALUES (@p0, @p1, @p2, @p3, @p4, '分类表')", v(0), v(1), v(2), v(3), v(4))
            Next
            ' This level-1 row belongs to another table, so the filtered list in column 13 must
            ' leave it out.
            h.Sql("INSERT INTO SK_CodeLevelTable (ID, CLevel, ParentLevel, ChildrenID, ChildrenLevel, TBName) VALUES (5, 1, '/', 3, '杂项', '其他表')")
            Dim p = h.Doc("p.SLDPRT", "ActiveConfiguration=Default", "[Configuration:Default]", "[Configuration:Alt]")
            Dim f = h.Start()
            h.AddFiles(p)

            ' Narrow columns keep every cell in view, so choosing one does not scroll the grid.
            For Each c As DataGridViewColumn In f.DataGridViewFiles.Columns
                c.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                c.Width = 40
            Next
            f.DataGridViewFiles.CurrentCell = f.DataGridViewFiles.Rows(0).Cells(3)
            ' Column 3 lists the document's configurations in file order.
            Assert.Equal("Default,Alt", Items(f))
            Choose(f, 3, "Alt")
            f.DataGridViewFiles.CurrentCell = f.DataGridViewFiles.Rows(0).Cells(7)
            Assert.Equal("10,20,30", Items(f))
            Choose(f, 7, "20")
            f.DataGridViewFiles.CurrentCell = f.DataGridViewFiles.Rows(0).Cells(11)
            Assert.Equal("钢,铝", Items(f))
            Choose(f, 11, "钢")
            f.DataGridViewFiles.CurrentCell = f.DataGridViewFiles.Rows(0).Cells(12)
            ' Choosing 钢 selected 钢规格 through its corresponding value, so column 12 offers only
            ' that table's grades.
            Assert.Equal("Q235,Q345", Items(f))
            Choose(f, 12, "Q345")
            ' The list filter keeps to the rule's own table.
            f.BC_FilterList.Checked = True
            f.DataGridViewFiles.CurrentCell = f.DataGridViewFiles.Rows(0).Cells(13)
            Assert.Equal("机械,电气", Items(f))
            Choose(f, 13, "电气")
            ' The second level lists the children of the first level's choice, and a scroll commits it.
            f.DataGridViewFiles.CurrentCell = f.DataGridViewFiles.Rows(0).Cells(14)
            ' 线缆 is the only row under /2/, the path of 电气 chosen above.
            Assert.Equal("线缆", Items(f))
            f.DGVComboList.Text = "线缆"
            ' OnScroll is protected, so reflection is used to raise the grid's scroll the way a
            ' user scroll would.
            GetType(DataGridView).GetMethod("OnScroll", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.DataGridViewFiles, {New ScrollEventArgs(ScrollEventType.SmallIncrement, 1)})
            Assert.Equal("线缆", f.DataGridViewFiles.Rows(0).Cells(14).Value)
            Assert.False(f.DGVComboList.Visible)
            ' Apart from the add-files dialog, any recorded message fails the test.
            Assert.Empty(h.Messages.Where(Function(m) Not m.StartsWith("选择需要添加")))
        End Using
    End Sub
End Class
