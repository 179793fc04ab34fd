' Drives the batch-coding form's settings saving, code generation and property writing over the
' file list grid (DataGridViewFiles) and the code-definition grid (DataGridViewCodeInfo). Settings
' are stored one key at a time with SetOption, and the code definitions are also written to
' SK_SQLTableColumn as one delimited row each. CodeGen fills each checked file row's code cell and
' registers it with AddSqlCodeTable. PropSet then reads those codes and the flagged definition
' columns and writes them to each file with SetDocProperty or SetCutList. A row that fails a step
' has its selection cell unchecked, so the later passes skip it, and each step reads the shared
' g_Input_OK flag to decide success.
Imports SolidWorks.Interop.swdocumentmgr
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop

Partial Public Class BatchCoding
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves every coding option, then replaces the stored code-definition rows. This handler
    ''' checks G_RegEdition(3), while the coding handlers check G_RegEdition(2).
    ''' </summary>
    Private Sub SaveSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveSetting.Click

        '建立编码初始表到数据库
        Try
            If Not G_RegEdition(3) Then
                MsgBox("MelvoVia批量编码器未获得所需授权。")
                Exit Sub
            End If

            If MsgBox("您确定要将编码设置保存下来吗？", vbYesNo) = vbNo Then
                Exit Sub
            End If

            ' Each SetOption call stores its value as it is made, so an early exit further down
            ' still keeps the options saved up to that point.
            Call SetOption("BC_Number", BC_Number.Text)
            Call SetOption("BC_CfgName", BC_CfgName.Text)
            Call SetOption("BC_CodeStr", BC_CodeStr.Text)
            Call SetOption("BC_RandomLen", BC_RandomLen.Text)
            Call SetOption("BC_LockCodeSec", BC_LockCodeSec.Text)
            Call SetOption("BC_NewCodFile", BC_NewCodFile.Text)
            Call SetOption("BC_NewCodProp", BC_NewCodProp.Text)
            Call SetOption("BC_NameRule", BC_NameRule.Text)
            Call SetOption("BC_NameLen", BC_NameLen.Text)
            Call SetOption("BC_NameVal", BC_NameVal.Text)
            Call SetOption("BC_Coding", BC_Coding.Text)
            Call SetOption("BC_CodingRule", BC_CodingRule.Text)

            ' Check boxes are stored as their CheckState converted with CStr, not as their text.
            Call SetOption("BC_CheckCode", CStr(BC_CheckCode.CheckState))
            Call SetOption("BC_CheckCodeType", BC_CheckCodeType.Text)
            Call SetOption("BC_CheckCodeStr", BC_CheckCodeStr.Text)

            Call SetOption("BC_LibPath", BC_LibPath.Text)
            Call SetOption("BC_SpaceCheck", CStr(BC_SpaceCheck.CheckState))
            Call SetOption("BC_SpaceClean", CStr(BC_SpaceClean.CheckState))
            Call SetOption("BC_EmptyReuse", CStr(BC_EmptyReuse.CheckState))
            Call SetOption("BC_CharCheck", CStr(BC_CharCheck.CheckState))
            Call SetOption("BC_CodeStrEnable", CStr(BC_CodeStrEnable.CheckState))
            Call SetOption("BC_NotPopWin", CStr(BC_NotPopWin.CheckState))
            Call SetOption("BC_RenameMove", CStr(BC_RenameMove.CheckState))
            Call SetOption("BC_Segment", CStr(BC_Segment.CheckState))
            Call SetOption("BC_Rename", BC_Rename.Text)
            Call SetOption("BC_PathLevel", BC_PathLevel.Text)
            Call SetOption("BC_PathInclude", BC_PathInclude.Text)
            Call SetOption("BC_PathExclude", BC_PathExclude.Text)

            Call SetOption("BC_RefNameOnly", CStr(BC_RefNameOnly.CheckState))
            Call SetOption("BC_PropReName", CStr(BC_PropReName.CheckState))
            Call SetOption("BC_ReplaceReName", CStr(BC_ReplaceReName.CheckState))

            Call SetOption("BC_SearchStr", BC_SearchStr.Text)
            Call SetOption("BC_NewStr", BC_NewStr.Text)
            Call SetOption("BC_Prefix", BC_Prefix.Text)
            Call SetOption("BC_Suffix", BC_Suffix.Text)

            Call SetOption("BC_NotResetCode", CStr(BC_NotResetCode.CheckState))
            Call SetOption("BC_FilterList", CStr(BC_FilterList.CheckState))

            ' Applies only when the name rule text starts with "C". BC_NameLen's text is used as
            ' the split delimiter for BC_NameVal. For example, "A-B" split on "-" gives UBound 1
            ' and passes, while "AB" gives UBound 0 and shows the warning. The warning does not
            ' stop the save.
            If Strings.Left(BC_NameRule.Text, 1) = "C" Then
                Dim sArrA() As String = Split(BC_NameVal.Text, BC_NameLen.Text)
                If UBound(sArrA) < 1 Then
                    MsgBox("[文件名对应变量]至少需要定义2个。")
                End If
            End If

            '建立数据库连接
            Dim strConn As String
            Dim sSql As String
            Dim i, j As Integer


            ' The connection string is built from the global server, database, user and password
            ' values, and it is built only once for every statement below.
            strConn = "Persist Security Info=False;Data Source=" & G_serverName & ";Initial Catalog=" & G_dbName & ";User ID=" & G_dbUser & ";Password=" & G_dbPassword
            Dim strFields As String = ""
            Dim sArrCodeInfo(,) As String
            If DataGridViewCodeInfo.Rows.Count <> 0 Then


                ' The matrix mirrors the grid cell by cell: one row per definition row and one
                ' column per grid column.
                ReDim sArrCodeInfo(DataGridViewCodeInfo.Rows.Count - 1, DataGridViewCodeInfo.ColumnCount - 1)

                For i = 0 To DataGridViewCodeInfo.Rows.Count - 1
                    ' This is validated before any SQL runs. If a row marks column 2 as "Y" with
                    ' an empty column 1, the sub exits with the table unchanged, though the
                    ' options are already saved.
                    If DataGridViewCodeInfo.Rows(i).Cells(2).Value = "Y" Then
                        If DataGridViewCodeInfo.Rows(i).Cells(1).Value = "" Then
                            MsgBox("定义【属性反写】，必须同时定义【对应属性名】。")
                            Exit Sub
                        End If
                    End If

                    For j = 0 To DataGridViewCodeInfo.ColumnCount - 1
                        sArrCodeInfo(i, j) = DataGridViewCodeInfo.Rows(i).Cells(j).Value
                    Next

                Next


                ' The BC_MainTable rows are deleted, those of every company, as the licensed
                ' load reads them all. One row per code-definition row is then inserted.
                sSql = "DELETE FROM SK_SQLTableColumn WHERE (TBName = N'BC_MainTable') "
                Call G_ExecuteSQL(strConn, sSql, "", 1)
                For i = 0 To UBound(sArrCodeInfo, 1)
                    ' Each definition row is serialised as "BC_MainTable" followed by every cell,
                    ' each preceded by G_sign_str. With three columns a, b, c this gives
                    ' BC_MainTable+sep+a+sep+b+sep+c, which goes into TBColumn.
                    strFields = "BC_MainTable"


                    For j = 0 To UBound(sArrCodeInfo, 2)
                        strFields = strFields & G_sign_str & sArrCodeInfo(i, j)
                    Next

                    ' Single quotes in the joined text and in G_ComName are doubled so the literal
                    ' stays inside the SQL string.
                    sSql = "INSERT INTO SK_SQLTableColumn  (TBName, TBColumn, ComName)  VALUES ('BC_MainTable', '" & Replace(strFields, "'", "''") & "', '" & Replace(G_ComName, "'", "''") & "')"
                    Call G_ExecuteSQL(strConn, sSql, "", 1)
                Next
            End If

            '检查查重数据库信息
            If BC_CheckCode2.Checked Then
                ' These checks come after everything has been saved, so they only warn the user.
                ' Or evaluates every operand here.
                If txtServer2.Text = "" Or txtDatabase2.Text = "" Or txtUser2.Text = "" Or txtPassword2.Text = "" Or txtTable2.Text = "" Or txtCode2.Text = "" Then
                    MsgBox("您启用了编码查重，请定义查重数据库信息。")
                End If
            End If

            If BC_CheckCode3.Checked Then
                If txtServer3.Text = "" Or txtDatabase3.Text = "" Or txtUser3.Text = "" Or txtPassword3.Text = "" Or txtTable3.Text = "" Or txtCode3.Text = "" Then
                    MsgBox("您启用了物料查询，请定义查重数据库信息。")
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "出错位置：SaveSetting。")
        End Try
    End Sub

    ''' <summary>
    ''' Saves only the rename, search/replace, prefix/suffix and path-filter options. It has no
    ''' licence check and no database write.
    ''' </summary>
    Private Sub btnSaveRename_Click(sender As System.Object, e As System.EventArgs) Handles btnSaveRename.Click

        Try
            If MsgBox("您确定要将设置信息保存下来吗？", vbYesNo) = vbNo Then
                Exit Sub
            End If

            Call SetOption("BC_PropReName", CStr(BC_PropReName.CheckState))
            Call SetOption("BC_Rename", BC_Rename.Text)
            Call SetOption("BC_ReplaceReName", CStr(BC_ReplaceReName.CheckState))

            Call SetOption("BC_SearchStr", BC_SearchStr.Text)
            Call SetOption("BC_NewStr", BC_NewStr.Text)
            Call SetOption("BC_Prefix", BC_Prefix.Text)
            Call SetOption("BC_Suffix", BC_Suffix.Text)

            Call SetOption("BC_PathLevel", BC_PathLevel.Text)
            Call SetOption("BC_PathInclude", BC_PathInclude.Text)
            Call SetOption("BC_PathExclude", BC_PathExclude.Text)

        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "出错位置：SaveSetting。")
        End Try

    End Sub

    ''' <summary>
    ''' Delegates to CodeGen, which has its own error handler. This outer Try only catches what
    ''' escapes it.
    ''' </summary>
    Private Sub GenCoding_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenCoding.Click
        '生成编码
        Try

            Call CodeGen()
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "出错位置：GenCoding-" & Err)
        End Try
    End Sub

    ''' <summary>
    ''' Shares PropSet with the menu item.
    ''' </summary>
    Private Sub btnPropSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPropSet.Click
        Call PropSet()

    End Sub
    ''' <summary>
    ''' Takes each checked file's name and configuration, builds the value matrix with
    ''' GetCodeValueList and writes it straight into the file's properties. AddSqlCodeTable is not
    ''' used here.
    ''' </summary>
    Private Sub 文件名提取ToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles 文件名提取ToolStripMenuItem.Click
        '生成编码
        Try

            If DataGridViewFiles.Rows.Count = 0 Then
                Exit Sub
            End If

            ' Blocks the run only when G_RegOK is set and G_RegEdition(2) is false.
            If G_RegOK And Not G_RegEdition(2) Then
                MsgBox("MelvoVia批量编码器未获得所需授权。")
                Exit Sub
            End If

            Dim sCode As String = ""
            Dim sArrValue(,) As String = Nothing
            Dim iValue As Integer = 0

            Dim bResult As Microsoft.VisualBasic.MsgBoxResult
            bResult = Microsoft.VisualBasic.MsgBoxResult.Ok
            Err = 1
            ' When BC_NotPopWin is checked, bResult stays Ok, so the run starts without asking.
            If Not BC_NotPopWin.Checked Then bResult = MsgBox("开始对列表文件提取文件名生成编码操作。", MsgBoxStyle.OkCancel)

            If bResult = Microsoft.VisualBasic.MsgBoxResult.Ok Then

                For i = 0 To DataGridViewFiles.Rows.Count - 1

                    If DataGridViewFiles.Rows(i).Cells(0).Value Then

                        ' The file name is cut at "." by GetLeftStr2 before lookup. Element (3,0)
                        ' of the returned matrix becomes the row's code.
                        sArrValue = GetCodeValueList(GetLeftStr2(DataGridViewFiles.Rows(i).Cells(iFileName).Value, ".", True), DataGridViewFiles.Rows(i).Cells(iConfig).Value)

                        ' When no matrix is returned, the row is left untouched: its status is not
                        ' changed and it stays selected.
                        If Not sArrValue Is Nothing Then

                            DataGridViewFiles.Rows(i).Cells(iCode).Value = sArrValue(3, 0)

                            Call SetDocProperty(DataGridViewFiles.Rows(i).Cells(iCodePath).Value, sArrValue)

                            If g_Input_OK Then
                                DataGridViewFiles.Rows(i).Cells(iStatus).Value = "提取写入成功"
                                iValue = iValue + 1
                            Else
                                DataGridViewFiles.Rows(i).Cells(iStatus).Value = "提取写入失败"
                                ' Unchecking the row keeps CodeGen and PropSet from processing it
                                ' afterwards.
                                DataGridViewFiles.Rows(i).Cells(0).Value = False
                            End If
                        End If
                    End If
                Next
            End If

            If Not BC_NotPopWin.Checked Then
                If iValue <> 0 Then
                    MsgBox("共有【" & iValue & "】个文件生成编码。")
                Else
                    MsgBox("没有任何文件生成编码。")
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "出错位置：GenCoding-" & Err)
        End Try
    End Sub
    Private Sub 写入属性ToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles 写入属性ToolStripMenuItem.Click
        Call PropSet()
    End Sub
    Private Sub 生成编码ToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles 生成编码ToolStripMenuItem.Click
        Call CodeGen()
    End Sub
    ''' <summary>
    ''' Generates a code for each selected file row, either locally with GetCoding or from
    ''' RequestCoding when BC_CheckCode4 is on. It stores the code in the row and registers it with
    ''' AddSqlCodeTable.
    ''' </summary>
    Private Sub CodeGen()
        '生成编码
        Try
            If G_RegOK And Not G_RegEdition(2) Then
                MsgBox("MelvoVia批量编码器未获得所需授权。", 16)
                Exit Sub
            End If

            If DataGridViewFiles.Rows.Count = 0 Then
                Exit Sub
            End If

            If DataGridViewCodeInfo.Rows.Count = 0 Then
                Exit Sub
            End If

            Dim sCode As String = ""
            Dim sArrValue(,) As String = Nothing
            Dim iValue As Integer = 0

            Dim bResult As Microsoft.VisualBasic.MsgBoxResult
            bResult = Microsoft.VisualBasic.MsgBoxResult.Ok
            Dim iRuleCol As Integer = -1
            Dim iColIndex As Integer = -1
            ' Finds the first definition row whose column 3 reads "取码规则". Definition row i maps to
            ' file-grid column 6 + i, so row 2 maps to column 8. Only that first match is used.
            If BC_CheckCode4.Checked Then

                For i = 0 To DataGridViewCodeInfo.Rows.Count - 1
                    If DataGridViewCodeInfo.Rows(i).Cells(3).Value = "取码规则" Then
                        iRuleCol = 6 + i
                        ' For a "查询对照" rule, the code searches row 0 of g_CheckColNameTable for
                        ' the rule column and keeps the matching index. Row 1 at that index holds
                        ' the file-grid column of the value being looked up. If nothing matches,
                        ' iColIndex stays -1 and the lookup is skipped.
                        If DataGridViewCodeInfo.Rows(i).Cells(4).Value = "查询对照" Then
                            For j As Integer = 0 To UBound(g_CheckColNameTable, 2)
                                If iRuleCol = g_CheckColNameTable(0, j) Then
                                    iColIndex = j
                                    Exit For
                                End If
                            Next
                        End If
                        Exit For
                    End If
                Next

                '如果没有定义取码规则，不能进行取码操作
                If iRuleCol = -1 Then
                    MsgBox("您没有定义【取码规则】，不能进行取码操作。")
                    Exit Sub
                End If
            End If

            Err = 1

            If Not BC_NotPopWin.Checked Then bResult = MsgBox("开始对列表文件进行编码。", MsgBoxStyle.OkCancel)

            If bResult = Microsoft.VisualBasic.MsgBoxResult.Ok Then

                For i = 0 To DataGridViewFiles.Rows.Count - 1

                    If DataGridViewFiles.Rows(i).Cells(0).Value Then

                        '如果不是重新编码，并且已经编过码的文件，不再重新编码。
                        If Not BC_NotResetCode.Checked Or (BC_NotResetCode.Checked And DataGridViewFiles.Rows(i).Cells(iCode).Value = "") Then

                            ' Clearing the status first means a successful row ends up showing
                            ' only "#编码成功", because that text is appended.
                            DataGridViewFiles.Rows(i).Cells(iStatus).Value = ""

                            If BC_CheckCode4.Checked Then
                                Dim sList As String = CStr(DataGridViewFiles.Rows(i).Cells(iRuleCol).Value)
                                If iColIndex <> -1 Then
                                    ' The lookup runs in two steps. The bracketed text in the
                                    ' source column's definition cell 5 (definition row = file
                                    ' column - 6) is resolved against the row's current value.
                                    ' That result is then resolved against the rule cell to form
                                    ' the list sent to RequestCoding.
                                    Dim sCheckOldValue As String = CStr(DataGridViewFiles.Rows(i).Cells(g_CheckColNameTable(1, iColIndex)).Value)
                                    Dim sNewValue As String = GetCheckListValue(GetStrIn2Sign(CStr(DataGridViewCodeInfo.Rows(g_CheckColNameTable(1, iColIndex) - 6).Cells(5).Value), "[", "]"), sCheckOldValue)
                                    Dim sNewRule As String = CStr(DataGridViewFiles.Rows(i).Cells(iRuleCol).Value)
                                    sList = GetCheckListValue(sNewValue, sNewRule)
                                End If
                                ' If RequestCoding returns Nothing, the whole run stops at this
                                ' row. Later rows are not visited and no summary message is shown.
                                Dim sBack() As String = RequestCoding(sList, 1)
                                If Not sBack Is Nothing Then
                                    sCode = sBack(0)
                                Else
                                    Exit Sub
                                End If
                            Else
                                sCode = GetCoding(i)
                            End If

                            If sCode <> "" Then
                                ' "#CODREP#" is the sentinel that GetCoding or RequestCoding
                                ' returns for a duplicate code. The row is marked and deselected
                                ' instead of being stored.
                                If sCode = "#CODREP#" Then      '发现编码重复
                                    DataGridViewFiles.Rows(i).Cells(iStatus).Value = "#编码重复"
                                    DataGridViewFiles.Rows(i).Cells(0).Value = False    '不进行后序处理
                                Else
                                    DataGridViewFiles.Rows(i).Cells(iCode).Value = sCode

                                    ' A 4-by-1 matrix is built: file row index, BC_Number text,
                                    ' configuration and the new code, in that order.
                                    ReDim sArrValue(3, 0)
                                    sArrValue(0, 0) = i
                                    sArrValue(1, 0) = BC_Number.Text
                                    sArrValue(2, 0) = DataGridViewFiles.Rows(i).Cells(iConfig).Value
                                    sArrValue(3, 0) = DataGridViewFiles.Rows(i).Cells(iCode).Value

                                    ' AddSqlCodeTable reports its outcome through the shared
                                    ' g_Input_OK flag, which is read on the next line.
                                    Call AddSqlCodeTable(DataGridViewFiles.Rows(i).Cells(iCodePath).Value, sArrValue)

                                    If g_Input_OK Then
                                        DataGridViewFiles.Rows(i).Cells(iStatus).Value = DataGridViewFiles.Rows(i).Cells(iStatus).Value & "#编码成功"
                                        iValue = iValue + 1
                                    Else
                                        DataGridViewFiles.Rows(i).Cells(iStatus).Value = "#编码失败"
                                        DataGridViewFiles.Rows(i).Cells(0).Value = False    '不进行后序处理
                                    End If
                                End If
                            Else
                                ' An empty code counts as failure, and the row is deselected so
                                ' PropSet skips it.
                                DataGridViewFiles.Rows(i).Cells(iStatus).Value = DataGridViewFiles.Rows(i).Cells(iStatus).Value & "#编码失败"
                                DataGridViewFiles.Rows(i).Cells(0).Value = False    '不进行后序处理
                            End If
                        End If

                    End If
                Next
            End If

            If Not BC_NotPopWin.Checked Then
                If iValue <> 0 Then
                    MsgBox("共有【" & iValue & "】个文件生成编码。")
                Else
                    MsgBox("没有任何文件生成编码。")
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "出错位置：CodeGen-" & Err)
        End Try
    End Sub

    ''' <summary>
    ''' Writes each selected row's code and its flagged definition columns into the file's
    ''' properties. Column 0 of sArrValue carries the code, and columns 1 to n carry one property
    ''' each.
    ''' </summary>
    Private Sub PropSet()
        Try
            If G_RegOK And Not G_RegEdition(2) Then
                MsgBox("MelvoVia批量编码器未获得所需授权。", 16)
                Exit Sub
            End If

            If DataGridViewFiles.Rows.Count = 0 Then
                Exit Sub
            End If

            If DataGridViewCodeInfo.Rows.Count = 0 Then
                Exit Sub
            End If

            Dim sCode As String = ""
            Dim sArrValue(,) As String = Nothing
            Dim sCombinValue(,) As String = New String(1, 0) {}
            Dim iValue As Integer = 0   '统计成功写入属性的文件个数

            Dim bResult As Microsoft.VisualBasic.MsgBoxResult
            bResult = Microsoft.VisualBasic.MsgBoxResult.Ok

            Dim iCol As Integer = 0
            '*[0,i]:为属性列序号,[1,i]:为属性名称

            ReDim sArrValue(3, 0)
            Dim CfgName As String = ""
            sArrValue(0, 0) = iCode
            sArrValue(1, 0) = BC_Number.Text
            '*[2,i]:为配置名称
            '*[3,i]:为值

            '将编码定义中需要反写属性的列读取进来
            For i = 0 To DataGridViewCodeInfo.Rows.Count - 1
                ' Each definition row flagged "Y" that has a property name adds one column to both
                ' matrices, with only the last dimension growing. For example, if definition rows
                ' 0 and 2 are flagged, columns 1 and 2 hold file columns 6 and 8 with their
                ' property names.
                If DataGridViewCodeInfo.Rows(i).Cells(2).Value = "Y" And DataGridViewCodeInfo.Rows(i).Cells(1).Value <> "" Then
                    iCol = iCol + 1
                    ReDim Preserve sArrValue(3, iCol)
                    ReDim Preserve sCombinValue(1, iCol)

                    sArrValue(0, iCol) = 6 + i                      '保存列序号
                    sArrValue(1, iCol) = DataGridViewCodeInfo.Rows(i).Cells(1).Value    '保存属性名称

                    ' Only "[组合值]" rows get a formula in sCombinValue. The other slots stay
                    ' Nothing, and InStr on Nothing returns 0, so those columns take the grid cell
                    ' value.
                    If DataGridViewCodeInfo.Rows(i).Cells(3).Value = "[组合值]" Then
                        sCombinValue(0, iCol) = 6 + i
                        sCombinValue(1, iCol) = DataGridViewCodeInfo.Rows(i).Cells(5).Value
                    End If

                End If
            Next

            Err = 1
            If Not BC_NotPopWin.Checked Then bResult = MsgBox("开始对列表文件进行属性写入，请确保文件不要被打开。", MsgBoxStyle.OkCancel)

            ' Holds one column/value pair per file row. When several combined values exist, the
            ' last one processed for the row is the one written back.
            Dim sArrPropData(1) As String '[0]是单元格列序号，[1]是单元格值
            iCol = 0

            If bResult = Microsoft.VisualBasic.MsgBoxResult.Ok Then

                For i = 0 To DataGridViewFiles.Rows.Count - 1

                    If DataGridViewFiles.Rows(i).Cells(0).Value Then

                        sCode = DataGridViewFiles.Rows(i).Cells(iCode).Value

                        ' Rows without a code are skipped silently, so CodeGen or the filename
                        ' pass must run first.
                        If sCode <> "" Then
                            sArrValue(2, 0) = DataGridViewFiles.Rows(i).Cells(iConfig).Value

                            '如果文件有多个配置则强行统一配置
                            If BC_CfgName.Text <> "[当前配置]" Then sArrValue(2, 0) = BC_CfgName.Text

                            sArrValue(3, 0) = sCode
                            ' ReDim resets the pair to Nothing, so the check before write-back is
                            ' false for rows with no combined value.
                            ReDim sArrPropData(1)

                            For j = 1 To UBound(sArrValue, 2)

                                iCol = Val(sArrValue(0, j))
                                sArrValue(2, j) = DataGridViewFiles.Rows(i).Cells(iConfig).Value         '赋值配置，默认为文件中的配置

                                If BC_CfgName.Text <> "[当前配置]" Then sArrValue(2, j) = BC_CfgName.Text

                                If InStr(sCombinValue(1, j), "[") Then

                                    ' GetQuoteValue resolves the bracketed formula against file
                                    ' row i. The result is written to the file and also kept for
                                    ' the grid.
                                    sArrValue(3, j) = GetQuoteValue(i, sCombinValue(1, j))
                                    sArrPropData(0) = sCombinValue(0, j)
                                    sArrPropData(1) = sArrValue(3, j)

                                Else
                                    sArrValue(3, j) = DataGridViewFiles.Rows(i).Cells(iCol).Value

                                End If

                            Next

                            sCode = DataGridViewFiles.Rows(i).Cells(iCodePath).Value

                            ' A path ending in "[W]" marks a cut-list target. The marker is
                            ' stripped with GetLeftStr2 at "[", and the file name is passed along
                            ' so SetCutList can locate the entry.
                            If Strings.Right(sCode, 3) = "[W]" Then
                                sCode = GetLeftStr2(sCode, "[", True)
                                Call SetCutList(sCode, DataGridViewFiles.Rows(i).Cells(iFileName).Value, sArrValue)  '焊接件
                            Else
                                Call SetDocProperty(sCode, sArrValue) '普通文件
                            End If

                            If g_Input_OK Then
                                '返写数据
                                If sArrPropData(0) <> "" Then
                                    iCol = Val(sArrPropData(0))
                                    DataGridViewFiles.Rows(i).Cells(iCol).Value = sArrPropData(1)
                                End If

                                DataGridViewFiles.Rows(i).Cells(iStatus).Value = DataGridViewFiles.Rows(i).Cells(iStatus).Value & "#属性写入成功"
                                iValue = iValue + 1
                            Else
                                ' Failure overwrites the status and deselects the row, matching
                                ' CodeGen's handling.
                                DataGridViewFiles.Rows(i).Cells(iStatus).Value = "#属性写入失败"
                                DataGridViewFiles.Rows(i).Cells(0).Value = False    '不进行后序处理
                            End If

                        End If
                    End If
                Next
            End If

            If Not BC_NotPopWin.Checked Then

                If iValue <> 0 Then
                    MsgBox("共有【" & iValue & "】个文件成功写入属性。")
                Else
                    MsgBox("没有任何文件完成属性写入。")
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "出错位置：写入属性-" & Err)
        End Try
    End Sub
End Class
