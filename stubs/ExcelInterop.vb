' Stands in for Microsoft.Office.Interop.Excel (opening a workbook and reading cell values), reading through ExcelDataReader.
Imports System.IO
Imports System.Runtime.InteropServices
Imports ExcelDataReader

Namespace Microsoft.Office.Interop.Excel

    Public Class Application

        Private ReadOnly mWorkbooks As New Workbooks()

        Public Property DisplayAlerts As Boolean = True

        Public ReadOnly Property Workbooks As Workbooks
            Get
                Return mWorkbooks
            End Get
        End Property

        Public Sub Quit()
            ' There is no Excel process to end.
        End Sub

    End Class

    <ProgId("Excel.Application")>
    Public Class ApplicationClass
        Inherits Application

        Public Sub New()
        End Sub

    End Class

    Public Class Workbooks

        ''' <summary>
        ''' Unlike Excel, this stub reads the whole file into memory through ExcelDataReader, values
        ''' only, and nothing opened can be saved back. DisplayAlerts is kept but has no effect.
        ''' </summary>
        Public Function Open(ByVal Filename As String) As Workbook
            Return New Workbook(Filename)
        End Function

    End Class

    Public Class Workbook

        Private ReadOnly mSheets As New List(Of Worksheet)

        Friend Sub New(ByVal fileName As String)
            Using stream As FileStream = File.Open(fileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                Using reader As IExcelDataReader = ExcelReaderFactory.CreateReader(stream)
                    Do
                        Dim rows As New List(Of Object())
                        While reader.Read()
                            Dim values(reader.FieldCount - 1) As Object
                            For i As Integer = 0 To reader.FieldCount - 1
                                values(i) = reader.GetValue(i)
                            Next
                            rows.Add(values)
                        End While
                        mSheets.Add(New Worksheet(rows))
                    Loop While reader.NextResult()
                End Using
            End Using
        End Sub

        ' Sheets are numbered from 1, as in Excel.
        Public ReadOnly Property Worksheets(ByVal Index As Integer) As Worksheet
            Get
                ' Only a number is accepted here, whereas Excel also looks sheets up by name.
                Return mSheets(Index - 1)
            End Get
        End Property

        Public Sub Close()
            mSheets.Clear()
        End Sub

    End Class

    Public Class Worksheet

        Private ReadOnly mRows As List(Of Object())

        Friend Sub New(ByVal rows As List(Of Object()))
            mRows = rows
        End Sub

        ' Rows and columns are numbered from 1, as in Excel; a cell outside the data reads as empty.
        Public ReadOnly Property Cells(ByVal RowIndex As Integer, ByVal ColumnIndex As Integer) As Range
            Get
                Dim value As Object = Nothing
                If RowIndex >= 1 AndAlso RowIndex <= mRows.Count Then
                    Dim values() As Object = mRows(RowIndex - 1)
                    If ColumnIndex >= 1 AndAlso ColumnIndex <= values.Length Then value = values(ColumnIndex - 1)
                End If
                Return New Range(value)
            End Get
        End Property

    End Class

    Public Class Range

        Private ReadOnly mValue As Object

        Friend Sub New(ByVal value As Object)
            mValue = value
        End Sub

        Public ReadOnly Property Value As Object
            Get
                Return mValue
            End Get
        End Property

    End Class

End Namespace
