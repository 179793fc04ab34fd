' Walks SolidWorks assembly reference trees through the Document Manager API, fills a few shared
' tables, and gathers files from folders. The two reference walkers open each child read-only and
' append parent/child/configuration rows to g_AsmPrt. They use g_FilePath as their visited set and
' recurse into child assemblies. A referenced file that cannot be found is looked for under the
' selected file's folder and its immediate subfolders. GetCutList reads sheet-metal cut-list
' properties into g_Cutlist, and GetAllFilesFromFolder appends paths to the same g_FilePath the
' walkers check. g_dmDocMgr and a dimensioned g_AsmPrt must exist before either walker runs.
Imports System.Data.SqlClient
Imports System.Data.SQLite
Imports SolidWorks.Interop.swdocumentmgr
Imports XTCodeLib
Imports Microsoft.Office.Interop
Imports System.Data.OleDb

Partial Public Class BatchCoding
    Inherits System.Windows.Forms.Form

#Region "全局变量"

#End Region
#Region "获取所有参考信息"
    ''' <summary>
    ''' Recursively records the components of bvConfig, identifying each child by the PathName the
    ''' component reports. parLevel grows by one per nesting level, and parPath becomes column 0 of
    ''' every row added here.
    ''' </summary>
    Private Sub GetReferencesInfo(ByVal bvConfig As ISwDMConfiguration14, ByVal parLevel As Integer, ByVal parPath As String, ByVal parCode As String, ByVal parCfg As String, ByVal parSta As String)
        Dim dmDoc As SwDMDocument18 = Nothing
        Try
            Dim swDMConfig As SwDMConfiguration14 = Nothing
            Dim bSuccess As Boolean = True
            Dim dmConfigMgr As SwDMConfigurationMgr
            Dim Version As Integer
            Dim swError As SwDmDocumentOpenError
            Dim cfg As String
            Dim objRefs As Object
            Dim swDocComponent As ISwDMComponent7
            Dim comPath As String
            Dim comPath_Re As String
            Dim isVirComponent As Boolean
            Dim isVirDocument As Boolean
            Dim sIsLtw As String

            Dim DocKeyNames() As Object = Nothing
            Dim DocKeyValues() As Object = Nothing
            Dim DocKeyNames_cfg() As Object = Nothing
            Dim DocKeyValues_cfg() As Object = Nothing
            Dim sVpath As String = ""
            objRefs = bvConfig.GetComponents
            If objRefs Is Nothing Then Exit Sub
            For Each swDocComponent In objRefs
                ' Err holds a breadcrumb (stage number plus path) that the Catch block appends to
                ' its message, so a failure shows which component was being handled.
                Err = "1：" & vbCrLf & swDocComponent.PathName
                bSuccess = True
                comPath = swDocComponent.PathName
                cfg = swDocComponent.ConfigurationName
                sVpath = ""
                sIsLtw = ""
                ' Each true flag appends one marker character, in the order suppressed, excluded
                ' from BOM, envelope, virtual, hidden. The result is later passed to the recursive
                ' call as parSta.
                isVirComponent = swDocComponent.IsSuppressed()
                If isVirComponent Then
                    sIsLtw = sIsLtw & "压"
                End If
                isVirComponent = swDocComponent.ExcludeFromBOM
                If isVirComponent Then
                    sIsLtw = sIsLtw & "排"
                End If
                isVirComponent = swDocComponent.IsEnvelope()
                If isVirComponent Then
                    sIsLtw = sIsLtw & "封"
                End If
                isVirComponent = swDocComponent.IsVirtual
                If isVirComponent Then
                    sIsLtw = sIsLtw & "虚"
                    sVpath = GetRightStr2(comPath, "\", True).ToUpper
                End If
                isVirDocument = swDocComponent.IsHidden()
                If isVirDocument Then
                    sIsLtw = sIsLtw & "隐"
                End If
                ' Path repair is skipped only when the virtual marker is the sole flag. For
                ' example, a suppressed virtual component gives two characters, so a missing file
                ' still goes through the search.
                If sIsLtw <> "虚" And Dir(comPath) = "" Then
                    ' The first fallback joins GetLeftStr2 of the selected file's path and
                    ' GetRightStr2 of the component path with a backslash. If that file is also
                    ' absent, FindNewFilePath searches the subfolders instead.
                    comPath_Re = GetLeftStr2(SelectedFilePath.Text, "\", True) & "\" & GetRightStr2(comPath, "\", True)
                    If Dir(comPath_Re) <> "" Then
                        comPath = comPath_Re
                    Else
                        FindNewFilePath(comPath)
                    End If
                    ' After both fallbacks the rebuilt path is tried once more. If it still does
                    ' not exist, bSuccess is cleared, and the Dir check below then skips the
                    ' component.
                    If Dir(comPath) = "" Then
                        comPath = GetLeftStr2(SelectedFilePath.Text, "\", True) & "\" & GetRightStr2(comPath, "\", True)
                        If Dir(comPath) = "" Then
                            bSuccess = False
                        End If
                    End If
                End If
                If Dir(comPath) <> "" Then
                    ' A file already in g_FilePath is never opened again. Only a new parent/child
                    ' link row is added, and only if that pair is not already in columns 0 and 1.
                    ' Resetting bSuccess here stops the open-and-recurse branch.
                    For i = 0 To g_FilePath.Count - 1
                        If comPath.ToUpper = g_FilePath(i).ToUpper Then
                            For j = 0 To UBound(g_AsmPrt, 2)

                                If g_AsmPrt(0, j).ToUpper = parPath.ToUpper And g_AsmPrt(1, j).ToUpper = comPath.ToUpper Then
                                    bSuccess = False
                                    Exit For
                                End If
                            Next
                            If bSuccess = True Then
                                ' ReDim Preserve can only resize the last dimension, which is why
                                ' rows are the second index and the six fields (0 to 5) are the
                                ' first.
                                ReDim Preserve g_AsmPrt(5, UBound(g_AsmPrt, 2) + 1)
                                g_AsmPrt(0, UBound(g_AsmPrt, 2)) = parPath
                                g_AsmPrt(1, UBound(g_AsmPrt, 2)) = comPath
                                g_AsmPrt(2, UBound(g_AsmPrt, 2)) = cfg
                            End If
                            bSuccess = False
                            Exit For
                        End If
                    Next
                    If bSuccess = True Then
                        ' The path is marked visited before it is opened, so a later reference to
                        ' the same file anywhere in the tree only adds a link row.
                        g_FilePath.Add(comPath)
                        Err = "2：" & vbCrLf & swDocComponent.PathName
                        ' The third argument true opens the document read-only.
                        dmDoc = g_dmDocMgr.GetDocument(comPath, GetDocType(comPath), True, swError)
                        Version = dmDoc.GetVersion()
                        If Version < g_SWVersion Then
                        End If
                        dmConfigMgr = dmDoc.ConfigurationManager
                        swDMConfig = dmConfigMgr.GetConfigurationByName(cfg)
                        swDMConfig.GetAllCustomPropertyNamesAndValues(DocKeyNames, DocKeyValues, DocKeyNames_cfg, DocKeyValues_cfg)
                        dmDoc.GetAllCustomPropertyNamesAndValues(DocKeyNames, DocKeyValues, DocKeyNames_cfg, DocKeyValues_cfg)
                        Err = "递归：" & comPath.ToString
                        ReDim Preserve g_AsmPrt(5, UBound(g_AsmPrt, 2) + 1)
                        g_AsmPrt(0, UBound(g_AsmPrt, 2)) = parPath
                        g_AsmPrt(1, UBound(g_AsmPrt, 2)) = comPath
                        g_AsmPrt(2, UBound(g_AsmPrt, 2)) = cfg
                        g_FileRefCfg.Add(cfg)
                        ' Only .SLDASM children recurse, using the child's configuration object,
                        ' so parts end the walk. The document stays open until its whole subtree
                        ' has been walked.
                        If Strings.Right(comPath, 7).ToUpper = ".SLDASM" Then
                            GetReferencesInfo(swDMConfig, parLevel + 1, comPath, "", cfg, sIsLtw)
                        End If
                        dmDoc.CloseDoc()
                        dmDoc = Nothing
                    End If
                End If
            Next
        Catch EX As Exception
            ' Any exception ends this level's loop, so later siblings are not processed. Only the
            ' document opened at this level is closed here; deeper levels close their own.
            If dmDoc IsNot Nothing Then dmDoc.CloseDoc()
            MsgBox(EX.Message & vbCrLf & "Err: GetRef- " & Err)
        End Try
    End Sub
    ''' <summary>
    ''' Same walk as GetReferencesInfo, but it takes parallel arrays from GetReferencesInformation2.
    ''' Visited files are keyed by the resolved path, which is also kept in column 3 of g_AsmPrt.
    ''' Missing non-virtual files are collected in g_FilePathErr.
    ''' </summary>
    Private Sub GetReferencesInfo2(ByVal bvConfig As ISwDMConfiguration14, ByVal parLevel As Integer, ByVal parPath As String, ByVal parCode As String, ByVal parCfg As String, ByVal parSta As String)
        Dim dmDoc As SwDMDocument18 = Nothing
        Try
            Dim swDMConfig As SwDMConfiguration14 = Nothing
            Dim bSuccess As Boolean = True
            Dim dmConfigMgr As SwDMConfigurationMgr
            Dim Version As Integer
            Dim swError As SwDmDocumentOpenError
            Dim cfg As String
            Dim objRefs() As String = Nothing
            Dim objRefsCfg() As String = Nothing
            Dim isObjSuppress() As Boolean = Nothing
            Dim isObjVir() As Boolean = Nothing
            Dim comPath As String
            Dim comPath_re As String
            Dim isVirComponent As Boolean
            Dim sIsVir As String

            Dim DocKeyNames() As Object = Nothing
            Dim DocKeyValues() As Object = Nothing
            Dim DocKeyNames_cfg() As Object = Nothing
            Dim DocKeyValues_cfg() As Object = Nothing
            Dim sVpath As String = ""
            Dim swType As SwDmDocumentType
            ' The four arrays are index-aligned: element i of each describes the same reference.
            bvConfig.GetReferencesInformation2(objRefs, objRefsCfg, isObjSuppress, isObjVir)
            If objRefs Is Nothing Then
                MsgBox("未发现有效参考引用文件。")
                Exit Sub
            End If
            For i = 0 To UBound(objRefs)
                Err = "1：" & vbCrLf & objRefs(i)
                bSuccess = True
                comPath = objRefs(i)
                comPath_re = comPath
                cfg = objRefsCfg(i)
                sVpath = ""
                sIsVir = ""
                isVirComponent = isObjSuppress(i)
                If isVirComponent Then
                    sIsVir = sIsVir & "压"
                End If
                isVirComponent = isObjVir(i)
                If isVirComponent Then
                    sIsVir = sIsVir & "虚"
                    sVpath = GetRightStr2(comPath, "\", True).ToUpper
                End If
                swType = GetDocType(comPath)
                ' For non-virtual references, the copy under the selected file's folder is tried
                ' first, then the stored path, then a subfolder search. A virtual reference keeps
                ' its stored path unchanged.
                If InStr(sIsVir, "虚") = 0 Then
                    comPath_re = GetLeftStr2(SelectedFilePath.Text, "\", True) & "\" & GetRightStr2(comPath, "\", True)
                    If Dir(comPath_re) = "" Then
                        comPath_re = comPath
                        If Dir(comPath_re) = "" Then
                            FindNewFilePath(comPath_re)
                        End If
                    End If
                    If Dir(comPath_re) = "" Then
                        bSuccess = False
                    End If
                End If
                If Dir(comPath_re) <> "" Then
                    For j = 0 To g_FilePath.Count - 1
                        If comPath_re.ToUpper = g_FilePath(j).ToUpper Then
                            For k = 0 To UBound(g_AsmPrt, 2)

                                ' Duplicate links are detected through column 3 (resolved path)
                                ' rather than column 1, because column 1 keeps the path as stored
                                ' in the parent.
                                If g_AsmPrt(0, k).ToUpper = parPath.ToUpper And g_AsmPrt(3, k).ToUpper = comPath_re.ToUpper Then
                                    bSuccess = False
                                    Exit For
                                End If
                            Next
                            If bSuccess = True Then
                                ReDim Preserve g_AsmPrt(5, UBound(g_AsmPrt, 2) + 1)
                                g_AsmPrt(0, UBound(g_AsmPrt, 2)) = parPath
                                g_AsmPrt(1, UBound(g_AsmPrt, 2)) = comPath
                                g_AsmPrt(2, UBound(g_AsmPrt, 2)) = cfg
                                g_AsmPrt(3, UBound(g_AsmPrt, 2)) = comPath_re
                            End If
                            bSuccess = False
                            Exit For
                        End If
                    Next
                    If bSuccess = True Then
                        g_FilePath.Add(comPath_re)
                        Err = "2：" & vbCrLf & comPath_re
                        swType = GetDocType(comPath_re)
                        dmDoc = g_dmDocMgr.GetDocument(comPath_re, swType, True, swError)
                        Version = dmDoc.GetVersion()
                        If Version < g_SWVersion Then
                        End If
                        dmConfigMgr = dmDoc.ConfigurationManager
                        swDMConfig = dmConfigMgr.GetConfigurationByName(cfg)
                        swDMConfig.GetAllCustomPropertyNamesAndValues(DocKeyNames, DocKeyValues, DocKeyNames_cfg, DocKeyValues_cfg)
                        dmDoc.GetAllCustomPropertyNamesAndValues(DocKeyNames, DocKeyValues, DocKeyNames_cfg, DocKeyValues_cfg)
                        Err = "递归：" & comPath_re.ToString
                        ReDim Preserve g_AsmPrt(5, UBound(g_AsmPrt, 2) + 1)
                        g_AsmPrt(0, UBound(g_AsmPrt, 2)) = parPath
                        g_AsmPrt(1, UBound(g_AsmPrt, 2)) = comPath
                        g_AsmPrt(2, UBound(g_AsmPrt, 2)) = cfg
                        g_AsmPrt(3, UBound(g_AsmPrt, 2)) = comPath_re
                        g_FileRefCfg.Add(cfg)
                        If Strings.Right(comPath_re, 7).ToUpper = ".SLDASM" Then
                            GetReferencesInfo2(swDMConfig, parLevel + 1, comPath_re, "", cfg, sIsVir)
                        End If
                        dmDoc.CloseDoc()
                        dmDoc = Nothing
                    End If
                ElseIf InStr(sIsVir, "虚") = 0 Then
                    g_FilePathErr.Add(comPath)
                End If
            Next
        Catch EX As Exception
            If dmDoc IsNot Nothing Then dmDoc.CloseDoc()
            MsgBox(EX.Message & vbCrLf & "Err: GetRef2- " & Err)
        End Try
    End Sub

#End Region
#Region "获取钣金明细表信息"
    ''' <summary>
    ''' Reads every cut-list item of a part into g_Cutlist, one row per item. Fixed columns come
    ''' from the indices iCodePath, iFileName and iCode; column 6 plus j holds the property named in
    ''' row j of DataGridViewCodeInfo.
    ''' </summary>
    Private Sub GetCutList(ByVal FileName As String, ByVal CfgName As String)
        Dim dmDoc As SwDMDocument18 = Nothing
        Try
            Dim dmConfigMgr As SwDMConfigurationMgr
            Dim swError As SwDmDocumentOpenError
            Dim swDocType As SwDmDocumentType
            Dim oCutList As SwDMCutListItem2
            Dim Cutlists
            Dim CusPropType As SwDmCustomInfoType = Nothing
            Dim linkTest As String = ""

            swDocType = SwDmDocumentType.swDmDocumentPart

            ' The Document Manager application is fetched again with the license key, so this
            ' routine does not depend on g_dmDocMgr already being set.
            g_dmDocMgr = g_dmClassFact.GetApplication(sLicenseKey)
            dmDoc = g_dmDocMgr.GetDocument(FileName, swDocType, True, swError)
            dmConfigMgr = dmDoc.ConfigurationManager
            Cutlists = dmDoc.GetCutListItems2()
            ' When the part has no cut-list items, the selected path is cleared, which serves as
            ' the signal that nothing was read.
            If Cutlists Is Nothing Then
                dmDoc.CloseDoc()
                SelectedFilePath.Text = ""
                Exit Sub
            End If
            ' ReDim without Preserve discards earlier contents. With three items and four grid
            ' rows the array is 3 by 10, indices 0..2 by 0..9.
            ReDim g_Cutlist(UBound(Cutlists), 6 + DataGridViewCodeInfo.Rows.Count - 1)

            For i = 0 To UBound(Cutlists)
                oCutList = Cutlists(i)
                ' The "[W]" suffix tells cut-list rows apart from the plain file path.
                g_Cutlist(i, iCodePath) = FileName & "[W]"
                g_Cutlist(i, iFileName) = oCutList.Name
                g_Cutlist(i, iCode) = oCutList.GetCustomPropertyValue2(BC_Number.Text, CusPropType, linkTest)
                For j = 0 To DataGridViewCodeInfo.Rows.Count - 1
                    ' A grid row whose name cell is empty leaves its column unset for every item.
                    If DataGridViewCodeInfo.Rows(j).Cells(1).Value <> "" Then
                        g_Cutlist(i, 6 + j) = oCutList.GetCustomPropertyValue2(DataGridViewCodeInfo.Rows(j).Cells(1).Value, CusPropType, linkTest)
                    End If
                Next
            Next
            ' Closed only after the cut-list items' properties are read.
            dmDoc.CloseDoc()
            dmDoc = Nothing
        Catch ex As Exception
            If dmDoc IsNot Nothing Then dmDoc.CloseDoc()
            MsgBox(ex.Message & vbCrLf & "Err: GetCutList")
        End Try
    End Sub
#End Region
#Region "子程序"
    ''' <summary>
    ''' Replaces actualName with the first immediate subfolder of the selected file's folder that
    ''' contains a file of the same name. If none matches, actualName is left unchanged, so callers
    ''' must check existence again.
    ''' </summary>
    Private Sub FindNewFilePath(ByRef actualName As String)
        Try
            Dim Folders() As String = GetSubFolders(GetLeftStr2(SelectedFilePath.Text, "\", True) & "\")
            Dim actualNameNew As String
            Dim fileName As String = GetRightStr2(actualName, "\", True)
            Dim fileNameL As String = GetLeftStr2(fileName, ".", True)
            Dim fileNameR As String = "." & GetRightStr2(fileName, ".", True)
            If Not Folders Is Nothing Then
                For i = 0 To UBound(Folders)
                    actualNameNew = Folders(i) & fileName
                    ' The empty-string check matters because GetSubFolders returns a single empty
                    ' element when the folder has no subfolders. That element would otherwise test
                    ' the bare file name against the current directory.
                    If Folders(i) <> "" AndAlso Dir(actualNameNew) <> "" Then
                        actualName = actualNameNew
                        Exit For
                    End If
                Next
            End If
        Catch EX As Exception
            MsgBox(EX.Message & vbCrLf & "Err: FindNewFilePath")
        End Try

    End Sub
    ''' <summary>
    ''' Returns each direct subfolder path with a trailing backslash, so a file name can be appended
    ''' directly. It does not descend further.
    ''' </summary>
    Private Function GetSubFolders(ByVal folderpath As String) As String()
        Dim sfArray() As String
        Dim sfArrayCount As Integer
        Try
            ' Starting with one empty slot means a folder without subfolders yields an array of
            ' one "" entry instead of Nothing. An exception leaves the function result as Nothing.
            ReDim sfArray(0)
            sfArrayCount = 0
            Dim fileSystemObj As Object = CreateObject("scripting.filesystemobject")
            Dim folderObj As Object = fileSystemObj.getfolder(folderpath)
            For Each sf In folderObj.SubFolders
                ReDim Preserve sfArray(sfArrayCount)
                sfArray(sfArrayCount) = sf.Path & "\"
                sfArrayCount += 1
            Next
            GetSubFolders = sfArray
        Catch ex As Exception

        End Try

    End Function
    ''' <summary>
    ''' Appends file paths to g_FilePath without clearing it. Anything added here is later treated
    ''' as already visited by the reference walkers.
    ''' </summary>
    Private Sub GetAllFilesFromFolder(ByVal folderpath As String, Optional ByVal filetype As String = "", Optional ByVal SubFolder As Boolean = False)
        Dim fileSystemObj, folderObj, files, subfolderObj
        Try
            ' Passing FileAttribute.Directory makes Dir return "" for a folder that does not
            ' exist, and the routine returns without adding anything.
            If Dir(folderpath, FileAttribute.Directory) = "" Then
                Return
            End If
            fileSystemObj = CreateObject("scripting.filesystemobject")
            folderObj = fileSystemObj.getfolder(folderpath)
            For Each files In folderObj.Files
                If filetype = "" Then
                    g_FilePath.Add(files.Path)
                ElseIf Strings.Right(files.Path, 7).ToUpper = filetype Then
                    g_FilePath.Add(files.Path)
                End If
            Next
            ' Recursive calls leave SubFolder at its default of false, so deeper levels follow
            ' CheckBoxSubFolder. With SubFolder true and the box unchecked, only one level of
            ' subfolders is read.
            If SubFolder = True Then
                For Each subfolderObj In folderObj.SubFolders
                    GetAllFilesFromFolder(subfolderObj.Path, filetype)
                Next
            Else
                If CheckBoxSubFolder.Checked = True Then
                    For Each subfolderObj In folderObj.SubFolders
                        GetAllFilesFromFolder(subfolderObj.Path, filetype)
                    Next
                End If
            End If
            fileSystemObj = Nothing
            folderObj = Nothing
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "错误位置：GetAllFilesFromFolder")
        End Try

    End Sub
#End Region
End Class
