' Part of the BatchCoding form that gathers startup settings from three sources: the command line,
' a per-user registry key and stored options. The command line is kept in a global string and
' split on "|" into a global list. GetRegInfo loads options into the form's controls and then
' copies those controls into globals, so the controls must already exist. Each routine catches its
' own exceptions and shows a message box instead of rethrowing.
Partial Public Class BatchCoding
    Inherits System.Windows.Forms.Form

    Private Sub DM_sLicenseKey()
        sLicenseKey = "YOUR_DOCUMENT_MANAGER_LICENSE_KEY"
        sLicenseKey = "YOUR_DOCUMENT_MANAGER_LICENSE_KEY"
        sLicenseKey = "YOUR_DOCUMENT_MANAGER_LICENSE_KEY"
        sLicenseKey = "YOUR_DOCUMENT_MANAGER_LICENSE_KEY"
        sLicenseKey = "YOUR_DOCUMENT_MANAGER_LICENSE_KEY"
        sLicenseKey = "YOUR_DOCUMENT_MANAGER_LICENSE_KEY"
    End Sub

    '//获取命令行参数
    Public Function GetCommandLine() As Boolean
        ' Stays False when there are no arguments or an error occurs, and becomes True only after
        ' the split succeeds.
        GetCommandLine = False

        Try
            g_cmd_str = Command()
            If g_cmd_str = "" Then Exit Function

            ' Each end is checked on its own, so text quoted on one side only is still handled on
            ' that side.
            If Strings.Left(g_cmd_str, 1) = """" Then
                g_cmd_str = GetRightStr(g_cmd_str, """", True)
            End If

            If Strings.Right(g_cmd_str, 1) = """" Then
                g_cmd_str = GetLeftStr2(g_cmd_str, """", True)
            End If

            ' "a|b|c" gives three entries, and text without "|" gives a one-element array.
            g_cmd_list = Split(g_cmd_str, "|")
            GetCommandLine = True
        Catch ex As Exception
            MsgBox("错误信息：GetCommandLine")
        End Try
    End Function

    Public Function GetRegValue(ByVal reg As String) As String
        Dim RegKey As Microsoft.Win32.RegistryKey
        Dim MyKey As Microsoft.Win32.RegistryKey

        Try
            RegKey = My.Computer.Registry.CurrentUser

            MyKey = RegKey.OpenSubKey(G_SKSoftware, True)

            ' A missing key under HKEY_CURRENT_USER is created, and the call returns an empty
            ' string.
            If MyKey Is Nothing Then

                MyKey = RegKey.CreateSubKey(G_SKSoftware)
                MyKey.Close()

                GetRegValue = ""

                Exit Function

            End If

            ' CStr of Nothing yields "", so a missing value also returns an empty string.
            GetRegValue = CStr(MyKey.GetValue(reg))

            ' Blanking the value after reading makes a later call return "" until the value is
            ' written again.
            MyKey.SetValue(reg, "")
            MyKey.Close()
        Catch ex As Exception

            GetRegValue = ""

            MsgBox(ex.Message & vbCrLf & "错误位置：GetRegValue")

        End Try
    End Function

    '获取注册表信息
    Public Sub GetRegInfo()
        Try
            GetOptionSQLite("ComName", TextComNeme.Text)
            GetOptionSQLite("Server", txtServer.Text)
            GetOptionSQLite("Database", txtDatabase.Text)
            GetOptionSQLite("User", txtUser.Text)
            GetOptionSQLite("Password", txtPassword.Text)
            GetOptionSQLite("S_AutoWorksLic", S_AutoWorksLic.CheckState)
            GetOptionSQLite("BC_SQLDB", BC_SQLDB.CheckState)
            G_SQLDB = BC_SQLDB.Checked
            ' When SQL storage is checked, ComName is read again through GetOption, replacing the
            ' value loaded just above.
            If BC_SQLDB.Checked Then
                GetOption("ComName", TextComNeme.Text, False)
            End If

            G_ComName = TextComNeme.Text
            G_serverName = txtServer.Text
            G_dbName = txtDatabase.Text
            G_SKSQLName = G_dbName
            G_dbUser = txtUser.Text
            G_dbPassword = txtPassword.Text
            G_AutoWorksLic = S_AutoWorksLic.Checked
        Catch ex As Exception
            MsgBox(ex.Message & "错误位置：GetRegInfo")
        End Try
    End Sub
End Class
