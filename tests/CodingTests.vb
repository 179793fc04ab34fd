''' <summary>
''' Checks code generation end to end. Files carrying 产品分类=10 are added, and a run writes a code
''' into column 4 and a status into column 5, while each new code is stored in SK_CodeTable. Between
''' runs the tests tick options on the form to change how the next serial is found and which names
''' are refused.
''' </summary>
Public Class CodingTests
    ''' <summary>
    ''' Sorts the codes as text, which matches serial order only while all codes share one prefix
    ''' and length.
    ''' </summary>
    Private Function Codes() As String()
        Return PublicVariables.QuerySQLite("SELECT Code FROM SK_CodeTable ORDER BY Code", "").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToArray()
    End Function

    Private Function StartWith(ByVal h As Harness, ByVal ParamArray names() As String) As BatchCoding
        Dim paths = names.Select(Function(n) h.Doc(n, "[Configuration:Default]", "产品分类=10")).ToArray()
        Dim f = h.Start()
        h.AddFiles(paths)
        Return f
    End Function

    <Fact>
    Public Sub GenerateCodesGivesNewCodesStoredInTheCodeTable()
        Using h As New Harness
            Dim f = StartWith(h, "a.SLDPRT", "b.SLDPRT")
            f.btnGenCoding.PerformClick()
            ' Skip(4).Take(2) takes column 4, the code, and column 5, the status.
            Assert.Equal({"MV102100001", "#编码成功"}, h.Row(0).Skip(4).Take(2))
            Assert.Equal({"MV102100002", "#编码成功"}, h.Row(1).Skip(4).Take(2))
            Dim r = PublicVariables.QuerySQLite("SELECT Code, FileName, Config, FilePath, HostName FROM SK_CodeTable ORDER BY Code", "").Rows(1)
            Assert.Equal({"MV102100002", "b.SLDPRT", "Default", h.WinFolder & "\b.SLDPRT", Net.Dns.GetHostName()}, r.ItemArray)
            Assert.Contains("共有【2】个文件生成编码。", h.Messages)
            ' A second run, from the menu, continues the numbering.
            f.生成编码ToolStripMenuItem.PerformClick()
            ' Serials 1 and 2 are already stored, so the second run gives 3 and 4.
            Assert.Equal({"MV102100003", "MV102100004"}, {h.Row(0)(4), h.Row(1)(4)})
            Assert.Equal(4, Codes().Length)
        End Using
    End Sub

    <Fact>
    Public Sub NextFreeSerialFollowsTheCodeTableReuseAndMaximum()
        Using h As New Harness
            ' A stored serial of 7 makes a plain run give 8, because numbering continues from the
            ' highest serial rather than the first gap.
            h.Sql("INSERT INTO SK_CodeTable (Code) VALUES ('MV102100007')")
            Dim f = StartWith(h, "a.SLDPRT")
            f.BC_NotPopWin.Checked = True
            f.btnGenCoding.PerformClick()
            Assert.Equal("MV102100008", h.Row(0)(4))
            ' 空号重用 starts from 1 and skips a code already taken.
            h.Sql("INSERT INTO SK_CodeTable (Code) VALUES ('MV102100001')")
            f.BC_EmptyReuse.Checked = True
            f.btnGenCoding.PerformClick()
            Assert.Equal("MV102100002", h.Row(0)(4))
            ' With one serial digit and 9 used, the maximum is reached.
            f.BC_EmptyReuse.Checked = False
            f.BC_RandomLen.Text = "1"
            ' MV10219 is the prefix MV1021 followed by the one-digit serial 9.
            h.Sql("INSERT INTO SK_CodeTable (Code) VALUES ('MV10219')")
            f.btnGenCoding.PerformClick()
            Assert.Equal("#编码失败", h.Row(0)(5))
            Assert.Contains(h.Messages, Function(m) m.Contains("已达到最大值：""9"""))
        End Using
    End Sub

    <Fact>
    Public Sub CodingRejectsSpacesSeparatorsAndZeroSerialLength()
        Using h As New Harness
            Dim f = StartWith(h, "a.SLDPRT", "b.SLDPRT", "c.SLDPRT")
            f.BC_NotPopWin.Checked = True
            f.BC_SpaceCheck.Checked = True
            f.BC_CharCheck.Checked = True
            ' Row 0 gets a space and row 1 a doubled dash in column 6. With both checks ticked,
            ' these rows fail as 空格 and 分隔符 and get no code, while row 2 still takes serial 1.
            f.DataGridViewFiles.Rows(0).Cells(6).Value = "M V"
            f.DataGridViewFiles.Rows(1).Cells(6).Value = "M--V"
            f.btnGenCoding.PerformClick()
            Assert.Equal({"", "#空格##编码失败"}, h.Row(0).Skip(4).Take(2))
            Assert.Equal({"", "#分隔符##编码失败"}, h.Row(1).Skip(4).Take(2))
            Assert.Equal("MV102100001", h.Row(2)(4))
            ' Only one code is stored, so the refused rows reserve no serial.
            Assert.Equal({"MV102100001"}, Codes())
            f.DataGridViewFiles.Rows(2).Cells(0).Value = True
            ' A serial length of 0 is refused as 流水号Err, and the row's tick in column 0 is
            ' cleared.
            f.BC_RandomLen.Text = "0"
            f.btnGenCoding.PerformClick()
            Assert.Equal({"False", "#流水号Err##编码失败"}, {h.Row(2)(0), h.Row(2)(5)})
        End Using
    End Sub
End Class
