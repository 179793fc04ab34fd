' Maintains two name-keyed lookup tables for administrators and searches stored codes.
' SK_CheckList rows are edited in a grid. SK_CodeLevelTable rows are imported from an Excel sheet
' or edited in a grid. Every save or import confirms first, deletes all rows carrying the same
' TBName, then inserts one row per grid or sheet record, so each write fully replaces that named
' table. After a write, ShowCodeLevelName refills the name combo box, and choosing a name loads
' its rows through ShowCodeLevelData. ParentLevel values are normalized to start and end with "/"
' on both import and save.
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports System.Runtime.Remoting.Messaging
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Data.SqlClient
Imports System.Data.SQLite
Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices
Imports System.Diagnostics.Process


Partial Public Class BatchCoding
    Inherits System.Windows.Forms.Form

#Region "CheckList"
    ''' <summary>
    ''' Saves the checklist only when G_RegEdition(3) is True, a name is given and the grid has at
    ''' least one row. Grid cells 0 to 3 map in order to MatchedRule, MatchedValue,
    ''' CorrespondingValue and ActualValue.
    ''' </summary>
    Private Sub SaveCheckList_Click(sender As Object, e As EventArgs) Handles SaveCheckList.Click
        If G_RegEdition(3) = False Then
            MsgBox("本操作需管理员高级权限。")
            Exit Sub
        End If
        Dim tempstr As String = ""
        Err = "SaveCheckList"
        Try
            If ComboBoxCheckList.Text = "" Then
                MsgBox("请先填写/选择对照表名称！")
                Exit Sub
            End If
            If DataGridViewCheckList.Rows.Count = 0 Then
                MsgBox("请先填写对照表内容！")
                Exit Sub
            End If

            If MsgBox("您确定要添加/修改对照表记录【" + ComboBoxCheckList.Text + "】？", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Exit Sub

            ' Deleting every row for this TBName first makes the save a replacement, so grid rows
            ' the user removed also disappear from the table.
            tempstr = "DELETE FROM SK_CheckList " _
                    + " WHERE (TBName = N'" + Replace(ComboBoxCheckList.Text, "'", "''") + "')" _
                    + " "
            G_ExecuteSQL("", tempstr, "", 1)

            ' Each grid row becomes one insert. Convert.ToString turns an empty cell (Nothing)
            ' into "", so blank cells are stored as empty strings rather than failing.
            For i As Integer = 0 To (DataGridViewCheckList.Rows.Count - 1)

                tempstr = "INSERT INTO SK_CheckList " _
                        + " (MatchedRule, MatchedValue, CorrespondingValue, ActualValue, TBName, ComName) " _
                        + " VALUES (N'" + Replace(Convert.ToString(DataGridViewCheckList.Rows(i).Cells(0).Value), "'", "''") + "', " _
                            + "N'" + Replace(Convert.ToString(DataGridViewCheckList.Rows(i).Cells(1).Value), "'", "''") + "', " _
                            + " N'" + Replace(Convert.ToString(DataGridViewCheckList.Rows(i).Cells(2).Value), "'", "''") + "', " _
                            + "N'" + Replace(Convert.ToString(DataGridViewCheckList.Rows(i).Cells(3).Value), "'", "''") + "', " _
                            + " N'" + Replace(ComboBoxCheckList.Text, "'", "''") + "', " _
                            + "N'" + Replace(G_ComName, "'", "''") + "')"
                G_ExecuteSQL("", tempstr, "", 1)
            Next

            MsgBox("对照表记录【" + ComboBoxCheckList.Text + "】保存成功！")

            ' Refreshes the name list so that a newly named table appears after saving.
            ShowCheckListName()

        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "出错位置：" & "SaveCheckList")
        End Try
    End Sub

    ''' <summary>
    ''' Removes every SK_CheckList row with the selected TBName, then refreshes the names and
    ''' empties the grid.
    ''' </summary>
    Private Sub DelCheckList_Click(sender As Object, e As EventArgs) Handles DelCheckList.Click
        If G_RegEdition(3) = False Then
            MsgBox("本操作需管理员高级权限。")
            Exit Sub
        End If
        Dim tempstr As String = ""
        Err = "DelCheckList"
        Try
            If ComboBoxCheckList.Text = "" Then
                MsgBox("请先选择对照表名称！")
                Exit Sub
            End If

            If MsgBox("您确定要删除对照表记录【" + ComboBoxCheckList.Text + "】？", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Exit Sub

            tempstr = "DELETE FROM SK_CheckList " _
                    + " WHERE (TBName = N'" + Replace(ComboBoxCheckList.Text, "'", "''") + "')" _
                    + " "
            G_ExecuteSQL("", tempstr, "", 1)

            MsgBox("对照表记录【" + ComboBoxCheckList.Text + "】删除成功！")
            ShowCheckListName()
            Me.DataGridViewCheckList.Rows.Clear()

        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "出错位置：" & "DelCheckList")
        End Try

    End Sub

    ''' <summary>
    ''' Turning off AllowUserToAddRows removes the placeholder new row, so Rows.Count, which the
    ''' save loop walks, counts only real rows and no blank record is inserted.
    ''' </summary>
    Private Sub AddRow_Click(sender As Object, e As EventArgs) Handles AddRow.Click
        DataGridViewCheckList.Rows.Add("")
        DataGridViewCheckList.AllowUserToAddRows = False
    End Sub

    Private Sub DelRow_Click(sender As Object, e As EventArgs) Handles DelRow.Click
        ' A missing current row or the uncommitted placeholder row cannot be removed, so both
        ' cases return early.
        If DataGridViewCheckList.CurrentRow Is Nothing OrElse DataGridViewCheckList.CurrentRow.IsNewRow Then Exit Sub
        DataGridViewCheckList.Rows.Remove(DataGridViewCheckList.CurrentRow)
    End Sub


    Private Sub OpenRegex_Click(sender As Object, e As EventArgs) Handles OpenRegex.Click

        Const SW_NORMAL = 1
        Dim sFile As String
        Dim lRet As Long

        sFile = Application.StartupPath & "\RegexTool.exe"

        ' ShellExecute returns a value above 32 on success. Any value of 32 or less means the tool
        ' beside the executable could not be started.
        lRet = ShellExecute(Me.Handle, "open", sFile, vbNullString, vbNullString, SW_NORMAL)

        If lRet <= 32 Then
            MsgBox("正则表达式工具【RegexTool.exe】未找到或文件被破坏。")
        End If

    End Sub
#End Region

#Region "CodeLevel"
    ''' <summary>
    ''' Imports an Excel sheet as a code-level table, replacing any rows that share its name. The
    ''' TBName is taken from the file path through GetRightStr2.
    ''' </summary>
    Private Sub btnImportCodeLevel_Click(sender As Object, e As EventArgs) Handles btnImportCodeLevel.Click
        If G_RegEdition(3) = False Then
            MsgBox("本操作需管理员高级权限。")
            Exit Sub
        End If
        If PathCodeLevel.Text = "" Then
            MsgBox("请先指定分类表Excel文件。")
            Exit Sub
        End If
        Dim tbName As String = GetRightStr2(PathCodeLevel.Text.ToString, "\", True)
        Err = "SetCheckList"
        If MsgBox("本操作将选中分类表导入系统。如果有同名分类表，则会采取覆盖操作。" + vbCrLf + "您确定要继续进行？", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Exit Sub

        Dim BWLine As Integer = 4
        Dim EWLine As Integer = 7
        Dim tempstr As String
        '读取Excel文件
        If ReadCheckList(PathCodeLevel.Text.ToString, 1, BWLine, EWLine, 3) = False Then
            MsgBox("读取Excel文件出错，请确认文件内容及格式符合要求。")
            Exit Sub
        End If

        ' In g_CheckList the first index selects a field and the second selects a record. The last
        ' record index holds the header names, which are used below as column names.
        Dim col_ParentLevel As Integer = UBound(g_CheckList, 2)
        Dim row_pid As Integer = UBound(g_CheckList, 1)

        Dim i, j, pidrow As Integer
        i = 0
        ' Finds the field whose header is "ParentLevel", so later steps do not depend on where
        ' that column sits in the sheet.
        Do While i <= row_pid
            If g_CheckList(i, col_ParentLevel) = "ParentLevel" Then
                pidrow = i
                Exit Do
            End If
            i = i + 1
        Loop
        j = 0
        ' Normalizes ParentLevel in every data record but not the header record. For example,
        ' "A/B" becomes "/A/B/", and an empty value becomes "/".
        Do While j <= (UBound(g_CheckList, 2) - 1)
            If Strings.Left(g_CheckList(pidrow, j), 1) <> "/" Then g_CheckList(pidrow, j) = "/" & g_CheckList(pidrow, j)
            If Strings.Right(g_CheckList(pidrow, j), 1) <> "/" Then g_CheckList(pidrow, j) = g_CheckList(pidrow, j) & "/"
            j = j + 1
        Loop

        Try
            ' Ensures the target table exists before any delete or insert.
            If TestSQLTable(G_dbName, "SK_CodeLevelTable") = False Then
                CreateSQLTable_CodeLevel(G_dbName)
            End If
            tempstr = "SELECT ChildrenID From SK_CodeLevelTable "
            Dim dtchk As DataTable
            ' The probe query selects ChildrenID. A Nothing result is treated as that column
            ' missing, so ChildrenID is added and ParentLevel is set to Nvarchar(1000).
            dtchk = G_ExecuteSQL("", tempstr, "", 2)
            If dtchk Is Nothing Then
                AlterSQLTable(G_dbName, "SK_CodeLevelTable", "ChildrenID", "Nvarchar(20)", "ADD")
                AlterSQLTable(G_dbName, "SK_CodeLevelTable", "ParentLevel", "Nvarchar(1000)", "ALTER COLUMN")
            End If
        Catch ex As Exception
            MsgBox(ex.Message + vbCrLf + "由于数据表错误，未能导入对照表。请与实施方联系解决。")
            Exit Sub
        End Try

        Try
            tempstr = "DELETE FROM SK_CodeLevelTable " _
                         + " WHERE (TBName = N'" + Replace(tbName, "'", "''") + "')" _
                         + " "
            G_ExecuteSQL("", tempstr, "", 1)

            ' k stops one short of the header record, so only data records are inserted. IDs are
            ' 1-based, in sheet order, and ShowCodeLevelData later sorts by them.
            Dim k As Integer = col_ParentLevel - 1
            i = 0
            Do While i <= k
                ' Column names come from the first seven header cells, bracket-quoted by
                ' QuoteSqlName. The header order therefore decides which value lands in which
                ' column, and only fields 0 to 6 are used.
                tempstr = "INSERT INTO SK_CodeLevelTable " _
                            + " (ID, " + QuoteSqlName(g_CheckList(0, col_ParentLevel)) + ", " + QuoteSqlName(g_CheckList(1, col_ParentLevel)) + ", " + QuoteSqlName(g_CheckList(2, col_ParentLevel)) + ", " + QuoteSqlName(g_CheckList(3, col_ParentLevel)) + ", " _
                                + QuoteSqlName(g_CheckList(4, col_ParentLevel)) + ", " + QuoteSqlName(g_CheckList(5, col_ParentLevel)) + ", " + QuoteSqlName(g_CheckList(6, col_ParentLevel)) + ", TBName, ComName) " _
                            + " VALUES (N'" & (i + 1) & "', " _
                                + "N'" + Replace(g_CheckList(0, i), "'", "''") + "', " _
                                + "N'" + Replace(g_CheckList(1, i), "'", "''") + "', " _
                                + "N'" + Replace(g_CheckList(2, i), "'", "''") + "', " _
                                + "N'" + Replace(g_CheckList(3, i), "'", "''") + "', " _
                                + "N'" + Replace(g_CheckList(4, i), "'", "''") + "', " _
                                + "N'" + Replace(g_CheckList(5, i), "'", "''") + "', " _
                                + "N'" + Replace(g_CheckList(6, i), "'", "''") + "', " _
                                + "N'" + Replace(tbName, "'", "''") + "', " _
                                + "N'" + Replace(G_ComName, "'", "''") + "')"
                G_ExecuteSQL("", tempstr, "", 1)
                i = i + 1
            Loop
            MsgBox("分类表【" + tbName + "】导入成功！")

            ShowCodeLevelName()

        Catch ex As COMException
            System.Windows.Forms.MessageBox.Show("HRESULT = 0x" + _
            ex.ErrorCode.ToString("X") + vbCrLf + ex.Message)
            MsgBox("导入失败！请检查分类表定义是否有错误。" _
                   + "错误位置：ImportCodeLevel")
        End Try

    End Sub

    ''' <summary>
    ''' Bracket-quotes a possibly dotted SQL name. Each dot-separated part is trimmed and loses one
    ''' existing layer of brackets (with "]]" turned back into "]"), then is wrapped again with any
    ''' "]" doubled. For example, "dbo.[My]]Tab]" yields "[dbo].[My]]Tab]", so quoting an already
    ''' quoted name gives the same result. A dot inside brackets still splits the name, and an empty
    ''' string yields "[]".
    ''' </summary>
    Private Function QuoteSqlName(name As String) As String
        Dim parts() As String = Convert.ToString(name).Split("."c)
        For p As Integer = 0 To parts.Length - 1
            Dim part As String = parts(p).Trim()
            If part.Length >= 2 AndAlso part.StartsWith("[") AndAlso part.EndsWith("]") Then
                part = part.Substring(1, part.Length - 2).Replace("]]", "]")
            End If
            parts(p) = "[" & part.Replace("]", "]]") & "]"
        Next
        Return String.Join(".", parts)
    End Function

    ''' <summary>
    ''' Lists distinct TBName values. Nothing happens when G_DBConnOK is False.
    ''' </summary>
    Private Sub ShowCodeLevelName()
        Dim tempstr As String
        Dim dt As DataTable
        Dim rowCount As Integer = 0

        If G_DBConnOK = False Then Exit Sub
        Try
            ComboBoxCodeLevel.Items.Clear()
            Dim WhereStr = " WHERE ( ComName = '" + Replace(G_EX_SK, "'", "''") + "')"
            ' When G_RegOK is True the ComName filter is dropped and names from every ComName are
            ' listed.
            If G_RegOK = True Then WhereStr = ""
            tempstr = "SELECT Distinct TBName FROM SK_CodeLevelTable " + WhereStr
            dt = G_ExecuteSQL("", tempstr, "", 1)
            If dt IsNot Nothing Then
                rowCount = dt.Rows.Count
                If rowCount <> 0 Then
                    For i As Integer = 0 To rowCount - 1
                        ComboBoxCodeLevel.Items.Add(dt.Rows(i).Item(0))
                    Next
                End If
            End If

        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "出错位置：" & "ShowCodeLevelName")
        End Try
    End Sub


    Private Sub BrowseCodeLevel_Click(sender As Object, e As EventArgs) Handles BrowseCodeLevel.Click
        GetExcelSource(Me.PathCodeLevel)
    End Sub

    Private Sub ComboBoxCodeLevel_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxCodeLevel.SelectedIndexChanged
        If ComboBoxCodeLevel.Text <> "" Then
            ShowCodeLevelData(ComboBoxCodeLevel.Text)
        End If

    End Sub

    ''' <summary>
    ''' Reloads the grid from the rows of one TBName, in ID order. Cells are copied by position, so
    ''' the SELECT column order must match the grid column order. The grid must also have no more
    ''' than the eight selected columns, or Item(j) fails.
    ''' </summary>
    Private Sub ShowCodeLevelData(listname As String)
        Dim tempstr As String
        Dim dtCodeLevel As DataTable
        Dim rowCount As Integer = 0

        Try

            tempstr = "SELECT CLevel, ParentLevel, ChildrenID, ChildrenLevel, LevelCode, CodePrefix, SequenceLen, ID " _
                + " FROM SK_CodeLevelTable " _
                + " WHERE (TBName = N'" & Replace(listname, "'", "''") + "')" _
                + " ORDER BY ID "

            dtCodeLevel = G_ExecuteSQL("", tempstr, "", 1)
            If dtCodeLevel IsNot Nothing Then
                rowCount = dtCodeLevel.Rows.Count
                DataGridViewCodeLevel.Rows.Clear()
                If rowCount <> 0 Then
                    For i As Integer = 0 To dtCodeLevel.Rows.Count - 1
                        DataGridViewCodeLevel.Rows.Add()
                        For j As Integer = 0 To DataGridViewCodeLevel.ColumnCount - 1
                            DataGridViewCodeLevel.Rows(i).Cells(j).Value = dtCodeLevel.Rows(i).Item(j)
                        Next
                    Next
                End If
                DataGridViewCodeLevel.AllowUserToAddRows = False
            Else
                MsgBox("分类表获取出错，请确认模板格式，并重新导入分类表。")
            End If
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "出错位置：" & "ShowCodeLevelData")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the CodePrefix of the lowest-ID row whose ChildrenLevel equals the argument,
    ''' searching across every TBName. It returns "" when no row matches or the query fails.
    ''' </summary>
    Private Function GetCodePrefix(WhereStr As String) As String
        GetCodePrefix = ""
        Try
            Dim tempstr = "SELECT CodePrefix, rowid " _
                        + " FROM SK_CodeLevelTable " _
                        + " WHERE (ChildrenLevel = N'" & Replace(WhereStr, "'", "''") & "')" _
                        + " ORDER BY ID "
            Dim dt As DataTable
            dt = G_ExecuteSQL("", tempstr, "", 1)
            If dt IsNot Nothing Then
                If dt.Rows.Count <> 0 Then
                    GetCodePrefix = dt.Rows(0).Item(0)
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "出错位置：" & "GetCodePrefix")
        End Try
    End Function

    ''' <summary>
    ''' Cells 0 to 6 map to CLevel, ParentLevel, ChildrenID, ChildrenLevel, LevelCode, CodePrefix
    ''' and SequenceLen, the same order ShowCodeLevelData uses. The ID cell is ignored, and IDs are
    ''' renumbered from 1 by grid position.
    ''' </summary>
    Private Sub btnSaveCodeLevel_Click(sender As Object, e As EventArgs) Handles btnSaveCodeLevel.Click
        If G_RegEdition(3) = False Then
            MsgBox("本操作需管理员高级权限。")
            Exit Sub
        End If

        Dim tempstr As String = ""
        Dim pl As String = ""
        Err = "SaveCodeLevel"
        Try
            If ComboBoxCodeLevel.Text = "" Then
                MsgBox("请先填写/选择分类表名称！")
                Exit Sub
            End If
            If DataGridViewCodeLevel.Rows.Count = 0 Then
                MsgBox("请先填写分类表内容！")
                Exit Sub
            End If

            If MsgBox("您确定要添加/修改分类表记录【" + ComboBoxCodeLevel.Text + "】？", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Exit Sub

            tempstr = "DELETE FROM SK_CodeLevelTable " _
                    + " WHERE (TBName = N'" + Replace(ComboBoxCodeLevel.Text, "'", "''") + "')" _
                    + " "
            G_ExecuteSQL("", tempstr, "", 1)


            For irow As Integer = 0 To (DataGridViewCodeLevel.Rows.Count - 1)
                ' Applies the same "/" wrapping as the import. An empty cell becomes "/", and "A"
                ' becomes "/A/".
                pl = DataGridViewCodeLevel.Rows(irow).Cells(1).Value
                If Strings.Left(pl, 1) <> "/" Then pl = "/" & pl
                If Strings.Right(pl, 1) <> "/" Then pl = pl & "/"

                tempstr = "INSERT INTO SK_CodeLevelTable " _
                        + " (ID, CLevel, ParentLevel, ChildrenID, ChildrenLevel, LevelCode, CodePrefix, SequenceLen, TBName, ComName) " _
                        + " VALUES (N'" & (irow + 1) & "', " _
                            + "N'" + Replace(Convert.ToString(DataGridViewCodeLevel.Rows(irow).Cells(0).Value), "'", "''") + "', " _
                            + "N'" + Replace(pl, "'", "''") + "', " _
                            + " N'" + Replace(Convert.ToString(DataGridViewCodeLevel.Rows(irow).Cells(2).Value), "'", "''") + "', " _
                            + "N'" + Replace(Convert.ToString(DataGridViewCodeLevel.Rows(irow).Cells(3).Value), "'", "''") + "', " _
                            + " N'" + Replace(Convert.ToString(DataGridViewCodeLevel.Rows(irow).Cells(4).Value), "'", "''") + "', " _
                            + "N'" + Replace(Convert.ToString(DataGridViewCodeLevel.Rows(irow).Cells(5).Value), "'", "''") + "', " _
                            + " N'" + Replace(Convert.ToString(DataGridViewCodeLevel.Rows(irow).Cells(6).Value), "'", "''") + "', " _
                            + "N'" + Replace(ComboBoxCodeLevel.Text, "'", "''") + "', " _
                            + "N'" + Replace(G_ComName, "'", "''") + "')"
                G_ExecuteSQL("", tempstr, "", 1)
            Next

            MsgBox("分类表记录【" + ComboBoxCodeLevel.Text + "】保存成功！")

            ShowCodeLevelName()

        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "出错位置：" & "SaveCodeLevel")
        End Try
    End Sub

    ''' <summary>
    ''' Deletes every SK_CodeLevelTable row with the selected TBName, then refreshes the names and
    ''' clears the grid.
    ''' </summary>
    Private Sub btnDelCodeLevel_Click(sender As Object, e As EventArgs) Handles btnDelCodeLevel.Click
        If G_RegEdition(3) = False Then
            MsgBox("本操作需管理员高级权限。")
            Exit Sub
        End If
        Dim tempstr As String = ""
        Err = "DelCodeLevel"
        Try
            If ComboBoxCodeLevel.Text = "" Then
                MsgBox("请先选择分类表名称！")
                Exit Sub
            End If

            If MsgBox("您确定要删除分类表记录【" + ComboBoxCodeLevel.Text + "】？", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Exit Sub

            tempstr = "DELETE FROM SK_CodeLevelTable " _
                    + " WHERE (TBName = N'" + Replace(ComboBoxCodeLevel.Text, "'", "''") + "')" _
                    + " "
            G_ExecuteSQL("", tempstr, "", 1)

            MsgBox("分类表记录【" + ComboBoxCodeLevel.Text + "】删除成功！")
            ShowCodeLevelName()
            Me.DataGridViewCodeLevel.Rows.Clear()

        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "出错位置：" & "DelCodeLevel")
        End Try


    End Sub

    ''' <summary>
    ''' Removing the placeholder row keeps Rows.Count equal to the real rows that the save loop
    ''' inserts.
    ''' </summary>
    Private Sub AddRowCodeLevel_Click(sender As Object, e As EventArgs) Handles AddRowCodeLevel.Click
        DataGridViewCodeLevel.Rows.Add("")
        DataGridViewCodeLevel.AllowUserToAddRows = False
    End Sub

    ''' <summary>
    ''' Skips removal when there is no current row or the current row is the uncommitted
    ''' placeholder.
    ''' </summary>
    Private Sub DelRowCodeLevel_Click(sender As Object, e As EventArgs) Handles DelRowCodeLevel.Click
        If DataGridViewCodeLevel.CurrentRow Is Nothing OrElse DataGridViewCodeLevel.CurrentRow.IsNewRow Then Exit Sub
        DataGridViewCodeLevel.Rows.Remove(DataGridViewCodeLevel.CurrentRow)
    End Sub
#End Region

#Region "SearchCode"
    ''' <summary>
    ''' Searches stored codes using the first row of DataGridViewSearchCode as filters. Cells 0 to 2
    ''' are matched as substrings of Code, FilePath and HostName.
    ''' </summary>
    Private Sub btnSearchCode_Click(sender As Object, e As EventArgs) Handles btnSearchCode.Click
        Try
            Me.DataGridViewCodeTable.Rows.Clear()
            Dim tblName As String = "SK_CodeTable"
            ' With G_SQLDB the user-entered table name is used, bracket-quoted. Otherwise the
            ' fixed SK_CodeTable is searched.
            If G_SQLDB = True Then tblName = QuoteSqlName(txtTable.Text)
            ' An empty filter becomes LIKE '%%', which matches any non-NULL value, so rows with
            ' NULL in a filtered column never appear. A typed % or _ acts as a wildcard.
            Dim tempstr As String = "SELECT rowid, Code, FilePath, Config, HostName, DateTime " _
                                    + " FROM " + tblName + " " _
                                    + "WHERE (Code LIKE N'%" + Replace(Convert.ToString(DataGridViewSearchCode.Rows(0).Cells(0).Value), "'", "''") + "%') " _
                                    + " AND (FilePath LIKE N'%" + Replace(Convert.ToString(DataGridViewSearchCode.Rows(0).Cells(1).Value), "'", "''") + "%') " _
                                    + " AND (HostName LIKE N'%" + Replace(Convert.ToString(DataGridViewSearchCode.Rows(0).Cells(2).Value), "'", "''") + "%') " _
                                    + " ORDER BY rowid DESC "
            Dim dt As DataTable = G_ExecuteSQL("", tempstr, "", 1)
            Dim dtNum As Integer = dt.Rows.Count
            If dtNum <> 0 Then
                ' At most 200 of the newest rows (highest rowid first) are shown.
                If dtNum > 200 Then
                    dtNum = 200
                    MsgBox("查询结果超过[" & dtNum & "]条，仅显示前[" & dtNum & "]条。请通过查询条件缩小范围。")
                End If
                For i As Integer = 0 To (dtNum - 1)
                    Me.DataGridViewCodeTable.Rows.Add()
                    ' The six selected fields fill grid columns 1 to 6, and column 0 is left
                    ' untouched.
                    For j As Integer = 0 To 5
                        Me.DataGridViewCodeTable.Rows(i).Cells(j + 1).Value = dt.Rows(i).Item(j)
                    Next
                Next
            End If

        Catch ex As Exception
            MsgBox(ex.Message & "ERR：Code")
        End Try
    End Sub

#End Region

#Region "InputExcelCode"

    Private Sub BrowsePathCode_Click(sender As Object, e As EventArgs) Handles BrowsePathCode.Click
        ' Puts the path chosen through ExcelBrowse into InputExcelCode.
        InputExcelCode.Text = ExcelBrowse()
    End Sub

#End Region

End Class
