' Reads and writes SolidWorks custom properties through the Document Manager API, and records part
' codes in SQL tables during batch coding. SetSpecialList prepares the file grid: it fills
' serial-number and modification-time columns and unchecks rows that fail the current filter.
' GetFileProp, SetDocProperty and SetCutList open a document, read or change its properties, then
' close it. GetFileProp relies on the shared g_dmDocMgr, which SetCutList reassigns. A short-lived
' SK_CodingCache table holds code reservations: AddCodingCache inserts one, CheckCodingCache
' expires stale or same-host rows and then looks for the code. The class-level Err value records
' the current step so error messages show where a failure happened.
Imports XtCodeLib
Imports SolidWorks.Interop.swdocumentmgr
Imports System.IO
Partial Public Class BatchCoding
    Inherits System.Windows.Forms.Form

#Region " 批量添加属性 "
    ''' <summary>
    ''' Finds the grid columns for the "默认序号" (serial) and "修改日期" (modified date) entries in
    ''' DataGridViewCodeInfo. Each column index is that row's index plus 6. The method numbers every
    ''' file row, writes each file's last write time, and then unchecks rows that fail either the
    ''' code-suffix filter or the today-only filter.
    ''' </summary>
    Private Sub SetSpecialList()
        Try
            Err = 0
            If DataGridViewFiles.Rows.Count = 0 Then Exit Sub
            ' An empty path in the first row is treated as an unloaded grid, so nothing is filled
            ' or unchecked.
            If DataGridViewFiles.Rows(0).Cells(iCodePath).Value = "" Then Exit Sub

            ' iPos stays -1 when no serial row exists, and the serial column is then left
            ' untouched.
            Dim m As Integer, iPos As Integer = -1, iNum1 As String = ""
            m = DataGridViewFiles.Rows.Count
            For k = 0 To DataGridViewCodeInfo.Rows.Count - 1
                If DataGridViewCodeInfo.Rows(k).Cells(3).Value = "默认序号" Then
                    ' Example: if "默认序号" sits in code-info row 2, serials go into file-grid column
                    ' 8.
                    iPos = k + 6
                End If
                If DataGridViewCodeInfo.Rows(k).Cells(3).Value = "修改日期" Then
                    iTime = k + 6
                End If
            Next
            Err = 1
            For i = 0 To m - 1
                Err = 2
                If iPos <> -1 Then
                    ' Serials are 1-based in grid order: row 0 gets 1, row 1 gets 2.
                    DataGridViewFiles.Rows(i).Cells(iPos).Value = i + 1
                End If
                If iTime <> -1 Then
                    iNum1 = DataGridViewFiles.Rows(i).Cells(iCodePath).Value
                    ' A path ending in the "[W]" marker is cut with GetLeftStr2 at "[" before the
                    ' file time is read, so the marker is not passed to File.GetLastWriteTime.
                    If Strings.Right(iNum1, 3) = ("[W]") Then
                        iNum1 = GetLeftStr2(iNum1, "[", True)
                    End If
                    DataGridViewFiles.Rows(i).Cells(iTime).Value = File.GetLastWriteTime(iNum1)
                End If
            Next
            '去除不符合编码规则的文件
            Err = 6
            ' m is reused here as the length of the required suffix; when the suffix box is empty,
            ' the date filter runs instead.
            m = Len(BC_NewCodFile.Text)
            If m > 0 Then
                Err = 6.1
                For i = 0 To DataGridViewFiles.Rows.Count - 1
                    iNum1 = DataGridViewFiles.Rows(i).Cells(iCodePath).Value
                    If Strings.Right(iNum1, 3) = ("[W]") Then
                        iNum1 = GetLeftStr2(iNum1, "[", True)
                    End If
                    If DataGridViewFiles.Rows(i).Cells(0).Value = True Then
                        ' The part of the path left of "." must end with the suffix text. Example:
                        ' suffix "-A" and path "D:\p\X100-A.SLDPRT" give "D:\p\X100-A", so the row
                        ' stays checked; with "X100-B" it is unchecked.
                        If Strings.Right(GetLeftStr2(iNum1, ".", True), m) <> BC_NewCodFile.Text Then
                            DataGridViewFiles.Rows(i).Cells(0).Value = False
                        End If
                    End If
                Next
            Else
                Err = 6.2
                ' The date filter only runs when a modified-date column was found, and it only
                ' unchecks rows, never checks them.
                If iTime > 0 Then
                    For i = 0 To DataGridViewFiles.Rows.Count - 1
                        If DataGridViewFiles.Rows(i).Cells(0).Value = True Then
                            ' The current time is formatted and parsed back so both sides are
                            ' dates. A file modified three days ago gives 3 and is unchecked; one
                            ' modified an hour ago gives 0 and stays checked.
                            If DateDiff("D", DataGridViewFiles.Rows(i).Cells(iTime).Value, _
                                        Format(Now(), "yyyy/MM/dd HH:mm:ss")) > 0 Then
                                DataGridViewFiles.Rows(i).Cells(0).Value = False
                            End If
                        End If
                    Next
                End If
            End If


        Catch ex As Exception
            ' Err shows the last step reached, for example 6.1 while applying the suffix filter.
            MsgBox(ex.Message & vbCrLf & "错误位置：SetSpecialList" & "-" & CStr(Err))
        End Try
    End Sub

    ''' <summary>
    ''' Returns the trimmed value of a custom property. A configuration-level value wins; when it is
    ''' empty, the file-level value is used. On any exception the user sees a message, the document
    ''' is closed and "" is returned. GetDocType gives the document type, and the document is opened
    ''' through the shared g_dmDocMgr, so that object must exist before the call.
    ''' </summary>
    Private Function GetFileProp(ByVal path As String, ByVal prpname As String, ByVal cfgname As String) As String
        GetFileProp = ""
        Dim Doc As SwDMDocument18 = Nothing
        Try
            Err = 0
            Dim docType As Long
            Dim cfgMgr As SwDMConfigurationMgr
            Dim Config As SwDMConfiguration14
            Dim ret As SwDmDocumentOpenError
            Dim ConfigurationNames As Object = Nothing
            Dim CustomPropertyNames As Object = Nothing
            Dim CustomPropertyValues As Object = Nothing
            Dim CustomValueTypes As Object = Nothing

            Dim CustomPropertyNames1 As Object = Nothing
            Dim CustomPropertyValues1 As Object = Nothing
            Dim CustomValueTypes1 As Object = Nothing
            Dim LinkToProperty As Object = Nothing
            Err = 1
            docType = GetDocType(path)

            'Open Document     
            Doc = g_dmDocMgr.GetDocument(path, docType, True, ret)
            cfgMgr = Doc.ConfigurationManager

            ' With "[自定义配置]" only file-level properties are read; the configuration arrays stay
            ' Nothing, so the later fallback branch returns the file-level value.
            If BC_CfgName.Text = "[自定义配置]" Then
                Doc.GetAllCustomPropertyNamesAndValues(CustomPropertyNames1, CustomValueTypes1, CustomPropertyValues1, LinkToProperty)
            Else
                ' A concrete configuration name typed in BC_CfgName overrides the cfgname
                ' argument. An empty box or the current/all placeholders keep the caller's name.
                If BC_CfgName.Text <> "" And BC_CfgName.Text <> "[当前配置]" And BC_CfgName.Text <> "[所有配置]" Then
                    cfgname = BC_CfgName.Text
                End If
                ' Err is set to a message naming the configuration before the lookup. If the
                ' configuration is missing, the call that follows fails and this text appears in
                ' the error box.
                Err = "配置【" & cfgname & "】不存在。"
                Config = cfgMgr.GetConfigurationByName(cfgname)
                Err = "2"
                Config.GetAllCustomPropertyNamesAndValues( _
                                            CustomPropertyNames, _
                                            CustomValueTypes, _
                                            CustomPropertyValues, _
                                            LinkToProperty)
                Doc.GetAllCustomPropertyNamesAndValues(CustomPropertyNames1, CustomValueTypes1, CustomPropertyValues1, LinkToProperty)
            End If

            ' Precedence example: configuration value "  " trims to "", file value "A1" exists, so
            ' "A1" is returned. A configuration value "B2" would be returned without checking the
            ' file level.
            If CustomPropertyNames IsNot Nothing Then
                GetFileProp = GetPropValueFormPropName(prpname, CustomPropertyNames, CustomPropertyValues).Trim
                If CustomPropertyNames1 IsNot Nothing Then
                    If GetFileProp = "" Then
                        GetFileProp = GetPropValueFormPropName(prpname, CustomPropertyNames1, CustomPropertyValues1).Trim
                    End If
                End If
            Else
                If CustomPropertyNames1 IsNot Nothing Then
                    GetFileProp = GetPropValueFormPropName(prpname, CustomPropertyNames1, CustomPropertyValues1).Trim
                End If
            End If
            'Close Doc
            Doc.CloseDoc()


            Err = "#GetFileProp#"
        Catch ex As Exception
            ' The document is closed on failure too, so the file is not left held by the Document
            ' Manager.
            If Doc IsNot Nothing Then Doc.CloseDoc()
            MsgBox(ex.Message & vbCrLf & "错误位置：" & "GetFileProp" & "-" & Err)
        End Try
    End Function

    ''' <summary>
    ''' Matches the name case-insensitively against every entry and keeps scanning, so the last
    ''' match wins. An empty name, or no names, returns "". pValues must have at least as many
    ''' entries as pNames.
    ''' </summary>
    Private Function GetPropValueFormPropName(ByVal pName As String, ByVal pNames() As String, ByVal pValues As String()) As String
        GetPropValueFormPropName = ""
        Dim i As Integer
        If pName <> "" And Not pNames Is Nothing Then
            For i = 0 To UBound(pNames)
                If pName.ToUpper = pNames(i).ToUpper Then
                    GetPropValueFormPropName = pValues(i)
                End If
            Next
        End If
    End Function

    ''' <summary>
    ''' Records one code/file/configuration/path row in the code table unless an identical row
    ''' already exists. Only column 0 of VarList is used: row 3 holds the code and row 2 the
    ''' configuration. g_Input_OK is reset to True and drops to False on any exception.
    ''' </summary>
    Private Sub AddSqlCodeTable(ByVal FilePath As String, ByVal VarList(,) As String)
        g_Input_OK = True
        Dim SqlStr, tbname As String
        Dim Dt As DataTable
        Try
            tbname = "SK_CodeTable"
            ' With G_SQLDB set, the table name comes from txtTable instead of the default
            ' SK_CodeTable.
            If G_SQLDB Then
                tbname = txtTable.Text
            End If
            ' Single quotes in each value are doubled so they stay inside the N'...' literals.
            ' Example: "b'c.SLDPRT" becomes "b''c.SLDPRT". The file-name column is compared with
            ' the piece GetRightStr2 takes after "\".
            SqlStr = "SELECT Code  FROM " & tbname & " WHERE (Code = N'" & Replace(VarList(3, 0), "'", "''") & "') AND (FileName = N'" & Replace(GetRightStr2(FilePath, "\", True), "'", "''") & "') AND (Config = N'" & Replace(VarList(2, 0), "'", "''") & "') AND (FilePath = N'" & Replace(FilePath, "'", "''") & "') "
            ' Err holds the SQL text so a failure message shows the exact statement.
            Err = SqlStr
            Dt = G_ExecuteSQL("", SqlStr, Err, 1)
            ' A Nothing result is handled like an empty one, so the insert still runs when the
            ' lookup returns no table.
            If Dt Is Nothing OrElse Dt.Rows.Count = 0 Then
                ' The DateTime column receives CStr(Now()), which follows the machine's current
                ' date format.
                SqlStr = "INSERT INTO " & tbname _
                                & " (Code, FileName, Config, FilePath, Creator, HostName, DateTime, ComName) " _
                                & " VALUES (N'" & Replace(VarList(3, 0), "'", "''") & "', N'" & Replace(GetRightStr2(FilePath, "\", True), "'", "''") & "', N'" _
                                & Replace(VarList(2, 0), "'", "''") & "', N'" & Replace(FilePath, "'", "''") & "', N'" _
                                & Replace(G_UserName, "'", "''") & "', N'" & Replace(G_HostName, "'", "''") & "', N'" & CStr(Now()) & "', N'" & Replace(G_ComName, "'", "''") & "')"
                Err = SqlStr
                G_ExecuteSQL("", SqlStr, Err, 1)
            End If
        Catch ex As Exception
            g_Input_OK = False
            MsgBox(ex.Message & vbCrLf & "Err: AddSqlCodeTable" & Err)
        End Try

    End Sub

    ''' <summary>
    ''' Returns True when an external database, configured in the second set of server, database,
    ''' user and password boxes, already has a row whose code column equals CodeNumber. It returns
    ''' False without querying when G_RegEdition(2) is off, and also on error. The column and table
    ''' names from txtCode2 and txtTable2 go into the query exactly as typed.
    ''' </summary>
    Private Function CheckCodingSql(ByVal CodeNumber As String) As Boolean
        CheckCodingSql = False
        Dim dt As DataTable
        Dim sqlstr, strDB As String, rowi As Integer
        Try
            If Not G_RegEdition(2) Then Exit Function
            rowi = 0
            strDB = "Persist Security Info=False;" & _
                                    "Data Source=" & txtServer2.Text & ";" & _
                                    "Initial Catalog=" & txtDatabase2.Text & ";" & _
                                    "User ID=" & txtUser2.Text & ";" & _
                                    "Password=" & txtPassword2.Text
            sqlstr = "SELECT " & txtCode2.Text & " FROM " & txtTable2.Text & " WHERE (" & txtCode2.Text & " = N'" & Replace(CodeNumber, "'", "''") & "') "
            dt = G_ExecuteSQL(strDB, sqlstr, "", 1)
            If dt Is Nothing OrElse dt.Rows.Count = 0 Then
            Else
                CheckCodingSql = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "错误位置：CheckCodingSql")
        End Try
    End Function
    ''' <summary>
    ''' Reports whether another host has reserved CodeNumber within the lock window. It first
    ''' deletes entries older than BC_LockCodeSec seconds, then every entry from this host, and only
    ''' then looks for the code. Because of that order, this host's own earlier reservations never
    ''' block it. Example: with a 60-second lock, a 75-second-old entry is removed, while a
    ''' 30-second-old entry from another host with the same code returns True.
    ''' </summary>
    Private Function CheckCodingCache(ByVal CodeNumber As String) As Boolean
        CheckCodingCache = False
        Dim dt As DataTable
        Dim sqlstr, strDB As String, rowi, iTime2 As Integer
        Dim ID As String
        Try
            If Not G_RegEdition(2) Then Exit Function
            rowi = 0
            strDB = "Persist Security Info=False;" & _
                                   "Data Source=" & G_serverName & ";" & _
                                   "Initial Catalog=" & G_dbName & ";" & _
                                   "User ID=" & G_dbUser & ";" & _
                                   "Password=" & G_dbPassword
            '删除超时
            Err = 1
            sqlstr = "SELECT rowid, DateTime  FROM SK_CodingCache "
            dt = G_ExecuteSQL(strDB, sqlstr, "", 1)
            If Not (dt Is Nothing OrElse dt.Rows.Count = 0) Then
                For i = 0 To dt.Rows.Count - 1
                    ' Age is measured in whole seconds from the stored DateTime to now. An empty
                    ' lock box gives Val 0, so every entry that is not in the future is deleted.
                    iTime2 = DateDiff("s", dt.Rows(i).Item(1), Now)
                    If iTime2 >= Val(BC_LockCodeSec.Text) Then
                        ' The rowid value is converted to Integer for DelCodingCache.
                        DelCodingCache(dt.Rows(i).Item(0))
                    End If
                Next
            End If
            Err = 2
            '删除当前主机数据
            sqlstr = "SELECT rowid  FROM SK_CodingCache  WHERE (HostName = N'" & Replace(G_HostName, "'", "''") & "') "
            dt = G_ExecuteSQL(strDB, sqlstr, "", 1)
            ID = Nothing
            If Not (dt Is Nothing OrElse dt.Rows.Count = 0) Then
                For i = 0 To dt.Rows.Count - 1
                    DelCodingCache(dt.Rows(i).Item(0))
                Next
            End If

            '查找数据库中是否有相同的编码
            Err = 3
            ' The result is reset before the final lookup, so only that query decides the return
            ' value.
            CheckCodingCache = False
            sqlstr = "SELECT Code  FROM SK_CodingCache  WHERE (Code = N'" & Replace(CodeNumber, "'", "''") & "') "
            dt = G_ExecuteSQL(strDB, sqlstr, "", 1)
            If Not (dt Is Nothing OrElse dt.Rows.Count = 0) Then
                CheckCodingCache = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "错误位置：CheckCodingCache" & "-" & Err)
        End Try
    End Function

    ''' <summary>
    ''' Deletes a single cache row by its numeric rowid. The id is formatted with CStr and needs no
    ''' quoting, and errors only raise a message box.
    ''' </summary>
    Private Sub DelCodingCache(ByVal ID As Integer)
        Try
            Dim sqlstr As String
            Dim strDB As String = "Persist Security Info=False;" & _
                                  "Data Source=" & G_serverName & ";" & _
                                  "Initial Catalog=" & G_dbName & ";" & _
                                  "User ID=" & G_dbUser & ";" & _
                                  "Password=" & G_dbPassword

            sqlstr = "DELETE FROM SK_CodingCache " & _
                    " WHERE (rowid = " & CStr(ID) & ")  "
            G_ExecuteSQL("", sqlstr, "", 1)
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "错误位置：DelCodingCache")
        End Try
    End Sub

    ''' <summary>
    ''' Reserves a code in SK_CodingCache with the user, host and current time. CheckCodingCache
    ''' ages entries by that time and clears them by HostName. G_ComName is stored in the DBName
    ''' column, and nothing is written when G_RegEdition(2) is off.
    ''' </summary>
    Private Sub AddCodingCache(ByVal CodeNumber As String)
        Try
            If Not G_RegEdition(2) Then Exit Sub
            Dim sqlstr, PropName, strDB As String
            PropName = "CodeNumber"
            strDB = "Persist Security Info=False;" & _
                                   "Data Source=" & G_serverName & ";" & _
                                   "Initial Catalog=" & G_dbName & ";" & _
                                   "User ID=" & G_dbUser & ";" & _
                                   "Password=" & G_dbPassword

            sqlstr = "INSERT INTO SK_CodingCache " _
                            & " (Code, Creator, HostName, DateTime, DBName) " _
                            & " VALUES (N'" & Replace(CodeNumber, "'", "''") & "', N'" _
                            & Replace(G_UserName, "'", "''") & "', N'" & Replace(G_HostName, "'", "''") & "', N'" & CStr(Now()) & "', N'" & Replace(G_ComName, "'", "''") & "')"
            G_ExecuteSQL("", sqlstr, "", 1)
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "错误位置：AddCodingCache")
        End Try
    End Sub

    ''' <summary>
    ''' Writes a batch of text custom properties into one SolidWorks file and saves it. Each VarList
    ''' column is one property: row 1 is the name, row 2 the target (all configurations, file level,
    ''' or a configuration name) and row 3 the value. It uses its own class factory and application
    ''' rather than g_dmDocMgr, and it sets g_Input_OK to False on a version mismatch or any
    ''' failure.
    ''' </summary>
    Private Sub SetDocProperty(ByVal FilePath As String, ByVal VarList(,) As String)
        Dim Err1 As Double = 0
        g_Input_OK = True

        Dim swApp As SwDMClassFactory
        Dim App As SwDMApplication
        Dim Doc As SwDMDocument18
        Dim ErrCode, swFileType As Long
        Dim ErrCode1 As SwDmDocumentOpenError
        Dim cfgMgr As SwDMConfigurationMgr
        Dim Config As SwDMConfiguration14
        Dim CfgNames As String()
        Dim i As Integer
        Dim ii As Object
        Dim swVer, ReplaceStr As String
        Try
            Config = Nothing
            CfgNames = Nothing
            ii = Nothing
            swVer = ""
            Dim icode As Integer = -1
            Dim iMass As Integer = -1
            If FilePath = "" Then Exit Sub
            ' The type is found with InStr anywhere in the uppercased path, not only at the end. A
            ' path with none of the three markers returns with no message and g_Input_OK still
            ' True.
            If InStr(UCase(FilePath), "SLDPRT") > 0 Then
                swFileType = SwDmDocumentType.swDmDocumentPart
            ElseIf InStr(UCase(FilePath), "SLDASM") > 0 Then
                swFileType = SwDmDocumentType.swDmDocumentAssembly
            ElseIf InStr(UCase(FilePath), "SLDDRW") > 0 Then
                swFileType = SwDmDocumentType.swDmDocumentDrawing
            Else
                swFileType = 0
                Exit Sub
            End If
            Err1 = 0
            ' Dir returns "" for a missing file, which is skipped silently.
            If Dir(FilePath) <> "" Then
                swApp = CreateObject("SwDocumentMgr.SwDMClassFactory") '创建API控件
                'Instantiate SwDM Application object
                App = swApp.GetApplication(sLicenseKey)
                ' Err1 values between 1 and 2 mark the open and read steps. A failure there is
                ' reported as an old-version or file-in-use message instead of the raw exception.
                Err1 = 1.1

                Doc = App.GetDocument(FilePath, swFileType, False, ErrCode1) '获取操作对象

                Err1 = 1.2
                swVer = Doc.GetVersion
                ' A document older than g_SWVersion stops the import: the file is closed unsaved
                ' and the caller sees g_Input_OK as False.
                If swVer < g_SWVersion Then
                    g_Input_OK = False
                    MsgBox("发现错误，导入中止。" & vbCrLf _
                            & "请确保模型文件（" & FilePath & "）是SOLIDWORKS 2014版之后创建或保存的， 并且没有在程序中打开。")
                    Doc.CloseDoc()
                    Exit Sub
                End If
                Err1 = 1.3
                cfgMgr = Doc.ConfigurationManager
                Err1 = 1.4
                CfgNames = cfgMgr.GetConfigurationNames
                Err1 = 2
                ReplaceStr = GetRightStr2(FilePath, "\", True)
                For j = 0 To UBound(VarList, 2)
                    ' "[ALL]" (any case) or "[所有配置]" writes the property into every configuration
                    ' and then also at file level.
                    If VarList(2, j).ToUpper = "[ALL]" Or VarList(2, j) = "[所有配置]" Then

                        For i = 0 To UBound(CfgNames)
                            If iMass <> -1 And Val(VarList(0, j)) = iMass Then
                                VarList(3, j) = """SW-Mass@@" & CfgNames(i) & "@" & ReplaceStr & """"
                            End If
                            If Strings.Right(ReplaceStr, 7).ToUpper = ".SLDPRT" Then
                                If icode <> -1 And Val(VarList(0, j)) = icode Then
                                    VarList(3, j) = """SW-Material@@" & CfgNames(i) & "@" & ReplaceStr & """"
                                End If
                            End If
                            Config = cfgMgr.GetConfigurationByName(CfgNames(i))
                            ' Add and then Set are both called, so a property that already exists
                            ' still ends with the new value.
                            Config.AddCustomProperty(VarList(1, j), SwDmCustomInfoType.swDmCustomInfoText, VarList(3, j))
                            Config.SetCustomProperty(VarList(1, j), VarList(3, j))
                        Next i
                        If iMass <> -1 And Val(VarList(0, j)) = iMass Then
                            VarList(3, j) = """SW-Mass@" & ReplaceStr & """"
                        End If
                        If Strings.Right(ReplaceStr, 7).ToUpper = ".SLDPRT" Then
                            If icode <> -1 And Val(VarList(0, j)) = icode Then
                                VarList(3, j) = """SW-Material@" & ReplaceStr & """"
                            End If
                        End If
                        Doc.AddCustomProperty(VarList(1, j), SwDmCustomInfoType.swDmCustomInfoText, VarList(3, j))
                        Doc.SetCustomProperty(VarList(1, j), VarList(3, j))
                    ElseIf VarList(2, j) = "[自定义配置]" Or VarList(2, j) = "" Or VarList(2, j) = "@" Then
                        Doc.AddCustomProperty(VarList(1, j), SwDmCustomInfoType.swDmCustomInfoText, VarList(3, j))
                        Doc.SetCustomProperty(VarList(1, j), VarList(3, j))

                    Else
                        ' Any other target is used as a configuration name.
                        Config = cfgMgr.GetConfigurationByName(VarList(2, j))
                        Config.AddCustomProperty(VarList(1, j), SwDmCustomInfoType.swDmCustomInfoText, VarList(3, j))
                        Config.SetCustomProperty(VarList(1, j), VarList(3, j))
                    End If
                Next
                ' Changes are kept only after Save, and CloseDoc releases the file.
                ErrCode = Doc.Save
                Doc.CloseDoc()
            End If
        Catch ex As Exception
            g_Input_OK = False
            If Doc IsNot Nothing Then Doc.CloseDoc()
            If Err1 > 0 And Err1 < 2 Then
                MsgBox("发现错误，导入中止 - " & Err1 & vbCrLf _
                       & "请确保模型文件（" & FilePath & "）是SOLIDWORKS 2014版之后创建或保存的， 并且没有在程序中打开。")
            Else
                MsgBox(ex.Message & vbCrLf & "Err: SetDocProperty2" & "-" & Err1)
            End If
        End Try


    End Sub

    ''' <summary>
    ''' Opens a part file and replaces properties on the first cut-list item whose name matches
    ''' ListItemName exactly, including case. Each property is deleted and then re-added, so any old
    ''' value or type is replaced by text. The file is saved even when no item matched. This method
    ''' reassigns the shared g_dmDocMgr, which GetFileProp later uses.
    ''' </summary>
    Private Sub SetCutList(ByVal FileName As String, ByVal ListItemName As String, ByVal VarList(,) As String)
        Dim swDoc As SwDMDocument18
        Dim ret As SwDmDocumentOpenError
        Dim docType As SwDmDocumentType
        Dim swCutList As SwDMCutListItem2
        Dim status As Long = 0
        Dim CutListItems As Object
        Dim CfgNames As String = ""

        Try
            docType = SwDmDocumentType.swDmDocumentPart

            g_dmDocMgr = g_dmClassFact.GetApplication(sLicenseKey)

            swDoc = g_dmDocMgr.GetDocument(FileName, docType, False, ret)
            CutListItems = swDoc.GetCutListItems2()
            For k = 0 To UBound(CutListItems)
                swCutList = CutListItems(k)
                If swCutList.Name = ListItemName Then
                    For j = 0 To UBound(VarList, 2)
                        swCutList.DeleteCustomProperty(VarList(1, j))
                        swCutList.AddCustomProperty(VarList(1, j), SwDmCustomInfoType.swDmCustomInfoText, VarList(3, j))

                    Next

                    ' Only the first matching item is changed; later items with the same name keep
                    ' their properties.
                    Exit For
                End If
            Next
            status = swDoc.Save

            swDoc.CloseDoc()

        Catch ex As Exception
            If swDoc IsNot Nothing Then swDoc.CloseDoc()
            MsgBox(ex.Message & vbCrLf & "Err: SetCutList")
        End Try
    End Sub

    ''' <summary>
    ''' Maps a path to a Document Manager type by its extension, ignoring case. Example: "a.sldasm"
    ''' gives the assembly type. An empty name or any other extension gives swDmDocumentUnknown.
    ''' </summary>
    Private Function GetDocType(ByVal name As String) As SwDmDocumentType
        GetDocType = SwDmDocumentType.swDmDocumentUnknown
        If name = "" Then Exit Function

        name = name.ToUpper()

        If name.EndsWith(".SLDPRT") Then
            GetDocType = SwDmDocumentType.swDmDocumentPart
        ElseIf name.EndsWith(".SLDASM") Then
            GetDocType = SwDmDocumentType.swDmDocumentAssembly
        ElseIf name.EndsWith(".SLDDRW") Then
            GetDocType = SwDmDocumentType.swDmDocumentDrawing
        Else
            Exit Function
        End If

        Return GetDocType
    End Function

#End Region '批量添加自定义属性

End Class
