' Builds code values for SolidWorks parts and assemblies and fills the form's file grid.
' GetSourceBOM opens the selected file with the Document Manager and lists its configurations.
' ComboBoxConfig_SelectedIndexChanged resets the shared g_FilePath, g_FileRefCfg, g_FilePathErr,
' g_Cutlist and g_AsmPrt globals, walks the chosen configuration and turns the results into grid
' rows. GetCodeValueList and ExtractString cut code segments out of file names using the rule
' controls, and GetReplaceStrFromProp fills <property> placeholders from file properties.
' GetCodeMaxNumber and CheckCodeMaxNumber query a database table for existing codes, and
' RequestCoding asks XTCodeLib for new codes.
Imports SolidWorks.Interop.swdocumentmgr

Partial Public Class BatchCoding
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These three boxes serve Button1_Click: textBoxName holds the rule string sent to
    ''' RequestCoding, textBoxCount holds how many codes to request, and TextBoxList shows the
    ''' returned codes one per line.
    ''' </summary>
    Private WithEvents TextBoxList As System.Windows.Forms.TextBox
    Private WithEvents textBoxCount As System.Windows.Forms.TextBox
    Private WithEvents textBoxName As System.Windows.Forms.TextBox

    '根据文件名规则获取替换内容
    Private Function GetReplaceStrFromProp(ByVal path As String, ByVal cfg As String, ByVal repStr As String, Optional ByVal splitStr As String = "") As String
        Dim strReturn As String = ""
        ' Dir returns an empty string when the file does not exist, so a missing file gives an
        ' empty result without any property lookups.
        If Dir(path) = "" Then
            Return strReturn
        End If
        Try
            '
            Dim strMsg As String = repStr
            Dim SignStr As String

            Dim iTimes As Integer = 1
            ' The loop replaces one <...> placeholder per pass and stops early once no "<" is
            ' left. With 0 To 10 it makes at most 11 passes, because the starting value 1 is
            ' overwritten, so any placeholders beyond the eleventh stay as literal text.
            For iTimes = 0 To 10       '最多10个自定义属性 10
                If InStr(strMsg, "<") <> 0 Then
                    SignStr = GetStrIn2Sign(strMsg, "<", ">")
                    SignStr = GetFileProp(path, SignStr, cfg)
                    ' When a split rule is given, each property value is cut with ExtractString
                    ' before it goes into the string; for example, rule "L3" turns property value
                    ' "ABC123" into "ABC".
                    If splitStr <> "" Then
                        SignStr = ExtractString(SignStr, splitStr)
                    End If
                    strMsg = ReplaceStrIn2Sign(strMsg, SignStr, "<", ">")
                Else
                    Exit For
                End If
            Next
            '
            strReturn = strMsg

        Catch ex As Exception
            ' Any exception gives an empty result after the message is shown, so callers cannot
            ' tell a failure from an empty template.
            strReturn = ""
            MsgBox(ex.Message + vbCrLf + "错误位置：GetReplaceStrFromProp")
        End Try

        Return strReturn
    End Function

    '移动文件
    Private Sub MoveFile(ByVal fileSoursePath As String, ByVal fileDestFolder As String, ByRef status As String, Optional ByVal CreateFolder As Boolean = False)
        Try
            ' Err works as a step marker that the Catch appends to its message, showing how far
            ' the method got.
            Err = 0
            status = ""
            ' The destination is upper-cased here and the source is upper-cased on the comparison
            ' line, so the folder check ignores case.
            Dim DestFolder As String = fileDestFolder.ToUpper
            ' The trailing backslash is removed so the "\" added in the containment test is not
            ' doubled; for example, "d:\parts\" becomes "D:\PARTS" and the test looks for
            ' "D:\PARTS\".
            If Strings.Right(DestFolder, 1) = "\" Then
                DestFolder = GetLeftStr2(DestFolder, "\", True)
            End If
            '如果源文件已经在目标目录，则不移动
            If InStr(fileSoursePath.ToUpper, DestFolder & "\") <> 0 Then
                status = "#无需移动#"
                Exit Sub
            End If

            Err = 1

            If CreateFolder = True Then
            End If

            Err = 2

        Catch ex As Exception
            status = "#移动失败#"  '"Failed"
            MsgBox(ex.Message + vbCrLf + "出错位置：MoveFile-" + Err)
        End Try
    End Sub

    '获取代码值列表
    Private Function GetCodeValueList(ByVal filename As String, ByVal cfg As String) As String(,)
        ' The result is a 4-row array with one column per code. Row 0 holds a flag or index, row 1
        ' the property name, row 2 the configuration and row 3 the value cut from the file name.
        ' It stays Nothing for an unknown rule, an "M" length without "-", a "C" rule with fewer
        ' than two names, or an exception.
        Dim aresult(,) As String = Nothing
        Try
            '按照编码规则从文件名中提取执行的代码值
            Dim aCodeStr(0) As String
            Dim strArray() As String
            Dim strNo As Integer
            Dim str_NameRule As String = "" : Dim str_NameVal As String = "" : Dim str_NameLen As String = ""
            ' Only the first character of the rule text picks the branch.
            str_NameRule = Strings.Left(BC_NameRule.Text, 1)
            str_NameVal = BC_NameVal.Text
            str_NameLen = BC_NameLen.Text
            Select Case str_NameRule                                '编码取值规则： L-从左截取   M-从中间截取  R-从右截取  S-按分隔符分解
                Case "L"
                    '按照规则1：从文件名左侧字符截取一定长度（名称字段长度）
                    aCodeStr(0) = str_NameVal
                    Dim CodeList(3, 0) As String
                    CodeList(0, 0) = 1  '代码有效
                    CodeList(1, 0) = aCodeStr(0)
                    CodeList(2, 0) = cfg
                    ' Val parses the length field; for example, file name "ABC123" with length "3"
                    ' gives "ABC".
                    CodeList(3, 0) = Strings.Left(filename, Val(str_NameLen))
                    aresult = CodeList
                Case "R"
                    '按照规则2：从文件名右侧字符截取一定长度（名称字段长度）
                    aCodeStr(0) = str_NameVal
                    Dim CodeList(3, 0) As String
                    CodeList(0, 0) = 1  '代码有效
                    CodeList(1, 0) = aCodeStr(0)
                    CodeList(2, 0) = cfg
                    ' With file name "ABC123" and length "3", Right gives "123".
                    CodeList(3, 0) = Strings.Right(filename, Val(str_NameLen))
                    aresult = CodeList
                Case "M"
                    '按照规则5：从文件名中间位置截取一定长度，根据截取起始位置和截取长度
                    aCodeStr(0) = str_NameVal
                    ' For "M" the length field is "start-length"; "2-3" on "ABC123" gives
                    ' Mid("ABC123", 2, 3) = "BC1".
                    strArray = Strings.Split(str_NameLen, "-")
                    If UBound(strArray) > 0 Then
                        Dim CodeList(3, 0) As String
                        CodeList(0, 0) = 1  '代码有效
                        CodeList(1, 0) = aCodeStr(0)
                        CodeList(2, 0) = cfg
                        CodeList(3, 0) = Strings.Mid(filename, Val(strArray(0)), Val(strArray(1)))
                        aresult = CodeList
                    End If
                Case "S"                '分隔符取值  第一个分隔符取值
                    Dim str1 As String = str_NameVal
                    ' The name field may list names as "<A>-<B>". With separator "-", the ">-<"
                    ' joins become "|" and the remaining angle brackets are removed, giving names
                    ' A and B. Otherwise the plain name list is split on the separator itself.
                    If InStr(str1, "<") <> 0 Then
                        str1 = Replace(str1, ">" + str_NameLen + "<", "|")
                        str1 = Replace(str1, "<", "")
                        str1 = Replace(str1, ">", "")
                        aCodeStr = Strings.Split(str1, "|")
                    Else
                        aCodeStr = Strings.Split(str1, str_NameLen)
                    End If
                    '
                    strArray = Strings.Split(filename, str_NameLen)
                    strNo = UBound(aCodeStr)
                    ' Names and file-name pieces are paired by position and cut to the shorter
                    ' list. For example, names A,B,C and file "X-Y" give strNo 1, so there are two
                    ' columns: A=X and B=Y.
                    If strNo > UBound(strArray) Then strNo = UBound(strArray)
                    '
                    Dim CodeList(3, strNo) As String         '用于代码抽取的临时变量
                    For n = 0 To strNo
                        CodeList(0, n) = n          '代码序号
                        CodeList(1, n) = aCodeStr(n)
                        CodeList(2, n) = cfg
                        CodeList(3, n) = strArray(n)         '代码值
                    Next
                    aresult = CodeList
                Case "C"
                    Dim str1 As String = str_NameVal
                    If InStr(str1, "<") <> 0 Then
                        str1 = Replace(str1, ">" + str_NameLen + "<", "|")
                        str1 = Replace(str1, "<", "")
                        str1 = Replace(str1, ">", "")
                        aCodeStr = Strings.Split(str1, "|")
                    Else
                        aCodeStr = Strings.Split(str1, str_NameLen)
                    End If
                    '判断是否为混合编码TG-1JC000，类型1，分隔符1，按照"1代表分隔符"，假定混合编码中的分隔符属性名称为“分隔符”（两个混合编码的属性栏除外）
                    Dim Code_n As Integer = UBound(aCodeStr)
                    ' Only the first two names are used, so at least two are required or the
                    ' result stays Nothing.
                    If Code_n >= 1 Then
                        Dim iLen As Integer = Len(filename)
                        Dim iPosi As Integer = GetChinesePosition(filename)
                        Dim CodeList(3, 1) As String
                        CodeList(0, 0) = 0
                        CodeList(1, 0) = aCodeStr(0)
                        CodeList(2, 0) = cfg
                        CodeList(0, 1) = 1
                        CodeList(1, 1) = aCodeStr(1)
                        CodeList(2, 1) = cfg
                        '汉字字符位于编码开头 无编码-汉字1
                        '汉字字符位于编码中 编码1-汉字2-编码3
                        '汉字字符位于编码后部
                        If iPosi = 0 Then
                            CodeList(3, 0) = filename
                            CodeList(3, 1) = ""
                        ElseIf iPosi = 1 Then
                            CodeList(3, 0) = ""
                            CodeList(3, 1) = filename
                        Else
                            CodeList(3, 0) = Strings.Left(filename, iPosi - 1)
                            CodeList(3, 1) = Strings.Right(filename, iLen - iPosi + 1)
                        End If
                        aresult = CodeList
                    End If
            End Select
        Catch ex As Exception
            MsgBox(ex.Message + vbCrLf + "出错位置：GetCodeValueList-" + filename)
        End Try
        Return aresult
    End Function

    '根据编码规则（从文件名提取代码）
    Private Function ExtractString(ByVal str0 As String, ByVal rule As String) As String
        Dim str1 As String = ""
        Try
            ' The rule's first letter selects the cut. Its remaining characters carry the count,
            ' the range or the separator.
            Select Case Strings.Left(rule, 1)
                Case "L"
                    ' "L3" gives n = 3. A count that is not numeric fails the Integer conversion
                    ' and is rethrown below with this method's location.
                    Dim n As Integer = Strings.Right(rule, Len(rule) - 1)
                    str1 = Strings.Left(str0, n)
                    Return str1
                Case "R"
                    Dim n As Integer = Strings.Right(rule, Len(rule) - 1)
                    str1 = Strings.Right(str0, n)
                    Return str1
                Case "M"
                    ' "M2-3" splits into "M2" and "3", and the "M" is dropped before Val, so the
                    ' cut is Mid(str0, 2, 3). Without a "-" the case exits and returns "".
                    Dim strArray() As String = Strings.Split(rule, "-")
                    If UBound(strArray) > 0 Then
                        str1 = Strings.Mid(str0, Val(Strings.Mid(strArray(0), 2)), Val(strArray(1)))
                        Return str1
                    End If
                    Exit Select
                Case "S"
                    ' For "S" the last character of the rule is the separator; "S-" returns the
                    ' part of str0 that GetLeftStr reports as left of "-".
                    str1 = Strings.Right(rule, 1)
                    str1 = GetLeftStr(str0, str1, True)   '(取分隔符左侧的值）
                    Return str1
            End Select
        Catch ex As Exception
            Throw New Exception(vbCrLf & ex.Message & vbCrLf & "错误位置：ExtractString")
        End Try
        Return str1
    End Function

    '从数据库代码值中获取最大值
    Private Function GetCodeMaxNumber(ByVal VarName As String, ByVal AssCodeNumber As String, ByVal RandomLen As Integer, Optional ByVal CodeEnd_Str As String = "") As String
        Dim GetMaxNumber As String = ""
        Try
            Dim RandomZero_Str As String = ""     '随机段的0填充 00-99,默认为00
            Dim RandomZero_Len As Integer = RandomLen
            Dim CodeEnd_Len_Cn As Integer = Len(CodeEnd_Str)   'for中文后缀，如变更标记，版次标记等
            '
            RandomLen = Len(AssCodeNumber) + RandomLen              '计算重复的编码之前，需要考虑前重复的关联编码及随机码的情况
            ' The filler built with "_" follows the prefix in the LIKE pattern, and in SQL LIKE
            ' each "_" matches exactly one character, so only codes of that shape match.
            ' CodeEnd_Str is appended as a fixed suffix.
            RandomZero_Str = FormatStr("", RandomZero_Len, "_") + CodeEnd_Str                          '0填充

            VarName = txtCode.Text
            '连接数据库，查找
            Dim cmdText As String = "SELECT " + VarName + " FROM " + txtTable.Text + " WHERE (" + VarName + " LIKE N'" + Replace(AssCodeNumber + RandomZero_Str, "'", "''") + "')  ORDER BY " + VarName + " DESC"

            Dim dtCode As DataTable
            dtCode = G_ExecuteSQL("", cmdText, "", 1)
            '
            GetMaxNumber = dtCode.Rows.Count     '是否已存在，计数
            If GetMaxNumber <> "0" Then
                GetMaxNumber = dtCode.Rows(0)(0)    '代码编号
                ' Only prefix plus random characters are kept, which strips any suffix; for
                ' example, "123456A" with RandomLen 6 becomes "123456".
                GetMaxNumber = Strings.Left(GetMaxNumber, RandomLen)     '为了获取随机填充的编号：如12345+_=1234    if 代码总长度6，前面关联编码长度5 则随机码长度6-5=1
            End If
            '
        Catch ex As Exception
            MsgBox("出错位置：GetCodeMaxNumber")
        End Try

        Return GetMaxNumber

    End Function
    '判断代码是否重复
    Private Function CheckCodeMaxNumber(ByVal CodeNumber As String, ByVal VarName As String) As Boolean
        Dim FoundDuplicated As Boolean = False
        Try


            Dim n As Integer = 0

            ' This is an exact-match lookup on the code column, with quotes doubled.
            Dim cmdText As String = "SELECT " + txtCode.Text + " FROM " + txtTable.Text + " WHERE (" + txtCode.Text + " = N'" + Replace(CodeNumber, "'", "''") + "') "


            Dim dt As DataTable
            dt = G_ExecuteSQL("", cmdText, "", 1)
            '
            '
            If Not dt Is Nothing Then
                If dt.Rows.Count <> 0 Then FoundDuplicated = True
            End If

        Catch ex As Exception
            ' A failed query is reported as a duplicate, so callers treat an error as a conflict
            ' rather than a free code.
            FoundDuplicated = True
            MsgBox(ex.Message + vbCrLf + "错误信息：CheckCodeMaxNumber")
        End Try

        Return FoundDuplicated

    End Function

    '更新组合框
    Private Sub ComboBoxConfig_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxConfig.SelectedIndexChanged

        Try

            Dim swConfigMgr As SwDMConfigurationMgr
            Dim swConfig As SwDMConfiguration14
            Dim swDocPath As String = SelectedFilePath.Text

            ' With no file chosen, the grid and globals are left untouched.
            If swDocPath = "" Then Exit Sub

            Dim fedStatus As SwDmDocumentOpenError
            Dim itemType As Long
            itemType = GetDocType(swDocPath)
            Dim doc As SwDMDocument18 = g_dmDocMgr.GetDocument(swDocPath, itemType, True, fedStatus)
            If doc Is Nothing Then Exit Sub

            Dim version As Integer = doc.GetVersion
            swConfigMgr = doc.ConfigurationManager
            Dim ConfigName = ComboBoxConfig.Text
            swConfig = swConfigMgr.GetConfigurationByName(ConfigName)

            '////////////  获取源文件信息/////////////
            ReDim g_AsmPrt(5, 0)
            g_AsmPrt(0, 0) = "#"          '节点层数
            g_AsmPrt(1, 0) = swDocPath
            g_AsmPrt(2, 0) = ConfigName
            g_AsmPrt(3, 0) = swDocPath

            ' These globals are reset before the traversal below, which fills them; the grid code
            ' after it reads only these lists.
            g_FilePathErr = New List(Of String)()
            g_Cutlist = Nothing
            g_FilePath = New List(Of String)({swDocPath})
            g_FileRefCfg = New List(Of String)({ConfigName})


            ' Assemblies are walked for their references, while other files go through GetCutList,
            ' which can fill g_Cutlist.
            If GetRightStr2(swDocPath, ".", True).ToUpper = "SLDASM" Then
                GetReferencesInfo2(swConfig, 0, swDocPath, "", ConfigName, "")
            Else
                GetCutList(swDocPath, ConfigName)
            End If
            ' The document is closed before the grid is built, since everything needed is already
            ' in the globals.
            doc.CloseDoc()

            '////////////////将源文件列表信息显示到数据表格中///////////////////////////

            '
            If g_FilePath.Count > 0 Then
                ' The grid is cleared only when there are paths, and g_FilePath always holds at
                ' least the root path here.
                DataGridViewFiles.Rows.Clear()
                Label_ex.Visible = False

                For n = 0 To g_FilePath.Count - 1
                    ' Only paths ending in SLDPRT or SLDASM, in any case, become rows, each with
                    ' its checkbox ticked.
                    If Strings.Right(g_FilePath(n), 6).ToUpper = "SLDPRT" Or Strings.Right(g_FilePath(n), 6).ToUpper = "SLDASM" Then
                        '
                        DataGridViewFiles.Rows.Add(True)
                        DataGridViewFiles.Rows(DataGridViewFiles.Rows.Count - 1).Cells(iCodePath).Value = g_FilePath(n)
                    End If
                Next

                GetFinalList(0, True)
            End If

            If Not (g_FilePathErr Is Nothing) Then
                If g_FilePathErr.Count > 0 Then
                    For n = 0 To g_FilePathErr.Count - 1
                        If Strings.Right(g_FilePathErr(n), 6).ToUpper = "SLDPRT" Or Strings.Right(g_FilePathErr(n), 6).ToUpper = "SLDASM" Then
                            ' Broken or outdated references are added unticked and marked with an
                            ' error status.
                            DataGridViewFiles.Rows.Add(False)
                            DataGridViewFiles.Rows(DataGridViewFiles.Rows.Count - 1).Cells(iCodePath).Value = g_FilePathErr(n)
                            DataGridViewFiles.Rows(DataGridViewFiles.Rows.Count - 1).Cells(iStatus).Value = "#错误/过期路径#"            '"#Error#"
                        End If
                    Next
                End If
            End If

            If Not (g_Cutlist Is Nothing) Then
                '
                For n = 0 To UBound(g_Cutlist)
                    DataGridViewFiles.Rows.Add(False)
                    For m = 1 To UBound(g_Cutlist, 2)
                        DataGridViewFiles.Rows(DataGridViewFiles.Rows.Count - 1).Cells(m).Value = g_Cutlist(n, m)
                    Next
                Next

            End If

            SetSpecialList()

        Catch ex As Exception
            MsgBox(ex.Message + vbCrLf + "Err: GetTree-Config")
        End Try
    End Sub

    Private Sub TabControlSet_Selected(sender As Object, e As TabControlEventArgs) Handles TabControlSet.Selected

        ' The save button is hidden only while the database tab is shown.
        If e.TabPage.Name = "TabPageDB" Then
            SaveSetting.Visible = False
        Else
            SaveSetting.Visible = True
        End If

    End Sub

    Private Sub TabControlMain_Selected(sender As Object, e As System.Windows.Forms.TabControlEventArgs) Handles TabControlMain.Selected
        ' In the unregistered build, choosing the settings tab shows the notice dialog and then
        ' moves to the registration tab.
        If G_RegOK = False Then
            If e.TabPage.Name = "TabPageSettings" Then
                G_SksInfo = "    您的软件为免费体验版，不支持设置选项修改。" & vbCrLf & "    感谢您的参与和评估，如有任何问题，请联系我们。"
                Dim frm As New MelvoViaSoft
                frm.ShowDialog()
                ' The tab is changed after this handler returns (Mono keeps drawing a page chosen
                ' inside its own Selected event); it raises Selected again for TabPageReg, which
                ' this check lets through.
                BeginInvoke(New MethodInvoker(Sub() TabControlMain.SelectedTab = TabPageReg))
                Exit Sub
            End If
        End If
    End Sub

    '请求编码服务
    Private Function RequestCoding(ByVal CodeStr As String, ByVal CodeCount As Integer) As String()

        Dim strNo() As String = Nothing
        Try

            ' Err records the stage so the Catch can tell a failure to create the library object
            ' apart from a later error.
            Err = "XTCodeLib"
            Dim DispXTCode As XTCodeLib.XTCode = New XTCodeLib.XTCodeClass()

            Dim str As String = ""
            Err = "login"
            Dim iLogin As Integer = DispXTCode.Login(txtUser4.Text, txtPassword4.Text)         '登录时不再进行编码判断用户
            ' A login result of 1 counts as success. On any other result str stays "", so the
            ' split below gives a single empty entry rather than Nothing.
            If iLogin = 1 Then
                str = DispXTCode.DoApplyCodesByRuleAndCount(CodeStr, Convert.ToInt32(CodeCount))
            Else
                MsgBox("登录失败！", MsgBoxStyle.Critical)
            End If

            ' The service returns codes separated by ";". strNo stays Nothing only when an
            ' exception occurs.
            strNo = Strings.Split(str, ";")

        Catch ex As Exception
            If Err = "XTCodeLib" Then
                MsgBox("申请编码接口程序连接失败！", MsgBoxStyle.Critical)
            Else
                MsgBox(ex.Message + "出错位置：RequestCoding")
            End If
        End Try

        Return strNo

    End Function

    '申请编码6
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try
            Dim leftStr = textBoxName.Text
            ' CInt throws on a count that is not numeric, and the Catch reports it.
            Dim no = CInt(textBoxCount.Text)
            Dim strNo() As String = RequestCoding(leftStr, no)

            If Not strNo Is Nothing Then
                TextBoxList.Text = ""
                TextBoxList.Text = strNo(0)
                If Val(textBoxCount.Text) > 0 Then
                    ' The codes after the first are appended on new lines, giving one code per
                    ' line.
                    For n = 1 To UBound(strNo)
                        TextBoxList.Text = TextBoxList.Text & vbCrLf & strNo(n)
                    Next
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message + "出错位置：Button")
        End Try

    End Sub

    '获取源结构
    Private Sub GetSourceBOM()

        Try

            Dim swConfigMgr As SwDMConfigurationMgr
            Dim swConfig As SwDMConfiguration14
            Dim swDocPath As String = ""

            swDocPath = SelectedFilePath.Text

            Dim fedStatus As SwDmDocumentOpenError
            Dim itemType As Long
            itemType = GetDocType(swDocPath)
            Dim doc As SwDMDocument18 = g_dmDocMgr.GetDocument(swDocPath, itemType, True, fedStatus)
            ' If the document cannot be opened, the method returns before the configuration list
            ' or globals are touched.
            If doc Is Nothing Then Exit Sub
            Dim version As Integer = doc.GetVersion
            If version < g_SWVersion Then

            End If
            swConfigMgr = doc.ConfigurationManager
            ' The active configuration goes first in the combo box, and the other names are added
            ' after it, with a case-insensitive check to skip the duplicate.
            Dim ConfigName = swConfigMgr.GetActiveConfigurationName

            swConfig = swConfigMgr.GetConfigurationByName(ConfigName)

            '////////////  获取源文件信息/////////////
            g_FilePath = New List(Of String)()
            g_FileRefCfg = New List(Of String)()

            g_FilePath.Add(swDocPath)
            g_FileRefCfg.Add(ConfigName)
            ComboBoxConfig.Items.Clear()
            ComboBoxConfig.Items.Add(ConfigName)
            Dim names() As String = swConfigMgr.GetConfigurationNames()
            For n = 0 To UBound(names)
                If names(n).ToUpper <> ConfigName.ToUpper Then ComboBoxConfig.Items.Add(names(n))      '当非当前配置时，加入组合框列表
            Next
            doc.CloseDoc()

            '////////////////将源文件列表信息显示到数据表格中///////////////////////////
            ComboBoxConfig.Text = ConfigName

        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "Err: GetTree-" & Err)
        End Try


    End Sub
End Class
