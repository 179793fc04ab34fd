' Stands in for XTCodeLib, the code-issuing server's client (sign in, then apply for new codes by rule).
Imports System.IO
Imports System.Text

Namespace XTCodeLib

    Public Class XTCode

        Private mUser As String = ""

        ' Returns 1 when signed in. There are no accounts here: any user name but an empty one is let in.
        Public Function Login(ByVal user As String, ByVal password As String) As Integer
            If user Is Nothing OrElse user.Trim() = "" Then
                mUser = ""
                Return 0
            End If
            mUser = user
            Return 1
        End Function

        ' Issues count new codes for the rule, joined by ";". A code is the rule, "-" and a running
        ' number of at least four digits that goes on from the last one issued for that rule, as kept
        ' in a file in the user's application-data folder. Gives "" when not signed in, for an empty
        ' rule or one with a line break, and for a count below 1.
        Public Function DoApplyCodesByRuleAndCount(ByVal rule As String, ByVal count As Integer) As String
            If mUser = "" OrElse rule Is Nothing OrElse rule = "" OrElse count < 1 Then Return ""
            If rule.Contains(vbCr) OrElse rule.Contains(vbLf) Then Return ""

            Dim folder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "XTCodeLib")
            Directory.CreateDirectory(folder)

            Using stream As New FileStream(Path.Combine(folder, "LastCodes.txt"), FileMode.OpenOrCreate, FileAccess.ReadWrite, FileShare.ReadWrite)
                ' Each line is the last number issued, a tab, and the rule.
                Dim lastNumbers As New Dictionary(Of String, Integer)
                Dim reader As New StreamReader(stream, Encoding.UTF8)
                Dim line As String = reader.ReadLine()
                While line IsNot Nothing
                    Dim tab As Integer = line.IndexOf(vbTab)
                    If tab > 0 Then lastNumbers(line.Substring(tab + 1)) = CInt(line.Substring(0, tab))
                    line = reader.ReadLine()
                End While

                Dim last As Integer = 0
                lastNumbers.TryGetValue(rule, last)
                Dim codes(count - 1) As String
                For i As Integer = 0 To count - 1
                    last += 1
                    codes(i) = rule & "-" & last.ToString("0000")
                Next
                lastNumbers(rule) = last

                stream.SetLength(0)
                Dim writer As New StreamWriter(stream, New UTF8Encoding(False))
                For Each pair As KeyValuePair(Of String, Integer) In lastNumbers
                    writer.WriteLine(pair.Value.ToString() & vbTab & pair.Key)
                Next
                writer.Flush()

                Return String.Join(";", codes)
            End Using
        End Function

    End Class

    Public Class XTCodeClass
        Inherits XTCode

        Public Sub New()
        End Sub

    End Class

End Namespace
