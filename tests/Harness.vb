Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' Starts the real form on a copy of the shipped database and answers the dialogs it opens: each
''' message box's text is recorded and the button named next in Answers (default Yes/OK/是/确定)
''' is pressed; other dialogs are closed, or handed to OnDialog first.
''' </summary>
Friend Class Harness
    Implements IDisposable

    Public ReadOnly Folder As String
    Public Form As BatchCoding
    Public ReadOnly Messages As New List(Of String)
    Public ReadOnly Answers As New Queue(Of String)
    Public OnDialog As Action(Of Form)
    Private WithEvents Watch As New Timer With {.Interval = 50}

    Public Sub New()
        Folder = Path.Combine(Path.GetTempPath(), "bc_" & Guid.NewGuid().ToString("N").Substring(0, 8))
        Directory.CreateDirectory(Folder)
        PublicVariables.G_SQLiteFile = Path.Combine(Folder, "BatchCoding.db")
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "BatchCoding.db"), PublicVariables.G_SQLiteFile)
        Watch.Start()
    End Sub

    ''' <summary>The folder as Windows would write it, e.g. \tmp\bc_1234.</summary>
    Public ReadOnly Property WinFolder As String
        Get
            Return Folder.Replace("/", "\")
        End Get
    End Property

    Public Function Start() As BatchCoding
        Form = New BatchCoding()
        Form.Show()
        Application.DoEvents()
        Return Form
    End Function

    ''' <summary>Writes a document in the stand-in's text format; returns its \-path.</summary>
    Public Function Doc(ByVal name As String, ByVal ParamArray lines() As String) As String
        Dim p As String = Path.Combine(Folder, name.Replace("\", "/"))
        Directory.CreateDirectory(Path.GetDirectoryName(p))
        File.WriteAllText(p, "[Document]" & vbLf & "Version=8000" & vbLf & String.Join(vbLf, lines) & vbLf)
        Return p.Replace("/", "\")
    End Function

    ''' <summary>Runs SQL on the test's database copy.</summary>
    Public Sub Sql(ByVal sql As String, ByVal ParamArray values() As Object)
        Assert.True(PublicVariables.ExecuteSQLite(sql, "test", "", values))
    End Sub

    Public Function Text(ByVal winPath As String) As String
        Return File.ReadAllText(winPath.Replace("\", "/"))
    End Function

    ''' <summary>The next file dialog opens these files (\- or /-paths).</summary>
    Public Sub ChooseFiles(ByVal ParamArray paths() As String)
        OnDialog = Sub(d)
                       Dim cb = d.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
                       cb.Text = String.Join(" ", paths.Select(Function(p) """" & p.Replace("\", "/") & """"))
                       d.Controls.OfType(Of Button)().First(Function(b) b.Text = "Open").PerformClick()
                       OnDialog = Nothing
                   End Sub
    End Sub

    ''' <summary>Adds files to the list through 添加文件 and its dialog.</summary>
    Public Sub AddFiles(ByVal ParamArray paths() As String)
        ChooseFiles(paths)
        Form.btnAddFiles.PerformClick()
    End Sub

    ''' <summary>Cell values of a grid row as text.</summary>
    Public Function Row(ByVal i As Integer) As String()
        Return Form.DataGridViewFiles.Rows(i).Cells.Cast(Of DataGridViewCell).Select(Function(c) Convert.ToString(c.Value)).ToArray()
    End Function

    Private Sub Watch_Tick(sender As Object, e As EventArgs) Handles Watch.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f Is Form OrElse Not f.Visible Then Continue For
            Dim fi As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            If fi Is Nothing Then
                Messages.Add(f.Text & ": " & String.Join(" ", f.Controls.Cast(Of Control).Select(Function(c) c.Text)))
                If OnDialog IsNot Nothing Then OnDialog(f)
                If f.Visible Then f.Close()
                Continue For
            End If
            Messages.Add(CStr(fi.GetValue(f)))
            Dim want As String = If(Answers.Count > 0, Answers.Dequeue(), "")
            Dim buttons = f.Controls.OfType(Of Button)().ToList()
            Dim b As Button = buttons.FirstOrDefault(Function(x) If(want = "", {"Yes", "OK", "是", "确定"}.Contains(x.Text), x.Text = want))
            If b Is Nothing Then b = buttons.First()
            b.PerformClick()
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Watch.Stop()
        If Form IsNot Nothing Then Form.Close() : Form.Dispose()
        Application.DoEvents()
        Directory.Delete(Folder, True)
    End Sub
End Class
