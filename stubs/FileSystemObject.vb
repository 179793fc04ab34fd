' Stands in for the Windows scripting runtime's Scripting.FileSystemObject (GetFolder, a folder's Files and SubFolders).
Imports System.IO
Imports System.Runtime.InteropServices

Namespace Scripting

    <ProgId("Scripting.FileSystemObject")>
    Public Class FileSystemObject

        Public Sub New()
        End Sub

        Public Function GetFolder(ByVal folderPath As String) As Folder
            If Not Directory.Exists(folderPath) Then
                Throw New DirectoryNotFoundException("Path not found: " & folderPath)
            End If
            Return New Folder(folderPath)
        End Function

    End Class

    Public Class Folder

        Private ReadOnly mPath As String

        Friend Sub New(ByVal folderPath As String)
            ' Like Windows, the path is kept without a trailing separator, except for a drive root.
            mPath = folderPath.TrimEnd("\"c, "/"c)
            If mPath = "" OrElse mPath.EndsWith(":") Then mPath = mPath & "\"
        End Sub

        Public ReadOnly Property Path As String
            Get
                Return mPath
            End Get
        End Property

        ''' <summary>
        ''' This stub returns an array sorted by name, ignoring case. The scripting runtime returns
        ''' a Files collection, which can also be indexed by file name. SubFolders differs in the
        ''' same way.
        ''' </summary>
        Public ReadOnly Property Files As File()
            Get
                Dim names() As String = SortedNames(Directory.GetFiles(mPath))
                Dim result(names.Length - 1) As File
                For i As Integer = 0 To names.Length - 1
                    result(i) = New File(JoinPath(names(i)))
                Next
                Return result
            End Get
        End Property

        Public ReadOnly Property SubFolders As Folder()
            Get
                Dim names() As String = SortedNames(Directory.GetDirectories(mPath))
                Dim result(names.Length - 1) As Folder
                For i As Integer = 0 To names.Length - 1
                    result(i) = New Folder(JoinPath(names(i)))
                Next
                Return result
            End Get
        End Property

        Private Function JoinPath(ByVal name As String) As String
            If mPath.EndsWith("\") Then Return mPath & name
            Return mPath & "\" & name
        End Function

        Private Shared Function SortedNames(ByVal entries() As String) As String()
            Dim names(entries.Length - 1) As String
            For i As Integer = 0 To entries.Length - 1
                names(i) = System.IO.Path.GetFileName(entries(i))
            Next
            Array.Sort(names, StringComparer.OrdinalIgnoreCase)
            Return names
        End Function

    End Class

    Public Class File

        Private ReadOnly mPath As String

        Friend Sub New(ByVal filePath As String)
            mPath = filePath
        End Sub

        Public ReadOnly Property Path As String
            Get
                Return mPath
            End Get
        End Property

    End Class

End Namespace
