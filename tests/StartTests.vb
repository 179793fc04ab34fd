''' <summary>
''' Checks startup in two ways: in-process through the harness, reading form state right after
''' Start, and as a separate mono process whose visible X window names are polled. Windows lists
''' window names through xdotool. Run starts the built executable and polls every 200 ms, at most
''' 150 times, until the trial title is present and the caller's done predicate agrees; the Finally
''' block kills the process each time. The last test first waits for the trial notice with no
''' argument, then passes an assembly path and waits for the usage hint to disappear.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub StartLoadsSettingsRuleColumnsAndTrial()
        Using h As New Harness
            Dim f = h.Start()
            Assert.Contains("【免费体验版】", f.Text)
            Assert.Equal("软件授权类型：免费体验版", f.LabelLic.Text)
            Dim headers = f.DataGridViewFiles.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.HeaderText).ToList()
            ' Columns from index 6 onward come from the rule columns loaded at start, five in all.
            Assert.Equal({"编码标识", "产品分类", "名称", "序号", "修改日期"}, headers.Skip(6))
            Assert.Equal("MelvoVia_<代号>_<名称>", f.BC_Rename.Text)
            Assert.Contains("批量编码", f.TextAbout.Text)
            Assert.Empty(h.Messages)
        End Using
    End Sub

    ''' <summary>Names of the program's X windows (Mono gives each control a window named by its text).</summary>
    Private Shared Function Windows(ByVal onlyVisible As Boolean) As String
        Dim psi As New ProcessStartInfo("xdotool", "search " & If(onlyVisible, "--onlyvisible ", "") & "--name """" getwindowname %@") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using p = Process.Start(psi)
            Dim s = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return s
        End Using
    End Function

    ''' <summary>Starts the program and returns its visible window names once done says so (or after 30 s).</summary>
    Private Shared Function Run(ByVal args As String, ByVal done As Func(Of String, Boolean)) As String
        Dim exe = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "BatchCoding.exe")
        Using p = Process.Start(New ProcessStartInfo("mono", """" & exe & """ " & args) With {.UseShellExecute = False})
            Try
                Dim names As String = ""
                For i = 1 To 150
                    Threading.Thread.Sleep(200)
                    names = Windows(True)
                    ' The trial title must be up before done is consulted. If that never happens,
                    ' the names from the last poll are returned after about 30 s.
                    If names.Contains("【免费体验版】") AndAlso done(names) Then Exit For
                Next
                Return names
            Finally
                p.Kill()
                p.WaitForExit()
            End Try
        End Using
    End Function

    <Fact>
    Public Sub StartedAloneShowsTheTrialNoticeAndWithAnAssemblyOpensIt()
        Dim names = Run("", Function(n) n.Contains("未授权软件"))
        Assert.Contains("MelvoVia 批量编码工具(2.0) 【免费体验版】", names)
        Assert.Contains("未授权软件以体验版运行", names)
        Using h As New Harness
            Dim p = h.Doc("p.SLDPRT", "[Configuration:Default]")
            Dim asm = h.Doc("asm.SLDASM", "[Configuration:Default]", "[References:Default]", p & "|Default|0|0")
            ' The usage hint is hidden once the assembly's rows are listed; no trial notice comes.
            names = Run(asm.Replace("\", "/"), Function(n) Not n.Contains("使用说明"))
            Assert.DoesNotContain("使用说明", names)
            Assert.DoesNotContain("未授权软件", names)
        End Using
    End Sub
End Class
