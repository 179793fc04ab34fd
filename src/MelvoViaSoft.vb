''' <summary>
''' The trial notice: shows G_SksInfo, set by the caller before ShowDialog.
''' </summary>
Public Class MelvoViaSoft
    Inherits System.Windows.Forms.Form

    Friend WithEvents LabelInfo As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.LabelInfo = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'LabelInfo
        '
        Me.LabelInfo.Location = New System.Drawing.Point(12, 15)
        Me.LabelInfo.Name = "LabelInfo"
        Me.LabelInfo.Size = New System.Drawing.Size(420, 80)
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(176, 105)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(92, 27)
        Me.btnOK.Text = "确定"
        '
        'MelvoViaSoft
        '
        Me.AcceptButton = Me.btnOK
        Me.ClientSize = New System.Drawing.Size(444, 145)
        Me.Controls.Add(Me.LabelInfo)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MelvoViaSoft"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "MelvoVia 免费体验版"
        Me.ResumeLayout(False)
    End Sub

    Private Sub MelvoViaSoft_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' The text is copied once at load, so later changes to G_SksInfo don't reach a dialog that
        ' is already open.
        LabelInfo.Text = G_SksInfo
    End Sub
End Class
