' Builds the target file name for one row of the file grid, either by search-and-replace with a
' prefix and suffix or from a list of property rules. In rule mode it also renames the model on
' disk, renames its same-named drawing and repoints that drawing's references. Rules come from the
' pipe-separated text in BC_Rename. Each rule is tested against the row's file name by regex, or
' against a value read through GetFileProp, and the first rule that fires supplies a template that
' GetReplaceStrFromProp expands. The grid cells iFileName, iCodePath, iConfig and iStatus are read
' and, after a rename, rewritten, and drawings are handled through g_dmDocMgr.
Imports System.Data.OleDb
Imports Microsoft.Win32
Imports System.Math
Imports System.Security.Permissions
Imports System.CodeDom.Compiler
Imports Microsoft.Office.Interop.Excel

Imports SolidWorks.Interop.swdocumentmgr

Partial Public Class BatchCoding
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' row indexes DataGridViewFiles, an empty cfg means the document's active configuration is
    ''' used for the final template, and a non-empty fileType replaces the extension. On any
    ''' exception the message is shown and the result stays an empty string, but renames already
    ''' made on disk are not undone.
    ''' </summary>
    Private Function GetNewFileName(row As Integer, cfg As String, Optional fileType As String = "") As String
        GetNewFileName = ""
        Try
            Dim newstr As String
            newstr = ""

            Dim s As String
            Dim sa() As String = Split(Me.BC_Rename.Text, "|")
            ' One row per rule: column 0 is the name template, 1 is the property name or regex, 2
            ' is the expected value, and 3 is a flag that is 1 when the value was written with a
            ' leading "!".
            Dim st(UBound(sa), 3) As String

            Dim i As Integer

            Dim hitStr As Boolean

            Dim OrgName As String
            Dim newPath As String
            Dim newName As String
            Dim extName As String
            Dim oldPath As String

            Dim mtype As Long
            Dim openerror As SwDmDocumentOpenError

            For i = 0 To UBound(sa)
                st(i, 0) = PublicVariables.GetRightStr(sa(i), ":", True)
                s = PublicVariables.GetLeftStr(sa(i), ":", True)
                s = PublicVariables.GetStrIn2Sign(s, "[", "]")
                st(i, 1) = PublicVariables.GetLeftStr(s, "=", True)
                st(i, 2) = PublicVariables.GetRightStr(s, "=", True)
                st(i, 3) = 0
                ' A value such as "!Steel" is stored as "Steel" with flag 1, which later turns the
                ' property test from equal into not equal.
                If Strings.Left(st(i, 2), 1) = "!" Then
                    st(i, 2) = PublicVariables.GetRightStr(st(i, 2), "!", True)
                    st(i, 3) = 1
                End If
            Next

            hitStr = False

            OrgName = DataGridViewFiles.Rows(row).Cells(iFileName).Value
            ' OrgName is the grid file name cut at "." by GetLeftStr2, so the extension is added
            ' back at the end.
            OrgName = PublicVariables.GetLeftStr2(OrgName, ".", True)
            Dim useCfg As String = cfg

            Dim strName As Object = Nothing
            Dim propName As Object = Nothing
            Dim fileName As Object = Nothing
            Dim configs As Object = Nothing

            ' With no configuration given, the document is opened only to read its active
            ' configuration name, then closed. That name is used only for the final template
            ' expansion, while rule checks inside the loop use the iConfig cell.
            If cfg = "" Then
                mtype = Me.GetDocType(DataGridViewFiles.Rows(row).Cells(iCodePath).Value)

                Dim madoc As SwDMDocument18
                madoc = CType(Me.g_dmDocMgr.GetDocument(DataGridViewFiles.Rows(row).Cells(iCodePath).Value, mtype, True, openerror), SwDMDocument18)

                useCfg = CType(madoc.ConfigurationManager, SwDMConfigurationMgr).GetActiveConfigurationName
                madoc.CloseDoc()
            End If

            ' Replace mode works in upper case. For example, "bracket" with search "BR", new "XX"
            ' and prefix "A-" gives "A-XXACKET".
            If Me.BC_ReplaceReName.Checked Then
                OrgName = OrgName.ToUpper
                ' The upper-cased search and replacement strings are written back into the text
                ' boxes, so the user sees them changed after the call.
                Me.BC_SearchStr.Text = Me.BC_SearchStr.Text.ToUpper
                Me.BC_NewStr.Text = Me.BC_NewStr.Text.ToUpper
                If Me.BC_ReplaceReName.Checked Then OrgName = Replace(OrgName, Me.BC_SearchStr.Text, Me.BC_NewStr.Text)
                OrgName = Me.BC_Prefix.Text & OrgName
                OrgName = OrgName & Me.BC_Suffix.Text
            ElseIf Me.BC_PropReName.Checked Then
                For i = 0 To UBound(st)
                    ' hitStr is reset for each rule so that a miss cannot carry over from an
                    ' earlier rule.
                    hitStr = False
                    ' A rule with an empty condition fires unconditionally, so it acts as a
                    ' catch-all.
                    If st(i, 1) = "" Then
                        s = ""
                        If st(i, 0) <> "" Then
                            ' A template containing "<" is expanded from the file's properties for
                            ' the row's configuration; any other template is used as a literal
                            ' name.
                            If InStr(st(i, 0), "<") <> 0 Then
                                s = Me.GetReplaceStrFromProp(DataGridViewFiles.Rows(row).Cells(iCodePath).Value,
                                                              DataGridViewFiles.Rows(row).Cells(iConfig).Value,
                                                              st(i, 0), "")
                            Else
                                s = st(i, 0)
                            End If
                        End If

                        newName = s
                        extName = "." & PublicVariables.GetRightStr2(DataGridViewFiles.Rows(row).Cells(iFileName).Value, ".", True)
                        ' The new path keeps the folder of iCodePath and the extension of the grid
                        ' file name, and swaps only the base name.
                        newPath = PublicVariables.GetLeftStr2(DataGridViewFiles.Rows(row).Cells(iCodePath).Value, "\", True) & "\" & newName & extName

                        oldPath = DataGridViewFiles.Rows(row).Cells(iCodePath).Value
                        ' The rename happens only when nothing already exists at the new path;
                        ' otherwise the disk and the grid are left as they are.
                        If Dir(newPath) = "" Then
                            Rename(oldPath, newPath)
                            ' The grid row is updated only when its first cell is true, although
                            ' the file on disk has already been renamed either way.
                            If DataGridViewFiles.Rows(row).Cells(0).Value Then
                                DataGridViewFiles.Rows(row).Cells(iFileName).Value = newName & extName
                                DataGridViewFiles.Rows(row).Cells(iCodePath).Value = newPath
                                DataGridViewFiles.Rows(row).Cells(iStatus).Value = DataGridViewFiles.Rows(row).Cells(iStatus).Value & "#重命名"
                            End If

                            Dim drwFile, drwFileNew As String
                            ' A drawing with the model's base name and the .SLDDRW extension is
                            ' treated as the model's drawing and follows it to the new name.
                            drwFile = PublicVariables.GetLeftStr2(oldPath, ".", True) & ".SLDDRW"
                            If Dir(drwFile) <> "" Then
                                drwFileNew = PublicVariables.GetLeftStr2(newPath, ".", True) & ".SLDDRW"
                                If Dir(drwFileNew) = "" Then Rename(drwFile, drwFileNew)

                                ' This test also passes when the target drawing already existed
                                ' and was not renamed, so that drawing still has its references
                                ' repointed.
                                If Dir(drwFileNew) <> "" Then
                                    Dim modoc As SwDMDocument18
                                    mtype = Me.GetDocType(drwFileNew)

                                    modoc = CType(Me.g_dmDocMgr.GetDocument(drwFileNew, mtype, False, openerror), SwDMDocument18)
                                    ' A drawing that fails to open is left alone, and it is closed even if the change fails.
                                    If modoc IsNot Nothing Then
                                        Try
                                            Dim opt As SwDMSearchOption
                                            opt = Me.g_dmDocMgr.GetSearchOptionObject

                                            fileName = modoc.GetAllExternalReferences4(opt, strName, propName, configs)

                                            ' Each reference to the model's old file name is repointed; other models stay.
                                            If fileName IsNot Nothing Then
                                                For Each r In fileName
                                                    ' File-name parts are compared without regard to
                                                    ' case. A reference to C:\A\Part1.sldprt matches an
                                                    ' old path of D:\B\PART1.SLDPRT and is pointed at
                                                    ' newPath.
                                                    If UCase(PublicVariables.GetRightStr2(r, "\", True)) = UCase(PublicVariables.GetRightStr2(oldPath, "\", True)) Then modoc.ReplaceReference(r, newPath)
                                                Next
                                            End If

                                            Call modoc.Save()
                                        Finally
                                            Call modoc.CloseDoc()
                                        End Try
                                    End If
                                End If
                            End If

                        End If
                        ' An unconditional rule ends the scan whether or not the rename took
                        ' place, so rules listed after it are never checked.
                        Exit For
                    Else
                        ' A condition containing "^" is treated as a regular expression on the
                        ' file name. Only an expected value of "1" marks a hit; any other value
                        ' leaves the rule unfired.
                        If InStr(st(i, 1), "^") <> 0 Then
                            If System.Text.RegularExpressions.Regex.IsMatch(DataGridViewFiles.Rows(row).Cells(iFileName).Value, st(i, 1)) Then
                                If st(i, 2) = "1" Then
                                    hitStr = True
                                Else
                                    hitStr = False
                                End If
                            End If
                        Else
                            s = Me.GetFileProp(DataGridViewFiles.Rows(row).Cells(iCodePath).Value,
                                                   st(i, 1), DataGridViewFiles.Rows(row).Cells(iConfig).Value)
                            ' With flag 0 the property must equal the value; with flag 1 it must
                            ' differ. For example, "Aluminum" against "!Steel" fires, while
                            ' "Steel" does not.
                            If st(i, 3) = 0 Then
                                If s = st(i, 2) Then hitStr = True
                            Else
                                If s <> st(i, 2) Then hitStr = True
                            End If
                        End If

                        ' The rename, grid update and drawing handling below repeat the
                        ' unconditional branch above, for a conditional rule that fired.
                        If hitStr Then
                            s = ""
                            If st(i, 0) <> "" Then
                                If InStr(st(i, 0), "<") <> 0 Then
                                    s = Me.GetReplaceStrFromProp(DataGridViewFiles.Rows(row).Cells(iCodePath).Value,
                                                                  DataGridViewFiles.Rows(row).Cells(iConfig).Value,
                                                                  st(i, 0), "")
                                Else
                                    s = st(i, 0)
                                End If
                            End If

                            newName = s
                            extName = "." & PublicVariables.GetRightStr2(DataGridViewFiles.Rows(row).Cells(iFileName).Value, ".", True)
                            newPath = PublicVariables.GetLeftStr2(DataGridViewFiles.Rows(row).Cells(iCodePath).Value, "\", True) & "\" & newName & extName

                            oldPath = DataGridViewFiles.Rows(row).Cells(iCodePath).Value
                            If Dir(newPath) = "" Then
                                Rename(oldPath, newPath)
                                If DataGridViewFiles.Rows(row).Cells(0).Value Then
                                    DataGridViewFiles.Rows(row).Cells(iFileName).Value = newName & extName
                                    DataGridViewFiles.Rows(row).Cells(iCodePath).Value = newPath
                                    DataGridViewFiles.Rows(row).Cells(iStatus).Value = DataGridViewFiles.Rows(row).Cells(iStatus).Value & "#重命名"
                                End If

                                Dim drwFile, drwFileNew As String
                                drwFile = PublicVariables.GetLeftStr2(oldPath, ".", True) & ".SLDDRW"
                                If Dir(drwFile) <> "" Then
                                    drwFileNew = PublicVariables.GetLeftStr2(newPath, ".", True) & ".SLDDRW"
                                    If Dir(drwFileNew) = "" Then Rename(drwFile, drwFileNew)

                                    If Dir(drwFileNew) <> "" Then
                                        Dim modoc As SwDMDocument18
                                        mtype = Me.GetDocType(drwFileNew)

                                        modoc = CType(Me.g_dmDocMgr.GetDocument(drwFileNew, mtype, False, openerror), SwDMDocument18)
                                        ' A drawing that fails to open is left alone, and it is closed even if the change fails.
                                        If modoc IsNot Nothing Then
                                            Try
                                                Dim opt As SwDMSearchOption
                                                opt = Me.g_dmDocMgr.GetSearchOptionObject

                                                fileName = modoc.GetAllExternalReferences4(opt, strName, propName, configs)

                                                ' Each reference to the model's old file name is repointed; other models stay.
                                                If fileName IsNot Nothing Then
                                                    For Each r In fileName
                                                        If UCase(PublicVariables.GetRightStr2(r, "\", True)) = UCase(PublicVariables.GetRightStr2(oldPath, "\", True)) Then modoc.ReplaceReference(r, newPath)
                                                    Next
                                                End If

                                                Call modoc.Save()
                                            Finally
                                                Call modoc.CloseDoc()
                                            End Try
                                        End If
                                    End If
                                End If

                            End If
                            ' The first rule that fires wins. Leaving the loop early keeps i at 0
                            ' or above and not past UBound(st), which the template expansion after
                            ' the loop relies on, while a full pass leaves i one past the end.
                            Exit For
                        End If
                    End If
                Next
                ' The final name is built with useCfg from the template of the rule that fired;
                ' when none fired, the file keeps its base name.
                If i <= UBound(st) Then OrgName = Me.GetReplaceStrFromProp(DataGridViewFiles.Rows(row).Cells(iCodePath).Value,
                                                                  useCfg,
                                                                  st(i, 0), "")
            End If

            ' Without fileType, the extension is taken from iCodePath and upper-cased; fileType is
            ' appended exactly as given, with no dot added.
            If fileType = "" Then
                OrgName = OrgName & "." & PublicVariables.GetRightStr2(DataGridViewFiles.Rows(row).Cells(iCodePath).Value, ".", True).ToUpper
            Else
                OrgName = OrgName & fileType
            End If

            GetNewFileName = OrgName

        Catch ex As Exception
            ' The error is reported to the user, and the function still returns the empty string
            ' set at the start.
            MsgBox(ex.Message & vbCrLf & "错误位置：GetNewFileName")
        End Try
    End Function
End Class
