' Prepares the batch-coding form when it loads. It starts the SolidWorks Document Manager, fills
' the lookup strings in g_BC_MainTable and sizes the left pane. It then loads registry and
' settings data and adds one DataGridViewFiles column for each DataGridViewCodeInfo row, saving
' column indexes into shared arrays that other code reads. Last, it hides or disables tabs and
' controls according to the registration flags and handles an assembly path given on the command
' line. Each stage has its own Try, so a failure is reported or swallowed and the later stages
' still run.
Imports System.Data.Odbc
Imports Excel = Microsoft.Office.Interop.Excel
Imports SolidWorks.Interop.swdocumentmgr
Imports System.Data.SQLite
Imports Microsoft.Win32
Imports System.Security.Cryptography
Imports System.Math
Imports System.Drawing.Drawing2D
Imports System.Drawing
Imports System.Data.OleDb
Imports System.Object


Partial Public Class BatchCoding
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set True when loading starts and cleared if the Document Manager start-up or the settings
    ''' load throws. A False value at the end of loading brings up the SOLIDWORKS interface warning.
    ''' </summary>
    Dim g_DMkey As Boolean = False
    Dim g_Input_OK As Boolean = True
    Dim g_SWVersion As Integer = 7000
    Dim g_AutoVault As String = "MelvoVia"
    Dim winName As String = "MelvoVia 批量编码工具"
    Dim iCodePath As Integer = 1
    Dim iFileName As Integer = 2
    Dim iConfig As Integer = 3
    Dim iCode As Integer = 4
    Dim iStatus As Integer = 5
    Dim iTime As Integer = -1
    Dim g_RowIndex1 As Integer = -1
    Dim g_RowIndex2 As Integer = -1
    Dim g_fileFullPath As String = ""
    Dim g_folderpath As String = ""
    Dim g_CurrentVersion As String = ""
    Dim g_CurrentConfig As String = ""
    Dim g_CurrentConfigID As Integer = 0
    Dim g_StartOK As Boolean = False
    Dim g_LatestVisionNo As Integer = 0
    Dim g_FileID As String = ""
    ''' <summary>
    ''' Six slots, 0 to 5. During load, slot 2 gets the failure flags, slot 3 the field names and
    ''' slot 4 the input types, each stored as one delimited string.
    ''' </summary>
    Dim g_BC_MainTable(5) As String

    ''' <summary>
    ''' Counts the query-input rows (查询输入) that have a field name. It is reset to zero each time the
    ''' code-info rows are read.
    ''' </summary>
    Dim g_CodeInputCol As Integer = 0
    Dim g_NewList(2) As Integer

    Public Sub New()

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
    End Sub
    '主窗体加载
    Private Sub Main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Set optimistically here. The Catch below turns it off if any of the start-up calls
            ' throws.
            g_DMkey = True

            Me.Text = G_winName & "(" & G_Version & ")"
            TextAbout.Text = About_SK
            ' Shows the form before the slower start-up steps, so it is already visible when later
            ' message boxes or dialogs appear.
            Me.Show()
            ' Runs before GetApplication, which is passed sLicenseKey.
            DM_sLicenseKey()
            '启动SolidWorks文件管理接口
            g_dmClassFact = CreateObject("SwDocumentMgr.SwDMClassFactory")
            g_dmDocMgr = g_dmClassFact.GetApplication(sLicenseKey)
            G_HostName = System.Net.Dns.GetHostName()

        Catch ex As Exception
            g_DMkey = False
        End Try

        Try
            '初始化表失败符号-0主表，1字典表，2编码信息表,3-初始化字段，4-初始化数据
            g_BC_MainTable(2) = "|#|Y|#|N|#|"
            g_BC_MainTable(3) = "|#|默认序号|#|修改日期|#|文件类型|#|编码前缀|#|编码后缀|#|编码补充|#|前缀长度|#|编码分类|#|流水码长度|#|初始流水码|#|取码规则|#|取码数量|#|[默认值]|#|[组合值]|#|"
            g_BC_MainTable(4) = "|#|文本输入|#|下拉列表|#|下拉对照|#|查询列表|#|查询对照|#|查询输入|#|查询按钮|#|对照表|#|"


        Catch ex As Exception
        End Try
        Try
            ' The left pane is 300 px wide and each button or preview inside it is 40 px narrower,
            ' which gives 260 px.
            Dim lw As Integer = 300
            SplitContainer1.SplitterDistance = lw
            btnBrowse_SW.Width = lw - 40
            btnAddFiles.Width = lw - 40
            btnAddFolder.Width = lw - 40
            PreviewPic.Width = lw - 40
            btnGenCoding.Width = lw - 40
            btnPropSet.Width = lw - 40


            btnRename.Width = lw - 40

        Catch ex As Exception
        End Try
        '初始化插件
        Try

            ' The loaders run only while g_StartOK is False. They run before the BC_CheckCode4
            ' test and before the loop over DataGridViewCodeInfo, both of which read the form
            ' state that exists at that point.
            If g_StartOK = False Then
                GetRegInfo()
                RegLoad()
                GetSettings()
                TextInfoLoad()

            End If
            ' The button and the menu item get the same caption: 编码申请 when BC_CheckCode4 is
            ' checked, otherwise 编码生成.
            If BC_CheckCode4.Checked = True Then
                btnGenCoding.Text = "编码申请"
                生成编码ToolStripMenuItem.Text = "编码申请"
            Else
                btnGenCoding.Text = "编码生成"
                生成编码ToolStripMenuItem.Text = "编码生成"
            End If

        Catch ex As Exception
            ' A settings failure also clears g_DMkey, so the SOLIDWORKS warning at the end is
            ' shown as well.
            g_DMkey = False
            MsgBox(ex.Message & vbCrLf & "错误位置：Settings_Load-" & Err)
        End Try
        Try
            g_CodeLevelTBName = ""
            g_CodeInputCol = 0
            If DataGridViewCodeInfo.Rows.Count <> 0 Then
                ' Each array starts with one slot in its second dimension. The loop fills the last
                ' slot and then grows the array by one, so one spare slot always remains, and the
                ' trims after the loop remove it. Example: two category rows move the bound 0→1→2,
                ' and the trim brings it back to 1, leaving two entries.
                ReDim g_CodeLevelCol(1, 0), G_tbInitCol3(2, 0), G_tbNameCol3(2, 0), G_tbOutValueCol3(2, 0), g_ListCheckTable(1, 0), g_CheckColNameTable(1, 0)
                Dim i As Integer
                '1 文本输入 2"<下拉列表>" 3"<下拉对照>"4"<查询列表>"5"<查询对照>6"<查询输入>"7"<修改日期>"8"<查询按钮>"
                For i = 0 To DataGridViewCodeInfo.Rows.Count - 1
                    ' Row i describes column 6+i of DataGridViewFiles. Cell 0 is the header, cell
                    ' 3 the field name, cell 4 the input type and cell 5 the parameter. Because
                    ' Columns.Add appends, 6+i is the index of the new column only if the grid had
                    ' exactly six columns before the loop.
                    If DataGridViewCodeInfo.Rows(i).Cells(4).Value = "查询按钮" Then
                        Dim buttonColumnTemp As New DataGridViewButtonColumn
                        DataGridViewFiles.Columns.Add(buttonColumnTemp)
                        DataGridViewFiles.Columns(6 + i).HeaderText = DataGridViewCodeInfo.Rows(i).Cells(0).Value
                        DataGridViewFiles.Columns(6 + i).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                        ' If several rows are query buttons, the last one wins.
                        g_btnCol = 6 + i
                    Else
                        DataGridViewFiles.Columns.Add(New DataGridViewTextBoxColumn)
                        DataGridViewFiles.Columns(6 + i).HeaderText = DataGridViewCodeInfo.Rows(i).Cells(0).Value
                        If DataGridViewCodeInfo.Rows(i).Cells(3).Value = "默认序号" Then
                            DataGridViewFiles.Columns(6 + i).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                        End If
                        If DataGridViewCodeInfo.Rows(i).Cells(3).Value = "修改日期" Then
                            DataGridViewFiles.Columns(6 + i).Width = 80
                        End If
                        If DataGridViewCodeInfo.Rows(i).Cells(3).Value = "编码前缀" Then
                            ' Together with g_CodeAddStrCol and g_CodeRamLen below, this stores a
                            ' column index, not a value or a length.
                            g_CodeStrCol = 6 + i
                            DataGridViewFiles.Columns(6 + i).Width = 80
                        End If
                        If DataGridViewCodeInfo.Rows(i).Cells(3).Value = "编码补充" Then
                            g_CodeAddStrCol = 6 + i
                            DataGridViewFiles.Columns(6 + i).Width = 70
                        End If
                        If DataGridViewCodeInfo.Rows(i).Cells(3).Value = "流水码长度" Then
                            g_CodeRamLen = 6 + i
                            DataGridViewFiles.Columns(6 + i).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                        End If
                        If DataGridViewCodeInfo.Rows(i).Cells(3).Value = "文件类型" Then
                            DataGridViewFiles.Columns(6 + i).ReadOnly = True
                        End If
                        '读取表中编码分类标识行,取串口分类用+表名(美观)
                        If DataGridViewCodeInfo.Rows(i).Cells(4).Value = "查询列表" Then
                            If DataGridViewCodeInfo.Rows(i).Cells(3).Value = "编码分类" Then
                                g_CodeLevelCol(0, UBound(g_CodeLevelCol, 2)) = 6 + i
                                ReDim Preserve g_CodeLevelCol(1, UBound(g_CodeLevelCol, 2) + 1)
                                If g_CodeLevelTBName = "" Then
                                    ' The name is cleared before the loop, so only the first
                                    ' category row's [name] is kept.
                                    g_CodeLevelTBName = GetStrIn2Sign(DataGridViewCodeInfo.Rows(i).Cells(5).Value, "[", "]")
                                End If
                            End If
                            If InStr(DataGridViewCodeInfo.Rows(i).Cells(5).Value, "{") <> 0 Then
                                G_tbNameCol3(0, UBound(G_tbNameCol3, 2)) = 6 + i
                                G_tbNameCol3(1, UBound(G_tbNameCol3, 2)) = GetStrIn2Sign(DataGridViewCodeInfo.Rows(i).Cells(5).Value, "{", "}")
                                ReDim Preserve G_tbNameCol3(2, UBound(G_tbNameCol3, 2) + 1)
                            End If
                        End If
                        ' A query-input row with an empty field name is stored with its {…} name.
                        ' One with a field name is only counted.
                        If DataGridViewCodeInfo.Rows(i).Cells(4).Value = "查询输入" And
                        DataGridViewCodeInfo.Rows(i).Cells(3).Value = "" Then
                            G_tbOutValueCol3(0, UBound(G_tbOutValueCol3, 2)) = 6 + i
                            G_tbOutValueCol3(1, UBound(G_tbOutValueCol3, 2)) = GetStrIn2Sign(DataGridViewCodeInfo.Rows(i).Cells(5).Value, "{", "}")
                            ReDim Preserve G_tbOutValueCol3(2, UBound(G_tbOutValueCol3, 2) + 1)
                        End If
                        If DataGridViewCodeInfo.Rows(i).Cells(4).Value = "查询输入" And
                        DataGridViewCodeInfo.Rows(i).Cells(3).Value <> "" Then
                            g_CodeInputCol += 1
                        End If
                        If DataGridViewCodeInfo.Rows(i).Cells(4).Value = "下拉对照" Then
                            Dim TBNameArray() As String = Nothing
                            g_ListCheckTable(0, UBound(g_ListCheckTable, 2)) = 6 + i
                            g_ListCheckTable(1, UBound(g_ListCheckTable, 2)) = GetCheckListItemsName(GetStrIn2Sign(DataGridViewCodeInfo.Rows(i).Cells(5).Value, "[", "]"), TBNameArray)
                            ReDim Preserve g_ListCheckTable(1, UBound(g_ListCheckTable, 2) + 1)
                        End If
                        '读取查询对照
                        If DataGridViewCodeInfo.Rows(i).Cells(4).Value = "查询对照" Then
                            g_CheckColNameTable(0, UBound(g_CheckColNameTable, 2)) = 6 + i
                            ' The <name> in cell 5 is matched against the other rows' headers, and
                            ' 6+j of the first match is stored next to 6+i. Example: if row 4 has
                            ' "<材料>" and row 2 has the header 材料, the pair is (10, 8). With no
                            ' match, the second slot keeps its default.
                            For j = 0 To DataGridViewCodeInfo.Rows.Count - 1
                                If DataGridViewCodeInfo.Rows(j).Cells(0).Value = GetStrIn2Sign(DataGridViewCodeInfo.Rows(i).Cells(5).Value, "<", ">") Then
                                    g_CheckColNameTable(1, UBound(g_CheckColNameTable, 2)) = 6 + j
                                    Exit For
                                End If
                            Next
                            ReDim Preserve g_CheckColNameTable(1, UBound(g_CheckColNameTable, 2) + 1)
                        End If

                        '分类级别读取

                        If i < DataGridViewCodeInfo.Rows.Count - 1 Then
                            If InStr(DataGridViewCodeInfo.Rows(i).Cells(5).Value, "{") <> 0 And
                            DataGridViewCodeInfo.Rows(i).Cells(4).Value <> "查询列表" And
                            DataGridViewCodeInfo.Rows(i + 1).Cells(4).Value = "查询列表" Then

                                G_tbInitCol3(0, UBound(G_tbInitCol3, 2)) = 6 + i
                                G_tbInitCol3(1, UBound(G_tbInitCol3, 2)) = GetStrIn2Sign(DataGridViewCodeInfo.Rows(i).Cells(5).Value, "{", "}")
                                ReDim Preserve G_tbInitCol3(2, UBound(G_tbInitCol3, 2) + 1)

                            End If
                        End If

                    End If
                Next
                ' Drops the spare slot. If a kind was never found, the bound becomes -1, leaving
                ' no entries.
                ReDim Preserve g_CodeLevelCol(1, UBound(g_CodeLevelCol, 2) - 1)
                ReDim Preserve G_tbInitCol3(2, UBound(G_tbInitCol3, 2) - 1)
                ReDim Preserve G_tbNameCol3(2, UBound(G_tbNameCol3, 2) - 1)
                ReDim Preserve G_tbOutValueCol3(2, UBound(G_tbOutValueCol3, 2) - 1)
                ReDim Preserve g_ListCheckTable(1, UBound(g_ListCheckTable, 2) - 1)
                ReDim Preserve g_CheckColNameTable(1, UBound(g_CheckColNameTable, 2) - 1)
            End If
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "错误位置：Main-codeinfo")
        End Try

        '注册信息
        Try
            LabelLic.Text = "软件授权类型：" & GetRightStr(G_RegType, "-", True)
            ' Without registration, the rename pattern is fixed, property renaming is forced on
            ' and locked, and the rename tab is removed by detaching it from its TabControl.
            If G_RegOK = False Then
                Me.Text = G_winName & "(" & G_Version & ") 【免费体验版】"
                LabelLic.Text = "软件授权类型：免费体验版"

                BC_Rename.Text = "MelvoVia_<代号>_<名称>"
                btnSearchCode.Enabled = False
                BC_PropReName.Checked = True
                BC_PropReName.Enabled = False
                BC_ReplaceReName.Enabled = False
                btnSaveRename.Enabled = False

                TabPageRename.Parent = Nothing
            End If


            ' Edition flag 3 hides the registration link here and, further down, decides whether
            ' the database, rule, option, level and check-list tabs are kept.
            If G_RegEdition(3) = True Then
                LinkReg.Visible = False

            End If


            If Strings.Left(SN.Text, 1) = "P" Then
                LinkMore.Visible = False
                LinkReg.Visible = False
            End If
            ' Each list is shown only when its table exists in G_dbName.
            If TestSQLTable(G_dbName, "SK_CodeLevelTable") = True Then
                ShowCodeLevelName()
            End If


            If TestSQLTable(G_dbName, "SK_CheckList") = True Then
                ShowCheckListName()
            End If
            ' Adds one blank row to the search grid.
            DataGridViewSearchCode.Rows.Add()
            If G_UserName <> "Admin" Then
            End If
            Dim img As Image = Nothing
            Dim FileFullPath = Application.StartupPath & "\" & "MelvoVia.logo.pic"
            '如果已授权且已注册，则添加logo
            If G_RegEdition(2) = True Then
                ' Or evaluates both sides. InStr returns a nonzero position when DEMO appears,
                ' which counts as True.
                If Strings.Left(G_RegType, 1) = "C" Or InStr(SN.Text, "DEMO") Then
                    If Dir(FileFullPath) <> "" Then
                        ' Image.FromFile keeps the file open for as long as the image is in use.
                        img = Image.FromFile(FileFullPath)
                        MyLogo.Image = img
                    End If

                End If
            End If
            If G_RegEdition(3) = False Then
                TabPageDB.Parent = Nothing
                TabPageCodeRule.Parent = Nothing
                TabPageCodeOption.Parent = Nothing
                TabPageOption.Parent = Nothing
                TabPageCodeLevel.Parent = Nothing
                TabPageCheckList.Parent = Nothing
                SaveSetting.Enabled = False
            End If
            Try
                ' When GetCommandLine returns True and the first argument ends in SLDASM (compared
                ' in upper case), its forward slashes are changed to backslashes and the
                ' assembly's BOM is read. Otherwise an unregistered copy gets the notice.
                If GetCommandLine() = True Then
                    If g_cmd_list.Length <> 0 Then
                        If GetRightStr2(g_cmd_list(0), ".", True).ToUpper = "SLDASM" Then
                            SelectedFilePath.Text = Replace(g_cmd_list(0), "/", "\")
                            GetSourceBOM()
                        End If
                    End If

                Else
                    '检查类型非正版
                    If G_RegOK = False Then
                        ' The InStr check stops the prefix from being added twice if the form
                        ' loads again.
                        If InStr(Label_ex.Text, "免费体验版") = 0 Then
                            Label_ex.Text = NoRegStr & Label_ex.Text
                        End If
                        G_SksInfo = "    未授权软件以体验版运行，您可以对软件功能进行评估。" & vbCrLf & "    感谢您的参与和评估，如有问题或索取授权，请联系我们。"
                        Dim frm As New MelvoViaSoft
                        frm.ShowDialog()
                    End If


                End If
                ' Reached after either branch unless one of them throws.
                G_LicTest = True
            Catch ex As Exception
                MsgBox(ex.Message & vbCrLf & "参数传递有误。")
            End Try
            If g_DMkey = False Then
                MsgBox("SOLIDWORKS接口调用失败！")
            End If

            ' An empty rule grid means no columns were added above. The message adds a reinstall
            ' hint only for unregistered copies.
            If DataGridViewCodeInfo.Rows.Count = 0 Then
                If G_RegOK = True Then
                    MsgBox("编码规则信息读取失败！", MsgBoxStyle.Critical)
                Else
                    MsgBox("编码规则信息读取失败！配置文件可能损坏或被替换，请重新解压安装，恢复原始数据。", MsgBoxStyle.Critical)
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "错误位置：MainWin")
        End Try

    End Sub
End Class
