' Manages the batch-coding form's file list. DataGridViewFiles is filled from a folder scan, from
' a multi-select file dialog, or by passing one assembly or part path to GetSourceBOM, and the
' chosen mode is recorded in the shared flags g_ListFolder and g_AddFileOK. Context-menu handlers
' then set column 0 of each row to True or False by file-name suffix, property values, time, cell
' selection or part extension, and RowUpDown moves a row and records the old and new indexes in
' g_RowIndex1 and g_RowIndex2. Helpers read a GBK-encoded CSV into a row-by-column array, append
' 2-D arrays to a file as lines, and load a SolidWorks Document Manager preview into PreviewPic,
' which needs g_DMkey and g_dmDocMgr set up first.
Imports System.IO
Imports System.Text
Imports SolidWorks.Interop.swdocumentmgr

Partial Public Class BatchCoding
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Appends each first-dimension index of data as one line through file number 1, and WriteLine
    ''' writes the fields comma-separated. When Dir finds no such file, an empty one is created
    ''' first. A line whose first field is empty is skipped entirely, so data(2,0) = "" drops row 2
    ''' even when later columns hold values.
    ''' </summary>
    Public Sub WriteCSVfileRow(ByVal data(,) As Object, ByVal filename As Object)
        Try
            Dim file As System.IO.FileStream
            If Dir(filename) = "" Then
                file = IO.File.Create(filename)
                file.Close()
            End If

            ' t is reused for every row, and its length is the second dimension, so each written
            ' line has one field per column.
            Dim t(UBound(data, 2)) As String
            FileOpen(1, filename, OpenMode.Append)
            For i = 0 To UBound(data, 1)
                For j = 0 To UBound(data, 2)
                    t(j) = ""
                    ' In Visual Basic a Nothing cell compares equal to "", so it is also written
                    ' as an empty field.
                    If data(i, j) <> "" Then
                        t(j) = data(i, j)
                    End If
                Next
                If t(0) <> "" Then WriteLine(1, t)
            Next
            FileClose(1)
        Catch ex As Exception
            ' Closing file number 1 here releases it when the failure came after FileOpen, so a
            ' later call can open the same number again.
            FileClose(1)
            MsgBox(ex.Message & vbCrLf & "出错位置：WriteCSVfileRow")
        End Try
    End Sub
    ''' <summary>
    ''' Works like WriteCSVfileRow, but transposed: each second-dimension index becomes one line,
    ''' with fields taken along the first dimension. A 3×5 array therefore gives up to 5 lines of 3
    ''' fields each. A column whose data(0,j) is empty is skipped, and the file is not pre-created
    ''' here.
    ''' </summary>
    Public Sub WriteCSVfileCol(ByVal data(,) As Object, ByVal filename As Object)
        Try
            Dim t(UBound(data, 1)) As String
            FileOpen(1, filename, OpenMode.Append)
            For j = 0 To UBound(data, 2)
                For i = 0 To UBound(data, 1)
                    t(i) = ""
                    If data(i, j) <> "" Then
                        t(i) = data(i, j)
                    End If
                Next
                If t(0) <> "" Then WriteLine(1, t)
            Next
            FileClose(1)
        Catch ex As Exception
            FileClose(1)
            MsgBox(ex.Message & vbCrLf & "出错位置：WriteCSVfileCol")
        End Try
    End Sub
    ''' <summary>
    ''' Replaces the text between Sign1 and Sign2 with strB when both markers occur somewhere in
    ''' strA; otherwise strA is returned unchanged. The kept outer parts come from GetLeftStr and
    ''' GetRightStr. Errors are rethrown with the location appended rather than shown to the user.
    ''' </summary>
    Private Function ReplaceStrIn2Sign(ByVal strA As String, ByVal strB As String, ByVal Sign1 As String, ByVal Sign2 As String) As String
        Dim strC As String
        strC = strA
        Try
            Dim iSign1, iSign2 As Integer
            iSign1 = InStr(strA, Sign1)
            iSign2 = InStr(strA, Sign2)
            If iSign1 > 0 And iSign2 > 0 Then strC = GetLeftStr(strA, Sign1, True) & strB & GetRightStr(strA, Sign2, True)
        Catch ex As Exception
            Throw New Exception(vbCrLf & ex.Message & vbCrLf & "错误位置：StrIn2Sign")
        End Try
        Return strC
    End Function
    ''' <summary>
    ''' Returns silently, leaving the previous image in PreviewPic, for an empty path, a file Dir
    ''' cannot find, or when the Document Manager flag g_DMkey or the instance g_dmDocMgr is not
    ''' ready.
    ''' </summary>
    Private Sub GetPreviewBMP(ByVal filepath As String)
        Try
            If filepath = "" Then Exit Sub
            ' A trailing "[W]" tag is cut off at the "[" through GetLeftStr2, so Dir checks the
            ' file path itself.
            If Microsoft.VisualBasic.Right(filepath, 3) = "[W]" Then filepath = GetLeftStr2(filepath, "[", True)
            If Dir(filepath) = "" Then Exit Sub

            If g_DMkey = False Then Exit Sub
            If g_dmDocMgr Is Nothing Then Exit Sub

            Dim docs As SwDMDocument18
            Dim pic As Image
            Dim status As SwDmDocumentOpenError
            Dim nRet As SwDmPreviewError
            Dim temp As Object
            docs = Nothing

            Dim doctype As Integer = GetDocType(filepath)
            ' GetDocType supplies the document type, and the True argument allows the document to
            ' open read-only; status receives the open result code.
            docs = g_dmDocMgr.GetDocument(filepath, doctype, True, status)
            temp = docs.GetPreviewBitmap(nRet)
            ' GetPreviewBitmap returns an Object, which PictureDispConverter.Convert turns into an
            ' Image. The document is then closed before the image is shown.
            pic = PictureDispConverter.Convert(temp)
            docs.CloseDoc()
            PreviewPic.Image = pic
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "Err: GetPreviewBMP")
        End Try
    End Sub
    ''' <summary>
    ''' Reads a comma-delimited file decoded as GBK and returns String(row, column). On any error
    ''' the message is shown and Nothing is returned, which also happens for an empty file because
    ''' tmp stays Nothing and UBound fails. Callers must test the result for Nothing.
    ''' </summary>
    Private Function GetCsvFile(ByVal path As String) As String(,)
        Dim thisArray(,) As String = Nothing
        Dim tp As FileIO.TextFieldParser = Nothing
        Try
            tp = New FileIO.TextFieldParser(path, System.Text.Encoding.GetEncoding("GBK"))
            tp.TextFieldType = FileIO.FieldType.Delimited
            tp.SetDelimiters(",")
            Dim strLine As String() = Nothing
            Dim count As Integer = 0
            Dim tmp(,) As String = Nothing
            While Not tp.EndOfData
                strLine = tp.ReadFields()
                ' ReDim Preserve may only change the last dimension, so lines are stored as
                ' columns of tmp with the line number last. The first bound comes from the current
                ' line's field count, so every line needs the same number of fields for Preserve
                ' to succeed.
                ReDim Preserve tmp(UBound(strLine), count)
                For k As Integer = 0 To UBound(strLine)
                    tmp(k, count) = strLine(k)
                Next
                count += 1
            End While
            tp.Close()

            ' Transposes tmp into row-major form. For example, 2 lines of 3 fields give tmp(2,1)
            ' and a result of bounds (1,2).
            Dim temp(,) As String = New String(UBound(tmp, 2), UBound(tmp, 1)) {}
            For i As Integer = 0 To UBound(tmp, 2)
                For j As Integer = 0 To UBound(tmp, 1)
                    temp(i, j) = tmp(j, i)
                Next
            Next
            thisArray = temp
        Catch ex As Exception
            If tp IsNot Nothing Then tp.Close()
            MsgBox(ex.Message)
        End Try
        Return thisArray
    End Function
    Private Sub SelectedFilePath_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectedFilePath.TextChanged
        ' The Try block is empty, so text changes trigger no work here.
        Try
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "错误位置：SelectedFilePath")
        End Try
    End Sub
    ''' <summary>
    ''' Fills the grid with the parts and assemblies found in a chosen folder; the G_RegEdition(2)
    ''' check must pass first. The single-file buttons are disabled and g_ListFolder set before the
    ''' dialog opens, so they stay that way even if the dialog is cancelled.
    ''' </summary>
    Private Sub btnAddFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddFolder.Click
        Try
            If G_RegEdition(2) = False Then
                MsgBox("MelvoVia批量编码器未获得所需授权。", vbCritical)
                Exit Sub
            End If

            btnAddFiles.Enabled = False
            btnBrowse_SW.Enabled = False
            g_ListFolder = True
            Dim SelPath As String
            Dim iDialog As New FolderBrowserDialog
            If iDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                SelPath = Replace(iDialog.SelectedPath, "/", "\")
                If SelPath = "" Then Exit Sub
                ' Ensures a trailing backslash, e.g. C:\Work becomes C:\Work\, so the text box and
                ' g_CurrentPath are built from the same form.
                If Microsoft.VisualBasic.Right(SelPath, 1) <> "\" Then SelPath = SelPath + "\"
                SelectedFilePath.Text = SelPath
                g_CurrentPath = GetLeftStr2(SelPath, "\", True) & "\"

                ' Both lists are recreated empty so the scan starts fresh. The grid is only
                ' cleared and rebuilt when g_FilePath ends up non-empty.
                g_FilePath = New List(Of String)
                g_FileRefCfg = New List(Of String)
                GetAllFilesFromFolder(SelectedFilePath.Text, "", False)

                If g_FilePath.Count > 0 Then
                    DataGridViewFiles.Rows.Clear()
                    Label_ex.Visible = False
                    Dim RowNum As Integer
                    For i As Integer = 0 To g_FilePath.Count - 1
                        ' The last six characters, upper-cased, decide the type, so Part1.sldprt
                        ' matches SLDPRT while any other file from the scan gets no row.
                        Dim Suffix As String = Microsoft.VisualBasic.Right(g_FilePath(i), 6).ToUpper
                        If Suffix = "SLDPRT" Or Suffix = "SLDASM" Then
                            ' Rows.Add(True) puts True in the first column, the check column; the
                            ' path goes into column iCodePath.
                            DataGridViewFiles.Rows.Add(True)
                            RowNum = DataGridViewFiles.Rows.Count - 1
                            DataGridViewFiles.Rows(RowNum).Cells(iCodePath).Value = g_FilePath(i)
                        End If
                    Next
                    ' Passes 0 as the starting count because the grid was cleared, whereas
                    ' AddFiles passes the row count from before its additions.
                    GetFinalList(0, False)
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "错误位置：AddFolder")
        End Try
    End Sub
    ''' <summary>
    ''' Picks one assembly or part and passes it to GetSourceBOM after clearing the grid. This check
    ''' blocks only when G_RegOK is True. If the dialog is cancelled, SelectedFilePath keeps its
    ''' previous text, and GetSourceBOM still runs whenever that text is non-empty. The mode flags
    ''' and the folder controls are reset in either case.
    ''' </summary>
    Private Sub btnBrowse_SW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse_SW.Click
        If G_RegOK = True And G_RegEdition(2) = False Then
            MsgBox("MelvoVia批量编码器未获得所需授权。", vbCritical)
            Exit Sub
        End If

        Dim ofd As New OpenFileDialog()

        Dim sFilter As String = "Select ASM File (*.SLDASM)|*.SLDASM|Select Weldment File (*.SLDPRT)|*.SLDPRT"
        With ofd
            .Title = "选择SOLIDWORKS装配体文件或Excel文件"
            .Filter = sFilter
            .FilterIndex = 1
            .RestoreDirectory = False
        End With

        If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            SelectedFilePath.Text = Replace(ofd.FileName, "/", "\")
        End If
        ofd.Dispose()
        ofd = Nothing

        g_ListFolder = False
        g_AddFileOK = False
        btnAddFolder.Enabled = False
        CheckBoxSubFolder.Checked = False
        CheckBoxSubFolder.Enabled = False

        If Microsoft.VisualBasic.Len(SelectedFilePath.Text) = 0 Then Exit Sub
        DataGridViewFiles.Rows.Clear()
        Label_ex.Visible = False
        GetSourceBOM()
    End Sub
    Private Sub btnAddFiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddFiles.Click
        If G_RegOK = True And G_RegEdition(2) = False Then
            MsgBox("MelvoVia批量编码器未获得所需授权。", vbCritical)
            Exit Sub
        End If

        Label_ex.Visible = False
        AddFiles()
    End Sub
    ''' <summary>
    ''' Appends the files chosen in a multi-select dialog, skipping any path already present in
    ''' column iCodePath. orgCount is the row count from before the dialog and is passed to
    ''' GetFinalList, followed by SetSpecialList. Both calls run even when the dialog is cancelled.
    ''' Folder mode is switched off and the subfolder option cleared first.
    ''' </summary>
    Private Sub AddFiles()
        g_ListFolder = False
        g_AddFileOK = False

        btnAddFolder.Enabled = False
        CheckBoxSubFolder.Checked = False
        CheckBoxSubFolder.Enabled = False

        Try
            Dim t As Boolean
            Dim rowNum As Integer
            Dim iDialog As New OpenFileDialog
            Dim t_FilePath As String = ""
            Dim orgCount As Integer = DataGridViewFiles.Rows.Count
            Dim filter As String = "SW File(*.SLDPRT;*.SLDASM)|*.SLDPRT;*.SLDASM|All Files (*.*)|*.*"

            With iDialog
                .Title = "选择需要添加到列表的文档"
                .Filter = filter
                .FilterIndex = 1
                .Multiselect = True
                .RestoreDirectory = False
            End With

            Dim strArray() As String
            rowNum = 0
            t = True
            If iDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                If iDialog.FileName <> "" Then
                    ReDim strArray(iDialog.FileNames.Length)
                    ' Forward slashes become backslashes, so the duplicate check compares paths in
                    ' the same form used by the other loaders.
                    strArray = Array.ConvertAll(iDialog.FileNames, Function(f) Replace(f, "/", "\"))
                    For k As Integer = 0 To strArray.Length - 1
                        t = True
                        ' g_AddFileOK becomes True once the dialog returns any name, whether or
                        ' not a new row is added.
                        g_AddFileOK = True

                        ' rowNum is read again on every pass, so files added earlier in the same
                        ' selection are also compared. It is also the index of the row that
                        ' Rows.Add creates below.
                        rowNum = DataGridViewFiles.Rows.Count
                        For j As Integer = 0 To rowNum - 1
                            ' The comparison is case-insensitive, so C:\A.SLDPRT and c:\a.sldprt
                            ' count as the same file.
                            If strArray(k).ToUpper = DataGridViewFiles.Rows(j).Cells(iCodePath).Value.ToUpper Then
                                t = False
                                Exit For
                            End If
                        Next

                        If t = True Then
                            DataGridViewFiles.Rows.Add(True)
                            DataGridViewFiles.Rows(rowNum).Cells(iCodePath).Value = strArray(k)
                        End If
                    Next
                End If
            End If
            iDialog.Dispose()
            iDialog = Nothing
            GetFinalList(orgCount, False)
            SetSpecialList()
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "错误位置：AddFiles")
        End Try
    End Sub
    ''' <summary>
    ''' A click, double-click or entry into any cell records the current row in g_RowIndex1 and
    ''' resets g_RowIndex2 to -1.
    ''' </summary>
    Private Sub DataGridViewFiles_CellClickOrEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewFiles.CellClick, DataGridViewFiles.CellDoubleClick, DataGridViewFiles.CellEnter
        Try
            With DataGridViewFiles
                Dim rowCount As Integer = .Rows.Count
                If rowCount = 0 Then Exit Sub
                Dim rowIndex As Integer = .CurrentCell.RowIndex
                Dim colIndex As Integer = .CurrentCell.ColumnIndex
                If rowIndex >= 0 And colIndex >= 0 Then
                    g_RowIndex1 = rowIndex
                    g_RowIndex2 = -1
                End If
            End With
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "出错位置：DataGridViewFiles")
        End Try
    End Sub
    ''' <summary>
    ''' Moves the row at rowIndex one place up for "U" and down for any other value. It copies the
    ''' row's cell values into a newly inserted row and removes the original. Going up inserts at
    ''' rowIndex-1, which pushes the original to rowIndex+1, where it is removed. Going down inserts
    ''' at rowIndex+2, below the next row, so removing rowIndex leaves the copy at rowIndex+1; for
    ''' row 3, the insert is at 5, row 3 is removed, and the copy ends at 4. The first row cannot
    ''' move up and the last cannot move down. g_RowIndex1 and g_RowIndex2 receive the old and new
    ''' indexes.
    ''' </summary>
    Private Sub RowUpDown(ByVal t_DataGridView As DataGridView, ByVal rowIndex As Integer, ByVal updown As String)
        Try
            If t_DataGridView.Rows.Count <= 0 Then Exit Sub

            Dim RowCount As Integer = t_DataGridView.Rows.Count - 1
            Dim ColCount As Integer = t_DataGridView.Columns.Count - 1

            If updown = "U" Then
                If rowIndex > 0 Then
                    ' Every cell value is copied as it is, so the check column keeps its Boolean.
                    Dim t_Value(ColCount) As Object
                    For j As Integer = 0 To ColCount
                        t_Value(j) = t_DataGridView.Rows(rowIndex).Cells(j).Value
                    Next

                    t_DataGridView.Rows.Insert(rowIndex - 1, 1)
                    For j As Integer = 0 To ColCount
                        t_DataGridView.Rows(rowIndex - 1).Cells(j).Value = t_Value(j)
                    Next

                    t_DataGridView.Rows.RemoveAt(rowIndex + 1)
                    t_DataGridView.ClearSelection()
                    t_DataGridView.Rows(rowIndex - 1).Selected = True

                    g_RowIndex1 = rowIndex
                    g_RowIndex2 = rowIndex - 1
                End If
            Else
                If rowIndex < RowCount Then
                    Dim t_Value(ColCount) As Object
                    For j As Integer = 0 To ColCount
                        t_Value(j) = t_DataGridView.Rows(rowIndex).Cells(j).Value
                    Next

                    t_DataGridView.Rows.Insert(rowIndex + 2, 1)
                    For j As Integer = 0 To ColCount
                        t_DataGridView.Rows(rowIndex + 2).Cells(j).Value = t_Value(j)
                    Next

                    t_DataGridView.Rows.RemoveAt(rowIndex)
                    t_DataGridView.ClearSelection()
                    t_DataGridView.Rows(rowIndex + 1).Selected = True

                    g_RowIndex1 = rowIndex
                    g_RowIndex2 = rowIndex + 1
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "错误位置：RowUpDown")
        End Try
    End Sub
    ''' <summary>
    ''' Checks only the rows whose file name in column 2, cut at "." by GetLeftStr2, ends with the
    ''' text in BC_NewCodFile; all other rows are unchecked. For example, with "-01", Base-01.SLDPRT
    ''' is checked and Base-02.SLDPRT is not.
    ''' </summary>
    Private Sub SelNewCodFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 标识筛选ToolStripMenuItem.Click
        Try
            With DataGridViewFiles
                If .Rows.Count = 0 Then Exit Sub
                Dim leng As Integer = Len(BC_NewCodFile.Text)
                If leng = 0 Then Exit Sub

                For i As Integer = 0 To .Rows.Count - 1
                    .Rows(i).Cells(0).Value = False
                    If Microsoft.VisualBasic.Right(GetLeftStr2(.Rows(i).Cells(2).Value, ".", True), leng) = BC_NewCodFile.Text Then
                        .Rows(i).Cells(0).Value = True
                    End If
                Next
            End With
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "错误位置：标识筛选-文件名")
        End Try
    End Sub
    Private Sub SelNewCodPropToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 属性筛选ToolStripMenuItem.Click
        Try
            With DataGridViewFiles
                If .Rows.Count = 0 Then Exit Sub
                If BC_NewCodProp.Text = "" Then Exit Sub

                Dim t_Value As String = ""
                ' Conditions are separated by "|" and each is written inside [ ] as Name=Value to
                ' include or Name=!Value to exclude. Each is parsed into name, value, 1 or 0 for
                ' include or exclude, and a column index that defaults to -1.
                Dim t_NewOld() As String = Split(BC_NewCodProp.Text, "|")
                Dim t_NewOldValue(UBound(t_NewOld), 3) As String
                For i As Integer = 0 To UBound(t_NewOld)
                    t_Value = t_NewOld(i)
                    t_Value = GetStrIn2Sign(t_Value, "[", "]")
                    t_NewOldValue(i, 0) = GetLeftStr(t_Value, "=", True)
                    If InStr(t_Value, "=!") <> 0 Then
                        t_NewOldValue(i, 1) = GetRightStr(t_Value, "!", True)
                        t_NewOldValue(i, 2) = 0
                    Else
                        t_NewOldValue(i, 1) = GetRightStr(t_Value, "=", True)
                        t_NewOldValue(i, 2) = 1
                    End If
                    t_NewOldValue(i, 3) = -1
                Next

                For i As Integer = 0 To UBound(t_NewOldValue)
                    ' The header search starts at column 1, so the check column's header is never
                    ' matched.
                    For j As Integer = 1 To .ColumnCount - 1
                        If t_NewOldValue(i, 0) = .Columns(j).HeaderText Then
                            t_NewOldValue(i, 3) = j
                            Exit For
                        End If
                    Next
                Next

                For i As Integer = 0 To .Rows.Count - 1
                    ' The first condition sets the starting state: include starts every row
                    ' unchecked and exclude starts it checked. Matching conditions then apply in
                    ' order, and the last match wins. For example, [Type=Part]|[Maker=!X] checks
                    ' Part rows, then unchecks any whose Maker is X.
                    If t_NewOldValue(0, 2) = 1 Then
                        .Rows(i).Cells(0).Value = False
                    Else
                        .Rows(i).Cells(0).Value = True
                    End If

                    For j As Integer = 0 To UBound(t_NewOldValue)
                        ' The index is stored as a String, so Val turns it back into a number. A
                        ' name that matched no header stays -1 and its condition is skipped.
                        Dim k As Integer = Val(t_NewOldValue(j, 3))
                        If k <> -1 Then
                            If t_NewOldValue(j, 1) = .Rows(i).Cells(k).Value Then
                                If t_NewOldValue(j, 2) = 1 Then
                                    .Rows(i).Cells(0).Value = True
                                Else
                                    .Rows(i).Cells(0).Value = False
                                End If
                            End If
                        End If
                    Next
                Next
            End With
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "错误位置：标识筛选-属性")
        End Try
    End Sub
    ''' <summary>
    ''' Checks each row whose value in column iTime is equal to or later than the current row's
    ''' value, to the second; earlier rows are unchecked. DateDiff("s", current, row) is the row
    ''' minus the current time in seconds, so 09:59:59 against 10:00:00 gives -1. Nothing happens
    ''' when iTime is -1.
    ''' </summary>
    Private Sub 日期筛选ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 日期过滤ToolStripMenuItem.Click
        Try
            With DataGridViewFiles
                If .Rows.Count = 0 Or iTime = -1 Then Exit Sub

                Dim row As Integer = DataGridViewFiles.CurrentCell.RowIndex
                Dim t_Date As DateTime = DataGridViewFiles.Rows(row).Cells(iTime).Value
                Dim t_Int As Long
                For i As Integer = 0 To .Rows.Count - 1
                    .Rows(i).Cells(0).Value = False
                    t_Int = DateDiff("s", t_Date, DataGridViewFiles.Rows(i).Cells(iTime).Value)
                    If t_Int >= 0 Then
                        .Rows(i).Cells(0).Value = True
                    End If
                Next
            End With
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "错误位置：日期筛选")
        End Try
    End Sub
    ''' <summary>
    ''' Replaces the check marks with the cell selection: every row is unchecked, then each row
    ''' holding at least one selected cell is checked. Several selected cells in one row just set
    ''' the same row again.
    ''' </summary>
    Private Sub 标记选中ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 标记选中ToolStripMenuItem.Click
        Try
            With DataGridViewFiles
                If .Rows.Count = 0 Then Exit Sub
                For i As Integer = 0 To .Rows.Count - 1
                    .Rows(i).Cells(0).Value = False
                Next

                Dim s As DataGridViewSelectedCellCollection = .SelectedCells
                If Not s Is Nothing Then
                    Dim row As Integer
                    For i As Integer = 0 To s.Count - 1
                        row = s.Item(i).RowIndex
                        .Rows(row).Cells(0).Value = True
                    Next
                End If
            End With
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "错误位置：标记选中")
        End Try
    End Sub
    ''' <summary>
    ''' Checks the rows whose file name in column iFileName has the extension SLDPRT in any letter
    ''' case, and unchecks all others, including assemblies.
    ''' </summary>
    Private Sub 选择零件ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 选择零件ToolStripMenuItem.Click
        Try
            With DataGridViewFiles
                If .Rows.Count = 0 Then Exit Sub

                For i As Integer = 0 To .Rows.Count - 1
                    .Rows(i).Cells(0).Value = False
                    If GetRightStr2(DataGridViewFiles.Rows(i).Cells(iFileName).Value, ".", True).ToUpper = "SLDPRT" Then
                        DataGridViewFiles.Rows(i).Cells(0).Value = True
                    End If
                Next
            End With
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "错误位置：选择零件")
        End Try
    End Sub
End Class
