' Lets the user edit a grid of files, look up related values in an external SQL Server database,
' and import lookup tables ("check lists") from Excel or CSV files into the SK_CheckList table.
' The scroll handler writes the text of the floating DGVComboList back into the current grid cell.
' Two reverse-lookup handlers take a code from one column and fill several other columns of the
' same row from the external table. The import path runs UpdateCheckList_Click, then
' ReadCheckList, which fills the shared g_CheckList array, and then replaces the SK_CheckList rows
' for that table. ShowCheckListName and ShowCheckListData refresh the combo box and the preview
' grid from SK_CheckList.
Imports System.IO
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Math
Imports System.Security.Cryptography
Imports System.Management
Imports System.Runtime.InteropServices
Imports SolidWorks.Interop.swdocumentmgr

Partial Public Class BatchCoding
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When the grid scrolls while DGVComboList is shown, its text is written into the current
    ''' cell, the list is hidden and its items are cleared. This only happens when the current
    ''' column is one of the configured columns. Each column table below holds grid column indexes
    ''' in row 0 of its second dimension.
    ''' </summary>
    Private Sub DataGridViewFiles_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles DataGridViewFiles.Scroll
        '选择ComboBox中的值 
        Try
            Dim iRow As Integer
            Dim jCol As Integer
            Dim code_fill_return As Boolean = False

            ' With no configuration list loaded, the handler does nothing at all, even if the
            ' combo list is showing.
            If g_cfg_list Is Nothing Then Return

            If DGVComboList.Visible = True Then
                iRow = -1
                jCol = -1

                ' If there is no current cell, this access throws and the error reaches the Catch
                ' at the end.
                iRow = DataGridViewFiles.CurrentCell.RowIndex
                jCol = DataGridViewFiles.CurrentCell.ColumnIndex

                If iRow = -1 Or jCol = -1 Then Return
                If jCol = iConfig Then
                    DataGridViewFiles.CurrentCell.Value = DGVComboList.Text
                    DGVComboList.Visible = False
                    DGVComboList.Text = ""
                End If
                If g_CustomCol IsNot Nothing Then
                    If g_CustomCol.Length > 0 Then
                        For i = 0 To UBound(g_CustomCol, 2)
                            If jCol = g_CustomCol(0, i) Then
                                DataGridViewFiles.CurrentCell.Value = DGVComboList.Text
                                DGVComboList.Visible = False
                                DGVComboList.Text = ""
                            End If
                        Next
                    End If
                End If
                If g_ListCheckTable IsNot Nothing Then
                    If g_ListCheckTable.Length > 0 Then
                        For i = 0 To UBound(g_ListCheckTable, 2)
                            If jCol = g_ListCheckTable(0, i) Then
                                DataGridViewFiles.CurrentCell.Value = DGVComboList.Text
                                DGVComboList.Visible = False
                                DGVComboList.Text = ""
                            End If
                        Next
                    End If
                End If
                ' Unlike the tables above, this one is not tested for Nothing, so its Length is
                ' read directly.
                If g_CheckColNameTable.Length > 0 Then
                    For i = 0 To UBound(g_CheckColNameTable, 2)
                        If jCol = g_CheckColNameTable(0, i) Then
                            DataGridViewFiles.CurrentCell.Value = DGVComboList.Text
                            DGVComboList.Visible = False
                            DGVComboList.Text = ""
                        End If
                    Next
                End If
                '流水号选择时的特别处理
                If g_CodeLevelCol IsNot Nothing Then
                    If g_CodeLevelCol.Length > 0 Then
                        ' The code-level range is only honoured when its first column index is 6
                        ' or higher.
                        If g_CodeLevelCol(0, 0) >= 6 Then
                            ' The accepted range runs from the first code-level column to the last
                            ' one plus g_CodeInputCol. For example, with columns 6, 7, 8 and
                            ' g_CodeInputCol = 2, columns 6 to 10 take the value.
                            If jCol >= g_CodeLevelCol(0, 0) And jCol <= g_CodeLevelCol(0, UBound(g_CodeLevelCol, 2)) + g_CodeInputCol Then
                                DataGridViewFiles.CurrentCell.Value = DGVComboList.Text
                                DGVComboList.Visible = False
                                DGVComboList.Text = ""
                                ' The flag stops the G_tbNameCol3 block below from writing the
                                ' same cell again when the two column ranges overlap.
                                code_fill_return = True
                            End If
                            If jCol = g_CodeStrCol Or jCol = g_CodeRamLen Then
                                DataGridViewFiles.CurrentCell.Value = DGVComboList.Text
                                DGVComboList.Visible = False
                                DGVComboList.Text = ""
                                code_fill_return = True
                            End If
                        End If
                    End If
                End If

                If G_tbNameCol3 IsNot Nothing Then
                    If G_tbNameCol3.Length > 0 Then
                        If jCol >= G_tbNameCol3(0, 0) And jCol <= G_tbNameCol3(0, UBound(G_tbNameCol3, 2)) Then
                            If code_fill_return = False Then
                                DataGridViewFiles.CurrentCell.Value = DGVComboList.Text
                                DGVComboList.Visible = False
                                DGVComboList.Text = ""
                            End If
                        End If
                    End If
                End If
                ' The items are cleared whenever the list was visible, even if no column matched
                ' and the list is still shown.
                DGVComboList.Items.Clear()
            End If
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "出错位置：DataGridViewFiles_3")
        End Try
    End Sub

    ''' <summary>
    ''' Only a middle-button click runs the reverse lookup. The logic is the same as in the
    ''' context-menu handler below.
    ''' </summary>
    Private Sub DataGridViewFiles_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridViewFiles.CellMouseClick
        Try
            ' Only Nothing is tested here. An empty G_tbOutValueCol3 makes the (0, 0) index below
            ' throw, which is then reported by the Catch.
            If G_tbOutValueCol3 Is Nothing Then Return
            If DataGridViewFiles.Rows.Count = 0 Then Return

            Dim code_value As String
            Dim sql_str As String
            Dim conn_info As String
            Dim col_num As Integer
            Dim name_list As String
            Dim sd_table_temp As DataTable
            Dim i As Integer
            Dim iRow As Integer = -1
            Dim jCol As Integer = -1

            iRow = DataGridViewFiles.CurrentCell.RowIndex
            jCol = DataGridViewFiles.CurrentCell.ColumnIndex
            '获取中间件连接信息
            conn_info = "Persist Security Info=False;Data Source=" & G_dbInfo3(0) & _
                        ";Initial Catalog=" & G_dbInfo3(1) & ";User ID=" & G_dbInfo3(2) & ";Password=" & G_dbInfo3(3)
            '反向查询
            If e.Button = Windows.Forms.MouseButtons.Middle Then
                ' The lookup only runs when the clicked column is the code column stored in
                ' G_tbOutValueCol3(0, 0).
                If jCol = G_tbOutValueCol3(0, 0) Then
                    code_value = DataGridViewFiles.Rows(iRow).Cells(jCol).Value
                    ' An empty cell gives Nothing, which VB compares equal to "", so empty cells
                    ' run no query.
                    If code_value <> "" Then
                        name_list = G_tbNameCol3(1, 0)
                        For i = 1 To UBound(G_tbNameCol3, 2)
                            name_list += ", " & G_tbNameCol3(1, i)
                        Next
                        ' Row 1 of G_tbNameCol3 holds database column names and G_dbInfo3(4) holds
                        ' the table name. Names {A, B}, key column K and code x'1 give: SELECT
                        ' Distinct A, B From T WHERE (K=N'x''1'). The quote is doubled to keep the
                        ' literal intact.
                        sql_str = "SELECT Distinct " & name_list & " From " & G_dbInfo3(4) & " WHERE (" & G_tbOutValueCol3(1, 0) & "=N'" & Replace(code_value, "'", "''") & "')"
                        sd_table_temp = G_ExecuteSQL(conn_info, sql_str, "", 1)
                        If sd_table_temp Is Nothing Then
                            Return
                        ElseIf sd_table_temp.Rows.Count = 0 Then
                            Return
                        End If
                        ' The result columns map by position to the grid columns in G_tbNameCol3
                        ' row 0. Only the first returned row is used, even when several distinct
                        ' rows match.
                        For i = 0 To sd_table_temp.Columns.Count - 1
                            col_num = G_tbNameCol3(0, i)
                            DataGridViewFiles.Rows(iRow).Cells(col_num).Value = sd_table_temp.Rows(0)(i)
                        Next
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "错误位置：反向查询1")
        End Try
    End Sub

    ''' <summary>
    ''' This is the menu version of the reverse lookup. It runs for whatever cell is current, with
    ''' no mouse-button test, and it also rejects an empty G_tbOutValueCol3.
    ''' </summary>
    Private Sub 反向查询ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 反向查询ToolStripMenuItem.Click
        Try
            If G_tbOutValueCol3 Is Nothing OrElse G_tbOutValueCol3.Length = 0 Then Return
            If DataGridViewFiles.Rows.Count = 0 Then Return

            Dim code_value As String
            Dim sql_str As String
            Dim conn_info As String
            Dim col_num As Integer
            Dim name_list As String
            Dim sd_table_temp As DataTable
            Dim i As Integer
            Dim iRow As Integer = -1
            Dim jCol As Integer = -1

            iRow = DataGridViewFiles.CurrentCell.RowIndex
            jCol = DataGridViewFiles.CurrentCell.ColumnIndex
            '获取中间件连接信息
            conn_info = "Persist Security Info=False;Data Source=" & G_dbInfo3(0) & _
                        ";Initial Catalog=" & G_dbInfo3(1) & ";User ID=" & G_dbInfo3(2) & ";Password=" & G_dbInfo3(3)
            '反向查询
            If jCol = G_tbOutValueCol3(0, 0) Then
                code_value = DataGridViewFiles.Rows(iRow).Cells(jCol).Value
                If code_value <> "" Then
                    name_list = G_tbNameCol3(1, 0)
                    For i = 1 To UBound(G_tbNameCol3, 2)
                        name_list += ", " & G_tbNameCol3(1, i)
                    Next
                    ' The query is built the same way as in DataGridViewFiles_CellClick. The first
                    ' result row fills the grid columns listed in G_tbNameCol3 row 0, in order.
                    sql_str = "SELECT Distinct " & name_list & " From " & G_dbInfo3(4) & " WHERE (" & G_tbOutValueCol3(1, 0) & "=N'" & Replace(code_value, "'", "''") & "')"
                    sd_table_temp = G_ExecuteSQL(conn_info, sql_str, "", 1)
                    If sd_table_temp Is Nothing Then
                        Return
                    ElseIf sd_table_temp.Rows.Count = 0 Then
                        Return
                    End If
                    For i = 0 To sd_table_temp.Columns.Count - 1
                        col_num = G_tbNameCol3(0, i)
                        DataGridViewFiles.Rows(iRow).Cells(col_num).Value = sd_table_temp.Rows(0)(i)
                    Next
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "错误位置：反向查询2")
        End Try
    End Sub

    ''' <summary>
    ''' Copies each selected cell's value down its own column into every later row whose column 0 is
    ''' True. Rows above the selection are never changed.
    ''' </summary>
    Private Sub 批量填充ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 批量填充ToolStripMenuItem.Click
        Try
            If DataGridViewFiles.Rows.Count = 0 Then Return

            Dim iRow As Integer = -1
            Dim jCol As Integer = -1
            Dim cells_selected As DataGridViewSelectedCellCollection
            Dim i As Integer
            Dim j As Integer
            Dim text_current As String

            cells_selected = DataGridViewFiles.SelectedCells
            If cells_selected IsNot Nothing Then
                ' Selected cells are processed in the order of SelectedCells. If two selected
                ' cells share a column, the one processed later overwrites the rows below it.
                For i = 0 To cells_selected.Count - 1
                    iRow = cells_selected(i).RowIndex
                    jCol = cells_selected(i).ColumnIndex
                    text_current = DataGridViewFiles.Rows(iRow).Cells(jCol).Value
                    For j = iRow + 1 To DataGridViewFiles.Rows.Count - 1
                        ' CBool of an empty cell is False, so that row is skipped. A value that is
                        ' not boolean throws, and the Catch below reports it.
                        If CBool(DataGridViewFiles.Rows(j).Cells(0).Value) Then
                            DataGridViewFiles.Rows(j).Cells(jCol).Value = text_current
                        End If
                    Next
                Next
            End If
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "错误位置：批量填充")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the CorrespondingValue of the first SK_CheckList row whose MatchedValue and TBName
    ''' both match. It returns "" when nothing matches or the query fails.
    ''' </summary>
    Private Function GetCheckListValue(ByVal TBName As String, ByVal MatchedValue As String) As String
        Dim RtnValue As String = ""
        Try
            Dim matched_rule As String = ""
            Dim sql_str As String
            Dim st_table_temp As DataTable

            sql_str = "SELECT MatchedRule, CorrespondingValue  FROM SK_CheckList  WHERE (MatchedValue = N'" & _
                    Replace(MatchedValue, "'", "''") & "') AND (TBName = N'" & _
                    Replace(TBName, "'", "''") & "') "
            st_table_temp = G_ExecuteSQL("", sql_str, "", 1)
            If st_table_temp Is Nothing Then
                Return RtnValue
            ElseIf st_table_temp.Rows.Count = 0 Then
                Return RtnValue
            End If
            matched_rule = st_table_temp.Rows(0)(0)
            RtnValue = st_table_temp.Rows(0)(1)
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "错误位置：GetCheckListValue")
        End Try
        Return RtnValue
    End Function

    ''' <summary>
    ''' Fills ItemsName with every MatchedValue of the named table and also returns them joined by
    ''' "|". When no rows come back, ItemsName is left as the caller passed it.
    ''' </summary>
    Private Function GetCheckListItemsName(ByVal TBName As String, ByRef ItemsName() As String) As String
        Dim RtnList As String = ""
        Try
            Dim sql_str As String
            Dim st_table_temp As DataTable
            Dim i As Integer

            sql_str = "SELECT MatchedValue  FROM SK_CheckList  WHERE (TBName = N'" & Replace(TBName, "'", "''") & "') "
            st_table_temp = G_ExecuteSQL("", sql_str, "", 1)
            If st_table_temp Is Nothing Then
                Return RtnList
            ElseIf st_table_temp.Rows.Count = 0 Then
                Return RtnList
            End If
            ReDim ItemsName(st_table_temp.Rows.Count - 1)
            For i = 0 To st_table_temp.Rows.Count - 1
                ItemsName(i) = st_table_temp.Rows(i)(0)
                ' Each item is prefixed with the separator, so for items a and b the string is
                ' "|a|b" before GetRightStr is applied.
                RtnList += "|" & ItemsName(i)
            Next
            RtnList = GetRightStr(RtnList, "|", True)
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "错误位置：GetCheckListItemsName")
        End Try
        Return RtnList
    End Function

    ''' <summary>
    ''' Opens a file dialog that starts in the folder of the current path. The chosen file name is
    ''' put into the given text box, and the text is left unchanged if the dialog is cancelled.
    ''' </summary>
    Private Sub GetExcelSource(ByVal TextBox_Path As TextBox)
        Try
            Dim GetFileDialog As OpenFileDialog = New OpenFileDialog()
            Dim path As String
            Dim file_info As String
            Dim file_ext As String

            path = TextBox_Path.Text
            path = GetLeftStr2(path, "\", True)
            With GetFileDialog
                .Title = "选择数据文件（Excel格式或CSV）"
                .Filter = "Excel File (*.csv;*.xls;*.xlsx;*.xlsm)|*.csv;*.xls;*.xlsx;*.xlsm|All files (*.*)|*.*"
                .FilterIndex = 1
                .InitialDirectory = path
            End With
            If GetFileDialog.ShowDialog() = DialogResult.OK Then
                TextBox_Path.Text = GetFileDialog.FileName
            End If
            GetFileDialog.Dispose()
            GetFileDialog = Nothing

            file_info = GetRightStr2(TextBox_Path.Text, "\", True)
            file_info = GetLeftStr2(file_info, ".", True)
            file_ext = Strings.Right(file_info, 3)
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "错误位置：GetExcelSource")
        End Try
    End Sub

    Private Sub btnCheckList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCheckList.Click
        GetExcelSource(TextCheckList)
    End Sub

    ''' <summary>
    ''' Loads a table into g_CheckList as (column, record), with col columns read from 1-based row
    ''' onward. When colName is non-zero, the line at that position is appended as an extra last
    ''' record. Returns True on success.
    ''' </summary>
    Private Function ReadCheckList(ByVal path As String, ByVal sheet As Integer, _
                                   ByVal row As Integer, ByVal col As Integer, _
                                   Optional ByVal colName As Integer = 0) As Boolean
        Dim RtnBoolean As Boolean = False
        Try
            Dim file_ext As String

            Dim file_list(,) As String = Nothing
            Dim i, j, k As Integer
            Dim objApp As Microsoft.Office.Interop.Excel.Application
            Dim objBook As Microsoft.Office.Interop.Excel.Workbook
            Dim objSheet As Microsoft.Office.Interop.Excel.Worksheet
            Dim name_value As String

            ' The extension is compared in upper case, so "a.csv" and "a.CSV" both take the CSV
            ' branch.
            file_ext = GetRightStr2(path, ".", True).ToUpper
            If file_ext = "CSV" Then
                file_list = GetCsvFile(path)
                If file_list Is Nothing Then Return RtnBoolean
                ' The file is rejected when it has fewer than col columns.
                If UBound(file_list, 2) < col - 1 Then Return RtnBoolean
                ReDim g_CheckList(col - 1, UBound(file_list, 1) - row + 1)
                For i = 0 To UBound(file_list, 1) - row + 1
                    For j = 0 To col - 1
                        g_CheckList(j, i) = file_list(i + row - 1, j)
                    Next
                Next
                If colName <> 0 Then
                    ' For CSV, colName is a 1-based line number, so colName - 1 selects the file
                    ' line that is appended.
                    ReDim Preserve g_CheckList(col - 1, UBound(g_CheckList, 2) + 1)
                    For j = 0 To col - 1
                        g_CheckList(j, UBound(g_CheckList, 2)) = file_list(colName - 1, j)
                    Next
                End If

                RtnBoolean = True
            Else
                objApp = New Microsoft.Office.Interop.Excel.ApplicationClass '启用Excel
                objApp = CreateObject("Excel.Application")
                objApp.DisplayAlerts = False

                objBook = objApp.Workbooks.Open(path) '打开指定工作簿
                objSheet = objBook.Worksheets(sheet) '指定第一个工作表
                ' In Excel, the second column decides where data ends. Reading starts at row and
                ' stops at the first empty cell in column B.
                name_value = objSheet.Cells(row, 2).Value
                If name_value = Nothing Then Return False
                j = 0
                ReDim g_CheckList(col - 1, j)
                name_value = objSheet.Cells(row + j, 2).Value
                ' Every pass grows g_CheckList by one record and copies columns 1 to col of the
                ' current sheet row. For example, with row = 2 and B2 to B5 filled, four records
                ' are read.
                Do Until name_value = Nothing
                    ReDim Preserve g_CheckList(col - 1, j)
                    For i = 0 To col - 1
                        g_CheckList(i, j) = objSheet.Cells(row + j, i + 1).Value
                    Next
                    j = j + 1
                    name_value = objSheet.Cells(row + j, 2).Value
                Loop
                If colName > 0 Then
                    j = UBound(g_CheckList, 2) + 1
                    ReDim Preserve g_CheckList(col - 1, j)
                    For k = 0 To col - 1
                        ' For Excel, colName is a sheet row number, and that row is appended as
                        ' the last record.
                        g_CheckList(k, j) = objSheet.Cells(colName, k + 1).Value
                    Next
                End If
                objSheet = Nothing

                ' The workbook is closed and Excel is quit only on this success path.
                objBook.Close()

                objBook = Nothing
                objApp.Quit()
                objApp = Nothing

                RtnBoolean = True
            End If
        Catch ex As Exception
            RtnBoolean = False
            MsgBox(ex.Message & vbCrLf & "错误位置：ReadCheckList")
        End Try
        Return RtnBoolean
    End Function

    ''' <summary>
    ''' Imports the chosen file as a check list named after its file name. It requires
    ''' G_RegEdition(3) and a confirmation from the user, and then replaces any existing rows with
    ''' that name.
    ''' </summary>
    Private Sub UpdateCheckList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdateCheckList.Click
        If G_RegEdition(3) = False Then
            MsgBox("本操作需管理员高级权限。")
            Return
        End If
        If TextCheckList.Text = "" Then
            MsgBox("请先指定对照表Excel文件。")
            Return
        End If
        Dim checklist_name As String = GetRightStr2(TextCheckList.Text.ToString, "\", True)
        Dim i As Integer
        Dim cnt As Integer
        Dim sql_str As String
        Dim checklist_name_equal As Boolean = False
        Err = "SetCheckList"

        If MsgBox("本操作将选中对照表导入系统。如果有同名对照表，则会采取覆盖操作。" & vbCrLf & _
                  "您确定要继续进行？", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then
            Return
        End If
        ' Reads sheet 1 from row 2 with four columns. Columns A to D become MatchedRule,
        ' MatchedValue, CorrespondingValue and ActualValue in the insert below.
        If ReadCheckList(TextCheckList.Text, 1, 2, 4) = False Then
            MsgBox("读取Excel文件出错，请确认文件内容及格式符合要求。")
            Return
        End If
        Try
            ' The SK_CheckList table is created when it does not exist yet. The import only
            ' continues if that check and the creation throw nothing.
            If Not TestSQLTable(G_dbName, "SK_CheckList") Then
                CreateSQLTable_CheckList(G_dbName)
            End If
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "由于数据表错误，未能导入对照表。请与实施方联系解决。")
            Return
        End Try
        Try
            ' The old rows with this TBName are deleted before inserting, so importing the same
            ' file again replaces its rows instead of adding duplicates.
            sql_str = "DELETE FROM SK_CheckList  WHERE (TBName = N'" & Replace(checklist_name, "'", "''") & "') "
            G_ExecuteSQL("", sql_str, "", 1)
            ' Every record in g_CheckList is inserted, including the extra record ReadCheckList
            ' appends when colName is set. Each row is tagged with the table name and G_ComName.
            cnt = UBound(g_CheckList, 2)
            For i = 0 To cnt
                sql_str = "INSERT INTO SK_CheckList  (MatchedRule, MatchedValue, CorrespondingValue, ActualValue, TBName, ComName) " & _
                          " VALUES (N'" & _
                          Replace(g_CheckList(0, i), "'", "''") & "', N'" & _
                          Replace(g_CheckList(1, i), "'", "''") & "',N'" & _
                          Replace(g_CheckList(2, i), "'", "''") & "', N'" & _
                          Replace(g_CheckList(3, i), "'", "''") & "', N'" & _
                          Replace(checklist_name, "'", "''") & "', N'" & _
                          Replace(G_ComName, "'", "''") & "')"
                G_ExecuteSQL("", sql_str, "", 1)
            Next

            MsgBox("对照表【" & checklist_name & "】导入成功！")
            ' The combo box is refreshed so that a newly imported name appears at once.
            ShowCheckListName()
        Catch ex As COMException
            MessageBox.Show("HRESULT = 0x" & ex.ErrorCode.ToString("X") & vbCrLf & ex.Message)
            MsgBox("导入失败！请检查对照表定义是否有错误。错误位置：UpdateBOMtoSQL")
        End Try
    End Sub
    ''procedure for checklist
    Private Sub ShowCheckListName()
        Dim sql_str As String
        Dim st_table_temp As DataTable
        Dim cnt As Integer = 0
        Dim i As Integer

        If G_DBConnOK = False Then
            Return
        End If
        Try
            ComboBoxCheckList.Items.Clear()
            sql_str = "SELECT Distinct TBName  FROM SK_CheckList "
            st_table_temp = G_ExecuteSQL("", sql_str, "", 1)
            ' A Nothing result from G_ExecuteSQL throws here, and the empty Catch ignores it, so
            ' the combo box is left cleared.
            cnt = st_table_temp.Rows.Count
            If cnt <> 0 Then
                For i = 0 To cnt - 1
                    ComboBoxCheckList.Items.Add(st_table_temp.Rows(i)(0))
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Shows the four value columns of every SK_CheckList row for the given table in
    ''' DataGridViewCheckList, replacing what was there.
    ''' </summary>
    Private Sub ShowCheckListData(ByVal listname As String)
        Dim sql_str As String
        Dim st_table_temp As DataTable
        Dim cnt As Integer = 0
        Dim i As Integer
        Try
            sql_str = "SELECT MatchedRule, MatchedValue, CorrespondingValue, ActualValue " & _
                        " FROM SK_CheckList  WHERE (TBName = N'" & Replace(listname, "'", "''") & "') "
            st_table_temp = G_ExecuteSQL("", sql_str, "", 1)
            cnt = st_table_temp.Rows.Count
            DataGridViewCheckList.Rows.Clear()
            If cnt <> 0 Then
                For i = 0 To cnt - 1
                    ' Rows were cleared first, so the new row's index matches i and each cell is
                    ' set by position.
                    DataGridViewCheckList.Rows.Add()
                    DataGridViewCheckList.Rows(i).Cells(0).Value = st_table_temp.Rows(i)(0)
                    DataGridViewCheckList.Rows(i).Cells(1).Value = st_table_temp.Rows(i)(1)
                    DataGridViewCheckList.Rows(i).Cells(2).Value = st_table_temp.Rows(i)(2)
                    DataGridViewCheckList.Rows(i).Cells(3).Value = st_table_temp.Rows(i)(3)
                Next
            End If
            ' This stops the user from adding rows to the preview grid.
            DataGridViewCheckList.AllowUserToAddRows = False
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "出错位置：ShowCheckListData")
        End Try
    End Sub

    Private Sub ComboBoxCheckList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxCheckList.SelectedIndexChanged
        ' An empty selection is ignored, so clearing the combo box does not run a query.
        If ComboBoxCheckList.Text = "" Then Return
        ShowCheckListData(ComboBoxCheckList.Text)
    End Sub

End Class
