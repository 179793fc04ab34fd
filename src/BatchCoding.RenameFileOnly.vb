' Batch-renames the model files ticked in the file grid and keeps each matching drawing in step.
' Each model's drawing is the .SLDDRW file that sits beside it with the same base name.
' RenameFileOnly picks each new name in one of two modes: rule text that is parsed once and then
' tested per row, or find/replace with a prefix and suffix. It renames the file on disk, then
' updates the grid row so later steps see the new path. It renames the matching drawing to the new
' base name and repoints the drawing's references through the shared document manager g_dmDocMgr.
' SetAsmReferences separately repoints references inside one parent assembly.
Option Strict Off
Option Explicit On
Imports Microsoft
Imports XTCodeLib
Imports SOLIDWORKS.Interop.swdocumentmgr
Imports BatchCoding.PublicVariables
Imports System.Data.SqlClient
Imports System.Text
Imports System.Text.RegularExpressions

Partial Public Class BatchCoding
    Inherits System.Windows.Forms.Form

#Region"图纸自动编码"
    ''' <summary>
    ''' Runs over every grid row. A row is handled only when its tick box in column 0 is set and its
    ''' file exists. In rule mode a row stops at the first rule that applies. In replace mode each
    ''' row gets exactly one new name. Any exception ends the whole batch with a message box, and
    ''' files renamed before that point keep their new names.
    ''' </summary>
    Private Sub RenameFileOnly()
        Try
            Err = ""
            Dim DocType As Long
            ' Both modes need rule text, so when the rule box is empty nothing is renamed, even if
            ' replace mode is chosen.
            If DataGridViewFiles.Rows.Count = 0 Then Exit Sub
            If BC_Rename.Text = "" Then Exit Sub
            Dim i As Integer
            Dim j As Integer
            Dim K As Integer
            Dim ArrRename() As String
            Dim ArrRen2(,) As String
            Dim Status As Boolean
            Dim TmpProp As String
            Dim TmpStr As String
            Dim NewName As String
            Dim NewB As String
            Dim OldName As String
            Dim NewFilePath As String
            Dim OldFilePath As String
            Dim TmpFilePath As String
            Dim ccOld As String
            ' Rules are separated by "|". Each rule splits at ":" into a name template (column 0)
            ' and a condition. The condition text between "[" and "]" is then split at "=" into a
            ' property name or pattern (column 1) and the expected value (column 2).
            ArrRename = Split(BC_Rename.Text, "|")
            ' There is one row per rule, and column 3 holds a negation flag stored as text.
            ReDim ArrRen2(UBound(ArrRename), 3)
            For i = 0 To UBound(ArrRename)
                ArrRen2(i, 0) = PublicVariables.GetRightStr(ArrRename(i), ":", True)
                TmpStr = PublicVariables.GetLeftStr(ArrRename(i), ":", True)
                TmpStr = GetStrIn2Sign(TmpStr, "[", "]")
                ArrRen2(i, 1) = PublicVariables.GetLeftStr(TmpStr, "=", True)
                ArrRen2(i, 2) = PublicVariables.GetRightStr(TmpStr, "=", True)
                ArrRen2(i, 3) = 0
                ' A value starting with "!" loses that mark and sets the flag to 1, so the rule
                ' applies when the property differs. For example, the value "!A" is stored as "A"
                ' with flag 1.
                If Strings.Left(ArrRen2(i, 2), 1) = "!" Then
                    ArrRen2(i, 2) = PublicVariables.GetRightStr(ArrRen2(i, 2), "!", True)
                    ArrRen2(i, 3) = 1
                End If
            Next

            Status = False
            ' These holders receive the out values from GetAllExternalReferences4 and are reused
            ' for every drawing opened in the loop.
            Dim swPropValue As Object
            Dim swPropNames As Object
            Dim swPropTypes As Object
            Dim swAllValues As Object
            For j = 0 To DataGridViewFiles.Rows.Count - 1
                ' Dir returns an empty string for a missing path, so rows whose file is gone are
                ' skipped without error.
                If DataGridViewFiles.Rows(j).Cells(0).Value = True And Dir(DataGridViewFiles.Rows(j).Cells(iCodePath).Value) <> "" Then
                    ' The property-rule mode is checked first. If neither mode is checked, ticked
                    ' rows are left untouched.
                    If BC_PropReName.Checked = True Then
                        For K = 0 To UBound(ArrRen2)
                            ' Status is reset for each rule, so a match found by an earlier rule
                            ' never carries over to the next one.
                            Status = False
                            ' A rule with no condition property applies to every file. Because it
                            ' ends with Exit For, any rules listed after it are never reached for
                            ' that row.
                            If ArrRen2(K, 1) = "" Then
                                TmpProp = ""
                                If ArrRen2(K, 0) <> "" Then
                                    ' The template is expanded when it contains "<";
                                    ' otherwise its text is the new name as it stands.
                                    If InStr(ArrRen2(K, 0), "<") <> 0 Then TmpProp = GetReplaceStrFromProp(DataGridViewFiles.Rows(j).Cells(iCodePath).Value, DataGridViewFiles.Rows(j).Cells(iConfig).Value, ArrRen2(K, 0), "") Else TmpProp = ArrRen2(K, 0)
                                End If
                                NewName = TmpProp
                                ' The extension comes from the current file name, so only the base
                                ' name changes. The folder is taken from the old path on the next
                                ' line.
                                NewB = "." & GetRightStr2(DataGridViewFiles.Rows(j).Cells(iFileName).Value, ".", True)
                                NewFilePath = GetLeftStr2(DataGridViewFiles.Rows(j).Cells(iCodePath).Value, "\", True) & "\" & NewName & NewB
                                OldFilePath = DataGridViewFiles.Rows(j).Cells(iCodePath).Value
                                ' The rename happens only when no file already has the target
                                ' name. Otherwise the row, its drawing and the status cell stay as
                                ' they were.
                                If Dir(NewFilePath) = "" Then
                                    Rename(OldFilePath, NewFilePath)
                                    If DataGridViewFiles.Rows(j).Cells(0).Value = True Then
                                        DataGridViewFiles.Rows(j).Cells(iFileName).Value = NewName & NewB
                                        DataGridViewFiles.Rows(j).Cells(iCodePath).Value = NewFilePath
                                        ' A marker is appended to the status cell, so a row
                                        ' renamed more than once across runs shows the marker
                                        ' repeatedly.
                                        DataGridViewFiles.Rows(j).Cells(iStatus).Value = DataGridViewFiles.Rows(j).Cells(iStatus).Value & "#重命名"
                                    End If
                                    ' The drawing is looked for under the model's old base name
                                    ' with the .SLDDRW extension.
                                    TmpFilePath = GetLeftStr2(OldFilePath, ".", True) & ".SLDDRW"
                                    If Dir(TmpFilePath) <> "" Then
                                        ccOld = GetLeftStr2(NewFilePath, ".", True) & ".SLDDRW"
                                        ' An existing drawing that already has the new name is not
                                        ' overwritten. In that case the old drawing keeps its
                                        ' name, and the references are updated in the drawing that
                                        ' already has the new name.
                                        If Dir(ccOld) = "" Then
                                            Rename(TmpFilePath, ccOld)
                                        End If
                                        If Dir(ccOld) <> "" Then
                                            ' GetDocType supplies the document type that the
                                            ' document manager needs in order to open the drawing.
                                            DocType = GetDocType(ccOld)
                                            Dim swAsm As SwDMDocument18
                                            Dim swDMAsmX As SwDmDocumentOpenError
                                            swAsm = g_dmDocMgr.GetDocument(ccOld, DocType, False, swDMAsmX)
                                            ' A drawing that fails to open is left alone, and it is closed even if the change fails.
                                            If swAsm IsNot Nothing Then
                                                Try
                                                    Dim swAsmX As SwDMSearchOption
                                                    swAsmX = g_dmDocMgr.GetSearchOptionObject()
                                                    swAllValues = swAsm.GetAllExternalReferences4(swAsmX, swPropNames, swPropTypes, swPropValue)
                                                    ' Each reference to the model's old file name is repointed; other models stay.
                                                    If swAllValues IsNot Nothing Then
                                                        For Each r In swAllValues
                                                            ' Only the file-name part of each reference is
                                                            ' compared, without regard to case. So a reference
                                                            ' stored under another folder still matches, as long
                                                            ' as its file name equals the model's old file name.
                                                            If UCase(GetRightStr2(r, "\", True)) = UCase(GetRightStr2(OldFilePath, "\", True)) Then swAsm.ReplaceReference(r, NewFilePath)
                                                        Next
                                                    End If
                                                    ' Saving writes the repointed references back into
                                                    ' the drawing file before it is closed.
                                                    swAsm.Save()
                                                Finally
                                                    swAsm.CloseDoc()
                                                End Try
                                            End If
                                        End If
                                    End If
                                End If
                                ' After the unconditional rule has been applied, no further rules
                                ' are tried for this row.
                                Exit For
                            Else
                                ' A condition name containing "^" is treated as a regular
                                ' expression tested against the file name. The expected value "1"
                                ' makes a match select the rule, and any other value leaves the
                                ' rule unselected.
                                If InStr(ArrRen2(K, 1), "^") <> 0 Then
                                    If System.Text.RegularExpressions.Regex.IsMatch(DataGridViewFiles.Rows(j).Cells(iFileName).Value, ArrRen2(K, 1)) = True Then
                                        If ArrRen2(K, 2) = "1" Then
                                            Status = True
                                        Else
                                            Status = False
                                        End If
                                    End If
                                Else
                                    ' Otherwise the condition names a file property, which is read
                                    ' for the configuration held in the row.
                                    TmpProp = GetFileProp(DataGridViewFiles.Rows(j).Cells(iCodePath).Value, ArrRen2(K, 1), DataGridViewFiles.Rows(j).Cells(iConfig).Value)
                                    ' Flag 0 selects the rule on equal text and flag 1 on
                                    ' different text. The comparison is an exact, case-sensitive
                                    ' string comparison.
                                    If CDbl(ArrRen2(K, 3)) = 0 Then
                                        If TmpProp = ArrRen2(K, 2) Then
                                            Status = True
                                        End If
                                    Else
                                        If TmpProp <> ArrRen2(K, 2) Then
                                            Status = True
                                        End If
                                    End If
                                End If

                                ' From here on, the steps repeat the rename, status and drawing
                                ' update used for unconditional rules.
                                If Status = True Then
                                    TmpProp = ""
                                    If ArrRen2(K, 0) <> "" Then
                                        If InStr(ArrRen2(K, 0), "<") <> 0 Then TmpProp = GetReplaceStrFromProp(DataGridViewFiles.Rows(j).Cells(iCodePath).Value, DataGridViewFiles.Rows(j).Cells(iConfig).Value, ArrRen2(K, 0), "") Else TmpProp = ArrRen2(K, 0)
                                    End If
                                    NewName = TmpProp
                                    NewB = "." & GetRightStr2(DataGridViewFiles.Rows(j).Cells(iFileName).Value, ".", True)
                                    NewFilePath = GetLeftStr2(DataGridViewFiles.Rows(j).Cells(iCodePath).Value, "\", True) & "\" & NewName & NewB
                                    OldFilePath = DataGridViewFiles.Rows(j).Cells(iCodePath).Value
                                    If Dir(NewFilePath) = "" Then
                                        Rename(OldFilePath, NewFilePath)
                                        If DataGridViewFiles.Rows(j).Cells(0).Value = True Then
                                            DataGridViewFiles.Rows(j).Cells(iFileName).Value = NewName & NewB
                                            DataGridViewFiles.Rows(j).Cells(iCodePath).Value = NewFilePath
                                            DataGridViewFiles.Rows(j).Cells(iStatus).Value = DataGridViewFiles.Rows(j).Cells(iStatus).Value & "#重命名"
                                        End If
                                        TmpFilePath = GetLeftStr2(OldFilePath, ".", True) & ".SLDDRW"
                                        If Dir(TmpFilePath) <> "" Then
                                            ccOld = GetLeftStr2(NewFilePath, ".", True) & ".SLDDRW"
                                            If Dir(ccOld) = "" Then
                                                Rename(TmpFilePath, ccOld)
                                            End If
                                            If Dir(ccOld) <> "" Then
                                                DocType = GetDocType(ccOld)
                                                Dim swAsm As SwDMDocument18
                                                Dim swDMAsmX As SwDmDocumentOpenError
                                                swAsm = g_dmDocMgr.GetDocument(ccOld, DocType, False, swDMAsmX)
                                                ' A drawing that fails to open is left alone, and it is closed even if the change fails.
                                                If swAsm IsNot Nothing Then
                                                    Try
                                                        Dim swAsmX As SwDMSearchOption
                                                        swAsmX = g_dmDocMgr.GetSearchOptionObject()
                                                        swAllValues = swAsm.GetAllExternalReferences4(swAsmX, swPropNames, swPropTypes, swPropValue)
                                                        ' Each reference to the model's old file name is repointed; other models stay.
                                                        If swAllValues IsNot Nothing Then
                                                            For Each r In swAllValues
                                                                If UCase(GetRightStr2(r, "\", True)) = UCase(GetRightStr2(OldFilePath, "\", True)) Then swAsm.ReplaceReference(r, NewFilePath)
                                                            Next
                                                        End If
                                                        swAsm.Save()
                                                    Finally
                                                        swAsm.CloseDoc()
                                                    End Try
                                                End If
                                            End If
                                        End If
                                    End If
                                    ' The first rule whose condition holds is the only one applied
                                    ' to the row.
                                    Exit For
                                End If
                            End If

                        Next
                    ElseIf BC_ReplaceReName.Checked = True Then
                        ' The old base name is upper-cased, and so are the search and new strings.
                        ' This makes the replacement ignore case, and the result is upper case
                        ' apart from the prefix and suffix as typed. For example, "part-a.sldprt"
                        ' with search "a", new "b" and prefix "X_" becomes "X_PART-B.sldprt".
                        OldName = PublicVariables.GetLeftStr2(DataGridViewFiles.Rows(j).Cells(iFileName).Value, ".", True).ToUpper
                        ' The extension keeps its original case because it is taken from the file
                        ' name before upper-casing.
                        NewB = "." & PublicVariables.GetRightStr2(DataGridViewFiles.Rows(j).Cells(iFileName).Value, ".", True)
                        Dim SearchStr As String = BC_SearchStr.Text.ToUpper
                        Dim NewStr As String = BC_NewStr.Text.ToUpper
                        If BC_ReplaceReName.Checked = True Then OldName = Replace(OldName, SearchStr, NewStr)
                        OldName = BC_Prefix.Text & OldName
                        OldName = OldName & BC_Suffix.Text
                        NewFilePath = GetLeftStr2(DataGridViewFiles.Rows(j).Cells(iCodePath).Value, "\", True) & "\" & OldName & NewB
                        OldFilePath = DataGridViewFiles.Rows(j).Cells(iCodePath).Value
                        ' As in rule mode, the rename is skipped when the target path already
                        ' exists.
                        If Dir(NewFilePath) = "" Then
                            Rename(OldFilePath, NewFilePath)
                            If DataGridViewFiles.Rows(j).Cells(0).Value = True Then
                                DataGridViewFiles.Rows(j).Cells(iFileName).Value = OldName & NewB
                                DataGridViewFiles.Rows(j).Cells(iCodePath).Value = NewFilePath
                                DataGridViewFiles.Rows(j).Cells(iStatus).Value = DataGridViewFiles.Rows(j).Cells(iStatus).Value & "#重命名"
                            End If
                            ' The drawing is found, renamed and repointed in the same way as in
                            ' rule mode, matching on the model's old file name.
                            TmpFilePath = GetLeftStr2(OldFilePath, ".", True) & ".SLDDRW"
                            If Dir(TmpFilePath) <> "" Then
                                ccOld = GetLeftStr2(NewFilePath, ".", True) & ".SLDDRW"
                                If Dir(ccOld) = "" Then
                                    Rename(TmpFilePath, ccOld)
                                End If
                                If Dir(ccOld) <> "" Then
                                    DocType = GetDocType(ccOld)
                                    Dim swAsm As SwDMDocument18
                                    Dim swDMAsmX As SwDmDocumentOpenError
                                    swAsm = g_dmDocMgr.GetDocument(ccOld, DocType, False, swDMAsmX)
                                    ' A drawing that fails to open is left alone, and it is closed even if the change fails.
                                    If swAsm IsNot Nothing Then
                                        Try
                                            Dim swAsmX As SwDMSearchOption
                                            swAsmX = g_dmDocMgr.GetSearchOptionObject()
                                            swAllValues = swAsm.GetAllExternalReferences4(swAsmX, swPropNames, swPropTypes, swPropValue)
                                            ' Each reference to the model's old file name is repointed; other models stay.
                                            If swAllValues IsNot Nothing Then
                                                For Each r In swAllValues
                                                    If UCase(GetRightStr2(r, "\", True)) = UCase(GetRightStr2(OldFilePath, "\", True)) Then swAsm.ReplaceReference(r, NewFilePath)
                                                Next
                                            End If
                                            swAsm.Save()
                                        Finally
                                            swAsm.CloseDoc()
                                        End Try
                                    End If
                                End If
                            End If
                        End If
                    End If

                End If
            Next
            ' The completion message appears even when some rows were skipped because their target
            ' name already existed.
            MsgBox("直接改名完毕。")
        Catch ex As Exception
            ' The message names the routine, so the user can tell where an error came from.
            MsgBox(ex.Message & vbCrLf & "FileRaname")
        End Try
    End Sub
#End Region


    ''' <summary>
    ''' Points one parent assembly at a new file path. ReplaceReference is called for up to two old
    ''' paths: OriginalReferenceOld, and then OriginalReference if it differs from both the
    ''' replacement and OriginalReferenceOld. Comparisons ignore case, so a change that differs only
    ''' in letter case is not applied.
    ''' </summary>
    Private Sub SetAsmReferences(ByVal ParAsm As String, ByVal OriginalReferenceOld As String, ByVal OriginalReference As String, ByVal ReplacementReference As String)
        Try
            Dim swAsm As SwDMDocument18
            Dim DocType As Long
            Dim swDMAsmX As SwDmDocumentOpenError
            Dim swAsmX As SwDMSearchOption
            Dim swPropNames As Object = Nothing
            Dim swPropTypes As Object = Nothing
            Dim swPropValue As Object = Nothing
            Dim swAllValues As Object = Nothing
            ' A parent path that does not exist ends the routine before anything is opened or
            ' checked.
            If Dir(ParAsm) = "" Then Exit Sub
            ' CheckAsmReference2 runs before the assembly is opened here, so whatever it does to
            ' the file happens first.
            Call CheckAsmReference2(ParAsm, OriginalReference, True, OriginalReferenceOld)
            DocType = GetDocType(ParAsm)
            swAsm = g_dmDocMgr.GetDocument(ParAsm, DocType, False, swDMAsmX)
            ' Unlike the drawing updates in RenameFileOnly, the assembly is changed only when the
            ' open reports no error as well as returning a document.
            If (Not swAsm Is Nothing) And (swDMAsmX = SwDmDocumentOpenError.swDmDocumentOpenErrorNone) Then
                swAsmX = g_dmDocMgr.GetSearchOptionObject()
                swAllValues = swAsm.GetAllExternalReferences4(swAsmX, swPropNames, swPropTypes, swPropValue)
                ' The assembly is saved right after each replacement, so the first change is kept
                ' even if the second step fails.
                If OriginalReferenceOld.ToUpper <> ReplacementReference.ToUpper Then
                    swAsm.ReplaceReference(OriginalReferenceOld, ReplacementReference)
                    swAsm.Save()
                End If


                If OriginalReference.ToUpper <> ReplacementReference.ToUpper Then
                    ' This check stops the same old path from being replaced twice when both
                    ' old-path arguments name the same file.
                    If OriginalReferenceOld.ToUpper <> OriginalReference.ToUpper Then
                        swAsm.ReplaceReference(OriginalReference, ReplacementReference)
                        swAsm.Save()
                    End If
                End If
            End If
            ' The document is closed whenever an object was returned, including when the open
            ' reported an error and no change was made.
            If Not swAsm Is Nothing Then swAsm.CloseDoc()
        Catch ex As Exception
            ' Errors are shown to the user together with the routine name, and the caller is not
            ' told that anything failed.
            MsgBox(ex.Message & vbCrLf & "SetAsmReferences")
        End Try
    End Sub

End Class
