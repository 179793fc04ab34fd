' Menu and control handlers for the batch coding form, which works on a file grid
' (DataGridViewFiles) and a code-row grid (DataGridViewCodeInfo). Selection items rewrite the
' check box in column 0 of the file grid. The move items read the row indexes g_RowIndex1 and
' g_RowIndex2, which the code-grid cell handler sets, and pass the chosen row to RowUpDown. Export
' copies checked rows into a string array and writes it to a CSV file. Rename chooses a routine
' from a check box and the selected file's extension, then stores the path in the registry.
' GetCodeLevelTableList builds a SQL query, fills DGVComboList and overlays it on the current cell
' through DataGridViewEdit.
Imports System.Data.OleDb
Imports System.Math

Partial Public Class BatchCoding
    Inherits System.Windows.Forms.Form

#Region "变量"
#End Region

#Region "-菜单-文件-"
    ''' <summary>
    ''' Checks only the rows whose file name ends in "SLDASM" (compared in upper case) and unchecks
    ''' every other row, so it replaces the current selection rather than adding to it.
    ''' </summary>
    Private Sub 选择部件ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 选择部件ToolStripMenuItem.Click
        Try
            If Me.DataGridViewFiles.Rows.Count = 0 Then Exit Sub
            For i = 0 To Me.DataGridViewFiles.Rows.Count - 1
                Me.DataGridViewFiles.Rows(i).Cells(0).Value = False
                ' GetRightStr2 is given the cell value and "."; the upper-cased result is compared
                ' with the assembly extension, so "a.sldasm" matches.
                If GetRightStr2(Me.DataGridViewFiles.Rows(i).Cells(iFileName).Value, ".", True).ToUpper = "SLDASM" Then
                    Me.DataGridViewFiles.Rows(i).Cells(0).Value = True
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.Message + vbCrLf + "错误位置：选择部件")
        End Try
    End Sub

    Private Sub TSM_SEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_SEL.Click
        With DataGridViewFiles
            If .Rows.Count = 0 Then Exit Sub
            For i = 0 To .Rows.Count - 1
                .Rows(i).Cells(0).Value = True
            Next
        End With
    End Sub

    Private Sub TSM_CLS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_CLS.Click
        With DataGridViewFiles
            If .Rows.Count = 0 Then Exit Sub
            For i = 0 To .Rows.Count - 1
                .Rows(i).Cells(0).Value = False
            Next
        End With
    End Sub

    ''' <summary>
    ''' Inverts each row's check box. A cell whose value is Nothing or False counts as unchecked and
    ''' becomes True.
    ''' </summary>
    Private Sub TSM_USEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_USEL.Click
        With DataGridViewFiles
            If .Rows.Count = 0 Then Exit Sub
            For i = 0 To .Rows.Count - 1
                If .Rows(i).Cells(0).Value Then
                    .Rows(i).Cells(0).Value = False
                Else
                    .Rows(i).Cells(0).Value = True
                End If
            Next
        End With
    End Sub

    Private Sub TSM_Up_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_Up.Click
        Try
            With DataGridViewFiles
                If Not DataGridViewFiles Is Nothing Then
                    If .Rows.Count > 0 Then
                        ' Starts from the grid's current row. The stored g_RowIndex2 replaces it
                        ' only when it is not -1 and differs from g_RowIndex1, the row last
                        ' clicked in the code grid.
                        Dim i As Integer = .CurrentRow.Index
                        If g_RowIndex2 <> -1 And g_RowIndex2 <> g_RowIndex1 Then
                            i = g_RowIndex2
                        End If
                        ' Stores the index that was moved so the next Up or Down click can
                        ' continue from it. For example, clicking row 3 sets g_RowIndex1=3 and
                        ' g_RowIndex2=-1, and the first Up then moves row 3 and stores 3.
                        g_RowIndex2 = i
                        RowUpDown(DataGridViewFiles, i, "U")
                    End If
                End If
            End With
        Catch ex As Exception
            MsgBox(ex.Message + vbCrLf + "错误位置：上移")
        End Try
    End Sub

    Private Sub TSM_Down_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_Down.Click
        Try
            With DataGridViewFiles
                If Not DataGridViewFiles Is Nothing Then
                    If .Rows.Count > 0 Then
                        Dim i As Integer = .CurrentRow.Index
                        If g_RowIndex2 <> -1 And g_RowIndex2 <> g_RowIndex1 Then
                            i = g_RowIndex2
                        End If
                        g_RowIndex2 = i
                        RowUpDown(DataGridViewFiles, i, "D")
                    End If
                End If
            End With
        Catch ex As Exception
            MsgBox(ex.Message + vbCrLf + "错误位置：下移")
        End Try
    End Sub

    Private Sub TSM_Del_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_Del.Click
        Try
            With DataGridViewFiles
                If .Rows.Count = 0 Then
                    Exit Sub
                Else
                    ' Removes the row that holds the current cell, which may differ from the
                    ' checked rows. The file-name value is read before the removal.
                    Dim index As Integer = .CurrentCell.RowIndex
                    Dim FileID As String = .Rows(index).Cells(iFileName).Value
                    .Rows.RemoveAt(index)
                End If
            End With
        Catch ex As Exception
            MsgBox(ex.Message + vbCrLf + "错误位置：删除行")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the form to its start state: it clears the path, the file list and the configuration
    ''' choices, and re-enables the add and browse buttons with the subfolder option switched on.
    ''' </summary>
    Private Sub 重置ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 重置ToolStripMenuItem.Click
        Me.SelectedFilePath.Text = ""
        Me.DataGridViewFiles.Rows.Clear()
        Me.Label_ex.Visible = False
        Me.ComboBoxConfig.Items.Clear()
        Me.btnBrowse_SW.Enabled = True
        Me.btnAddFiles.Enabled = True
        Me.btnAddFolder.Enabled = True
        Me.CheckBoxSubFolder.Enabled = True
        Me.CheckBoxSubFolder.Checked = True
    End Sub

    Private Sub 导出ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 导出ToolStripMenuItem.Click
        Try
            ' Err is used as a progress marker that holds the file name being tried, so the error
            ' message at the end shows which name failed.
            Err = ""
            If Me.DataGridViewFiles.Rows.Count = 0 Then Exit Sub
            ' The array has Rows.Count+1 rows (upper bound Rows.Count) and ColumnCount columns.
            ' Row 0 holds the headers and grid row j goes to row j+1, so every grid row keeps its
            ' position.
            Dim ExportList(,) As String = New String(Me.DataGridViewFiles.Rows.Count, Me.DataGridViewFiles.ColumnCount - 1) {}
            For j = 0 To Me.DataGridViewFiles.ColumnCount - 1
                ExportList(0, j) = Me.DataGridViewFiles.Columns(j).HeaderText
            Next
            Dim HasSelect As Boolean = False
            For j = 0 To Me.DataGridViewFiles.Rows.Count - 1
                If Me.DataGridViewFiles.Rows(j).Cells(0).Value Then
                    For i = 0 To Me.DataGridViewFiles.ColumnCount - 1
                        ExportList(j + 1, i) = Me.DataGridViewFiles.Rows(j).Cells(i).Value
                    Next
                    HasSelect = True
                End If
            Next
            ' The export is abandoned with a prompt when no row is checked, even though the header
            ' row is already filled.
            If Not HasSelect Then
                MsgBox("请先勾选要导出的物料信息。")
                Exit Sub
            End If
            ' The report name comes from the first grid row's iCodePath cell, whatever its check
            ' state, with GetLeftStr2 applied at ".".
            Dim Path As String = Me.DataGridViewFiles.Rows(0).Cells(iCodePath).Value
            Path = GetLeftStr2(Path, ".", True)
            Dim rptName As String = Path
            Dim i2 As Integer = 1
            ' Finds an unused name. If "X.csv" exists the loop tries "X(1).csv", then "X(2).csv",
            ' and so on. Dir returns an empty string once no file matches.
            Do While Dir(rptName + ".csv") <> ""
                Err = rptName
                rptName = Path + "(" + CStr(i2) + ")"
                i2 += 1
            Loop
            rptName = rptName + ".csv"

            Err = rptName
            WriteCSVfileRow(ExportList, rptName)
            MsgBox("日志导出完毕，文件路径：" + vbCrLf + rptName)
        Catch ex As Exception
            MsgBox(ex.Message + vbCrLf + "错误位置：导出-" + Err)
        End Try
    End Sub
#End Region

#Region "-菜单-重命名-"
    ''' <summary>
    ''' Three checks must pass before renaming: the file grid has rows, the code grid has rows, and
    ''' the licence test passes.
    ''' </summary>
    Private Sub btnRename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRename.Click
        '1-获取【重命名】列表清单，获取三个前提(1-清空；2-至少有一个文件；3-至少最后一列有原始的Old_Path)
        If Me.DataGridViewFiles.Rows.Count = 0 Then Exit Sub
        If Me.DataGridViewCodeInfo.Rows.Count = 0 Then Exit Sub

        '1-增作限制-设置-系统授权-版本(>=Pro)
        If G_RegOK And Not G_RegEdition(2) Then '已注册，无此版授权，不可用
            MsgBox("MelvoVia批量编码器未获得所需授权。", vbOKOnly + vbCritical)
            Exit Sub
        End If
        '-------------------------'

        ''-开始执行重命名过程-
        '-判断是否是装配体-'

        Dim Count As Integer = 0
        ' Direct rename (rename files only) is offered only when no file is selected or the
        ' selected file is a part ("SLDPRT"); any other selected file goes to the assembly warning
        ' instead.
        If Me.CheckBoxRnOnly.Checked Then
            If Me.SelectedFilePath.Text = "" Or GetRightStr2(Me.SelectedFilePath.Text, ".", True).ToUpper = "SLDPRT" Then
                If MsgBox("【直接改名】，仅修改文件名称，不修改关联，" + vbCrLf + _
                            "此操作仅针对于尚未建立装配关系的新物料改名操作。", vbYesNo) = MsgBoxResult.Yes Then
                    Call RenameFileOnly()
                Else
                    Exit Sub
                End If
            Else
                If MsgBox("针对总成的操作，不允许使用【直接改名】操作。" + vbCrLf + _
                            "【直接改名】仅针对于尚未建立装配关系的新物料改名操作。", vbYesNo) = MsgBoxResult.Yes Then

                Else : Exit Sub
                End If
            End If
        Else
            ' A selected assembly is renamed through its document tree. Otherwise the grid's file
            ' list is processed: new names are worked out, the references in the list are updated,
            ' and each parent document is updated.
            If Me.SelectedFilePath.Text <> "" AndAlso GetRightStr2(Me.SelectedFilePath.Text, ".", True).ToUpper = "SLDASM" Then
                '-TreeDoc-
                Call RenameTreeDoc(Count, True)
                ' An empty path level is treated as "-1". Only a value other than "-1" rebuilds
                ' the assembly list and updates the parent reference of the selected file.
                If Me.BC_PathLevel.Text = "" Then
                    Me.BC_PathLevel.Text = "-1" '全关键
                End If
                If Not Me.BC_PathLevel.Text = "-1" Then '更新上级关系
                    Call GetAsmList()
                    ' Passes the last entry in row 4 of g_AsmPrt; UBound over dimension 2 picks
                    ' the final column that GetAsmList filled.
                    Call UpdateParDocRef(Me.SelectedFilePath.Text, g_AsmPrt(4, UBound(g_AsmPrt, 2)))
                End If
                If Not Count = 0 Then
                    MsgBox("批量重命名完毕。在SOLIDWORKS采用还原方式打开上级装配体并重建保存后，该文件内部参考引用才可以被BOM工具识别。", vbOKOnly)
                Else
                    MsgBox("没有任何文件重命名。")
                End If
            Else '-FilesList- 
                Call GetAsmList()
                Call GetFileNewName()
                Call UpdateListFileRef() '-剔除-
                For i = 0 To UBound(g_FilesList)
                    ' Only rows with a non-empty column 2 get UpdateParDocRef, called with column
                    ' 1 and column 2 of that row.
                    If Not g_FilesList(i, 2) = "" Then Call UpdateParDocRef(g_FilesList(i, 1), g_FilesList(i, 2))
                Next
                MsgBox("更新参考操作完毕。")
            End If
        End If

        ' Runs on every path through the method that did not exit early, and stores the current
        ' SelectedFilePath because the argument is empty.
        Call SaveNewAsmToReg("") '存储注册表-使用最新的Config
    End Sub

    Private Sub 重新命名ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 重新命名ToolStripMenuItem.Click
        btnRename_Click(sender, e)
    End Sub

    Private Sub BC_PropReName_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BC_PropReName.CheckedChanged
        ' The two rename options are mutually exclusive when checked. Clearing one does not check
        ' the other, so both can be off. Setting the other to False raises its handler, but that
        ' handler does nothing because its box is then unchecked, so the two handlers do not loop.
        If Me.BC_PropReName.Checked Then
            Me.BC_ReplaceReName.Checked = False
        End If
    End Sub

    Private Sub BC_ReplaceReName_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BC_ReplaceReName.CheckedChanged
        If Me.BC_ReplaceReName.Checked Then
            Me.BC_PropReName.Checked = False
        End If
    End Sub
#End Region

#Region "-CheckBox-选中-取消-"
    ''' <summary>
    ''' Checking the box unlocks the five connection fields for editing. Unchecking locks them
    ''' again, resets the table name to "SK_CodeTable", and shows the stand-alone mode warning only
    ''' when G_SQLDB is set.
    ''' </summary>
    Private Sub BC_SQLDB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BC_SQLDB.CheckedChanged
        If Me.BC_SQLDB.Checked Then
            Me.txtServer.ReadOnly = False
            Me.txtDatabase.ReadOnly = False
            Me.txtUser.ReadOnly = False
            Me.txtPassword.ReadOnly = False
            Me.txtTable.ReadOnly = False
        Else
            Me.txtServer.ReadOnly = True
            Me.txtDatabase.ReadOnly = True
            Me.txtUser.ReadOnly = True
            Me.txtPassword.ReadOnly = True
            Me.txtTable.ReadOnly = True
            Me.txtTable.Text = "SK_CodeTable"
            If G_SQLDB Then
                MsgBox("您正在关闭协同编码，开启单机模式，单机模式仅用于以下情形：" + vbCrLf + _
                   "1-功能测试或演示；" + vbCrLf + "2-不使用编码功能，仅适用属性反写和重命名功能；" + vbCrLf + "3-专人编码或无需编码协同；" + vbCrLf)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Makes the second connection's fields, including its code field, editable only while the box
    ''' is checked.
    ''' </summary>
    Private Sub BC_CheckCode2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BC_CheckCode2.CheckedChanged
        If Me.BC_CheckCode2.Checked Then
            Me.txtServer2.ReadOnly = False
            Me.txtDatabase2.ReadOnly = False
            Me.txtUser2.ReadOnly = False
            Me.txtPassword2.ReadOnly = False
            Me.txtTable2.ReadOnly = False
            Me.txtCode2.ReadOnly = False
        Else
            Me.txtServer2.ReadOnly = True
            Me.txtDatabase2.ReadOnly = True
            Me.txtUser2.ReadOnly = True
            Me.txtPassword2.ReadOnly = True
            Me.txtTable2.ReadOnly = True
            Me.txtCode2.ReadOnly = True
        End If
    End Sub

    Private Sub BC_CheckCode3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BC_CheckCode3.CheckedChanged
        If Me.BC_CheckCode3.Checked Then
            Me.txtServer3.ReadOnly = False
            Me.txtDatabase3.ReadOnly = False
            Me.txtUser3.ReadOnly = False
            Me.txtPassword3.ReadOnly = False
            Me.txtTable3.ReadOnly = False
            Me.txtCode3.ReadOnly = False
        Else
            Me.txtServer3.ReadOnly = True
            Me.txtDatabase3.ReadOnly = True
            Me.txtUser3.ReadOnly = True
            Me.txtPassword3.ReadOnly = True
            Me.txtTable3.ReadOnly = True
            Me.txtCode3.ReadOnly = True
        End If
    End Sub

    ''' <summary>
    ''' The fourth option locks and unlocks only the user and password fields.
    ''' </summary>
    Private Sub BC_CheckCode4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BC_CheckCode4.CheckedChanged
        If Me.BC_CheckCode4.Checked Then
            Me.txtUser4.ReadOnly = False
            Me.txtPassword4.ReadOnly = False
        Else
            Me.txtUser4.ReadOnly = True
            Me.txtPassword4.ReadOnly = True
        End If
    End Sub
#End Region

#Region "-保存最新装配体-"
    ''' <summary>
    ''' An empty argument falls back to SelectedFilePath. If that is also empty nothing is written.
    ''' </summary>
    Private Sub SaveNewAsmToReg(ByVal path As String) '核对状态

        Try
            If path = "" Then path = Me.SelectedFilePath.Text
            If path = "" Then Exit Sub
            Dim skComp As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser
            ' OpenSubKey is opened writable and returns Nothing when the key does not exist under
            ' HKEY_CURRENT_USER, so the key is created in that case. SKNewPath is overwritten on
            ' each call.
            Dim skReg As Microsoft.Win32.RegistryKey = skComp.OpenSubKey("Software\MelvoVia", True)
            If skReg Is Nothing Then
                skReg = skComp.CreateSubKey("Software\MelvoVia")
            End If
            skReg.SetValue("SKNewPath", path)
            skReg.Close()
        Catch ex As Exception
            MsgBox(ex.Message + vbCrLf + "错误位置：SaveNewAsm")
        End Try
    End Sub
#End Region

#Region "-行操作-添加-插入_上移-下移-删除-"
    Private Sub 添加行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 添加行ToolStripMenuItem.Click
        With DataGridViewCodeInfo
            .Rows.Add()
        End With
    End Sub

    ''' <summary>
    ''' Inserts the new row at the current cell's row, pushing that row down. An empty grid gets an
    ''' added row instead, because there is no current cell to insert at.
    ''' </summary>
    Private Sub 插入行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 插入行ToolStripMenuItem.Click
        With DataGridViewCodeInfo
            If .Rows.Count <> 0 Then
                Dim index As Integer = .CurrentCell.RowIndex
                .Rows.Insert(index)
            Else
                .Rows.Add()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Handles click, double-click and cell entry. It records the current row in g_RowIndex1 and
    ''' resets g_RowIndex2 to -1, so the next Up or Down click starts from this row and not from a
    ''' row stored earlier.
    ''' </summary>
    Private Sub DataGridViewCodeInfo_CellClickOrEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewCodeInfo.CellClick, DataGridViewCodeInfo.CellDoubleClick, DataGridViewCodeInfo.CellEnter
        Try
            With DataGridViewCodeInfo
                If .Rows.Count = 0 Then Exit Sub
                Dim selectrow As Integer = .CurrentCell.RowIndex
                Dim selectcol As Integer = .CurrentCell.ColumnIndex
                If selectrow >= 0 And selectcol >= 0 Then
                    g_RowIndex1 = selectrow
                    g_RowIndex2 = -1
                End If
            End With
        Catch ex As Exception
            MsgBox(ex.Message + vbCrLf + "出错位置：DataGridViewFiles")
        End Try
    End Sub

    Private Sub 上移行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 上移行ToolStripMenuItem.Click
        Try
            With DataGridViewCodeInfo
                If Not DataGridViewCodeInfo Is Nothing Then
                    If .Rows.Count > 0 Then
                        ' Uses the same index rule as the file grid's move items: the stored
                        ' g_RowIndex2 wins only when it is not -1 and differs from g_RowIndex1.
                        Dim i As Integer = .CurrentRow.Index
                        If g_RowIndex2 <> -1 And g_RowIndex2 <> g_RowIndex1 Then
                            i = g_RowIndex2
                        End If
                        g_RowIndex2 = i
                        RowUpDown(DataGridViewCodeInfo, i, "U")
                    End If
                End If
            End With
        Catch ex As Exception
            MsgBox(ex.Message + vbCrLf + "错误位置：上移")
        End Try
    End Sub

    Private Sub 下移行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 下移行ToolStripMenuItem.Click
        Try
            With DataGridViewCodeInfo
                If Not DataGridViewCodeInfo Is Nothing Then
                    If .Rows.Count > 0 Then
                        Dim i As Integer = .CurrentRow.Index
                        If g_RowIndex2 <> -1 And g_RowIndex2 <> g_RowIndex1 Then
                            i = g_RowIndex2
                        End If
                        g_RowIndex2 = i
                        RowUpDown(DataGridViewCodeInfo, i, "D")
                    End If
                End If
            End With
        Catch ex As Exception
            MsgBox(ex.Message + vbCrLf + "错误位置：下移")
        End Try
    End Sub

    Private Sub 删除行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 删除行ToolStripMenuItem.Click
        Try
            With DataGridViewCodeInfo
                If .Rows.Count = 0 Then Exit Sub
                Dim index As Integer = .CurrentCell.RowIndex
                .Rows.RemoveAt(index)
            End With
        Catch ex As Exception
            MsgBox(ex.Message + vbCrLf + "错误位置：删除行")
        End Try
    End Sub
#End Region

#Region "-下拉组件表-"
    ''' <summary>
    ''' Returns Nothing for an empty string. Otherwise it returns the parts of str split on
    ''' G_sign_str; text without the separator gives a one-element array.
    ''' </summary>
    Private Function GetTextList(ByVal str As String) As String()
        Try
            GetTextList = Nothing
            If str = "" Then Exit Function
            Dim result() As String = Split(str, G_sign_str)
            GetTextList = result
        Catch ex As Exception
            GetTextList = Nothing
            MsgBox(ex.Message + vbCrLf + "错误位置：GetTextList")
        End Try
    End Function

    ''' <summary>
    ''' estr records how far the method got, so the rethrown exception names the step that failed.
    ''' The exception goes up to the caller's own handler instead of a message box here.
    ''' </summary>
    Private Sub DataGridViewEdit(ByVal vDataGrid As DataGridView, ByVal vlist As ComboBox)
        ''''''''''''''''''''''''''''''''''''''''''''''''''
        'Purpose: edite  combolist datagridview
        '入口参数  ByVal vDataGrid As DataGridView 	要编辑的控件  DataGridView
        '入口参数  ByVal vlist As ComboBox 		嵌入控件
        '返回值   无   	
        ''''''''''''''''''''''''''''''''''''''''''''''''''
        Dim estr As String = 0
        Try
            estr = 1
            ' Making the combo box a child of the grid lets it use the grid-relative rectangle
            ' from GetCellDisplayRectangle directly. Passing False asks for the whole cell, not
            ' only its visible part.
            vlist.Parent = vDataGrid
            estr = 2
            Dim rect As Rectangle = vDataGrid.GetCellDisplayRectangle(vDataGrid.CurrentCell.ColumnIndex, vDataGrid.CurrentCell.RowIndex, False)
            vlist.Left = rect.X
            vlist.Top = rect.Y
            vlist.Width = vDataGrid.CurrentCell.Size.Width
            vlist.Height = vDataGrid.CurrentCell.Size.Height
            estr = 3
            ' An empty cell leaves the combo text as it was; otherwise the cell's value is copied
            ' in before the box is shown and focused.
            If Not vDataGrid.CurrentCell.Value Is Nothing Then
                estr = 3.1
                vlist.Text = vDataGrid.CurrentCell.Value.ToString
            End If
            estr = 4
            vlist.Visible = True
            vDataGrid.Refresh()
            vlist.Focus()
        Catch ex As Exception
            Throw New Exception(vbCrLf + ex.Message + vbCrLf + "错误位置：下拉选项-" + estr)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a query for the dropdown values of the clicked cell, chosen by g_NewList(0), which
    ''' GetCodeLevelID fills. Value 1 is one level, 2 is several levels with parent filtering, and 3
    ''' queries the third database. g_NewList(1) is used as a row and g_NewList(2) as a column.
    ''' </summary>
    Private Sub GetCodeLevelTableList()
        Try
            Dim strList As String = ""
            Dim m_DB_server As String = ""
            Dim m_DB_dbname As String = ""
            Dim Result As Data.DataTable
            Dim m_CLLTBNameSQL As String = "" '------------TBName
            Dim m_DBConn As String = ""
            Dim ColumnIndex As String = Me.DataGridViewFiles.CurrentCell.ColumnIndex
            Dim ParentLevel As String = ""
            Call GetCodeLevelID() '       int_NewList ="0_行号_层级"
            ' Modes 1 and 2 use the main connection settings. The TBName condition and, when
            ' filtering is on, the typed text are added with single quotes doubled.
            If g_NewList(0) = 1 Or g_NewList(0) = 2 Then '--------------------------
                m_DBConn = "Persist Security Info=False;Data Source=" + G_serverName + ";Initial Catalog=" + G_dbName + ";User ID=" + G_dbUser + ";Password=" + G_dbPassword
                If Not g_CodeLevelTBName = "" Then
                    m_CLLTBNameSQL = " AND (TBName = N'" + Replace(g_CodeLevelTBName, "'", "''") + "') "
                End If
                If Me.BC_FilterList.Checked Then
                    ' When BC_FilterList is checked the typed text filters ChildrenLevel as well,
                    ' in addition to the TBName condition built above.
                    m_CLLTBNameSQL &= " AND (ChildrenLevel LIKE N'%" + Replace(g_DGVComboList, "'", "''") + "%') "
                End If
            End If
            Select Case g_NewList(0)
                Case 1 '单个单位单层级
                    ' CLevel is the column's offset from the first code-level column plus one. For
                    ' example, with g_CodeLevelCol(0,0)=5 and column 7 it asks for CLevel '3'.
                    strList = "SELECT Distinct ChildrenLevel, LevelCode, ID From SK_CodeLevelTable " + _
                        " WHERE (CLevel = N'" + CStr(g_NewList(2) - g_CodeLevelCol(0, 0) + 1) + "') " + m_CLLTBNameSQL + " ORDER BY ID "
                Case 2 '单个单位多层级
                    strList = "SELECT Distinct ChildrenLevel, LevelCode, ID From SK_CodeLevelTable " + _
                        " WHERE (CLevel = N'" + CStr(g_NewList(2) - g_CodeLevelCol(0, 0) + 1) + "')  " + m_CLLTBNameSQL
                    ' Finds the clicked column among the level columns and takes the level name
                    ' stored in row 1 of the entry just before it as the parent.
                    For i = 1 To UBound(g_CodeLevelCol, 2)
                        If ColumnIndex = g_CodeLevelCol(0, i) Then
                            ParentLevel = g_CodeLevelCol(1, i - 1)
                        End If
                    Next
                    ' A parent matches either exactly or as a "/name/" segment inside a longer
                    ' ParentLevel path.
                    strList = strList + " AND ((ParentLevel = N'" + Replace(ParentLevel, "'", "''") + "') OR (ParentLevel LIKE N'%/" + Replace(ParentLevel, "'", "''") + "/%')) ORDER BY ID"
                Case 3
                    m_DBConn = "Persist Security Info=False;Data Source=" + G_dbInfo3(0) + _
                        ";Initial Catalog=" + G_dbInfo3(1) + ";User ID=" + G_dbInfo3(2) + _
                         ";Password=" + G_dbInfo3(3)
                    Dim InitialIndex As Integer = 0
                    ' strWhere(i) builds up level by level. Entry 0 holds "1=1", plus the
                    ' initial-column condition if one is set, and each later entry adds an
                    ' equality on the previous level's field.
                    Dim strWhere(UBound(G_tbNameCol3, 2) + 1) As String
                    strWhere(0) = " WHERE (1=1) "
                    If G_tbInitCol3.Length > 0 Then
                        InitialIndex = G_tbInitCol3(0, 0) '初始值列号
                        strWhere(0) += " AND (" + G_tbInitCol3(1, 0) + " = N'" _
                            + Replace(Me.DataGridViewFiles.Rows(g_NewList(1)).Cells(InitialIndex).Value & "", "'", "''") + "') " '初始行号
                    End If
                    For i = 0 To UBound(G_tbNameCol3, 2)
                        InitialIndex = G_tbNameCol3(0, i)
                        If i > 0 Then strWhere(i) = strWhere(i - 1) + " AND (" _
                             + G_tbNameCol3(1, i - 1) + " = N'" + Replace(Me.DataGridViewFiles.Rows(g_NewList(1)).Cells(InitialIndex - 1).Value & "", "'", "''") + "') " '前一个下拉的选择
                        ' The loop stops at the level whose column is the clicked one. A column
                        ' that is not a level column leaves strList empty, so no query runs.
                        If g_NewList(2) = G_tbNameCol3(0, i) Then
                            If Me.BC_FilterList.Checked Then
                                strWhere(i) += " AND (" + G_tbNameCol3(1, i) + " LIKE N'%" + Replace(g_DGVComboList, "'", "''") + "%') "
                            End If
                            strList = "SELECT Distinct " + G_tbNameCol3(1, i) + " From " _
                                + G_dbInfo3(4) + strWhere(i)
                            Exit For
                        End If
                    Next
                Case Else
                    strList = ""
            End Select
            If Not strList = "" Then
                If g_NewList(0) = 3 Then
                    ' Mode 3 passes 8 to G_ExecuteSQL and the other modes pass 1.
                    Result = G_ExecuteSQL(m_DBConn, strList, "", 8)
                Else
                    Result = G_ExecuteSQL(m_DBConn, strList, "", 1)
                End If
                If Not Result Is Nothing Then
                    ' The combo is refilled and shown only when the query returns rows. An empty
                    ' result leaves the previous items and does not open the editor.
                    If Not Result.Rows.Count = 0 Then
                        Me.DGVComboList.Items.Clear()
                        For i = 0 To Result.Rows.Count - 1
                            Me.DGVComboList.Items.Add(Result.Rows(i).Item(0))
                        Next
                        Call DataGridViewEdit(Me.DataGridViewFiles, Me.DGVComboList)
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message + vbCrLf + "CodeList")
        End Try
    End Sub
#End Region

End Class
