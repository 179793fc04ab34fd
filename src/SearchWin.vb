''' <summary>
''' Lists the rows of the external query database that fit the current values (G_SearchWin3) so
''' one can be chosen. On OK the chosen row goes to row 2 of G_tbNameCol3 and G_tbOutValueCol3 and
''' G_SearchOK is True; on cancel G_SearchOK is False.
''' </summary>
Public Class SearchWin
    Inherits System.Windows.Forms.Form

    Friend WithEvents DataGridViewSearch As System.Windows.Forms.DataGridView
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.DataGridViewSearch = New System.Windows.Forms.DataGridView()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        CType(Me.DataGridViewSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGridViewSearch
        '
        Me.DataGridViewSearch.AllowUserToAddRows = False
        Me.DataGridViewSearch.AllowUserToDeleteRows = False
        Me.DataGridViewSearch.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridViewSearch.BackgroundColor = System.Drawing.Color.White
        Me.DataGridViewSearch.Location = New System.Drawing.Point(12, 12)
        Me.DataGridViewSearch.MultiSelect = False
        Me.DataGridViewSearch.Name = "DataGridViewSearch"
        Me.DataGridViewSearch.ReadOnly = True
        Me.DataGridViewSearch.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridViewSearch.Size = New System.Drawing.Size(600, 300)
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(420, 322)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(92, 27)
        Me.btnOK.Text = "确定"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(520, 322)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(92, 27)
        Me.btnCancel.Text = "取消"
        '
        'SearchWin
        '
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(624, 361)
        Me.Controls.Add(Me.DataGridViewSearch)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Name = "SearchWin"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "查询结果"
        CType(Me.DataGridViewSearch, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub

    Private Sub SearchWin_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            ' This is set False before anything else, so a cancel, a closed window or an error
            ' while loading all leave it False for the caller.
            G_SearchOK = False
            ' Same query as the 查询按钮 column: the name fields, each filtered by its current value,
            ' then the output fields, from table G_dbInfo3(4).
            Dim fields As String = G_tbNameCol3(1, 0)
            ' Name fields come first and output fields after them. btnOK_Click reads the chosen
            ' row by cell position, so the two places must keep this order.
            For l As Integer = 1 To UBound(G_tbNameCol3, 2)
                fields = fields & ", " & G_tbNameCol3(1, l)
            Next
            If G_tbOutValueCol3.Length > 0 Then
                For l As Integer = 0 To UBound(G_tbOutValueCol3, 2)
                    fields = fields & ", " & G_tbOutValueCol3(1, l)
                Next
            End If
            Dim values As New List(Of Object)
            Dim sqlWhere As String = " WHERE (1=1) "
            If G_tbInitCol3.Length > 0 Then
                ' Each placeholder is numbered by values.Count before its value is added, so @pN
                ' always matches entry N. With the init filter present, the init filter is @p0 and
                ' the name fields start at @p1. The % on both sides makes each filter a contains
                ' match.
                sqlWhere = sqlWhere & " AND (" & G_tbInitCol3(1, 0) & " LIKE @p" & values.Count & ") "
                values.Add("%" & G_tbInitCol3(2, 0) & "%")
            End If
            For l As Integer = 0 To UBound(G_tbNameCol3, 2)
                sqlWhere = sqlWhere & " AND (" & G_tbNameCol3(1, l) & " LIKE @p" & values.Count & ") "
                ' G_SearchWin3 is read by the same index as the name fields, so it needs one entry
                ' for each of them.
                values.Add("%" & G_SearchWin3(l) & "%")
            Next
            Dim ConStr As String = "Persist Security Info=False;Data Source=" & G_dbInfo3(0) & ";Initial Catalog=" & G_dbInfo3(1) & ";User ID=" & G_dbInfo3(2) & ";Password=" & G_dbInfo3(3)
            ' Field and table names go into the SQL text as they are, and only filter values
            ' travel as parameters. When the call gives Nothing, the grid stays empty.
            Dim dt As DataTable = G_ExecuteSQL(ConStr, "SELECT Distinct " & fields & " From " & G_dbInfo3(4) & sqlWhere, "SearchWin", 8, values.ToArray())
            If dt IsNot Nothing Then DataGridViewSearch.DataSource = dt
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "错误位置：SearchWin")
        End Try
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        If DataGridViewSearch.CurrentRow Is Nothing Then Exit Sub
        Dim r As DataGridViewRow = DataGridViewSearch.CurrentRow
        Dim n As Integer = UBound(G_tbNameCol3, 2) + 1
        ' Cells are matched by position. With 2 name fields and 1 output field, cells 0 and 1 go
        ' to the name fields and cell 2 goes to the output. Convert.ToString turns a database null
        ' into an empty string.
        For l As Integer = 0 To n - 1
            G_tbNameCol3(2, l) = Convert.ToString(r.Cells(l).Value)
        Next
        For l As Integer = 0 To UBound(G_tbOutValueCol3, 2)
            G_tbOutValueCol3(2, l) = Convert.ToString(r.Cells(n + l).Value)
        Next
        G_SearchOK = True
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub
End Class
