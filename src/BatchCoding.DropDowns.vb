' Drives in-cell drop-down editing of the file grid. When a cell is clicked, double-clicked or
' entered, the handler picks a list source by column: configuration names, custom strings, fixed
' lists, lookup lists, coding levels or an external database search. It fills the shared
' DGVComboList and passes it to DataGridViewEdit; when the cell is left, the combo text is written
' back into that cell and the combo is hidden and emptied. Column roles come from shared 2-D
' arrays whose row 0 holds grid column indexes, and g_NewList is set with row, column and list
' mode before GetCodeLevelTableList runs.
Imports System.Windows.Forms.ComboBox
Imports System.Drawing.Bitmap
Imports System.Drawing
Imports System.Windows.Forms
Imports SolidWorks.Interop.swdocumentmgr
Imports BatchCoding.PublicVariables
Imports System.Data.SqlClient
Imports Excel = Microsoft.Office.Interop.Excel
Partial Public Class BatchCoding
    Inherits System.Windows.Forms.Form

#Region "初始化"

#End Region
    ''' <summary>
    ''' Doubles every single quote so the value can sit inside a quoted SQL literal, e.g. O'Brien
    ''' becomes O''Brien. Convert.ToString turns Nothing into an empty string, so an empty cell
    ''' gives an empty filter value rather than an exception.
    ''' </summary>
    Private Shared Function EscapeSqlValue(ByVal value As Object) As String
        'SQL字符串中的单引号转义
        Return Convert.ToString(value).Replace("'", "''")
    End Function
    ''' <summary>
    ''' Walks the coding hierarchy of the current row from level one down to the current column's
    ''' level. Row 0 of g_CodeLevelCol holds each level's grid column and row 1 receives the
    ''' ChildrenID found for that level, so each lower level can be matched against the parent ID
    ''' resolved just before it.
    ''' </summary>
    Private Sub GetCodeLevelID()
        '更新编码分类表id
        Try
            ' No coding levels are configured, so there is nothing to resolve and no query is
            ' issued.
            If g_CodeLevelCol Is Nothing OrElse g_CodeLevelCol.Length = 0 Then Exit Sub
            Dim mySql As String = ""
            Dim myDT As DataTable
            Dim colstr As String = ""
            Dim sql_str As String = ""
            Dim r As Integer = DataGridViewFiles.CurrentCell.RowIndex
            Dim c As Integer = DataGridViewFiles.CurrentCell.ColumnIndex
            Dim n As Integer = -1
            Dim col As Integer
            Dim y As Integer
            ' n becomes the index of the level whose grid column is the current column, and stays
            ' -1 when the current column is not a level column.
            For y = 0 To UBound(g_CodeLevelCol, 2)
                If c = g_CodeLevelCol(0, y) Then n = y : Exit For
            Next
            ' On the first level itself nothing is resolved, because the first-level value is
            ' presumably still being chosen; e.g. with level columns {6,7,8}, clicking column 6
            ' gives n = 0 and exits here.
            If n = 0 Then Exit Sub
            '一级 
            col = Val(g_CodeLevelCol(0, 0))
            ' Level one has no parent, so it is matched only by CLevel '1' and its cell text. The
            ' first returned ID is stored, and the previous ID is kept when no row comes back.
            mySql = "SELECT Distinct ChildrenID From SK_CodeLevelTable WHERE (CLevel = N'1') AND (ChildrenLevel = N'" & EscapeSqlValue(DataGridViewFiles.Rows(r).Cells(col).Value) & "') " & colstr
            myDT = G_ExecuteSQL(sql_str, mySql, "", 1)
            If Not (myDT Is Nothing) Then
                If myDT.Rows.Count <> 0 Then g_CodeLevelCol(1, 0) = myDT.Rows(0)(0)
            End If

            '二级以下
            If c > Val(g_CodeLevelCol(0, UBound(g_CodeLevelCol, 2))) Then n = UBound(g_CodeLevelCol, 2) : g_CodeLevelCol(1, UBound(g_CodeLevelCol, 2)) = "#"
            ' If the current column lies to the right of the last level, n is raised to the last
            ' level and that level's ID is preset to "#", which the loop overwrites when a match
            ' is found. With levels {6,7,8}, column 10 resolves levels 1 and 2; column 5 leaves n
            ' = -1 and skips the loop.
            For y = 1 To n
                col = Val(g_CodeLevelCol(0, y))
                ' An empty level cell stops the walk, so deeper IDs keep whatever values they held
                ' before.
                If DataGridViewFiles.Rows(r).Cells(col).Value = "" Then Exit Sub
                ' A child matches when its ParentLevel equals the parent ID or contains it between
                ' slashes, so one row can list several parents as "/a/b/".
                mySql = "SELECT Distinct ChildrenID From SK_CodeLevelTable WHERE ((ParentLevel = '" & EscapeSqlValue(g_CodeLevelCol(1, y - 1)) & "') OR (ParentLevel LIKE '%/" & EscapeSqlValue(g_CodeLevelCol(1, y - 1)) & "/%')) AND (ChildrenLevel = N'" & EscapeSqlValue(DataGridViewFiles.Rows(r).Cells(col).Value) & "') " & colstr
                myDT = G_ExecuteSQL(sql_str, mySql, "", 1)
                If Not (myDT Is Nothing) Then
                    If myDT.Rows.Count <> 0 Then g_CodeLevelCol(1, y) = myDT.Rows(0)(0)
                End If
            Next
        Catch ex As Exception
            ' Errors are shown with the method name rather than raised, so a failed lookup leaves
            ' the remaining IDs unchanged.
            MsgBox(ex.Message & vbCrLf & "GetCodeLevelID")
        End Try

    End Sub
    ''' <summary>
    ''' Although named for SelectedIndexChanged, this handles TextChanged. Caching the text in
    ''' g_DGVComboList skips repeated events with the same text, and an empty text never triggers a
    ''' list rebuild.
    ''' </summary>
    Private Sub DGVComboList_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DGVComboList.TextChanged
        '下拉菜单改变行值
        Try
            If g_DGVComboList = DGVComboList.Text Then Exit Sub
            g_DGVComboList = DGVComboList.Text
            If g_DGVComboList <> "" Then
                GetCodeLevelTableList()
            End If
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "DGVList")
        End Try
    End Sub
    ''' <summary>
    ''' Handles click, double-click and cell enter alike. Sources are tried in a fixed order, and
    ''' the first one that owns the current column fills DGVComboList and exits. If none applies,
    ''' the method falls through to code calculation and then the database search.
    ''' </summary>
    Private Sub DataGridViewFiles_CellClickOrDoubleClickOrEnter(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DataGridViewFiles.CellClick, DataGridViewFiles.CellDoubleClick, DataGridViewFiles.CellEnter
        '单击弹出下拉，或双击进入文本
        Try
            If DataGridViewFiles Is Nothing Then Exit Sub
            If DataGridViewFiles.Rows.Count = 0 Then Exit Sub


            Dim ConStr As String
            Dim Sql_Str As String
            Dim myDT As DataTable
            Dim i, r, c As Integer
            r = -1
            c = -1
            r = DataGridViewFiles.CurrentCell.RowIndex
            c = DataGridViewFiles.CurrentCell.ColumnIndex
            i = -1

            ' Every cell selection refreshes the preview image from the row's file path, before
            ' any column-specific handling.
            If r <> -1 Then GetPreviewBMP(DataGridViewFiles.Rows(r).Cells(iCodePath).Value)
            If r >= 0 And c >= 0 Then
                g_RowIndex2 = -1
            Else
                Exit Sub
            End If
            ' Row and column are kept in g_NewList(1) and g_NewList(2); g_NewList(0) is the list
            ' mode, set further down.
            g_NewList(1) = r
            g_NewList(2) = c
            '0配置弹下拉
            Err = "配置"
            ' The configuration list is offered only when the row's file path exists on disk.
            ' Otherwise the cell gets no drop-down and the later checks still run.
            If c = iConfig Then
                If Dir(DataGridViewFiles.Rows(r).Cells(iCodePath).Value) <> "" Then  '仅获取本级目录
                    '绑定配置名选择列表
                    DGVComboList.DropDownStyle = ComboBoxStyle.DropDownList
                    DGVComboList.Items.Clear()
                    If Not (g_cfg_list Is Nothing) AndAlso g_cfg_list.Length > 0 Then
                        ' g_cfg_list holds one entry per grid row, with configuration names joined
                        ' by G_sign_str. DropDownList style restricts the user to these names.
                        Dim cfg_list() As String = Split(g_cfg_list(r), G_sign_str)
                        For i = 0 To UBound(cfg_list)
                            DGVComboList.Items.Add(cfg_list(i))
                        Next
                        DataGridViewEdit(DataGridViewFiles, DGVComboList)
                        Exit Sub
                    End If
                End If
            End If
            '1自定义字符串插入
            Err = "下拉列表"
            ' Custom-string columns use DropDown style, so the user may pick a "|"-separated entry
            ' or type freely. Exit Sub stops later column rules from also claiming the column.
            If Not (g_CustomCol Is Nothing) AndAlso g_CustomCol.Length > 0 Then
                For i = 0 To UBound(g_CustomCol, 2)
                    If c = g_CustomCol(0, i) Then
                        DGVComboList.DropDownStyle = ComboBoxStyle.DropDown
                        Dim Str_List() As String
                        DGVComboList.Items.Clear()
                        Str_List = Split(g_CustomCol(1, i), "|")
                        If Not (Str_List Is Nothing) Then
                            For x = 0 To UBound(Str_List)
                                DGVComboList.Items.Add(Str_List(x))
                            Next
                            DataGridViewEdit(DataGridViewFiles, DGVComboList)
                        End If
                        Exit Sub
                    End If
                Next
            End If
            Err = "下拉对照"
            ' Same behaviour as the custom strings, but the "|"-separated items come from row 1 of
            ' g_ListCheckTable.
            If Not (g_ListCheckTable Is Nothing) AndAlso g_ListCheckTable.Length > 0 Then
                For i = 0 To UBound(g_ListCheckTable, 2)
                    If c = g_ListCheckTable(0, i) Then
                        DGVComboList.DropDownStyle = ComboBoxStyle.DropDown
                        Dim Str_List() As String
                        DGVComboList.Items.Clear()
                        Str_List = Split(g_ListCheckTable(1, i), "|")
                        If Not (Str_List Is Nothing) Then
                            For x = 0 To UBound(Str_List)
                                DGVComboList.Items.Add(Str_List(x))
                            Next
                            DataGridViewEdit(DataGridViewFiles, DGVComboList)
                        End If
                        Exit Sub
                    End If
                Next
            End If
            Err = "查询对照"
            If Not (g_CheckColNameTable Is Nothing) AndAlso g_CheckColNameTable.Length > 0 Then
                For i = 0 To UBound(g_CheckColNameTable, 2)
                    If c = g_CheckColNameTable(0, i) Then
                        DGVComboList.DropDownStyle = ComboBoxStyle.DropDown
                        Dim Str_List() As String
                        Dim CheckCol() As String = Nothing
                        DGVComboList.Items.Clear()
                        ' The lookup key is the text between "[" and "]" in column 5 of
                        ' DataGridViewCodeInfo, at row (grid column - 6). For grid column 9 that
                        ' is info row 3. It is combined with the current cell value to build the
                        ' "|"-separated item names.
                        Dim strAll As String = GetCheckListValue(GetStrIn2Sign(DataGridViewCodeInfo.Rows(g_CheckColNameTable(1, i) - 6).Cells(5).Value, "[", "]"), DataGridViewFiles.Rows(r).Cells(g_CheckColNameTable(1, i)).Value)
                        strAll = GetCheckListItemsName(strAll, CheckCol)
                        Str_List = Split(strAll, "|")
                        If Not (Str_List Is Nothing) Then
                            For x = 0 To UBound(Str_List)
                                DGVComboList.Items.Add(Str_List(x))
                            Next
                            DataGridViewEdit(DataGridViewFiles, DGVComboList)
                        End If
                        Exit Sub
                    End If
                Next
            End If
            '计算编码
            '7编码补充
            Err = "编码补充"
            Dim CodeAdd As String = ""
            ' Any suffix from the code-supplement column is appended after the code prefix written
            ' below; column 0 or less means there is no such column.
            If g_CodeAddStrCol > 0 Then
                CodeAdd = DataGridViewFiles.Rows(r).Cells(g_CodeAddStrCol).Value
            End If
            '8编码分类
            Err = "编码分类"
            g_NewList(0) = 0
            If Not (g_CodeLevelCol Is Nothing) AndAlso g_CodeLevelCol.Length > 0 Then
                Dim strlevel As String = ""
                If g_CodeLevelTBName <> "" Then strlevel = " AND (TBName = N'" & EscapeSqlValue(g_CodeLevelTBName) & "') "
                i = 0
                ' Coding-level handling applies only when the first level column index is 6 or
                ' more. Each GetCodeLevelTableList call runs with g_NewList(0) at 1 (first level)
                ' or 2 (second to last level), and the mode is reset to 0 afterwards.
                If g_CodeLevelCol(0, 0) >= 6 Then
                    ConStr = "Persist Security Info=False;Data Source=" & G_serverName & ";Initial Catalog=" & G_dbName & ";User ID=" & G_dbUser & ";Password=" & G_dbPassword
                    If c = g_CodeLevelCol(0, 0) Then
                        g_NewList(0) = 1
                        GetCodeLevelTableList()
                    End If
                    g_NewList(0) = 0
                    '第二分类列表
                    If UBound(g_CodeLevelCol, 2) > 0 Then
                        If c >= g_CodeLevelCol(0, 1) And c <= g_CodeLevelCol(0, UBound(g_CodeLevelCol, 2)) Then
                            g_NewList(0) = 2
                            GetCodeLevelTableList()
                        End If
                    End If
                    g_NewList(0) = 0

                    If UBound(g_CodeLevelCol, 2) > 0 Then
                        ' The range covers all level columns plus g_CodeInputCol extra columns.
                        ' Any click inside it ends the method at Exit Sub, so the database search
                        ' below never sees these columns.
                        If c >= g_CodeLevelCol(0, 0) And c <= g_CodeLevelCol(0, UBound(g_CodeLevelCol, 2)) + g_CodeInputCol Then
                            '|总层级清单.分类层级|编码.编码|参数.顺序码|编码补字.补字|参数.字符串规格|限制.表名
                            If UBound(g_CodeLevelCol, 2) > 0 And g_CodeStrCol + g_CodeRamLen >= 6 Then
                                ' Only the code-string or sequence-length column triggers the code
                                ' lookup, and only when the two column indexes sum to 6 or more. i
                                ' is the last level's column, whose cell is the leaf category
                                ' name.
                                If c = g_CodeStrCol Or c = g_CodeRamLen Then
                                    GetCodeLevelTableList()
                                    i = g_CodeLevelCol(0, UBound(g_CodeLevelCol, 2))
                                    Sql_Str = "SELECT Distinct CodePrefix, SequenceLen, LevelCode From SK_CodeLevelTable  WHERE (CLevel = N'" & CStr(UBound(g_CodeLevelCol, 2) + 1) & "')  AND (ChildrenLevel = N'" & EscapeSqlValue(DataGridViewFiles.Rows(r).Cells(i).Value) & "') " & " AND (ParentLevel = N'" & EscapeSqlValue(DataGridViewFiles.Rows(r).Cells(i - 1).Value) & "') " & strlevel & " ORDER BY LevelCode "

                                    ' The query in effect matches the leaf name at level (levels +
                                    ' 1) under the resolved ID of the next-to-last level,
                                    ' optionally limited to g_CodeLevelTBName. Ordering by
                                    ' LevelCode makes row 0 the lowest code.
                                    Sql_Str = "SELECT Distinct CodePrefix, SequenceLen, LevelCode From SK_CodeLevelTable  WHERE (CLevel = N'" & CStr(UBound(g_CodeLevelCol, 2) + 1) & "')  AND (ChildrenLevel = N'" & EscapeSqlValue(DataGridViewFiles.Rows(r).Cells(i).Value) & "') " & strlevel
                                    Sql_Str = Sql_Str & " AND ((ParentLevel = N'" & EscapeSqlValue(g_CodeLevelCol(1, UBound(g_CodeLevelCol, 2) - 1)) & "') OR (ParentLevel LIKE N'%/" & EscapeSqlValue(g_CodeLevelCol(1, UBound(g_CodeLevelCol, 2) - 1)) & "/%')) ORDER BY LevelCode"
                                    myDT = G_ExecuteSQL(ConStr, Sql_Str, "", 1)

                                    ' The length cell is cleared before the query, so a failed
                                    ' match leaves it empty instead of holding the previous
                                    ' category's length.
                                    If g_CodeRamLen > 0 Then DataGridViewFiles.Rows(r).Cells(g_CodeRamLen).Value = ""

                                    If Not (myDT Is Nothing) Then
                                        If myDT.Rows.Count <> 0 Then
                                            If myDT.Rows(0)(0) <> "" Then
                                                If g_CodeStrCol > 0 Then
                                                    If (DataGridViewFiles.Rows(r).Cells(i).Value <> "" Or DataGridViewFiles.Rows(r).Cells(i - 1).Value <> "") Then
                                                        ' The code string is CodePrefix followed by the
                                                        ' supplement, e.g. prefix "AB" with supplement "-X"
                                                        ' gives "AB-X". It is written only when the leaf or
                                                        ' its parent cell has text.
                                                        If myDT.Rows(0)(0) <> "" Then DataGridViewFiles.Rows(r).Cells(g_CodeStrCol).Value = myDT.Rows(0)(0) & CodeAdd
                                                    End If
                                                End If
                                                If g_CodeRamLen > 0 Then
                                                    DataGridViewFiles.Rows(r).Cells(g_CodeRamLen).Value = myDT.Rows(0)(1)
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                            Exit Sub
                        End If
                    End If
                End If
            End If
            '9查询数据库
            Err = "查询数据库"
            ' The first branch treats G_tbNameCol3 columns as searchable lists (mode 3). The
            ' g_btnCol branch instead runs a search on the external database described by
            ' G_dbInfo3.
            If Not (G_tbNameCol3 Is Nothing) AndAlso G_tbNameCol3.Length > 0 Then
                If c >= Val(G_tbNameCol3(0, 0)) And c <= Val(G_tbNameCol3(0, UBound(G_tbNameCol3, 2))) Then
                    g_NewList(0) = 3
                    GetCodeLevelTableList()
                    g_NewList(0) = 0
                ElseIf c = g_btnCol Then
                    ConStr = "Persist Security Info=False;Data Source=" & G_dbInfo3(0) & ";Initial Catalog=" & G_dbInfo3(1) & ";User ID=" & G_dbInfo3(2) & ";Password=" & G_dbInfo3(3)
                    ' CreColSql(k) is a cumulative WHERE clause, each element extending the
                    ' previous one. It has one more element than there are name fields, and the
                    ' last holds the full filter.
                    Dim CreColSql(UBound(G_tbNameCol3, 2) + 1) As String
                    Dim tbOutVStr As String = ""
                    If G_tbOutValueCol3.Length > 0 Then
                        For l = 0 To UBound(G_tbOutValueCol3, 2)
                            tbOutVStr = tbOutVStr & ", " & G_tbOutValueCol3(1, l)
                        Next
                    End If
                    Dim tbNameStr As String = G_tbNameCol3(1, 0)
                    ' The optional init field adds a LIKE filter from its own grid cell and stores
                    ' that cell value in row 2 of G_tbInitCol3.
                    CreColSql(0) = " WHERE (1=1) "
                    i = 0
                    If G_tbInitCol3.Length > 0 Then
                        i = G_tbInitCol3(0, 0)
                        CreColSql(0) = CreColSql(0) & " AND (" & G_tbInitCol3(1, 0) & " LIKE N'%" & EscapeSqlValue(DataGridViewFiles.Rows(r).Cells(i).Value) & "%') "
                        G_tbInitCol3(2, 0) = DataGridViewFiles.Rows(r).Cells(i).Value
                    End If

                    For l = 1 To UBound(G_tbNameCol3, 2)
                        i = G_tbNameCol3(0, l)
                        tbNameStr = tbNameStr & ", " & G_tbNameCol3(1, l)
                        ' Each step adds a filter on field l-1, using the grid cell immediately
                        ' left of field l's column. With three fields this fills CreColSql(1) and
                        ' CreColSql(2).
                        CreColSql(l) = CreColSql(l - 1) & " AND (" & G_tbNameCol3(1, l - 1) & " LIKE N'%" & EscapeSqlValue(DataGridViewFiles.Rows(r).Cells(i - 1).Value) & "%') "
                    Next
                    i = G_tbNameCol3(0, UBound(G_tbNameCol3, 2))
                    ' The final element adds the last field's own cell, so with three fields
                    ' CreColSql(3) filters on all three plus the init field.
                    CreColSql(UBound(CreColSql)) = CreColSql(UBound(CreColSql) - 1) & " AND (" & G_tbNameCol3(1, UBound(G_tbNameCol3, 2)) & " LIKE N'%" & EscapeSqlValue(DataGridViewFiles.Rows(r).Cells(i).Value) & "%') "
                    tbNameStr = tbNameStr & tbOutVStr
                    Sql_Str = "SELECT Distinct " & tbNameStr & " From " & G_dbInfo3(4) & CreColSql(UBound(CreColSql))
                    ConStr = "Persist Security Info=False;Data Source=" & G_dbInfo3(0) & ";Initial Catalog=" & G_dbInfo3(1) & ";User ID=" & G_dbInfo3(2) & ";Password=" & G_dbInfo3(3)
                    myDT = G_ExecuteSQL(ConStr, Sql_Str, "", 8)
                    If Not (myDT Is Nothing) Then
                        If myDT.Rows.Count <> 0 Then
                            ' A single match is written straight into the grid. Several matches
                            ' open the search window, and no match changes nothing.
                            If myDT.Rows.Count = 1 Then
                                For l = UBound(G_tbNameCol3, 2) + 1 To myDT.Columns.Count - 1
                                    ' Result columns after the name fields map in order to output
                                    ' columns. With 3 name fields and 2 outputs, result column 3
                                    ' goes to output 0 and result column 4 goes to output 1.
                                    i = G_tbOutValueCol3(0, l - UBound(G_tbNameCol3, 2) - 1)
                                    DataGridViewFiles.Rows(r).Cells(i).Value = myDT.Rows(0)(l)
                                Next
                            Else
                                Dim fmSearchWin As SearchWin
                                '调用窗体引用TextBox中的文本
                                ReDim G_SearchWin3(UBound(G_tbNameCol3, 2))
                                For l = 0 To UBound(G_tbNameCol3, 2)
                                    i = G_tbNameCol3(0, l)
                                    G_SearchWin3(l) = DataGridViewFiles.Rows(r).Cells(i).Value
                                Next
                                fmSearchWin = New SearchWin
                                fmSearchWin.ShowDialog()
                                fmSearchWin.Dispose()
                                '将查询到的值写入datagridview
                                If G_SearchOK = True Then
                                    ' After a confirmed choice, the chosen names and outputs are
                                    ' taken from row 2 of G_tbNameCol3 and G_tbOutValueCol3.
                                    For l = 0 To UBound(G_tbNameCol3, 2)
                                        i = G_tbNameCol3(0, l)
                                        DataGridViewFiles.Rows(r).Cells(i).Value = G_tbNameCol3(2, l)
                                    Next
                                    For l = 0 To UBound(G_tbOutValueCol3, 2)
                                        i = G_tbOutValueCol3(0, l)
                                        DataGridViewFiles.Rows(r).Cells(i).Value = G_tbOutValueCol3(2, l)
                                    Next
                                End If
                            End If
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            ' Err holds the stage name set before each section, so the message shows which rule
            ' failed.
            MsgBox(ex.Message & vbCrLf & "出错位置：DataGridViewFiles_1-" & Err)
        End Try
    End Sub
    ''' <summary>
    ''' Commits the combo text to the cell being left, but only while the combo is visible. Every
    ''' matching rule writes, hides and empties the combo, and the items are cleared at the end, so
    ''' the next cell starts empty.
    ''' </summary>
    Private Sub DataGridViewFiles_CellLeave(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridViewFiles.CellLeave
        '离开文本框数据写入表中
        If g_cfg_list Is Nothing Then Exit Sub   '防止多次报错
        Try
            Dim r, c As Integer
            Dim n As Boolean = False
            '3离开配置控件写入表中
            If (DGVComboList.Visible = True) Then
                ' The current cell supplies row and column, and -1 in either aborts without
                ' writing.
                r = -1
                c = -1
                r = DataGridViewFiles.CurrentCell.RowIndex
                c = DataGridViewFiles.CurrentCell.ColumnIndex
                If r = -1 Or c = -1 Then Exit Sub
                If c = iConfig Then
                    DataGridViewFiles.CurrentCell.Value = DGVComboList.Text
                    DGVComboList.Visible = False
                    DGVComboList.Text = ""
                End If
                '3离开自定义字符串插入
                If Not (g_CustomCol Is Nothing) AndAlso g_CustomCol.Length > 0 Then
                    For i = 0 To UBound(g_CustomCol, 2)
                        If c = g_CustomCol(0, i) Then
                            DataGridViewFiles.CurrentCell.Value = DGVComboList.Text
                            DGVComboList.Visible = False
                            DGVComboList.Text = ""
                        End If
                    Next
                End If
                '3离开字符串列表下拉
                If Not (g_ListCheckTable Is Nothing) AndAlso g_ListCheckTable.Length > 0 Then
                    For i = 0 To UBound(g_ListCheckTable, 2)
                        If c = g_ListCheckTable(0, i) Then
                            DataGridViewFiles.CurrentCell.Value = DGVComboList.Text
                            DGVComboList.Visible = False
                            DGVComboList.Text = ""

                        End If
                    Next
                End If
                '3离开查询对照
                If Not (g_CheckColNameTable Is Nothing) AndAlso g_CheckColNameTable.Length > 0 Then
                    For i = 0 To UBound(g_CheckColNameTable, 2)
                        If c = g_CheckColNameTable(0, i) Then
                            DataGridViewFiles.CurrentCell.Value = DGVComboList.Text
                            DGVComboList.Visible = False
                            DGVComboList.Text = ""
                        End If
                    Next
                End If

                ' n records that the coding-level rules already committed the text, so the
                ' database-field rule below does not write the same cell again.
                If Not (g_CodeLevelCol Is Nothing) AndAlso g_CodeLevelCol.Length > 0 Then
                    If g_CodeLevelCol(0, 0) >= 6 Then
                        '3离开编码分类写入表中
                        If c >= g_CodeLevelCol(0, 0) And c <= g_CodeLevelCol(0, UBound(g_CodeLevelCol, 2)) + g_CodeInputCol Then
                            DataGridViewFiles.CurrentCell.Value = DGVComboList.Text
                            DGVComboList.Visible = False
                            DGVComboList.Text = ""
                            n = True
                        End If
                        If c = g_CodeStrCol Or c = g_CodeRamLen Then
                            DataGridViewFiles.CurrentCell.Value = DGVComboList.Text
                            DGVComboList.Visible = False
                            DGVComboList.Text = ""
                            n = True
                        End If
                    End If
                End If

                '离开数据库函数写入表中
                If Not (G_tbNameCol3 Is Nothing) AndAlso G_tbNameCol3.Length > 0 Then
                    If c >= G_tbNameCol3(0, 0) And c <= G_tbNameCol3(0, UBound(G_tbNameCol3, 2)) Then
                        If n = False Then
                            DataGridViewFiles.CurrentCell.Value = DGVComboList.Text
                            DGVComboList.Visible = False
                            DGVComboList.Text = ""
                        End If
                    End If
                End If
                ' Items are cleared whenever the combo was visible, even if no rule matched the
                ' column.
                DGVComboList.Items.Clear()
            End If
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "出错位置：DataGridViewFiles_2")
        End Try
    End Sub
End Class
