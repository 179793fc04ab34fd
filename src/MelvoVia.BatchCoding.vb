' Renames the SolidWorks model files picked in the grid, along with same-named drawings, and keeps
' assembly and drawing references pointing at the new names. RenameTreeDoc reads its item data
' from the shared g_AsmPrt array, whose fields are: 0 and 1 passed to SetAsmReferences, 2 passed
' to the property helpers, 3 the current path, 4 the target path and 5 the selected flag. It works
' in stages: parse the rules, flag selected items, compute target paths, repoint assembly
' references, rename files and drawings, then update the grid. UpdateListFileRef instead takes
' old/new path pairs from g_FilesList and renames before repointing references. Both open drawings
' through the shared g_dmDocMgr and record their current stage in Err so the error message can
' show it.
Imports SolidWorks.Interop.swdocumentmgr
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Interop
Imports System.Text.RegularExpressions
Imports System.Data.SqlClient

Partial Public Class BatchCoding
    Inherits System.Windows.Forms.Form
#Region "属性设置"
#End Region
#Region "重命名操作"


#Region "后台运行："
    ''' <summary>
    ''' renameCount counts every model and drawing actually renamed. RenameOK is False only when an
    ''' exception ends the run; files already renamed by then keep their new names.
    ''' </summary>
    Private Sub RenameTreeDoc(ByRef renameCount As Integer, ByRef RenameOK As Boolean)
        Try
            Dim PropName_Value(,) As String
            Dim ID_UBound As Integer
            Dim newFR(,) As String
            Dim rowFillCount As Integer
            Dim colFillCount As Integer
            Dim bFind_match As Boolean
            Dim CodeStr As String
            Dim CodePath As String
            Dim PropStr As String
            Dim Extension As String
            Dim SearchStr As String
            Dim NewStr As String
            Dim ii As Long
            Dim swdocout As SwDMDocument18
            Dim error_value As SwDmDocumentOpenError
            Dim SearchOpt As SwDMSearchOption
            Dim FileName As Object, FromLocArr As Object
            Dim BrokenRefsArr As Object, vVerStr As Object
            renameCount = 0
            RenameOK = True
            ' Err holds a stage marker, sometimes joined with the current path, and the catch
            ' block appends it to the message.
            Err = 0
            ' With no grid rows or no rule text the method returns at once with RenameOK True and
            ' a count of zero, even when the replace mode is chosen.
            If DataGridViewFiles.Rows.Count = 0 Then
                Exit Sub
            End If
            If BC_Rename.Text = "" Then
                Exit Sub
            End If
            Dim iRename As String
            Dim RefName() As String
            Err = 1
            ' Each "|"-separated rule becomes one row of PropName_Value. Column 0 is the name
            ' template taken from around ":". Column 1 is the condition name and column 2 its
            ' value, both split out of the "[...]" part at "=". Column 3 is the negation flag.
            RefName = Split(BC_Rename.Text, "|")
            ReDim PropName_Value(UBound(RefName), 3)
            For i = 0 To UBound(RefName)
                PropName_Value(i, 0) = GetRightStr(RefName(i), ":", True)
                iRename = GetLeftStr(RefName(i), ":", True)
                iRename = GetStrIn2Sign(iRename, "[", "]")
                PropName_Value(i, 1) = GetLeftStr(iRename, "=", True)
                PropName_Value(i, 2) = GetRightStr(iRename, "=", True)
                PropName_Value(i, 3) = 0
                ' A value written with a leading "!" sets column 3 to 1 and has the "!" part
                ' removed, so the property test later passes on inequality instead of equality.
                If Strings.Left(PropName_Value(i, 2), 1) = "!" Then
                    PropName_Value(i, 2) = GetRightStr(PropName_Value(i, 2), "!", True)
                    PropName_Value(i, 3) = 1
                End If
            Next i
            ' Field 5 gets the grid's check-box value for the first row whose path equals field 3,
            ' ignoring case. It stays False when no row lists that file.
            For i = 0 To UBound(g_AsmPrt, 2)
                g_AsmPrt(5, i) = False
                For j = 0 To DataGridViewFiles.Rows.Count - 1
                    If UCase(DataGridViewFiles.Rows(j).Cells(iCodePath).Value) = UCase(g_AsmPrt(3, i)) Then
                        g_AsmPrt(5, i) = DataGridViewFiles.Rows(j).Cells(0).Value
                        Exit For
                    End If
                Next
            Next
            Err = 2
            ' Copies g_AsmPrt into a new array with the item order reversed. With three items,
            ' item 0 lands at index 2 and item 2 at index 0. Because the shared array is replaced,
            ' the order flips again on each call, and later steps use index UBound for the item
            ' that was first before the flip.
            ID_UBound = UBound(g_AsmPrt, 1)
            colFillCount = UBound(g_AsmPrt, 2)
            ReDim newFR(ID_UBound, colFillCount)
            For rowFillCount = 0 To ID_UBound
                For j = 0 To colFillCount
                    newFR(rowFillCount, (colFillCount - j)) = g_AsmPrt(rowFillCount, j)
                Next
            Next
            g_AsmPrt = newFR
            Err = 3
            bFind_match = False
            ' Only selected items get a computed target. Unselected items get field 4 equal to
            ' field 3, so the rename stage skips them. A selected item that no rule matches, or
            ' that is selected when neither mode is checked, keeps whatever field 4 already held.
            For i = 0 To UBound(g_AsmPrt, 2)
                If g_AsmPrt(5, i) Then
                    If BC_PropReName.Checked Then
                        For j = 0 To UBound(PropName_Value, 1)
                            bFind_match = False
                            ' A rule with an empty condition matches unconditionally. Because of
                            ' Exit For, the first such rule in order ends the search, and rules
                            ' after it are never tested.
                            If PropName_Value(j, 1) = "" Then
                                Err = "3.1-" & g_AsmPrt(3, i)
                                PropStr = ""
                                ' The name comes from the template only when the file exists: its
                                ' placeholders are filled when it contains "<", else its text is
                                ' used as it stands. Otherwise the new path is the folder followed
                                ' by the extension alone.
                                If Dir(g_AsmPrt(3, i)) <> "" And PropName_Value(j, 0) <> "" Then
                                    If InStr(PropName_Value(j, 0), "<") <> 0 Then
                                        PropStr = GetReplaceStrFromProp(g_AsmPrt(3, i), g_AsmPrt(2, i), PropName_Value(j, 0), "")
                                    Else
                                        PropStr = PropName_Value(j, 0)
                                    End If
                                End If
                                CodeStr = PropStr
                                ' For "D:\A\x.SLDPRT" with a template that yields "P-001", the
                                ' target becomes "D:\A\P-001.SLDPRT", and the original extension
                                ' is kept.
                                Extension = "." & GetRightStr2(g_AsmPrt(3, i), ".", True)
                                CodePath = GetLeftStr2(g_AsmPrt(3, i), "\", True) & "\" & CodeStr & Extension
                                g_AsmPrt(4, i) = CodePath
                                Exit For
                            Else
                                Err = "3.2-" & g_AsmPrt(3, i)
                                ' A condition containing "^" is treated as a regular expression
                                ' tested against the full path. It counts as a match only when the
                                ' pattern matches and the rule value is exactly "1"; any other
                                ' value leaves bFind_match False.
                                If InStr(PropName_Value(j, 1), "^") <> 0 Then
                                    If Regex.IsMatch(g_AsmPrt(3, i), PropName_Value(j, 1)) Then
                                        If PropName_Value(j, 2) = "1" Then '如果不符合就不处理
                                            bFind_match = True
                                        Else
                                            bFind_match = False
                                        End If
                                    End If
                                Else
                                    ' Otherwise the condition names a file property. Its value is
                                    ' compared as text with column 2: equal passes when column 3
                                    ' is 0, and unequal passes when it is 1.
                                    PropStr = GetFileProp(g_AsmPrt(3, i), PropName_Value(j, 1), g_AsmPrt(2, i))
                                    If PropName_Value(j, 3) = 0 Then
                                        If PropStr = PropName_Value(j, 2) Then
                                            bFind_match = True
                                        End If
                                    Else
                                        If PropStr <> PropName_Value(j, 2) Then
                                            bFind_match = True
                                        End If
                                    End If
                                End If
                                ' The first passing rule sets the target and stops the rule loop,
                                ' so rule order decides which template wins.
                                If bFind_match Then '找到了符合条件的属性，替换编码文件名
                                    Err = "3.3-" & g_AsmPrt(3, i)
                                    PropStr = ""
                                    If (Dir(g_AsmPrt(3, i)) <> "" And PropName_Value(j, 0) <> "") Then
                                        If InStr(PropName_Value(j, 0), "<") <> 0 Then
                                            PropStr = GetReplaceStrFromProp(g_AsmPrt(3, i), g_AsmPrt(2, i), PropName_Value(j, 0), "")
                                        Else
                                            PropStr = PropName_Value(j, 0)
                                        End If
                                    End If
                                    CodeStr = PropStr
                                    Extension = "." & GetRightStr2(g_AsmPrt(3, i), ".", True)
                                    CodePath = GetLeftStr2(g_AsmPrt(3, i), "\", True) & "\" & CodeStr & Extension
                                    g_AsmPrt(4, i) = CodePath
                                    Exit For
                                End If
                            End If
                        Next
                    ElseIf BC_ReplaceReName.Checked Then
                        ' In replace mode the base name, search text and replacement are all
                        ' upper-cased before Replace, which makes the search case-insensitive but
                        ' leaves the result upper case. The prefix and suffix keep their own case.
                        ' For example, "bracket.SLDPRT" with search "BR", new "XX" and prefix "A-"
                        ' becomes "A-XXACKET.SLDPRT".
                        CodeStr = GetRightStr2(g_AsmPrt(3, i), "\", True)
                        CodeStr = GetLeftStr2(CodeStr, ".", True).ToUpper
                        Extension = "." & GetRightStr2(g_AsmPrt(3, i), ".", True)
                        SearchStr = BC_SearchStr.Text.ToUpper
                        NewStr = BC_NewStr.Text.ToUpper
                        If BC_ReplaceReName.Checked Then
                            CodeStr = Replace(CodeStr, SearchStr, NewStr)
                        End If
                        CodeStr = BC_Prefix.Text & CodeStr
                        CodeStr = CodeStr & BC_Suffix.Text
                        CodePath = GetLeftStr2(g_AsmPrt(3, i), "\", True) & "\" & CodeStr & Extension
                        g_AsmPrt(4, i) = CodePath
                    End If
                Else
                    g_AsmPrt(4, i) = g_AsmPrt(3, i)
                End If
            Next
            Err = 4
            ' References inside assemblies are repointed before any file is renamed, while every
            ' old path still exists on disk. Items whose old file is missing are skipped.
            For i = 0 To UBound(g_AsmPrt, 2)
                Err = "4-" & g_AsmPrt(3, i)
                If Dir(g_AsmPrt(3, i)) <> "" Then
                    SetAsmReferences(g_AsmPrt(0, i), g_AsmPrt(1, i), g_AsmPrt(3, i), g_AsmPrt(4, i))
                End If
            Next
            Err = 5
            Dim DrawName As String = ""
            Dim DrawNewName As String = ""
            FileName = Nothing
            FromLocArr = Nothing
            BrokenRefsArr = Nothing
            vVerStr = Nothing
            For i = 0 To UBound(g_AsmPrt, 2)
                Err = "5.1-i=" & i & vbCrLf & g_AsmPrt(3, i)
                ' The comparison ignores case, so a change in case alone renames nothing. The old
                ' file must exist for its rename to happen.
                If g_AsmPrt(3, i).ToUpper <> g_AsmPrt(4, i).ToUpper Then
                    If Dir(g_AsmPrt(3, i)) <> "" Then
                        If Dir(g_AsmPrt(4, i)) <> "" Then
                            Err = "5.11-i=" & i & vbCrLf & g_AsmPrt(3, i)
                            ' Rename throws when the target already exists, so a file already at
                            ' the target path is sent to the recycle bin first.
                            My.Computer.FileSystem.DeleteFile(g_AsmPrt(4, i), FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin, FileIO.UICancelOption.DoNothing)
                        End If
                        Err = "5.12-i=" & i & vbCrLf & g_AsmPrt(3, i)
                        Rename(g_AsmPrt(3, i), g_AsmPrt(4, i))
                        renameCount += 1
                    End If
                End If
                Err = "5.2-" & g_AsmPrt(3, i)
                ' The drawing beside each item shares its base name and ends in ".SLDDRW". This
                ' runs for unselected items too, and runs even when the model was not renamed. In
                ' those cases the old and new names are equal, so no rename happens, but the
                ' drawing is still opened, repointed and saved.
                DrawName = GetLeftStr2(g_AsmPrt(3, i), ".", True) & ".SLDDRW"
                If Dir(DrawName) <> "" Then
                    DrawNewName = GetLeftStr2(g_AsmPrt(4, i), ".", True) & ".SLDDRW"
                    If DrawName.ToUpper <> DrawNewName.ToUpper Then
                        If Dir(DrawNewName) <> "" Then
                            My.Computer.FileSystem.DeleteFile(DrawNewName, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin, FileIO.UICancelOption.DoNothing)
                        End If
                        Rename(DrawName, DrawNewName)
                        renameCount += 1
                    End If
                    If Dir(DrawNewName) <> "" Then
                        ii = GetDocType(DrawNewName)
                        swdocout = g_dmDocMgr.GetDocument(DrawNewName, _
                            ii, False, error_value)
                        ' A drawing that fails to open is left alone, and it is closed even if the change fails.
                        If swdocout IsNot Nothing Then
                            Try
                                SearchOpt = g_dmDocMgr.GetSearchOptionObject()

                                ' The references are matched by file name alone, not by folder.
                                ' This means a reference stored under a different folder but with
                                ' the same file name is also repointed.
                                vVerStr = swdocout.GetAllExternalReferences4( _
                                    SearchOpt, FileName, FromLocArr, BrokenRefsArr)
                                ' Each reference to the model's old file name is repointed; other models stay.
                                If vVerStr IsNot Nothing Then
                                    For Each r In vVerStr
                                        If UCase(GetRightStr2(r, "\", True)) = UCase(GetRightStr2(g_AsmPrt(3, i), "\", True)) Then swdocout.ReplaceReference(r, g_AsmPrt(4, i))
                                    Next
                                End If
                                swdocout.Save()
                            Finally
                                swdocout.CloseDoc()
                            End Try
                        End If
                    End If
                End If
            Next
            Err = 6
            ' The last item's target is shown as the selected path only when it ends in "SLDASM"
            ' and has a non-empty part before the dot.
            If GetRightStr2(g_AsmPrt(4, UBound(g_AsmPrt, 2)), ".", True).ToUpper = "SLDASM" And _
                GetLeftStr2(g_AsmPrt(4, UBound(g_AsmPrt, 2)), ".", True).ToUpper <> "" Then
                SelectedFilePath.Text = g_AsmPrt(4, UBound(g_AsmPrt, 2))
            End If
            ' Each item updates the first checked grid row whose path equals its old path,
            ' ignoring case. That row gets the new file name and path, and "#重命名" is appended to
            ' its status. Unchecked rows with the same path are passed over.
            For i = 0 To UBound(g_AsmPrt, 2)
                Err = "6-" & g_AsmPrt(3, i)
                For j = 0 To DataGridViewFiles.Rows.Count - 1
                    If g_AsmPrt(3, i).ToUpper = DataGridViewFiles.Rows(j).Cells(iCodePath).Value.ToUpper Then
                        If DataGridViewFiles.Rows(j).Cells(0).Value Then
                            DataGridViewFiles.Rows(j).Cells(iFileName).Value = GetRightStr2(g_AsmPrt(4, i), "\", True)
                            DataGridViewFiles.Rows(j).Cells(iCodePath).Value = g_AsmPrt(4, i)
                            DataGridViewFiles.Rows(j).Cells(iStatus).Value = DataGridViewFiles.Rows(j).Cells(iStatus).Value & "#重命名"
                            Exit For
                        End If
                    End If
                Next
            Next
        Catch ex As Exception
            ' Any failure stops all later stages, so files renamed before the failure are not
            ' repointed or shown in the grid.
            RenameOK = False
            MsgBox(ex.Message & vbCrLf & "出错位置：RenameFile-" & Err)
        End Try
    End Sub
#End Region
#Region "未使用的函数"
    ''' <summary>
    ''' Works from g_FilesList, where column 0 is a grid row index, column 1 the old path and column
    ''' 2 the new path. An empty new path means the entry is left out. Unlike RenameTreeDoc, files
    ''' are renamed first and assembly references are repointed afterwards, so it reaches the
    ''' renamed assemblies at their new paths.
    ''' </summary>
    Private Sub UpdateListFileRef()
        Try
            Err = 1
            Dim DrawName As String = ""
            Dim DrawNewName As String = ""
            Dim swdocout As SwDMDocument18
            Dim error_value As SwDmDocumentOpenError
            Dim SearchOpt As SwDMSearchOption
            Dim FileName As Object = Nothing, FromLocArr As Object = Nothing
            Dim BrokenRefsArr As Object = Nothing, vVerStr As Object = Nothing
            Dim ii As Long
            Dim i As Integer
            For i = 0 To UBound(g_FilesList, 1)
                If Not g_FilesList(i, 2) = "" Then
                    ' The model is renamed with no check that the old file exists or that the
                    ' target is free, so either case raises an exception that ends the whole run.
                    Rename(g_FilesList(i, 1), g_FilesList(i, 2))
                    DrawName = GetLeftStr2(g_FilesList(i, 1), ".", True) & ".SLDDRW"
                    If Dir(DrawName) <> "" Then
                        DrawNewName = GetLeftStr2(g_FilesList(i, 2), ".", True) & ".SLDDRW"
                        If Dir(DrawNewName) <> "" Then
                            My.Computer.FileSystem.DeleteFile(DrawNewName, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin, FileIO.UICancelOption.DoNothing)
                        End If
                        Rename(DrawName, DrawNewName)
                        If Dir(DrawNewName) <> "" Then
                            ii = GetDocType(DrawNewName)
                            swdocout = g_dmDocMgr.GetDocument(DrawNewName, _
                                ii, False, error_value)
                            ' A drawing that fails to open is left alone, and it is closed even if the change fails.
                            If swdocout IsNot Nothing Then
                                Try
                                    SearchOpt = g_dmDocMgr.GetSearchOptionObject()

                                    vVerStr = swdocout.GetAllExternalReferences4( _
                                        SearchOpt, FileName, FromLocArr, BrokenRefsArr)
                                    ' Each reference to the model's old file name is repointed; other models stay.
                                    If vVerStr IsNot Nothing Then
                                        For Each r In vVerStr
                                            If UCase(GetRightStr2(r, "\", True)) = UCase(GetRightStr2(g_FilesList(i, 1), "\", True)) Then swdocout.ReplaceReference(r, g_FilesList(i, 2))
                                        Next
                                    End If
                                    swdocout.Save()
                                Finally
                                    swdocout.CloseDoc()
                                End Try
                            End If
                        End If
                    End If
                End If
            Next
            Err = 5
            ' For each renamed assembly, every list entry that CheckAsmReference2 reports as
            ' referenced by that assembly is repointed from its old path to its new path.
            For i = 0 To UBound(g_FilesList, 1)
                Err = "5.1-i=" & i & vbCrLf & g_FilesList(i, 1)
                If Not g_FilesList(i, 2) = "" Then
                    If Strings.Right(g_FilesList(i, 2), 7).ToUpper = ".SLDASM" Then
                        For j = 0 To UBound(g_FilesList, 1)
                            If CheckAsmReference2(g_FilesList(i, 2), g_FilesList(j, 1), True, "") Then
                                SetAsmReferences(g_FilesList(i, 2), g_FilesList(j, 1), g_FilesList(j, 1), g_FilesList(j, 2))
                            End If
                        Next
                    End If
                End If
            Next
            Err = 6
            For i = 0 To UBound(g_FilesList, 1)
                Err = "6-" & g_FilesList(i, 1)
                If Not g_FilesList(i, 2) = "" Then
                    ' Column 0 is used directly as the grid row index, so it must still match the
                    ' grid's row order. The row is updated only when its check box is set.
                    Dim iRow As Integer = g_FilesList(i, 0)
                    If DataGridViewFiles.Rows(iRow).Cells(0).Value Then
                        DataGridViewFiles.Rows(iRow).Cells(iFileName).Value = GetRightStr2(g_FilesList(i, 2), "\", True)
                        DataGridViewFiles.Rows(iRow).Cells(iCodePath).Value = g_FilesList(i, 2)
                        DataGridViewFiles.Rows(iRow).Cells(iStatus).Value = DataGridViewFiles.Rows(iRow).Cells(iStatus).Value & "#重命名"
                    End If
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "出错位置：UpdateListFileRef-" & Err)
        End Try
    End Sub
#End Region
#End Region
End Class
