' Loads and saves the batch coding form's settings, using a local SQLite options table for the
' main connection and the GetOption and SetOption store for everything else. GetSettings fills the
' controls from both stores, copies the connection values into shared G_ globals, tests the SQL
' connection when SQL mode is on, and rebuilds the code-info grid and g_CustomCol from
' SK_SQLTableColumn rows. btnSaveSQL_Click writes the controls back, creates any missing database
' objects, adjusts ID columns on older schemas, and ends by calling GetSettings so the globals and
' grid match what was saved. G_OptionOK and G_DBConnOK record how far loading got.
Partial Public Class BatchCoding
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads settings in a fixed order: SQLite connection keys first, so the connection globals are
    ''' set before any GetOption call, then every other key, then the coding grid. In SQL mode an
    ''' early exit leaves G_DBConnOK False. It becomes True only at the very end.
    ''' </summary>
    Private Sub GetSettings()
        Dim sSQL As String
        Dim TB As DataTable
        Dim TabStr() As String
        Dim KeyField As String, RegSN As String
        Dim i As Integer
        Dim FilterOK As Boolean

        Try
            'Data
            If TestSQLiteTable("SK_Options") = False Then
                ' A missing SK_Options table is created and loading stops here. The controls keep
                ' their designer values and no globals are set.
                CreateSQLOptions()
                Return
            End If

            Call GetOptionSQLite("ComName", TextComNeme.Text)
            Call GetOptionSQLite("Server", txtServer.Text)
            Call GetOptionSQLite("Database", txtDatabase.Text)
            Call GetOptionSQLite("User", txtUser.Text)
            Call GetOptionSQLite("Password", txtPassword.Text)
            Call GetOptionSQLite("S_AutoWorksLic", S_AutoWorksLic.CheckState)
            Call GetOptionSQLite("BC_SQLDB", BC_SQLDB.CheckState)

            G_SQLDB = BC_SQLDB.Checked
            ' With SQL mode on, the company name from GetOption replaces the value just read from
            ' SQLite.
            If BC_SQLDB.Checked = True Then Call GetOption("ComName", TextComNeme.Text, False)

            G_ComName = TextComNeme.Text
            G_serverName = txtServer.Text
            G_dbName = txtDatabase.Text
            ' G_SKSQLName always mirrors the database name.
            G_SKSQLName = G_dbName
            G_dbUser = txtUser.Text
            G_dbPassword = txtPassword.Text
            G_AutoWorksLic = S_AutoWorksLic.Checked

            If G_SQLDB = True Then
                ' Cleared first so each exit below leaves it False. An empty field, a failed
                ' TestDB or a missing SK_CodingOptions table stops loading before G_OptionOK is
                ' set True.
                G_DBConnOK = False
                If G_serverName = "" Or G_dbName = "" Or G_dbUser = "" Or G_dbPassword = "" Then Exit Sub
                If TestDB(G_serverName, G_dbName, G_dbUser, G_dbPassword, False) = False Then Exit Sub
                If TestSQLTable(G_dbName, "SK_CodingOptions") = False Then Exit Sub
            End If

            ' In SQL mode this is reached only after the connection and options table pass their
            ' checks. Outside SQL mode it is set without any test.
            G_OptionOK = True

            Call GetOption("BC_Server2", txtServer2.Text, False)
            Call GetOption("BC_Database2", txtDatabase2.Text, False)
            Call GetOption("BC_User2", txtUser2.Text, False)
            Call GetOption("BC_Password2", txtPassword2.Text, False)
            Call GetOption("txtTable2", txtTable2.Text, False)
            Call GetOption("txtCode2", txtCode2.Text, False)
            Call GetOption("BC_CheckCode2", BC_CheckCode2.CheckState, False)

            Call GetOption("BC_Server3", txtServer3.Text, False)
            Call GetOption("BC_Database3", txtDatabase3.Text, False)
            Call GetOption("BC_User3", txtUser3.Text, False)
            Call GetOption("BC_Password3", txtPassword3.Text, False)
            Call GetOption("txtTable3", txtTable3.Text, False)
            Call GetOption("txtCode3", txtCode3.Text, False)
            Call GetOption("BC_CheckCode3", BC_CheckCode3.CheckState, False)
            Call GetOption("BC_User4", txtUser4.Text, False)
            Call GetOption("BC_Password4", txtPassword4.Text, False)
            Call GetOption("BC_CheckCode4", BC_CheckCode4.CheckState, False)
            ' Copies the third connection's six text boxes into G_dbInfo3 at indexes 0 to 5, in
            ' the order shown.
            G_dbInfo3(0) = txtServer3.Text
            G_dbInfo3(1) = txtDatabase3.Text
            G_dbInfo3(2) = txtUser3.Text
            G_dbInfo3(3) = txtPassword3.Text
            G_dbInfo3(4) = txtTable3.Text
            G_dbInfo3(5) = txtCode3.Text

            'Set 
            Call GetOption("BC_Number", BC_Number.Text, False)
            Call GetOption("BC_CfgName", BC_CfgName.Text, False)
            Call GetOption("BC_CodeStr", BC_CodeStr.Text, False)
            Call GetOption("BC_RandomLen", BC_RandomLen.Text, False)
            Call GetOption("BC_LockCodeSec", BC_LockCodeSec.Text, False)
            Call GetOption("BC_NewCodFile", BC_NewCodFile.Text, False)
            Call GetOption("BC_NewCodProp", BC_NewCodProp.Text, False)
            Call GetOption("BC_NameRule", BC_NameRule.Text, False)
            Call GetOption("BC_NameLen", BC_NameLen.Text, False)
            Call GetOption("BC_NameVal", BC_NameVal.Text, False)

            'Coding
            Call GetOption("BC_Coding", BC_Coding.Text, False)
            Call GetOption("BC_CodingRule", BC_CodingRule.Text, False)
            Call GetOption("BC_CheckCode", BC_CheckCode.CheckState, False)

            Call GetOption("BC_CheckCodeType", BC_CheckCodeType.Text, False)
            Call GetOption("BC_CheckCodeStr", BC_CheckCodeStr.Text, False)
            Call GetOption("BC_LibPath", BC_LibPath.Text, False)

            Call GetOption("BC_SpaceCheck", BC_SpaceCheck.CheckState, False)
            Call GetOption("BC_SpaceClean", BC_SpaceClean.CheckState, False)
            Call GetOption("BC_EmptyReuse", BC_EmptyReuse.CheckState, False)
            Call GetOption("BC_CharCheck", BC_CharCheck.CheckState, False)
            Call GetOption("BC_CodeStrEnable", BC_CodeStrEnable.CheckState, False)
            Call GetOption("BC_NotPopWin", BC_NotPopWin.CheckState, False)
            Call GetOption("BC_RenameMove", BC_RenameMove.CheckState, False)

            'Filter
            Call GetOption("BC_Segment", BC_Segment.CheckState, False)
            Call GetOption("BC_Rename", BC_Rename.Text, False)
            Call GetOption("BC_PathLevel", BC_PathLevel.Text, False)
            Call GetOption("BC_PathInclude", BC_PathInclude.Text, False)
            Call GetOption("BC_PathExclude", BC_PathExclude.Text, False)
            Call GetOption("BC_RefNameOnly", BC_RefNameOnly.CheckState, False)

            Call GetOption("BC_PropReName", BC_PropReName.CheckState, False)
            Call GetOption("BC_ReplaceReName", BC_ReplaceReName.CheckState, False)
            Call GetOption("BC_SearchStr", BC_SearchStr.Text, False)
            Call GetOption("BC_NewStr", BC_NewStr.Text, False)
            Call GetOption("BC_Prefix", BC_Prefix.Text, False)
            Call GetOption("BC_Suffix", BC_Suffix.Text, False)

            Call GetOption("BC_NotResetCode", BC_NotResetCode.CheckState, False)
            Call GetOption("BC_FilterList", BC_FilterList.CheckState, False)

            'Get Coding Table

            If G_OptionOK = False Then Exit Sub
            ' Without the column-definition table, loading stops before the grid is rebuilt and
            ' before G_DBConnOK is set True.
            If TestSQLTable(G_dbName, "SK_SQLTableColumn") = False Then Exit Sub

            TabStr = Nothing
            KeyField = ""
            ' Unless G_RegOK is True, only rows whose ComName equals G_EX_SK are read. Single
            ' quotes are doubled so the value stays one string literal.
            RegSN = " AND ( ComName = N'" & Replace(G_EX_SK, "'", "''") & "')"
            If G_RegOK = True Then RegSN = ""
            sSQL = "SELECT TBColumn FROM SK_SQLTableColumn " & _
                   " WHERE (TBName = N'BC_MainTable') " & RegSN
            TB = G_ExecuteSQL("", sSQL, "", 1)
            If Not TB Is Nothing Then
                If TB.Rows.Count <> 0 Then
                    ' Existing grid rows are cleared only when at least one definition row came
                    ' back, so an empty result keeps the previous grid.
                    Me.DataGridViewCodeInfo.Rows.Clear()
                    For i = 0 To TB.Rows.Count - 1
                        ' Each TBColumn value is split on G_sign_str, and element 0 is skipped.
                        ' With separator S, the value "S a S b S" splits to empty, a, b, empty. So
                        ' j runs 0 to 2, and cells 0, 1 and 2 get a, b and empty.
                        TabStr = Split(TB.Rows(i).Item(0), G_sign_str)
                        Me.DataGridViewCodeInfo.Rows.Add()
                        For j As Integer = 0 To UBound(TabStr) - 1
                            Select Case j
                                Case "2" '类
                                    ' Cells 2, 3 and 4 take a value only if it appears, wrapped in
                                    ' separators on both sides, inside the matching g_BC_MainTable
                                    ' entry. Otherwise the cell stays empty.
                                    If InStr(g_BC_MainTable(2), G_sign_str + TabStr(j + 1) + G_sign_str) <> 0 Then
                                        Me.DataGridViewCodeInfo.Rows(Me.DataGridViewCodeInfo.Rows.Count() - 1).Cells(j).Value = TabStr(j + 1)
                                    End If
                                Case "3" '子类
                                    If InStr(g_BC_MainTable(3), G_sign_str + TabStr(j + 1) + G_sign_str) <> 0 Then
                                        Me.DataGridViewCodeInfo.Rows(Me.DataGridViewCodeInfo.Rows.Count() - 1).Cells(j).Value = TabStr(j + 1)
                                    End If
                                Case "4" '分类
                                    If InStr(g_BC_MainTable(4), G_sign_str + TabStr(j + 1) + G_sign_str) <> 0 Then
                                        Me.DataGridViewCodeInfo.Rows(Me.DataGridViewCodeInfo.Rows.Count() - 1).Cells(j).Value = TabStr(j + 1)
                                    End If
                                Case Else
                                    ' All other columns take the split value without a check.
                                    Me.DataGridViewCodeInfo.Rows(Me.DataGridViewCodeInfo.Rows.Count() - 1).Cells(j).Value = TabStr(j + 1)
                            End Select
                        Next
                    Next
                End If
            End If

            FilterOK = False
            ' g_CustomCol starts with one empty slot and keeps one spare slot at the end while
            ' entries are added.
            ReDim g_CustomCol(1, 0)
            If Me.DataGridViewCodeInfo.Rows.Count <> 0 Then
                For j As Integer = 0 To DataGridViewCodeInfo.Rows.Count - 1
                    ' Rows whose column 4 holds the drop-down list marker become custom columns,
                    ' stored as row index plus 6 with the row's column 5 value. Rows 1 and 3, for
                    ' example, give column numbers 7 and 9.
                    If Me.DataGridViewCodeInfo.Rows(j).Cells(4).Value = "下拉列表" Then
                        '添加列
                        g_CustomCol(0, UBound(g_CustomCol, 2)) = 6 + j
                        g_CustomCol(1, UBound(g_CustomCol, 2)) = DataGridViewCodeInfo.Rows(j).Cells(5).Value
                        ReDim Preserve g_CustomCol(1, UBound(g_CustomCol, 2) + 1)
                        FilterOK = True
                    End If
                Next
            End If

            ' Drops the trailing spare slot. With the two rows above, the upper bound goes from 2
            ' to 1.
            If UBound(g_CustomCol, 2) > 0 Then
                ReDim Preserve g_CustomCol(1, UBound(g_CustomCol, 2) - 1)
            End If
            ' With no drop-down rows the single empty slot is not trimmed, so the array is erased
            ' and left as Nothing.
            If FilterOK = False Then Erase g_CustomCol

            ' Set only when every step above finished without an early exit or exception.
            G_DBConnOK = True


        Catch var As Exception
            ' The exception is shown with the method name and not rethrown, so the flags stay as
            ' they were when it occurred.
            MsgBox(var.Message + "" + vbCrLf + "出错位置：GetSettings")
        End Try
    End Sub

    ''' <summary>
    ''' Saves the main connection to SQLite and makes sure the SQL database and its tables exist. It
    ''' upgrades ID columns when G_VerCheck returns 1 or less, saves the second to fourth connection
    ''' settings, then reloads everything through GetSettings.
    ''' </summary>
    Private Sub btnSaveSQL_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSaveSQL.Click
        Try
            ' Err records the stage reached and is added to the error message. A value of 3, for
            ' example, means the failure came from database or table creation.
            Err = 0
            ' Nothing is saved unless G_RegEdition(3) is True.
            If G_RegEdition(3) = False Then
                MsgBox("MelvoVia批量编码器未获得所需授权。")
                Return
            End If
            If MsgBox("您确定要将数据库设置保存下来吗？", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Return

            Err = 1
            If TestSQLiteTable("SK_Options") = False Then
                CreateSQLOptions()
                ' When the SQLite options table had to be created, nothing is written on this
                ' click.
                Return
            End If
            Err = 2
            Call SetOptionSQLite("Server", txtServer.Text)
            Call SetOptionSQLite("Database", txtDatabase.Text)
            Call SetOptionSQLite("User", txtUser.Text)
            Call SetOptionSQLite("Password", txtPassword.Text)
            Call SetOptionSQLite("S_AutoWorksLic", S_AutoWorksLic.CheckState)
            Call SetOptionSQLite("BC_SQLDB", BC_SQLDB.CheckState)
            G_SQLDB = BC_SQLDB.Checked
            Call SetOptionSQLite("ComName", TextComNeme.Text)
            G_ComName = TextComNeme.Text
            ' In SQL mode the company name goes to both stores, which matches the override order
            ' in GetSettings.
            If BC_SQLDB.Checked = True Then Call SetOption("ComName", TextComNeme.Text)

            G_serverName = txtServer.Text
            G_dbName = txtDatabase.Text
            G_SKSQLName = G_dbName
            G_dbUser = txtUser.Text
            G_dbPassword = txtPassword.Text

            If G_SQLDB = True Then
                ' In SQL mode an empty connection field ends the save here. The SQLite values are
                ' already written, but no SQL object is created and GetSettings does not run.
                If G_serverName = "" Or G_dbName = "" Or G_dbUser = "" Or G_dbPassword = "" Then Exit Sub
            End If

            Err = 3
            ' Each missing object is created in turn, and tables that already exist are left as
            ' they are.
            If TestSQLDB(G_dbName) = False Then CreateSQLDatabase(G_dbName)
            If TestSQLTable(G_dbName, "SK_CodingOptions") = False Then CreateSQLTable_Options(G_dbName)
            If TestSQLTable(G_dbName, "SK_CheckList") = False Then CreateSQLTable_CheckList(G_dbName)
            If TestSQLTable(G_dbName, "SK_SQLTableColumn") = False Then CreateSQLTable_SQLTableColumn(G_dbName)
            If TestSQLTable(G_dbName, "SK_CodeLevelTable") = False Then CreateSQLTable_CodeLevel(G_dbName)
            If TestSQLTable(G_dbName, "SK_CodingCache") = False Then CreateSQLTable_Cache(G_dbName)
            If TestSQLTable(G_dbName, txtTable.Text) = False Then CreateSQLTable_Code(G_dbName)

            Err = 4
            Dim sSQL As String
            If G_SQLDB = True Then
                If G_VerCheck() <= 1 Then
                    ' COL_LENGTH returns NULL for a missing column, and ToString turns that into
                    ' an empty string. So an empty myID means the column is absent.
                    sSQL = "SELECT COL_LENGTH('" + Replace(txtDatabase.Text, "'", "''") + ".dbo.SK_CodeLevelTable', 'ID') "
                    Dim TB As DataTable = G_ExecuteSQL("", sSQL, "", 1)
                    Dim myID As String = TB.Rows(0)(0).ToString
                    If myID = "" Then
                        ' SK_CodeLevelTable gains an ID column when it has none.
                        Call AlterSQLTable(txtDatabase.Text, "SK_CodeLevelTable", "ID", "Int", "追加ID列")
                    End If
                    '编码ID
                    sSQL = "SELECT COL_LENGTH('" + Replace(txtDatabase.Text, "'", "''") + ".dbo." + Replace(txtTable.Text, "'", "''") + "', 'ID') "
                    TB = G_ExecuteSQL("", sSQL, "", 1)
                    myID = TB.Rows(0)(0).ToString
                    If myID <> "" Then
                        ' The code table, SK_LogData and SK_CodingCache are handled the other way:
                        ' an existing ID column is renamed to rowid. Running this again finds no
                        ' ID and does nothing.
                        sSQL = "exec sp_rename '" + Replace(txtTable.Text, "'", "''") + ".ID','rowid' "
                        TB = G_ExecuteSQL("", sSQL, "", 1)
                    End If
                    '日志数据ID
                    sSQL = "SELECT COL_LENGTH('" + Replace(txtDatabase.Text, "'", "''") + ".dbo.SK_LogData', 'ID') "
                    TB = G_ExecuteSQL("", sSQL, "", 1)
                    myID = TB.Rows(0)(0).ToString
                    If myID <> "" Then
                        sSQL = "exec sp_rename 'SK_LogData.ID','rowid' "
                        TB = G_ExecuteSQL("", sSQL, "", 1)
                    End If
                    '缓存ID
                    sSQL = "SELECT COL_LENGTH('" + Replace(txtDatabase.Text, "'", "''") + ".dbo.SK_CodingCache', 'ID') "
                    TB = G_ExecuteSQL("", sSQL, "", 1)
                    myID = TB.Rows(0)(0).ToString
                    If myID <> "" Then
                        sSQL = "exec sp_rename 'SK_CodingCache.ID','rowid' "
                        TB = G_ExecuteSQL("", sSQL, "", 1)
                    End If
                End If
            End If
            ' SK_Version is created whether or not SQL mode is on and whatever the version check
            ' returned.
            If TestSQLTable(G_dbName, "SK_Version") = False Then
                sSQL = "Create Table SK_Version ( " & vbCr & _
                        "  Version nvarchar(20), " & vbCr & _
                        "  Description nvarchar(200), " & vbCr & _
                        "  SN nvarchar(50), " & vbCr & _
                        "  Mark nvarchar(50), " & vbCr & _
                        "  Date DATE, " & vbCr & _
                        "  Company nvarchar(100) " & vbCr & _
                        ") "
                Call G_ExecuteSQL("", sSQL, "", 1)
            End If
            Err = 5
            Call SetOption("txtTable", txtTable.Text)
            Call SetOption("txtCode", txtCode.Text)

            Call SetOption("BC_Server2", txtServer2.Text)
            Call SetOption("BC_Database2", txtDatabase2.Text)
            Call SetOption("BC_User2", txtUser2.Text)
            Call SetOption("BC_Password2", txtPassword2.Text)
            Call SetOption("txtTable2", txtTable2.Text)
            Call SetOption("txtCode2", txtCode2.Text)
            Call SetOption("BC_CheckCode2", BC_CheckCode2.CheckState)

            Call SetOption("BC_Server3", txtServer3.Text)
            Call SetOption("BC_Database3", txtDatabase3.Text)
            Call SetOption("BC_User3", txtUser3.Text)
            Call SetOption("BC_Password3", txtPassword3.Text)
            Call SetOption("txtTable3", txtTable3.Text)
            Call SetOption("txtCode3", txtCode3.Text)
            Call SetOption("BC_CheckCode3", BC_CheckCode3.CheckState)
            Call SetOption("BC_User4", txtUser4.Text)
            Call SetOption("BC_Password4", txtPassword4.Text)
            Call SetOption("BC_CheckCode4", BC_CheckCode4.CheckState)

            ' Reloading applies the saved values to the globals, tests the connection again and
            ' rebuilds the grid and g_CustomCol.
            Call GetSettings()

        Catch var As Exception
            MsgBox(var.Message + "" + vbCrLf + "出错位置：btnSaveSQL-" & Err)
        End Try
    End Sub
End Class
