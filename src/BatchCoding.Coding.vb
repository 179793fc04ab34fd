' Assigns serial codes to the rows of a file grid and fills that grid from SolidWorks custom
' properties read through the Document Manager. GetFinalList runs per row: it opens each file,
' records its configurations, and copies the code property and each mapped property into grid
' columns 6 onward, one column per row of DataGridViewCodeInfo. GetCoding builds the code prefix
' and serial length for a row, using GetCodeStr and GetCodeInfo to resolve <name> placeholders
' from those columns. It then validates the prefix, optionally detects an existing code, and asks
' GetCodeNumber for the first free serial. GetCodeNumber checks each candidate against the
' existing-code check, SQLite and a session cache. Failures are reported by message box or a
' status cell, and the methods then return an empty string.
Imports SolidWorks.Interop.swdocumentmgr
Imports Microsoft.Office.Interop
Imports System.Data.SQLite
Imports System.IO
Imports System.Management

Partial Public Class BatchCoding
    Inherits System.Windows.Forms.Form

    '获取引用值
    Private Function GetQuoteValue(ByVal row As Integer, ByVal str As String) As String
        ' On any exception the message is shown and the empty string is returned.
        Dim outStr As String = ""
        Try
            Dim QuoteStr As String = str       '文件引用
            ' Row 0 holds placeholder names and row 1 their values. The single initial column
            ' keeps UBound defined when the text has no brackets.
            Dim QuoteNControl(,) As String = New String(1, 0) {}
            Dim j As Integer = -1
            ' The loop runs while a "[" exists and the first "]" comes after it. Each pass removes
            ' every occurrence of the found "[name]" from the working copy, so repeats are
            ' collected once; "[A]-[B]-[A]" yields A and B.
            Do While InStr(QuoteStr, "[") > 0 And InStr(QuoteStr, "]") > InStr(QuoteStr, "[")
                j = j + 1
                ReDim Preserve QuoteNControl(1, j)
                QuoteNControl(0, j) = PublicVariables.GetStrIn2Sign(QuoteStr, "[", "]")
                QuoteStr = Replace(QuoteStr, "[" & QuoteNControl(0, j) & "]", "")
            Loop
            ' Substitution starts again from the original text, because the working copy was
            ' stripped during collection.
            QuoteStr = str
            For i As Integer = 0 To UBound(QuoteNControl, 2)
                QuoteNControl(1, i) = ""
                ' Column 0 is skipped. A name is matched exactly against header text, and the
                ' first match wins. A name with no matching column gets "", so its placeholder is
                ' simply removed.
                For col As Integer = 1 To DataGridViewFiles.Columns.Count - 1
                    If QuoteNControl(0, i) = DataGridViewFiles.Columns(col).HeaderText Then
                        QuoteNControl(1, i) = DataGridViewFiles.Rows(row).Cells(col).Value
                        Exit For
                    End If
                Next
                QuoteStr = Replace(QuoteStr, "[" & QuoteNControl(0, i) & "]", QuoteNControl(1, i))
            Next
            outStr = QuoteStr
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "错误位置：GetQuoteValue")
        End Try
        Return outStr
    End Function

    '获取流水码和识别码
    Private Function GetCoding(ByVal row As Integer) As String
        Dim RamStart As Integer
        Dim outStr As String = ""
        Try
            Dim CodeStart As String
            Dim CodeRamLen As Integer
            Dim RamMAX As String = "9"
            Dim ifRep As Boolean = False
            Dim ifStatus As Boolean = True
            Dim RamStaNum As Integer = 0
            Dim CodeEndStr As String = ""
            ' Err holds a step marker that is appended to the error message, so a failure can be
            ' located within this long method.
            Err = 0

            '获取当前零件的流水码
            CodeStart = ""
            CodeRamLen = 0
            ' Per-row prefix and length are used only when their column indices are positive. The
            ' BC_CodeStr and BC_RandomLen templates fill in empty values, or replace them entirely
            ' when BC_CodeStrEnable is checked.
            If g_CodeStrCol > 0 Then CodeStart = DataGridViewFiles.Rows(row).Cells(g_CodeStrCol).Value
            If g_CodeRamLen > 0 Then CodeRamLen = DataGridViewFiles.Rows(row).Cells(g_CodeRamLen).Value
            If CodeStart = "" Or BC_CodeStrEnable.Checked = True Then CodeStart = GetCodeStr(row, BC_CodeStr.Text)
            If CodeRamLen = 0 Or BC_CodeStrEnable.Checked = True Then
                ' A length containing "<" is a per-row template, and Val converts the resolved
                ' text. If "<3>" resolves to "4" the length is 4; non-numeric text gives 0.
                If InStr(BC_RandomLen.Text, "<") Then
                    CodeRamLen = Val(GetCodeStr(row, BC_RandomLen.Text))
                Else
                    CodeRamLen = Val(BC_RandomLen.Text)
                End If
            End If
            '检测流水码长度
            Err = 1
            ' A zero length unchecks the row's column 0, marks its status, and yields no code.
            If CodeRamLen = 0 Then
                DataGridViewFiles.Rows(row).Cells(0).Value = False
                DataGridViewFiles.Rows(row).Cells(iStatus).Value = "#流水号Err#"
                Return outStr
            End If

            '检测编码是否已存在
            Err = 2
            ' BC_CheckCodeType has the form "prop=value|prop=value". Each listed property is read
            ' from the file's configuration; for "State=Released", a file whose State is
            ' "Released" sets ifRep. Slot 0 of checkStr is reserved for the code property, which
            ' is why entries are stored at 1+i.
            If BC_CheckCode.Checked = True Then
                Dim checkStr(,) As String = New String(2, 1) {}
                Dim checkArray() As String
                If BC_CheckCodeStr.Text <> "" And BC_CheckCodeType.Text <> "" Then
                    Err = 2.1
                    checkArray = Split(BC_CheckCodeType.Text, "|")
                    ReDim checkStr(2, 1 + UBound(checkArray))
                    Err = 2.2
                    For i As Integer = 0 To UBound(checkArray)
                        checkStr(0, 1 + i) = PublicVariables.GetLeftStr(checkArray(i), "=", True)
                        checkStr(1, 1 + i) = GetFileProp(DataGridViewFiles.Rows(row).Cells(iCodePath).Value, checkStr(0, 1 + i), DataGridViewFiles.Rows(row).Cells(iConfig).Value)
                        checkStr(2, 1 + i) = PublicVariables.GetRightStr(checkArray(i), "=", True)
                    Next
                    Err = 2.3
                    For i As Integer = 1 To UBound(checkStr, 2)
                        If checkStr(1, i) = checkStr(2, i) Then
                            ifRep = True
                            Exit For
                        End If
                    Next
                    Err = 2.4
                    ' When a condition matches, the property named by BC_CheckCodeStr is read. If
                    ' CheckCodeMaxNumber reports that code as already existing, generation is
                    ' blocked and "#CODREP#" is returned instead of a code.
                    If ifRep = True Then
                        checkStr(0, 0) = BC_CheckCodeStr.Text
                        checkStr(1, 0) = GetFileProp(DataGridViewFiles.Rows(row).Cells(iCodePath).Value, checkStr(0, 0), DataGridViewFiles.Rows(row).Cells(iConfig).Value)
                        If CheckCodeMaxNumber(checkStr(1, 0), checkStr(0, 0)) Then
                            ifStatus = False
                            outStr = "#CODREP#"
                        End If
                    End If
                End If
            End If

            '生成新的流水码
            Err = 3
            If ifStatus = True Then
                Err = 3.1
                RamMAX = PublicVariables.FormatStr("9", CodeRamLen, "9")
                If CodeRamLen = 0 Then CodeRamLen = Val(BC_RandomLen.Text)
                ' An empty prefix, which happens when a template placeholder resolved to nothing,
                ' returns "" without setting a status.
                If CodeStart = "" Then Return outStr
                If CodeRamLen = 0 Then Return outStr

                Err = 3.2
                If CodeRamLen > 0 Then
                    Err = 3.21
                    '检查字符中是否有左右空格
                    If BC_SpaceCheck.Checked = True Then
                        If InStr(CodeStart, " ") Then
                            ifStatus = False
                            DataGridViewFiles.Rows(row).Cells(iStatus).Value = "#空格#"
                        End If
                    End If
                    '清理字符中的空格
                    Err = 3.22
                    If BC_SpaceClean.Checked = True Then
                        ' Replace removes all spaces in one call, so the loop ends on its second
                        ' pass.
                        For i As Integer = 0 To 100
                            If InStr(CodeStart, " ") Then
                                CodeStart = Replace(CodeStart, " ", "")
                            Else
                                Exit For
                            End If
                        Next
                    End If

                    Err = 3.23
                    '检查符号是否重复
                    Err = 3.24
                    ' The prefix may not start with "." or "-", nor contain two adjacent
                    ' separators in any combination; "AB-.01" is rejected. Every failure writes
                    ' the same status and blocks generation.
                    If BC_CharCheck.Checked = True Then
                        If Strings.Left(CodeStart, 1) = "." Or Strings.Left(CodeStart, 1) = "-" Then
                            ifStatus = False
                            DataGridViewFiles.Rows(row).Cells(iStatus).Value = "#分隔符#"
                        End If

                        If InStr(CodeStart, "..") > 0 Or InStr(CodeStart, "--") > 0 Then
                            ifStatus = False
                            DataGridViewFiles.Rows(row).Cells(iStatus).Value = "#分隔符#"
                        End If

                        If InStr(CodeStart, ".-") > 0 Or InStr(CodeStart, "-.") > 0 Then
                            ifStatus = False
                            DataGridViewFiles.Rows(row).Cells(iStatus).Value = "#分隔符#"
                        End If
                    End If
                    '输出代码
                    Err = 3.25
                    '生成代码
                    Err = 3.26
                    If ifStatus = True Then
                        ' RamStart and CodeEndStr keep their initial values, 0 and "". The serial
                        ' therefore has no floor beyond the next free number, and no suffix is
                        ' added.
                        outStr = GetCodeNumber(BC_Number.Text, CodeStart, CodeRamLen, RamStart, CodeEndStr)
                    End If
                End If

                Err = 3.3
                ' This is reached only when a check condition matched but the code was not found
                ' as existing. The row is then marked "#LIB#" even though a code was generated.
                If ifRep = True Then
                    DataGridViewFiles.Rows(row).Cells(iStatus).Value = "#LIB#"
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "出错信息：GetCoding-" & Err)
        End Try
        Return outStr
    End Function

    '获取流水码的值
    Private Function GetCodeNumber(ByVal valName As String, ByVal Code_Str As String, ByVal Random_Len As Integer, Optional ByVal Random_Start As Integer = 0, Optional ByVal CodeEnd_Str As String = "") As String
        Dim outStr As String = ""
        Try
            Dim Code_Ram As String
            Dim MaxNum As String
            ' With BC_EmptyReuse checked, counting starts from 0, so the lowest free number is
            ' found and gaps are reused. Otherwise counting starts after the maximum reported by
            ' GetCodeMaxNumber. Either value is cut to its last Random_Len characters.
            If BC_EmptyReuse.Checked = True Then
                MaxNum = 0
                MaxNum = Strings.Right(MaxNum, Random_Len)
            Else
                MaxNum = GetCodeMaxNumber(valName, Code_Str, Random_Len, CodeEnd_Str)
                MaxNum = Strings.Right(MaxNum, Random_Len)
            End If
            ' RamMAX is the limit string that FormatStr builds from "9" for this length. When the
            ' current maximum already equals it, the serial cannot grow and "" is returned.
            Dim RamMAX As String = PublicVariables.FormatStr("9", Random_Len, "9")
            If MaxNum = RamMAX Then
                MsgBox("该编码""流水号""已达到最大值：""" & RamMAX & """，无法再递增！")
                Return outStr
            End If
            Dim RamStaNum As Integer
            '开始增加1
            RamStaNum = Val(MaxNum) + 1
            If RamStaNum < Random_Start Then RamStaNum = Random_Start
            Code_Ram = PublicVariables.FormatInt(RamStaNum, Random_Len)
            Dim test As String = Code_Str & Code_Ram & CodeEnd_Str
            Dim ifRep As Boolean = True
            ' Each candidate is checked by CheckCodeMaxNumber, then by SQLite when BC_CheckCode2
            ' is checked, then by the session cache. Any hit bumps the serial by one and retries;
            ' reaching the limit during retries also returns "".
            While ifRep = True
                ifRep = CheckCodeMaxNumber(test, valName)
                If ifRep = False Then    '数据库中没有，则检查SQLite
                    If BC_CheckCode2.Checked = True Then
                        ifRep = CheckCodingSql(test)
                    End If
                End If
                If ifRep = False Then    '数据库中没有，则检查缓存
                    ifRep = CheckCodingCache(test)
                End If
                If ifRep = True Then
                    If Code_Ram = RamMAX Then
                        MsgBox("该编码""流水号""已达到最大值：""" & RamMAX & """，无法再递增！")
                        Return outStr
                    End If
                    RamStaNum = Val(Code_Ram) + 1
                    Code_Ram = PublicVariables.FormatInt(RamStaNum, Random_Len)
                    test = Code_Str & Code_Ram & CodeEnd_Str
                End If
            End While
            ' Only the accepted code is cached. Later rows in the same run therefore skip it even
            ' before it is written to any file.
            AddCodingCache(test)
            outStr = test
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "错误位置：GetCodeNumber")
        End Try
        Return outStr
    End Function

    '获取编码字符 <1><3>
    Private Function GetCodeStr(ByVal row As Integer, ByVal CodStr As String) As String
        ' Placeholders are resolved one per pass, with at most 21 passes. Any placeholder that
        ' resolves to "" makes the whole result "", which GetCoding treats as a missing prefix or
        ' zero length.
        Dim outStr As String = ""
        Try
            Dim tempStr As String = CodStr, rowStr As String
            For test As Integer = 0 To 20
                If InStr(tempStr, "<") Then
                    rowStr = PublicVariables.GetStrIn2Sign(tempStr, "<", ">")
                    rowStr = GetCodeInfo(row, rowStr)
                    If rowStr = "" Then Return outStr
                    tempStr = ReplaceStrIn2Sign(tempStr, rowStr, "<", ">")
                Else
                    Exit For
                End If
            Next
            outStr = tempStr
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "出错信息：GetCodeStr")
        End Try
        Return outStr
    End Function

    '获取代号信息
    Private Function GetCodeInfo(ByVal row As Integer, ByVal rowStr As String) As String
        ' The matching info row's index i also selects file-grid column 6+i, the same mapping
        ' GetFinalList fills. If no info row matches, the result is "".
        Dim outStr As String = ""
        Try
            Dim PropName, CheckStr As String
            For infoRow As Integer = 0 To DataGridViewCodeInfo.Rows.Count - 1
                If rowStr = DataGridViewCodeInfo.Rows(infoRow).Cells(0).Value Then
                    ' Cell 4 selects how the value is produced. Both lookup kinds use the
                    ' check-list name found inside the brackets of cell 5.
                    Select Case DataGridViewCodeInfo.Rows(infoRow).Cells(4).Value
                        Case "对照表"
                            CheckStr = DataGridViewCodeInfo.Rows(infoRow).Cells(5).Value
                            CheckStr = PublicVariables.GetStrIn2Sign(CheckStr, "[", "]")
                            ' For the file-type source, the key is the uppercased file name cut by
                            ' GetRightStr2 at "." rather than a property. The looked-up result is
                            ' written back into the row's column.
                            If DataGridViewCodeInfo.Rows(infoRow).Cells(3).Value = "文件类型" Then
                                PropName = DataGridViewFiles.Rows(row).Cells(iFileName).Value.ToUpper
                                PropName = PublicVariables.GetRightStr2(PropName, ".", True)
                                outStr = GetCheckListValue(CheckStr, PropName)
                                DataGridViewFiles.Rows(row).Cells(6 + infoRow).Value = outStr
                            Else
                                outStr = GetCheckListValue(CheckStr, DataGridViewFiles.Rows(row).Cells(6 + infoRow).Value)
                            End If
                        Case "下拉对照"
                            CheckStr = DataGridViewCodeInfo.Rows(infoRow).Cells(5).Value
                            CheckStr = PublicVariables.GetStrIn2Sign(CheckStr, "[", "]")
                            PropName = DataGridViewFiles.Rows(row).Cells(6 + infoRow).Value
                            outStr = GetCheckListValue(CheckStr, PropName)
                        ' Any other kind returns the grid cell's value unchanged.
                        Case Else
                            outStr = DataGridViewFiles.Rows(row).Cells(6 + infoRow).Value
                    End Select
                    Exit For
                End If
            Next
        Catch ex As Exception
            ' The error is rethrown rather than shown, so the caller's handler reports it with
            ' both locations.
            Throw New Exception(vbCrLf & ex.Message & vbCrLf & "错误位置：GetCodeInfo")
        End Try
        Return outStr
    End Function

    '获取最终结果
    Private Sub GetFinalList(ByVal line As Integer, Optional ByVal refCfg As Boolean = False)
        Dim row As Integer
        Dim i As Integer
        Dim PropName As String
        Dim dmDoc As SwDMDocument18 = Nothing
        Try
            Err = 0
            ' Nothing is done when the grid is empty or the first row has no path.
            If Me.DataGridViewFiles.Rows.Count = 0 Then Exit Sub
            If Me.DataGridViewFiles.Rows(0).Cells(iCodePath).Value = "" Then Exit Sub

            Dim intNum As Integer = Me.DataGridViewFiles.Rows.Count
            Dim docType As Long
            Dim dmCfgMgr As SwDMConfigurationMgr
            Dim dmCfg As SwDMConfiguration14
            Dim errDoc As SwDmDocumentOpenError
            Dim cfg_name
            Dim cfg_name_list() As String
            Dim pnl, ptl, lnk, vnl, pnl_m, ptl_m, lnk_m, vnl_m
            pnl = Nothing
            ptl = Nothing
            lnk = Nothing
            vnl = Nothing
            pnl_m = Nothing
            ptl_m = Nothing
            lnk_m = Nothing
            vnl_m = Nothing

            ' g_FilesList keeps each row's path in column 0 and its configuration list in column
            ' 1.
            ReDim g_FilesList(intNum - 1, 1)
            ReDim g_cfg_list(intNum - 1)

            Err = 1
            Dim fileCfg As String
            fileCfg = ""
            For row = 0 To intNum - 1
                Err = "1-path=" & DataGridViewFiles.Rows(row).Cells(iCodePath).Value
                '获取文件路径及全部配置名称
                g_FilesList(row, 0) = DataGridViewFiles.Rows(row).Cells(iCodePath).Value
                ' Dir returns "" for a missing file. The whole pass stops at the first such row,
                ' leaving later rows unfilled.
                If Dir(g_FilesList(row, 0)) = "" Then
                    MsgBox("请检查文件路径是否正确：" & g_FilesList(row, 0))
                    Exit Sub
                End If
                docType = GetDocType(g_FilesList(row, 0))

                Err = "1-dmCfgMgr，file=" & g_FilesList(row, 0)
                dmDoc = g_dmDocMgr.GetDocument(g_FilesList(row, 0), docType, True, errDoc)
                If dmDoc Is Nothing Then
                    MsgBox("dmDoc获取失败-" & errDoc)
                    Exit Sub
                End If
                dmCfgMgr = dmDoc.ConfigurationManager
                Err = "1-dmDoc，file=" & g_FilesList(row, 0)
                cfg_name = dmCfgMgr.GetActiveConfigurationName
                ' With refCfg, the stored reference configuration replaces the active one. This
                ' happens only when the row's path matches g_FilePath at the same index, ignoring
                ' case.
                If refCfg = True And Not g_FileRefCfg Is Nothing Then
                    If g_FilesList(row, 0).ToUpper = g_FilePath(row).ToUpper Then
                        cfg_name = g_FileRefCfg(row)
                    End If
                End If
                cfg_name_list = dmCfgMgr.GetConfigurationNames
                g_cfg_list(row) = cfg_name

                Err = "1-CfgName，file=" & g_FilesList(row, 0)
                ' The chosen configuration comes first, followed by the others joined with
                ' G_sign_str. With active "Default" and names A and Default, the result is
                ' "Default", the separator, then "A".
                For i = 0 To UBound(cfg_name_list)
                    If cfg_name <> cfg_name_list(i) Then
                        g_cfg_list(row) = g_cfg_list(row) & PublicVariables.G_sign_str & cfg_name_list(i)
                    End If
                Next i
                g_FilesList(row, 1) = g_cfg_list(row)

                Err = "1-dmCfg，file=" & g_FilesList(row, 0)
                dmCfg = dmCfgMgr.GetConfigurationByName(cfg_name)
                dmCfg.GetAllCustomPropertyNamesAndValues(pnl, ptl, vnl, lnk)
                dmDoc.GetAllCustomPropertyNamesAndValues(pnl_m, ptl_m, lnk_m, vnl_m)

                DataGridViewFiles.Rows(row).Cells(iFileName).Value = PublicVariables.GetRightStr2(g_FilesList(row, 0), "\", True)
                DataGridViewFiles.Rows(row).Cells(iConfig).Value = cfg_name
                PropName = BC_Number.Text

                Err = 3
                ' Configuration-level properties take priority. The document-level list is used
                ' only when the configuration value is empty.
                DataGridViewFiles.Rows(row).Cells(iCode).Value = GetPropValueFormPropName(PropName, pnl, vnl).Trim
                If Not pnl_m Is Nothing Then
                    If DataGridViewFiles.Rows(row).Cells(iCode).Value = "" Then
                        DataGridViewFiles.Rows(row).Cells(iCode).Value = GetPropValueFormPropName(PropName, pnl_m, vnl_m).Trim
                    End If
                End If
                Err = 4
                ' When the configuration has no property list at all, the mapped columns are
                ' filled from document-level properties alone.
                If Not pnl Is Nothing Then
                    For i = 0 To DataGridViewCodeInfo.Rows.Count - 1
                        PropName = DataGridViewCodeInfo.Rows(i).Cells(1).Value
                        If PropName <> "" Then
                            DataGridViewFiles.Rows(row).Cells(6 + i).Value = GetPropValueFormPropName(PropName, pnl, vnl).Trim
                            If Not pnl_m Is Nothing Then
                                If DataGridViewFiles.Rows(row).Cells(6 + i).Value = "" Then
                                    DataGridViewFiles.Rows(row).Cells(6 + i).Value = GetPropValueFormPropName(PropName, pnl_m, vnl_m).Trim
                                End If
                            End If
                        End If
                    Next
                ElseIf Not pnl_m Is Nothing Then
                    For i = 0 To DataGridViewCodeInfo.Rows.Count - 1
                        PropName = DataGridViewCodeInfo.Rows(i).Cells(1).Value
                        If PropName <> "" Then
                            DataGridViewFiles.Rows(row).Cells(6 + i).Value = GetPropValueFormPropName(PropName, pnl_m, vnl_m).Trim
                        End If
                    Next
                End If
                ' The document is closed here, before default rules are applied, because those
                ' rules read only the info grid.
                dmDoc.CloseDoc()
                dmDoc = Nothing

                Err = 5
                For i = 0 To DataGridViewCodeInfo.Rows.Count - 1
                    ' Rows whose source is the default value overwrite whatever the properties
                    ' supplied. Text input takes cell 5 verbatim, while a drop-down takes the text
                    ' before the first "|" of its item list, normally the first item.
                    If DataGridViewCodeInfo.Rows(i).Cells(3).Value = "[默认值]" Then
                        If DataGridViewCodeInfo.Rows(i).Cells(4).Value = "文本输入" Then
                            DataGridViewFiles.Rows(row).Cells(6 + i).Value = DataGridViewCodeInfo.Rows(i).Cells(5).Value
                        End If
                        If DataGridViewCodeInfo.Rows(i).Cells(4).Value = "下拉对照" Then
                            Dim strCheck As String
                            Dim strValue() As String = Nothing
                            strCheck = GetCheckListItemsName(PublicVariables.GetStrIn2Sign(DataGridViewCodeInfo.Rows(i).Cells(5).Value, "[", "]"), strValue)
                            DataGridViewFiles.Rows(row).Cells(6 + i).Value = PublicVariables.GetLeftStr(strCheck, "|", True)
                        End If
                    End If
                Next
            Next row
        Catch ex As Exception
            ' This closes a document left open when an exception interrupted the loop before the
            ' per-row close.
            If dmDoc IsNot Nothing Then dmDoc.CloseDoc()
            MsgBox(ex.Message & vbCrLf & "错误位置：GetFinalList-" & Err)
        End Try
    End Sub
End Class
