Imports System.Reflection

Public Class RegistrationTests
    ''' <summary>
    ''' Calls a control's non-public handler by reflection, choosing the overload by e's runtime
    ''' type, so the event runs as it would for a user.
    ''' </summary>
    Private Shared Sub Raise(ByVal c As Control, ByVal method As String, ByVal e As EventArgs)
        c.GetType().GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {e.GetType()}, Nothing).Invoke(c, {e})
    End Sub

    <Fact>
    Public Sub RegistrationShowsIdsAndRefusesEveryKey()
        Using h As New Harness
            Dim f = h.Start()
            f.TabControlMain.SelectedTab = f.TabPageReg
            Assert.Equal("MelvoVia-BatchCoding", f.TextSoftID.Text)
            Assert.Matches("^-([0-9A-F]{4}-){3}[0-9A-F]{4}$", f.TextMachID.Text)
            f.ButtonGetID.PerformClick()
            f.Reg.PerformClick()
            f.New_SN.Checked = True
            f.SN.Text = ""
            f.Reg.PerformClick()
            f.SN.Text = "P-1234-5678-9ABC"
            f.Reg.PerformClick()
            Raise(f.LinkReg, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(f.LinkReg.Links(0)))
            ' Every key is refused. The two middle messages are the prompts for an unchanged code
            ' and an empty code, and the link's registration steps come fifth.
            Assert.Equal({"授权验证无效。", "请先修改注册码，再点击注册。", "请输入注册码，再进行注册。", "授权验证无效。"}, h.Messages.Take(4))
            Assert.StartsWith("软件注册: 注册步骤：", h.Messages(4))
            Assert.Contains("机器码：" & f.TextMachID.Text, h.Messages(4))
            Assert.Contains("【免费体验版】", f.Text)
        End Using
    End Sub

    <Fact>
    Public Sub CompanyNameIsSavedAndShownBeforeTheIds()
        Using h As New Harness
            Dim f = h.Start()
            ' The first click unlocks the name box, and the second one, after the text is typed,
            ' saves it and restores the caption.
            Raise(f.Set_ComName, "OnClick", EventArgs.Empty)
            Assert.False(f.TextComNeme.ReadOnly)
            f.TextComNeme.Text = "ACME"
            Raise(f.Set_ComName, "OnClick", EventArgs.Empty)
            Assert.Equal("点击修改", f.Set_ComName.Text)
            Assert.StartsWith("ACME-", f.TextMachID.Text)
            Assert.Equal("ACME", PublicVariables.QuerySQLite("SELECT ParaValue FROM SK_Options WHERE ParaName = 'ComName'", "").Rows(0)(0))
        End Using
    End Sub

    <Fact>
    Public Sub UnifiedLicenceSwitchIsStoredAndRefused()
        Using h As New Harness
            Dim f = h.Start()
            ' Ticking the switch asks for confirmation and stores 1 in SK_Options, yet the licence
            ' check that follows still fails, so G_RegOK stays False.
            f.S_AutoWorksLic.Checked = True
            Assert.Equal({"您确定要修改授权方式？", "授权验证无效。"}, h.Messages)
            Assert.Equal("1", PublicVariables.QuerySQLite("SELECT ParaValue FROM SK_Options WHERE ParaName = 'S_AutoWorksLic'", "").Rows(0)(0))
            Assert.False(PublicVariables.G_RegOK)
        End Using
    End Sub

    <Fact>
    Public Sub SettingsTabShowsTheTrialNoticeAndReturnsToRegistration()
        Using h As New Harness
            Dim f = h.Start()
            f.TabControlMain.SelectedTab = f.TabPageSettings
            ' DoEvents lets the tab-change handling run before the assertions, which expect the
            ' selection to be forced back to the registration tab.
            Application.DoEvents()
            Assert.Same(f.TabPageReg, f.TabControlMain.SelectedTab)
            Assert.True(f.TabPageReg.Visible And Not f.TabPageSettings.Visible)
            Assert.Contains(h.Messages, Function(m) m.StartsWith("MelvoVia 免费体验版:") And m.Contains("不支持设置选项修改"))
        End Using
    End Sub
End Class
