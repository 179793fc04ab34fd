''' <summary>
''' The registration page opened by LinkReg: how to register, with the IDs the user sends.
''' </summary>
Public Class RegPage
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextReg As System.Windows.Forms.TextBox
    Friend WithEvents btnClose As System.Windows.Forms.Button

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.TextReg = New System.Windows.Forms.TextBox()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'TextReg
        '
        Me.TextReg.Location = New System.Drawing.Point(12, 12)
        Me.TextReg.Multiline = True
        Me.TextReg.Name = "TextReg"
        Me.TextReg.ReadOnly = True
        Me.TextReg.Size = New System.Drawing.Size(460, 190)
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(196, 212)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(92, 27)
        Me.btnClose.Text = "关闭"
        '
        'RegPage
        '
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(484, 251)
        Me.Controls.Add(Me.TextReg)
        Me.Controls.Add(Me.btnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "RegPage"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "软件注册"
        Me.ResumeLayout(False)
    End Sub

    Private Sub RegPage_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' The text is built when the form loads, so it shows the G_ values as they stand then. The
        ' machine code and serial number are each sent with the company name and a hyphen in
        ' front.
        TextReg.Text = "注册步骤：" & vbCrLf &
            "1. 在【授权】页点击【刷新】，获取本机的软件ID、机器码和系列号；" & vbCrLf &
            "2. 将以下信息发送给我们，申请注册码：" & vbCrLf &
            "    公司名称：" & G_ComName & vbCrLf &
            "    软件ID：" & G_SOFT_ID & vbCrLf &
            "    机器码：" & G_ComName & "-" & G_MCID & vbCrLf &
            "    系列号：" & G_ComName & "-" & G_SWSN & vbCrLf &
            "3. 收到注册码后，勾选【修改注册码】，输入注册码，点击【点击授权】完成注册。"
    End Sub
End Class
