' Works out new file names for the SolidWorks parts and assemblies listed in DataGridViewFiles,
' using one of two modes. Rename rules can be matched against file properties, or the file name
' can be changed by search and replace plus a prefix and suffix. The results go into g_FilesList,
' one row per file with its grid row, current path, new path and configuration. GetAsmList builds
' a set of root folders from the selected path and the include and exclude lists, then searches
' each root for ".SLDASM" files, after resetting g_FilePath and g_FileRefCfg. UpdateParDocRef
' reads g_FilePath, so it depends on GetAsmList having run first. For every assembly that
' CheckAsmReference2 finds referring to a file, it calls SetAsmReferences, and the Document
' Manager documents opened for these checks are closed again on both success and failure.
Imports System.IO
Imports SolidWorks.Interop.swdocumentmgr
Imports System.Text.RegularExpressions

Imports System.Data.OleDb
Imports System.Data.SqlClient

Partial Public Class BatchCoding
    Inherits System.Windows.Forms.Form

    '记录新的文件名

#Region "检查并获取参数"
    ''' <summary>
    ''' Fills g_FilesList with column 0 as the grid row index, column 1 as the current path, column
    ''' 2 as the new path and column 3 as the configuration. Parts fill slots from the top and
    ''' assemblies from the bottom. Example: grid rows A.SLDASM, B.SLDPRT, C.SLDASM give slot 0 = B,
    ''' slot 1 = C, slot 2 = A, so parts come first and assemblies appear in reverse grid order.
    ''' </summary>
    Private Sub GetFileNewName()
        Try
            ' Err holds the stage reached, and the Catch appends it to the message so a failure
            ' can be traced to a step.
            Err = 0
            If DataGridViewFiles.Rows.Count = 0 Then
                Exit Sub
            End If
            ' Without rename rules nothing is computed, and g_FilesList keeps its previous
            ' contents.
            If BC_Rename.Text = "" Then Exit Sub
            Err = 1
            ReDim g_FilesList(DataGridViewFiles.Rows.Count - 1, 3)
            Dim iTCount As Integer, iACount As Integer
            iTCount = 0
            iACount = DataGridViewFiles.Rows.Count - 1
            For ii As Integer = 0 To DataGridViewFiles.Rows.Count - 1
                If Strings.Right(DataGridViewFiles.Rows(ii).Cells(iCodePath).Value, 7).ToUpper = ".SLDPRT" Then
                    g_FilesList(iTCount, 0) = ii
                    g_FilesList(iTCount, 1) = DataGridViewFiles.Rows(ii).Cells(iCodePath).Value
                    g_FilesList(iTCount, 3) = DataGridViewFiles.Rows(ii).Cells(iConfig).Value
                    iTCount += 1
                ElseIf Strings.Right(DataGridViewFiles.Rows(ii).Cells(iCodePath).Value, 7).ToUpper = ".SLDASM" Then
                    g_FilesList(iACount, 0) = ii
                    g_FilesList(iACount, 1) = DataGridViewFiles.Rows(ii).Cells(iCodePath).Value
                    g_FilesList(iACount, 3) = DataGridViewFiles.Rows(ii).Cells(iConfig).Value
                    iACount -= 1
                Else
                    ' Rows that are neither part nor assembly take the next slot from the top,
                    ' with "[W]" as their path.
                    g_FilesList(iTCount, 0) = ii
                    g_FilesList(iTCount, 1) = "[W]"
                    iTCount += 1
                End If
            Next
            Err = 2
            Dim tempL As String, tempList() As String, tempStr(,) As String '分组:属性名=属性值这个
            Dim bCheckProp As Boolean
            ' Rules are separated by "|". Each rule holds a bracketed condition left of ":" and a
            ' name pattern right of it, and the condition splits at "=" into property name (column
            ' 1) and expected value (column 2). Example: "[Material=!Steel]:<Code>" gives column 0
            ' "<Code>", column 1 "Material", column 2 "Steel" and column 3 1.
            tempList = Split(BC_Rename.Text, "|")
            ReDim tempStr(UBound(tempList), 3)
            For ii As Integer = 0 To UBound(tempList)
                tempStr(ii, 0) = GetRightStr(tempList(ii), ":", True)
                tempL = GetLeftStr(tempList(ii), ":", True)
                tempL = GetStrIn2Sign(tempL, "[", "]")
                tempStr(ii, 1) = GetLeftStr(tempL, "=", True)
                tempStr(ii, 2) = GetRightStr(tempL, "=", True)
                tempStr(ii, 3) = 0 '比对内容：0：相同即是，1：不相同即是
                ' A leading "!" on the expected value is stripped and switches the rule to match
                ' when the property differs.
                If Strings.Left(tempStr(ii, 2), 1) = "!" Then
                    tempStr(ii, 2) = GetRightStr(tempStr(ii, 2), "!", True)
                    tempStr(ii, 3) = 1
                End If
            Next
            Err = 3
            bCheckProp = False
            ' In property mode the rules are tried in order per file and the first one that
            ' applies sets the name. Continue For then keeps that file out of the
            ' search-and-replace branch below.
            For ii As Integer = 0 To UBound(g_FilesList)
                If BC_PropReName.Checked Then
                    For jj As Integer = 0 To UBound(tempStr)
                        ' The flag is cleared for each rule so a match from an earlier rule cannot
                        ' carry over.
                        bCheckProp = False
                        ' An empty property name makes the rule apply unconditionally. Because
                        ' Exit For follows, any rules after it are never tried for that file.
                        If tempStr(jj, 1) = "" Then
                            Err = "3.1-" & g_FilesList(ii, 1)
                            '编码方式1:根据默认配置的某个属性来实现
                            Dim tempMacro As String = ""
                            If Dir(g_FilesList(ii, 1)) <> "" And tempStr(jj, 0) <> "" Then
                                ' The pattern is expanded when it contains "<"; otherwise its
                                ' text is the new name as it stands.
                                If InStr(tempStr(jj, 0), "<") <> 0 Then
                                    tempMacro = GetReplaceStrFromProp(g_FilesList(ii, 1), g_FilesList(ii, 3), tempStr(jj, 0), "")
                                Else
                                    tempMacro = tempStr(jj, 0)
                                End If
                            End If
                            Dim tempfn, fn, tempfe
                            tempfn = tempMacro
                            ' The new path keeps the old folder and the extension after the last
                            ' "."; only the base name changes. Example: "D:\P\A1.SLDPRT" with
                            ' pattern "X-01" becomes "D:\P\X-01.SLDPRT".
                            tempfe = "." & GetRightStr2(g_FilesList(ii, 1), ".", True)
                            fn = GetLeftStr2(g_FilesList(ii, 1), "\", True) & "\" & tempfn & tempfe
                            g_FilesList(ii, 2) = fn
                            ' When the source file is not on disk, column 2 is left empty, so no
                            ' new path is recorded for it.
                            If Dir(g_FilesList(ii, 1)) = "" Then g_FilesList(ii, 2) = ""
                            Exit For '---应该只进行一次
                        Else
                            Err = "3.2-" & g_FilesList(ii, 1)
                            ' A property name containing "^" is used as a regular expression
                            ' against the grid's file name. A match sets the flag only when the
                            ' expected value is "1", and any other value clears it.
                            If InStr(tempStr(jj, 1), "^") <> 0 Then
                                If Regex.IsMatch(DataGridViewFiles.Rows(g_FilesList(ii, 0)).Cells(iFileName).Value, tempStr(jj, 1)) Then
                                    If tempStr(jj, 2) = "1" Then
                                        bCheckProp = True
                                    Else
                                        bCheckProp = False
                                    End If
                                End If
                            Else
                                Dim iValue As String
                                ' Otherwise the property is read from the file under its own
                                ' configuration and compared by the mode in column 3, equal for 0
                                ' and different for 1.
                                iValue = GetFileProp(g_FilesList(ii, 1), tempStr(jj, 1), g_FilesList(ii, 3))
                                If tempStr(jj, 3) = 0 Then
                                    If iValue = tempStr(jj, 2) Then
                                        bCheckProp = True
                                    End If
                                Else
                                    If iValue <> tempStr(jj, 2) Then
                                        bCheckProp = True
                                    End If
                                End If
                            End If
                        End If
                        '检查属性
                        If bCheckProp Then
                            Err = "3.3-" & g_FilesList(ii, 1)
                            '通过属性重命名
                            '编码方式1:根据默认配置的某个属性来实现
                            Dim tempMacro As String = ""
                            If Dir(g_FilesList(ii, 1)) <> "" And tempStr(jj, 0) <> "" Then
                                If InStr(tempStr(jj, 0), "<") <> 0 Then
                                    tempMacro = GetReplaceStrFromProp(g_FilesList(ii, 1), g_FilesList(ii, 3), tempStr(jj, 0), "")
                                Else
                                    tempMacro = tempStr(jj, 0)
                                End If
                            End If
                            Dim tempfn, fn, tempfe
                            tempfn = tempMacro
                            ' Unlike the unconditional rule above, this branch takes the extension
                            ' from the grid's file name cell rather than from the path.
                            tempfe = "." & GetRightStr2(DataGridViewFiles.Rows(g_FilesList(ii, 0)).Cells(iFileName).Value, ".", True)
                            fn = GetLeftStr2(g_FilesList(ii, 1), "\", True) & "\" & tempfn & tempfe
                            g_FilesList(ii, 2) = fn
                            If Dir(g_FilesList(ii, 1)) = "" Then g_FilesList(ii, 2) = ""
                            Exit For
                        End If
                    Next
                    Continue For
                End If
                ' Runs only when the row's file exists on disk. The base name and both search
                ' strings are upper-cased, so matching ignores case and the result is upper case,
                ' while the prefix, suffix and extension keep their typed case.
                If BC_ReplaceReName.Checked And Dir(DataGridViewFiles.Rows(g_FilesList(ii, 0)).Cells(iCodePath).Value) <> "" Then
                    Dim tempfn, fn, tempfe, tempfns, tempfns2
                    ' Example: "abc-01.sldprt" with search "01", new "02" and prefix "P_" gives
                    ' "P_ABC-02.sldprt" in the same folder.
                    tempfn = GetLeftStr2(DataGridViewFiles.Rows(g_FilesList(ii, 0)).Cells(iFileName).Value, ".", True).ToUpper
                    tempfe = "." & GetRightStr2(DataGridViewFiles.Rows(g_FilesList(ii, 0)).Cells(iFileName).Value, ".", True)
                    tempfns = BC_SearchStr.Text.ToUpper : tempfns2 = BC_NewStr.Text.ToUpper
                    If BC_ReplaceReName.Checked Then tempfn = Replace(tempfn, tempfns, tempfns2)
                    tempfn = BC_Prefix.Text & tempfn
                    tempfn &= BC_Suffix.Text
                    fn = GetLeftStr2(DataGridViewFiles.Rows(g_FilesList(ii, 0)).Cells(iCodePath).Value, "\", True) & "\" & tempfn & tempfe
                    g_FilesList(ii, 2) = fn
                    If Dir(g_FilesList(ii, 1)) = "" Then g_FilesList(ii, 2) = ""
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "出错位置：GetFileNewName-" & Err)
        End Try
    End Sub

    ''' <summary>
    ''' Each resulting root folder is searched with GetAllFilesFromFolder, which is given the
    ''' ".SLDASM" extension.
    ''' </summary>
    Private Sub GetAsmList()
        Try
            Dim iPath As String = SelectedFilePath.Text
            ' The level count is the number of folders to climb from the base path; a negative
            ' level adds no base folder, leaving only the include list.
            Dim iLevel As Integer = Val(BC_PathLevel.Text)
            Dim iInclude As String = BC_PathInclude.Text
            Dim iExclude As String = BC_PathExclude.Text
            Dim tempPath As String = ""
            Dim tempL As New List(Of String)
            Dim fpath As New List(Of String)
            ' When no path is selected, the folder of the first grid row is used, with a trailing
            ' backslash.
            If iPath = "" Then If DataGridViewFiles IsNot Nothing Then iPath = GetLeftStr2(DataGridViewFiles.Rows(0).Cells(iCodePath).Value, "\", True) & "\"
            tempPath = iPath
            If iLevel >= 0 Then
                ' With base "D:\A\B\", level 0 strips once to "D:\A\B" and level 1 strips twice to
                ' "D:\A". The count check keeps the stripping from running past the drive.
                If Regex.Matches(tempPath, "\\").Count > iLevel Then
                    For jj As Integer = 0 To iLevel
                        tempPath = GetLeftStr2(tempPath, "\", True)
                    Next
                    tempL.Add(tempPath)
                Else
                    tempL.Add(GetLeftStr2(tempPath, "\", True))
                End If
            End If
            '根据包含文件夹添加文件加
            If iInclude <> "" Then
                ' Include entries come one per line. An entry containing ":" is taken as an
                ' absolute folder, and any other entry is resolved relative to the base path.
                Dim iFolders() As String = Split(iInclude, vbCrLf)
                For ii As Integer = 0 To UBound(iFolders)
                    tempPath = iFolders(ii)
                    If Strings.Right(tempPath, 1) = "\" Then tempPath = GetLeftStr2(tempPath, "\", True)
                    If InStr(tempPath, ":") <> 0 Then
                        tempL.Add(tempPath)
                    Else
                        ' The number of "." characters sets how far to climb, and the entry's text
                        ' right of "\" is appended. Example: base "D:\A\B\C\" with "..\Lib" strips
                        ' three times to "D:\A", giving "D:\A\Lib". Entries with too few levels in
                        ' the base path add nothing.
                        iLevel = Regex.Matches(iFolders(ii), "\.").Count
                        tempPath = iPath
                        If Regex.Matches(tempPath, "\\").Count > iLevel Then
                            For jj As Integer = 0 To iLevel
                                tempPath = GetLeftStr2(tempPath, "\", True)
                            Next
                            tempL.Add(tempPath & "\" & GetRightStr(iFolders(ii), "\", True))
                        Else

                        End If
                    End If
                Next
            End If
            If tempL.Count = 0 Then Exit Sub

            Dim tempL2 As New List(Of String)
            Dim bCheck As Boolean
            bCheck = False
            ' Exclude entries are resolved the same way as includes and drop a folder only when
            ' the full path matches, ignoring case.
            If iExclude <> "" Then
                Dim iFolders() As String = Split(iExclude, vbCrLf)
                For ii As Integer = 0 To UBound(iFolders)
                    tempPath = iFolders(ii)
                    If Strings.Right(tempPath, 1) = "\" Then tempPath = GetLeftStr2(tempPath, "\", True)
                    If InStr(tempPath, ":") <> 0 Then
                        tempL2.Add(tempPath)
                    Else
                        iLevel = Regex.Matches(iFolders(ii), "\.").Count
                        tempPath = iPath
                        If Regex.Matches(tempPath, "\\").Count > iLevel Then
                            For jj As Integer = 0 To iLevel
                                tempPath = GetLeftStr2(tempPath, "\", True)
                            Next
                            tempL2.Add(tempPath & "\" & GetRightStr(iFolders(ii), "\", True))
                        Else

                        End If
                    End If
                Next
            End If
            Dim templist(0) As String
            If tempL2.Count > 0 Then
                ReDim templist(0)
                For ii As Integer = 0 To tempL.Count - 1
                    bCheck = False
                    For jj As Integer = 0 To tempL2.Count - 1
                        If tempL(ii).ToUpper = tempL2(jj).ToUpper Then bCheck = True : Exit For
                    Next
                    If Not bCheck Then
                        ' The array always keeps one empty slot at the end, which is trimmed after
                        ' the loop. If every folder is excluded it ends with no elements and the
                        ' check below exits.
                        templist(UBound(templist)) = tempL(ii)
                        ReDim Preserve templist(UBound(templist) + 1)
                    End If
                Next
                ReDim Preserve templist(UBound(templist) - 1)
            Else
                ReDim templist(tempL.Count - 1)
                For ii As Integer = 0 To tempL.Count - 1
                    templist(ii) = tempL(ii)
                Next
            End If
            If templist.Count = 0 Then Exit Sub
            ' Each entry is compared only with the one before it in the order QuickSort returns.
            ' An entry that starts with that folder plus "\" is dropped, because it lies under the
            ' earlier root.
            templist = QuickSort(templist)
            fpath.Add(templist(0))
            For ii As Integer = 0 To UBound(templist)
                If ii <= 0 Then Continue For
                If templist(ii - 1).ToUpper & "\" <> Strings.Left(templist(ii), Len(templist(ii - 1)) + 1).ToUpper Then fpath.Add(templist(ii))
            Next

            ' Both lists are replaced here, so each call starts from empty lists.
            g_FilePath = New List(Of String)
            g_FileRefCfg = New List(Of String)

            For ii As Integer = 0 To fpath.Count - 1
                GetAllFilesFromFolder(fpath(ii), ".SLDASM", True)
            Next

        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "出错位置：GetAsmList")
        End Try
    End Sub
    ''' <summary>
    ''' The match uses path1, or only its file name when BC_RefNameOnly is checked. Each matching
    ''' assembly is passed to SetAsmReferences with path1 as the reference to find and path2 as its
    ''' replacement.
    ''' </summary>
    Private Sub UpdateParDocRef(ByVal path1 As String, ByVal path2 As String)
        Try
            If g_FilePath Is Nothing Then Exit Sub
            If g_FilePath.Count = 0 Then Exit Sub
            For ii As Integer = 0 To g_FilePath.Count - 1
                '首先检查装配体中的零件列表是否包含了该零件
                If CheckAsmReference2(g_FilePath(ii), path1) Then
                    SetAsmReferences(g_FilePath(ii), path1, path1, path2)
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "出错位置：UpdateParDocRef")
        End Try
    End Sub
    '检查装配体参考
    Private Function CheckAsmReference(ByVal parPath As String, ByVal refPath As String, _
                                      Optional checkName As Boolean = False, _
                                      Optional ByRef refPathOld As String = "") As Boolean
        ' Reads the components of the active configuration. The result is True for a full-path
        ' match, ignoring case, or for a file-name match in name-only mode.
        CheckAsmReference = False
        Dim dmDoc As SwDMDocument18 = Nothing
        Try
            Dim docType As SwDmDocumentType
            Dim dmCfgMgr As SwDMConfigurationMgr, dmCfg As SwDMConfiguration14, _
                DmError As SwDmDocumentOpenError
            docType = GetDocType(parPath)
            ' The document is opened read-only, which is enough because only its components are
            ' read.
            dmDoc = CType(g_dmDocMgr.GetDocument(parPath, docType, True, DmError), SwDMDocument18)
            dmCfgMgr = dmDoc.ConfigurationManager
            Dim tempCfg = dmCfgMgr.GetActiveConfigurationName
            dmCfg = CType(dmCfgMgr.GetConfigurationByName(tempCfg), SwDMConfiguration14)
            Dim values As Object = dmCfg.GetComponents
            If values Is Nothing Then dmDoc.CloseDoc() : Exit Function

            If BC_RefNameOnly.Checked Then checkName = True
            For Each component As SwDMComponent7 In values

                ' Any component whose file name matches is written to refPathOld without leaving
                ' the loop. Unless an exact match exits first, refPathOld ends up holding the last
                ' such component.
                If GetRightStr2(refPath.ToUpper, "\") = GetRightStr2(component.PathName.ToUpper, "\") Then refPathOld = component.PathName

                If checkName Then '不检查路径只检查部件名称
                    If GetRightStr2(refPath.ToUpper, "\") = GetRightStr2(component.PathName.ToUpper, "\") Then
                        CheckAsmReference = True
                        Exit For
                    End If
                Else
                    If refPath.ToUpper = (component.PathName.ToUpper) Then
                        refPathOld = component.PathName
                        CheckAsmReference = True
                        Exit For
                    End If
                End If
            Next
            dmDoc.CloseDoc()
        Catch ex As Exception
            If dmDoc IsNot Nothing Then dmDoc.CloseDoc()
            MsgBox(ex.Message & vbCrLf & "Err: CheckAsmReference")
        End Try
    End Function

    '检查装配体参考
    Private Function CheckAsmReference2(ByVal par_Path As String, ByVal ref_Path As String, _
                                      Optional checkName As Boolean = False, _
                                      Optional ByRef refPathOld As String = "") As Boolean
        ' Same check as CheckAsmReference, but it reads the reference list of the active
        ' configuration. It returns False at once when the assembly file is missing, and it sets
        ' refPathOld only on the matching entry.
        CheckAsmReference2 = False
        Dim dmDoc As SwDMDocument18 = Nothing
        Try
            If Dir(par_Path) = "" Then Exit Function
            Dim docType As SwDmDocumentType
            Dim dmCfgMgr As SwDMConfigurationMgr, dmCfg As SwDMConfiguration14, _
                DmError As SwDmDocumentOpenError
            docType = GetDocType(par_Path)
            dmDoc = CType(g_dmDocMgr.GetDocument(par_Path, docType, True, DmError), SwDMDocument18)
            dmCfgMgr = dmDoc.ConfigurationManager
            Dim tempCfg = dmCfgMgr.GetActiveConfigurationName
            dmCfg = CType(dmCfgMgr.GetConfigurationByName(tempCfg), SwDMConfiguration14)
            Dim tempRefs As String() = Nothing
            Dim tempRefCfges As String() = Nothing
            Dim bComp As Boolean() = Nothing
            Dim bSuper As Boolean() = Nothing
            dmCfg.GetReferencesInformation2(tempRefs, tempRefCfges, bComp, bSuper)
            If tempRefs Is Nothing Then dmDoc.CloseDoc() : Exit Function

            If BC_RefNameOnly.Checked Then checkName = True
            For ii As Integer = 0 To UBound(tempRefs)

                If checkName Then '不检查路径只检查部件名称
                    If GetRightStr2(ref_Path.ToUpper, "\") = GetRightStr2(tempRefs(ii).ToUpper, "\") Then
                        refPathOld = tempRefs(ii)
                        CheckAsmReference2 = True
                        Exit For
                    End If
                Else
                    If ref_Path.ToUpper = (tempRefs(ii).ToUpper) Then
                        refPathOld = tempRefs(ii)
                        CheckAsmReference2 = True
                        Exit For
                    End If
                End If
            Next
            dmDoc.CloseDoc()
        Catch ex As Exception
            If dmDoc IsNot Nothing Then dmDoc.CloseDoc()
            MsgBox(ex.Message & vbCrLf & "Err: CheckAsmReference2")
        End Try
    End Function

    Private Sub CreateFolders(ByVal path As String)

        ' A trailing "\" is removed before the existence check, and the folder is created only
        ' when it is missing.
        If Strings.Right(path, 1) = "\" Then path = GetLeftStr2(path, "\", True)
        If Dir(path, vbDirectory) = "" Then MkDir(path)

    End Sub

#End Region '#############

    Private Sub 标准件入库ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 标准件入库ToolStripMenuItem.Click
        MoveFiletoLib()

    End Sub


    ''' <summary>
    ''' Does nothing when the grid is empty. It shows a message and stops when G_RegEdition(2) is
    ''' False.
    ''' </summary>
    Private Sub MoveFiletoLib()
        Try
            Err = ""
            If DataGridViewFiles.Rows.Count = 0 Then Exit Sub
            If Not G_RegEdition(2) Then MsgBox("MelvoVia批量编码器未获得所需授权。") : Exit Sub

        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "出错位置：MoveFiletoLib" & Err)
        End Try
    End Sub

    Private Sub 刷新列表ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 刷新列表ToolStripMenuItem.Click
        Try
            Dim tempname As String
            For ii As Integer = 0 To DataGridViewFiles.Rows.Count - 1
                ' Only a coding pattern containing "<" is expanded, from each row's own file and
                ' configuration. An empty result leaves column 3 as it was.
                If BC_Coding.Text <> "" AndAlso InStr(BC_Coding.Text, "<") <> 0 Then
                    ' Each row is read from its own path and configuration.
                    tempname = GetReplaceStrFromProp(DataGridViewFiles.Rows(ii).Cells(iCodePath).Value, DataGridViewFiles.Rows(ii).Cells(iConfig).Value, BC_Coding.Text, BC_CodingRule.Text)
                    If tempname <> "" Then DataGridViewFiles.Rows(ii).Cells(3).Value = tempname
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "错误位置：刷新-")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the 1-based position of the first character in the range U+4E00–U+9FA5, or 0 when
    ''' there is none. Example: "AB中" gives 3.
    ''' </summary>
    Private Function GetChinesePosition(ByVal in_str As String) As Integer


        GetChinesePosition = 0
        Try

            Dim reg As New Regex("[\u4e00-\u9fa5]")
            Dim strLen As Integer = Len(in_str)
            Dim cc As String

            For ii As Integer = 1 To strLen
                cc = Mid(in_str, ii, 1)
                If reg.IsMatch(cc) Then
                    GetChinesePosition = ii
                    Exit Function
                End If
            Next

        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "出错位置：GetChinesePosition-" & in_str)
        End Try
    End Function

End Class
