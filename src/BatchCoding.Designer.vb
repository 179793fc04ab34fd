Partial Class BatchCoding
    Inherits System.Windows.Forms.Form

    '注意:  以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BatchCoding))
        Dim DataGridViewCellStyle36 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle37 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle38 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle39 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle40 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle41 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle42 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle43 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle44 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle45 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle46 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle47 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle48 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle49 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle50 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle51 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle52 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.TabControlMain = New System.Windows.Forms.TabControl()
        Me.TabPageMain = New System.Windows.Forms.TabPage()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.btnBrowse_SW = New System.Windows.Forms.Button()
        Me.CheckBoxRnOnly = New System.Windows.Forms.CheckBox()
        Me.btnGenCoding = New System.Windows.Forms.Button()
        Me.btnRename = New System.Windows.Forms.Button()
        Me.btnAddFolder = New System.Windows.Forms.Button()
        Me.btnPropSet = New System.Windows.Forms.Button()
        Me.CheckBoxSubFolder = New System.Windows.Forms.CheckBox()
        Me.PreviewPic = New System.Windows.Forms.PictureBox()
        Me.btnAddFiles = New System.Windows.Forms.Button()
        Me.DataGridViewFiles = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column18 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CMS_Main = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.批量填充ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.反向查询ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.生成编码ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.写入属性ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.重新命名ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItemBOM2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.标记选中ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.日期过滤ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.标识筛选ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.属性筛选ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.选择零件ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.选择部件ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSM_SEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSM_CLS = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSM_USEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.表格操作ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSM_Del = New System.Windows.Forms.ToolStripMenuItem()
        Me.重置ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.刷新列表ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.上下移动ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSM_Up = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSM_Down = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.文件名提取ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.标准件入库ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.导出ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ComboBoxConfig = New System.Windows.Forms.ComboBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.SelectedFilePath = New System.Windows.Forms.TextBox()
        Me.TabPageCodeTable = New System.Windows.Forms.TabPage()
        Me.DataGridViewSearchCode = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn26 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column21 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column22 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CMS_SearchCode = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItemAddCode = New System.Windows.Forms.ToolStripMenuItem()
        Me.DataGridViewCodeTable = New System.Windows.Forms.DataGridView()
        Me.Column19 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column20 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn25 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column16 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column15 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CMS_CodeTable = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItemDelCode = New System.Windows.Forms.ToolStripMenuItem()
        Me.BrowsePathCode = New System.Windows.Forms.Button()
        Me.InputExcelCode = New System.Windows.Forms.TextBox()
        Me.btnExcelCode = New System.Windows.Forms.Button()
        Me.btnSearchCode = New System.Windows.Forms.Button()
        Me.TabPageSettings = New System.Windows.Forms.TabPage()
        Me.TabControlSet = New System.Windows.Forms.TabControl()
        Me.TabPageDB = New System.Windows.Forms.TabPage()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.TextBoxList = New System.Windows.Forms.TextBox()
        Me.textBoxCount = New System.Windows.Forms.TextBox()
        Me.textBoxName = New System.Windows.Forms.TextBox()
        Me.btnSaveSQL = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.BC_CheckCode4 = New System.Windows.Forms.CheckBox()
        Me.txtUser4 = New System.Windows.Forms.TextBox()
        Me.txtPassword4 = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.BC_SQLDB = New System.Windows.Forms.CheckBox()
        Me.BC_CheckCode3 = New System.Windows.Forms.CheckBox()
        Me.DGVComboList = New System.Windows.Forms.ComboBox()
        Me.BC_CheckCode2 = New System.Windows.Forms.CheckBox()
        Me.txtCode = New System.Windows.Forms.TextBox()
        Me.txtCode3 = New System.Windows.Forms.TextBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.txtCode2 = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.txtTable = New System.Windows.Forms.TextBox()
        Me.txtUser3 = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.txtServer3 = New System.Windows.Forms.TextBox()
        Me.txtDatabase3 = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txtTable3 = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtPassword3 = New System.Windows.Forms.TextBox()
        Me.txtTable2 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.txtDatabase = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtPassword2 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtServer = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.txtDatabase2 = New System.Windows.Forms.TextBox()
        Me.txtUser = New System.Windows.Forms.TextBox()
        Me.txtUser2 = New System.Windows.Forms.TextBox()
        Me.txtServer2 = New System.Windows.Forms.TextBox()
        Me.Test = New System.Windows.Forms.Button()
        Me.TabPageCodeRule = New System.Windows.Forms.TabPage()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.BC_NewCodProp = New System.Windows.Forms.TextBox()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.BC_NewCodFile = New System.Windows.Forms.TextBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.BC_CodeStr = New System.Windows.Forms.TextBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.BC_LockCodeSec = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.DataGridViewCodeInfo = New System.Windows.Forms.DataGridView()
        Me.Column10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column17 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Column12 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Column11 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Column9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CMS_Code = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.添加行ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.插入行ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.删除行ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.上移行ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.下移行ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.BC_CfgName = New System.Windows.Forms.ComboBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.BC_Number = New System.Windows.Forms.TextBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.BC_RandomLen = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TabPageCodeOption = New System.Windows.Forms.TabPage()
        Me.BC_CodingRule = New System.Windows.Forms.ComboBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.BC_Coding = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.BC_LibPath = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.BC_CheckCodeType = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.BC_CheckCode = New System.Windows.Forms.CheckBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.BC_CheckCodeStr = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.BC_NameVal = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.BC_NameRule = New System.Windows.Forms.ComboBox()
        Me.BC_NameLen = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TabPageRename = New System.Windows.Forms.TabPage()
        Me.btnSaveRename = New System.Windows.Forms.Button()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.BC_ReplaceReName = New System.Windows.Forms.CheckBox()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.BC_PropReName = New System.Windows.Forms.CheckBox()
        Me.BC_Prefix = New System.Windows.Forms.TextBox()
        Me.BC_Suffix = New System.Windows.Forms.TextBox()
        Me.BC_PathExclude = New System.Windows.Forms.TextBox()
        Me.BC_SearchStr = New System.Windows.Forms.TextBox()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.LAB002010 = New System.Windows.Forms.Label()
        Me.BC_NewStr = New System.Windows.Forms.TextBox()
        Me.BC_PathLevel = New System.Windows.Forms.ComboBox()
        Me.LAB002011 = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.BC_PathInclude = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.BC_Rename = New System.Windows.Forms.TextBox()
        Me.TabPageOption = New System.Windows.Forms.TabPage()
        Me.BC_FilterList = New System.Windows.Forms.CheckBox()
        Me.BC_NotResetCode = New System.Windows.Forms.CheckBox()
        Me.BC_RefNameOnly = New System.Windows.Forms.CheckBox()
        Me.BC_CodeStrEnable = New System.Windows.Forms.CheckBox()
        Me.BC_Segment = New System.Windows.Forms.CheckBox()
        Me.BC_RenameMove = New System.Windows.Forms.CheckBox()
        Me.BC_NotPopWin = New System.Windows.Forms.CheckBox()
        Me.BC_EmptyReuse = New System.Windows.Forms.CheckBox()
        Me.BC_CharCheck = New System.Windows.Forms.CheckBox()
        Me.BC_SpaceClean = New System.Windows.Forms.CheckBox()
        Me.BC_SpaceCheck = New System.Windows.Forms.CheckBox()
        Me.TabPageCodeLevel = New System.Windows.Forms.TabPage()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btnImportCodeLevel = New System.Windows.Forms.Button()
        Me.BrowseCodeLevel = New System.Windows.Forms.Button()
        Me.AddRowCodeLevel = New System.Windows.Forms.Button()
        Me.DelRowCodeLevel = New System.Windows.Forms.Button()
        Me.btnSaveCodeLevel = New System.Windows.Forms.Button()
        Me.btnDelCodeLevel = New System.Windows.Forms.Button()
        Me.ComboBoxCodeLevel = New System.Windows.Forms.ComboBox()
        Me.PathCodeLevel = New System.Windows.Forms.TextBox()
        Me.DataGridViewCodeLevel = New System.Windows.Forms.DataGridView()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column23 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TabPageCheckList = New System.Windows.Forms.TabPage()
        Me.UpdateCheckList = New System.Windows.Forms.Button()
        Me.btnCheckList = New System.Windows.Forms.Button()
        Me.OpenRegex = New System.Windows.Forms.Button()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.ComboBoxRegex = New System.Windows.Forms.ComboBox()
        Me.AddRow = New System.Windows.Forms.Button()
        Me.DelRow = New System.Windows.Forms.Button()
        Me.SaveCheckList = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.DelCheckList = New System.Windows.Forms.Button()
        Me.ComboBoxCheckList = New System.Windows.Forms.ComboBox()
        Me.TextCheckList = New System.Windows.Forms.TextBox()
        Me.DataGridViewCheckList = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SaveSetting = New System.Windows.Forms.Button()
        Me.TabPageReg = New System.Windows.Forms.TabPage()
        Me.LAB005006 = New System.Windows.Forms.Label()
        Me.MyLogo = New System.Windows.Forms.PictureBox()
        Me.LinkMore = New System.Windows.Forms.LinkLabel()
        Me.LinkReg = New System.Windows.Forms.LinkLabel()
        Me.LabelLic = New System.Windows.Forms.Label()
        Me.PictureBoxMain = New System.Windows.Forms.PictureBox()
        Me.Reg = New System.Windows.Forms.Button()
        Me.ButtonGetID = New System.Windows.Forms.Button()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.S_AutoWorksLic = New System.Windows.Forms.CheckBox()
        Me.New_SN = New System.Windows.Forms.CheckBox()
        Me.SN = New System.Windows.Forms.TextBox()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.Set_ComName = New System.Windows.Forms.CheckBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TextSWSN = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.TextMachID = New System.Windows.Forms.TextBox()
        Me.TextSoftID = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TextComNeme = New System.Windows.Forms.TextBox()
        Me.TabPageAbout = New System.Windows.Forms.TabPage()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.TextAbout = New System.Windows.Forms.TextBox()
        Me.Label_ex = New System.Windows.Forms.Label()
        Me.TabControlMain.SuspendLayout()
        Me.TabPageMain.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.PreviewPic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridViewFiles, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CMS_Main.SuspendLayout()
        Me.TabPageCodeTable.SuspendLayout()
        CType(Me.DataGridViewSearchCode, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CMS_SearchCode.SuspendLayout()
        CType(Me.DataGridViewCodeTable, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CMS_CodeTable.SuspendLayout()
        Me.TabPageSettings.SuspendLayout()
        Me.TabControlSet.SuspendLayout()
        Me.TabPageDB.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPageCodeRule.SuspendLayout()
        CType(Me.DataGridViewCodeInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CMS_Code.SuspendLayout()
        Me.TabPageCodeOption.SuspendLayout()
        Me.TabPageRename.SuspendLayout()
        Me.TabPageOption.SuspendLayout()
        Me.TabPageCodeLevel.SuspendLayout()
        CType(Me.DataGridViewCodeLevel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageCheckList.SuspendLayout()
        CType(Me.DataGridViewCheckList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageReg.SuspendLayout()
        CType(Me.MyLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.TabPageAbout.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControlMain
        '
        Me.TabControlMain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TabControlMain.Controls.Add(Me.TabPageMain)
        Me.TabControlMain.Controls.Add(Me.TabPageCodeTable)
        Me.TabControlMain.Controls.Add(Me.TabPageSettings)
        Me.TabControlMain.Controls.Add(Me.TabPageReg)
        Me.TabControlMain.Controls.Add(Me.TabPageAbout)
        Me.TabControlMain.Location = New System.Drawing.Point(-4, 2)
        Me.TabControlMain.Name = "TabControlMain"
        Me.TabControlMain.SelectedIndex = 0
        Me.TabControlMain.Size = New System.Drawing.Size(1106, 598)
        Me.TabControlMain.TabIndex = 2
        '
        'TabPageMain
        '
        Me.TabPageMain.Controls.Add(Me.SplitContainer1)
        Me.TabPageMain.Location = New System.Drawing.Point(4, 22)
        Me.TabPageMain.Name = "TabPageMain"
        Me.TabPageMain.Size = New System.Drawing.Size(1098, 572)
        Me.TabPageMain.TabIndex = 6
        Me.TabPageMain.Text = "主页"
        Me.TabPageMain.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitContainer1.Location = New System.Drawing.Point(2, 2)
        Me.SplitContainer1.Margin = New System.Windows.Forms.Padding(2)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnBrowse_SW)
        Me.SplitContainer1.Panel1.Controls.Add(Me.CheckBoxRnOnly)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnGenCoding)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnRename)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnAddFolder)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnPropSet)
        Me.SplitContainer1.Panel1.Controls.Add(Me.CheckBoxSubFolder)
        Me.SplitContainer1.Panel1.Controls.Add(Me.PreviewPic)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnAddFiles)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label_ex)
        Me.SplitContainer1.Panel2.Controls.Add(Me.DataGridViewFiles)
        Me.SplitContainer1.Panel2.Controls.Add(Me.ComboBoxConfig)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label34)
        Me.SplitContainer1.Panel2.Controls.Add(Me.SelectedFilePath)
        Me.SplitContainer1.Size = New System.Drawing.Size(1092, 566)
        Me.SplitContainer1.SplitterDistance = 168
        Me.SplitContainer1.SplitterWidth = 3
        Me.SplitContainer1.TabIndex = 200
        '
        'btnBrowse_SW
        '
        Me.btnBrowse_SW.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBrowse_SW.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBrowse_SW.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnBrowse_SW.Location = New System.Drawing.Point(14, 14)
        Me.btnBrowse_SW.Name = "btnBrowse_SW"
        Me.btnBrowse_SW.Size = New System.Drawing.Size(142, 24)
        Me.btnBrowse_SW.TabIndex = 88
        Me.btnBrowse_SW.Text = "添加总成"
        Me.btnBrowse_SW.UseVisualStyleBackColor = True
        '
        'CheckBoxRnOnly
        '
        Me.CheckBoxRnOnly.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CheckBoxRnOnly.AutoSize = True
        Me.CheckBoxRnOnly.Font = New System.Drawing.Font("宋体", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.CheckBoxRnOnly.Location = New System.Drawing.Point(15, 494)
        Me.CheckBoxRnOnly.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckBoxRnOnly.Name = "CheckBoxRnOnly"
        Me.CheckBoxRnOnly.Size = New System.Drawing.Size(90, 15)
        Me.CheckBoxRnOnly.TabIndex = 199
        Me.CheckBoxRnOnly.Text = "文件直接改名"
        Me.CheckBoxRnOnly.UseVisualStyleBackColor = True
        '
        'btnGenCoding
        '
        Me.btnGenCoding.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnGenCoding.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnGenCoding.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnGenCoding.ForeColor = System.Drawing.Color.Black
        Me.btnGenCoding.Location = New System.Drawing.Point(15, 343)
        Me.btnGenCoding.Name = "btnGenCoding"
        Me.btnGenCoding.Size = New System.Drawing.Size(142, 33)
        Me.btnGenCoding.TabIndex = 17
        Me.btnGenCoding.Text = "编码生成"
        Me.btnGenCoding.UseVisualStyleBackColor = True
        '
        'btnRename
        '
        Me.btnRename.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRename.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRename.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnRename.ForeColor = System.Drawing.Color.Black
        Me.btnRename.Location = New System.Drawing.Point(15, 446)
        Me.btnRename.Name = "btnRename"
        Me.btnRename.Size = New System.Drawing.Size(142, 33)
        Me.btnRename.TabIndex = 198
        Me.btnRename.Text = "重新命名"
        Me.btnRename.UseVisualStyleBackColor = True
        '
        'btnAddFolder
        '
        Me.btnAddFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddFolder.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAddFolder.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnAddFolder.Location = New System.Drawing.Point(13, 98)
        Me.btnAddFolder.Margin = New System.Windows.Forms.Padding(2)
        Me.btnAddFolder.Name = "btnAddFolder"
        Me.btnAddFolder.Size = New System.Drawing.Size(142, 24)
        Me.btnAddFolder.TabIndex = 83
        Me.btnAddFolder.Text = "添加文件夹"
        Me.btnAddFolder.UseVisualStyleBackColor = True
        '
        'btnPropSet
        '
        Me.btnPropSet.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPropSet.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPropSet.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnPropSet.ForeColor = System.Drawing.Color.Black
        Me.btnPropSet.Location = New System.Drawing.Point(15, 393)
        Me.btnPropSet.Name = "btnPropSet"
        Me.btnPropSet.Size = New System.Drawing.Size(142, 33)
        Me.btnPropSet.TabIndex = 197
        Me.btnPropSet.Text = "属性写入"
        Me.btnPropSet.UseVisualStyleBackColor = True
        '
        'CheckBoxSubFolder
        '
        Me.CheckBoxSubFolder.AutoSize = True
        Me.CheckBoxSubFolder.Checked = True
        Me.CheckBoxSubFolder.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxSubFolder.Font = New System.Drawing.Font("宋体", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.CheckBoxSubFolder.Location = New System.Drawing.Point(13, 139)
        Me.CheckBoxSubFolder.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckBoxSubFolder.Name = "CheckBoxSubFolder"
        Me.CheckBoxSubFolder.Size = New System.Drawing.Size(90, 15)
        Me.CheckBoxSubFolder.TabIndex = 84
        Me.CheckBoxSubFolder.Text = "包括子文件夹"
        Me.CheckBoxSubFolder.UseVisualStyleBackColor = True
        '
        'PreviewPic
        '
        Me.PreviewPic.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PreviewPic.Image = CType(resources.GetObject("PreviewPic.Image"), System.Drawing.Image)
        Me.PreviewPic.Location = New System.Drawing.Point(2, 172)
        Me.PreviewPic.Margin = New System.Windows.Forms.Padding(2)
        Me.PreviewPic.Name = "PreviewPic"
        Me.PreviewPic.Size = New System.Drawing.Size(166, 153)
        Me.PreviewPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PreviewPic.TabIndex = 196
        Me.PreviewPic.TabStop = False
        '
        'btnAddFiles
        '
        Me.btnAddFiles.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddFiles.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAddFiles.Location = New System.Drawing.Point(13, 51)
        Me.btnAddFiles.Margin = New System.Windows.Forms.Padding(2)
        Me.btnAddFiles.Name = "btnAddFiles"
        Me.btnAddFiles.Size = New System.Drawing.Size(142, 24)
        Me.btnAddFiles.TabIndex = 85
        Me.btnAddFiles.Text = "添加文件"
        Me.btnAddFiles.UseVisualStyleBackColor = True
        '
        'DataGridViewFiles
        '
        Me.DataGridViewFiles.AllowUserToAddRows = False
        Me.DataGridViewFiles.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridViewFiles.BackgroundColor = System.Drawing.Color.White
        Me.DataGridViewFiles.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle36.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle36.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle36.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle36.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle36.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle36.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle36.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewFiles.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle36
        Me.DataGridViewFiles.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewFiles.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column7, Me.Column6, Me.Column5, Me.Column2, Me.Column18})
        Me.DataGridViewFiles.ContextMenuStrip = Me.CMS_Main
        DataGridViewCellStyle37.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle37.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle37.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle37.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle37.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle37.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle37.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewFiles.DefaultCellStyle = DataGridViewCellStyle37
        Me.DataGridViewFiles.Location = New System.Drawing.Point(4, 39)
        Me.DataGridViewFiles.Margin = New System.Windows.Forms.Padding(2)
        Me.DataGridViewFiles.Name = "DataGridViewFiles"
        DataGridViewCellStyle38.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle38.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle38.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle38.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle38.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle38.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle38.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewFiles.RowHeadersDefaultCellStyle = DataGridViewCellStyle38
        Me.DataGridViewFiles.RowTemplate.Height = 27
        Me.DataGridViewFiles.Size = New System.Drawing.Size(917, 523)
        Me.DataGridViewFiles.TabIndex = 18
        '
        'Column1
        '
        Me.Column1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Column1.Frozen = True
        Me.Column1.HeaderText = "标记"
        Me.Column1.Name = "Column1"
        Me.Column1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Column1.Width = 54
        '
        'Column7
        '
        Me.Column7.Frozen = True
        Me.Column7.HeaderText = "路径"
        Me.Column7.Name = "Column7"
        Me.Column7.ReadOnly = True
        '
        'Column6
        '
        Me.Column6.Frozen = True
        Me.Column6.HeaderText = "文件名"
        Me.Column6.Name = "Column6"
        Me.Column6.ReadOnly = True
        '
        'Column5
        '
        Me.Column5.HeaderText = "配置"
        Me.Column5.Name = "Column5"
        Me.Column5.Width = 80
        '
        'Column2
        '
        DataGridViewCellStyle39.BackColor = System.Drawing.Color.Honeydew
        Me.Column2.DefaultCellStyle = DataGridViewCellStyle39
        Me.Column2.HeaderText = "代号"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.Width = 54
        '
        'Column18
        '
        DataGridViewCellStyle40.BackColor = System.Drawing.Color.LightYellow
        Me.Column18.DefaultCellStyle = DataGridViewCellStyle40
        Me.Column18.HeaderText = "状态"
        Me.Column18.Name = "Column18"
        Me.Column18.ReadOnly = True
        Me.Column18.Width = 80
        '
        'CMS_Main
        '
        Me.CMS_Main.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.CMS_Main.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.批量填充ToolStripMenuItem, Me.反向查询ToolStripMenuItem, Me.ToolStripSeparator1, Me.生成编码ToolStripMenuItem, Me.写入属性ToolStripMenuItem, Me.重新命名ToolStripMenuItem, Me.ToolStripSeparator3, Me.ToolStripMenuItemBOM2, Me.表格操作ToolStripMenuItem, Me.上下移动ToolStripMenuItem, Me.ToolStripSeparator2, Me.文件名提取ToolStripMenuItem, Me.标准件入库ToolStripMenuItem, Me.导出ToolStripMenuItem})
        Me.CMS_Main.Name = "ContextMenuStripM"
        Me.CMS_Main.Size = New System.Drawing.Size(169, 264)
        Me.CMS_Main.Text = "表格右键"
        '
        '批量填充ToolStripMenuItem
        '
        Me.批量填充ToolStripMenuItem.Name = "批量填充ToolStripMenuItem"
        Me.批量填充ToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.W), System.Windows.Forms.Keys)
        Me.批量填充ToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.批量填充ToolStripMenuItem.Text = "批量填充"
        '
        '反向查询ToolStripMenuItem
        '
        Me.反向查询ToolStripMenuItem.Name = "反向查询ToolStripMenuItem"
        Me.反向查询ToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.Q), System.Windows.Forms.Keys)
        Me.反向查询ToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.反向查询ToolStripMenuItem.Text = "反向查询"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(165, 6)
        '
        '生成编码ToolStripMenuItem
        '
        Me.生成编码ToolStripMenuItem.Name = "生成编码ToolStripMenuItem"
        Me.生成编码ToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.D1), System.Windows.Forms.Keys)
        Me.生成编码ToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.生成编码ToolStripMenuItem.Text = "编码生成"
        '
        '写入属性ToolStripMenuItem
        '
        Me.写入属性ToolStripMenuItem.Name = "写入属性ToolStripMenuItem"
        Me.写入属性ToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.D2), System.Windows.Forms.Keys)
        Me.写入属性ToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.写入属性ToolStripMenuItem.Text = "属性写入"
        '
        '重新命名ToolStripMenuItem
        '
        Me.重新命名ToolStripMenuItem.Name = "重新命名ToolStripMenuItem"
        Me.重新命名ToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.D3), System.Windows.Forms.Keys)
        Me.重新命名ToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.重新命名ToolStripMenuItem.Text = "文件命名"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(165, 6)
        '
        'ToolStripMenuItemBOM2
        '
        Me.ToolStripMenuItemBOM2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.标记选中ToolStripMenuItem, Me.日期过滤ToolStripMenuItem, Me.标识筛选ToolStripMenuItem, Me.属性筛选ToolStripMenuItem, Me.ToolStripSeparator4, Me.选择零件ToolStripMenuItem, Me.选择部件ToolStripMenuItem, Me.ToolStripSeparator5, Me.TSM_SEL, Me.TSM_CLS, Me.TSM_USEL})
        Me.ToolStripMenuItemBOM2.Name = "ToolStripMenuItemBOM2"
        Me.ToolStripMenuItemBOM2.Size = New System.Drawing.Size(168, 22)
        Me.ToolStripMenuItemBOM2.Text = "快速选择"
        '
        '标记选中ToolStripMenuItem
        '
        Me.标记选中ToolStripMenuItem.Name = "标记选中ToolStripMenuItem"
        Me.标记选中ToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.标记选中ToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.标记选中ToolStripMenuItem.Text = "标记选中"
        '
        '日期过滤ToolStripMenuItem
        '
        Me.日期过滤ToolStripMenuItem.Name = "日期过滤ToolStripMenuItem"
        Me.日期过滤ToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D), System.Windows.Forms.Keys)
        Me.日期过滤ToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.日期过滤ToolStripMenuItem.Text = "日期筛选"
        '
        '标识筛选ToolStripMenuItem
        '
        Me.标识筛选ToolStripMenuItem.Name = "标识筛选ToolStripMenuItem"
        Me.标识筛选ToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.标识筛选ToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.标识筛选ToolStripMenuItem.Text = "名称筛选"
        '
        '属性筛选ToolStripMenuItem
        '
        Me.属性筛选ToolStripMenuItem.Name = "属性筛选ToolStripMenuItem"
        Me.属性筛选ToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.G), System.Windows.Forms.Keys)
        Me.属性筛选ToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.属性筛选ToolStripMenuItem.Text = "属性筛选"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(167, 6)
        '
        '选择零件ToolStripMenuItem
        '
        Me.选择零件ToolStripMenuItem.Name = "选择零件ToolStripMenuItem"
        Me.选择零件ToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D1), System.Windows.Forms.Keys)
        Me.选择零件ToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.选择零件ToolStripMenuItem.Text = "选择零件"
        '
        '选择部件ToolStripMenuItem
        '
        Me.选择部件ToolStripMenuItem.Name = "选择部件ToolStripMenuItem"
        Me.选择部件ToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D2), System.Windows.Forms.Keys)
        Me.选择部件ToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.选择部件ToolStripMenuItem.Text = "选择部件"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(167, 6)
        '
        'TSM_SEL
        '
        Me.TSM_SEL.Name = "TSM_SEL"
        Me.TSM_SEL.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.TSM_SEL.Size = New System.Drawing.Size(170, 22)
        Me.TSM_SEL.Text = "全部选中"
        '
        'TSM_CLS
        '
        Me.TSM_CLS.Name = "TSM_CLS"
        Me.TSM_CLS.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.TSM_CLS.Size = New System.Drawing.Size(170, 22)
        Me.TSM_CLS.Text = "全部清除"
        '
        'TSM_USEL
        '
        Me.TSM_USEL.Name = "TSM_USEL"
        Me.TSM_USEL.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.TSM_USEL.Size = New System.Drawing.Size(170, 22)
        Me.TSM_USEL.Text = "全部反选"
        '
        '表格操作ToolStripMenuItem
        '
        Me.表格操作ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSM_Del, Me.重置ToolStripMenuItem, Me.刷新列表ToolStripMenuItem})
        Me.表格操作ToolStripMenuItem.Name = "表格操作ToolStripMenuItem"
        Me.表格操作ToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.表格操作ToolStripMenuItem.Text = "表格操作"
        '
        'TSM_Del
        '
        Me.TSM_Del.Name = "TSM_Del"
        Me.TSM_Del.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.D), System.Windows.Forms.Keys)
        Me.TSM_Del.Size = New System.Drawing.Size(188, 22)
        Me.TSM_Del.Text = "移除选中行"
        '
        '重置ToolStripMenuItem
        '
        Me.重置ToolStripMenuItem.Name = "重置ToolStripMenuItem"
        Me.重置ToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.重置ToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.重置ToolStripMenuItem.Text = "清空重置表格"
        '
        '刷新列表ToolStripMenuItem
        '
        Me.刷新列表ToolStripMenuItem.Name = "刷新列表ToolStripMenuItem"
        Me.刷新列表ToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.R), System.Windows.Forms.Keys)
        Me.刷新列表ToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.刷新列表ToolStripMenuItem.Text = "重读列表变量"
        '
        '上下移动ToolStripMenuItem
        '
        Me.上下移动ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSM_Up, Me.TSM_Down})
        Me.上下移动ToolStripMenuItem.Name = "上下移动ToolStripMenuItem"
        Me.上下移动ToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.上下移动ToolStripMenuItem.Text = "表行移动"
        '
        'TSM_Up
        '
        Me.TSM_Up.Name = "TSM_Up"
        Me.TSM_Up.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.Up), System.Windows.Forms.Keys)
        Me.TSM_Up.Size = New System.Drawing.Size(165, 22)
        Me.TSM_Up.Text = "上移"
        '
        'TSM_Down
        '
        Me.TSM_Down.Name = "TSM_Down"
        Me.TSM_Down.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.Down), System.Windows.Forms.Keys)
        Me.TSM_Down.Size = New System.Drawing.Size(165, 22)
        Me.TSM_Down.Text = "下移"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(165, 6)
        '
        '文件名提取ToolStripMenuItem
        '
        Me.文件名提取ToolStripMenuItem.Name = "文件名提取ToolStripMenuItem"
        Me.文件名提取ToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.文件名提取ToolStripMenuItem.Text = "文件名提取"
        '
        '标准件入库ToolStripMenuItem
        '
        Me.标准件入库ToolStripMenuItem.Name = "标准件入库ToolStripMenuItem"
        Me.标准件入库ToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.标准件入库ToolStripMenuItem.Text = "标准件入库"
        '
        '导出ToolStripMenuItem
        '
        Me.导出ToolStripMenuItem.Name = "导出ToolStripMenuItem"
        Me.导出ToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.导出ToolStripMenuItem.Text = "日志导出"
        '
        'ComboBoxConfig
        '
        Me.ComboBoxConfig.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBoxConfig.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxConfig.FormattingEnabled = True
        Me.ComboBoxConfig.Location = New System.Drawing.Point(810, 10)
        Me.ComboBoxConfig.Name = "ComboBoxConfig"
        Me.ComboBoxConfig.Size = New System.Drawing.Size(95, 20)
        Me.ComboBoxConfig.TabIndex = 91
        '
        'Label34
        '
        Me.Label34.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.Label34.Location = New System.Drawing.Point(750, 14)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(41, 12)
        Me.Label34.TabIndex = 92
        Me.Label34.Text = "配置："
        '
        'SelectedFilePath
        '
        Me.SelectedFilePath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SelectedFilePath.Location = New System.Drawing.Point(3, 10)
        Me.SelectedFilePath.Name = "SelectedFilePath"
        Me.SelectedFilePath.ReadOnly = True
        Me.SelectedFilePath.Size = New System.Drawing.Size(724, 21)
        Me.SelectedFilePath.TabIndex = 87
        '
        'TabPageCodeTable
        '
        Me.TabPageCodeTable.Controls.Add(Me.DataGridViewSearchCode)
        Me.TabPageCodeTable.Controls.Add(Me.DataGridViewCodeTable)
        Me.TabPageCodeTable.Controls.Add(Me.BrowsePathCode)
        Me.TabPageCodeTable.Controls.Add(Me.InputExcelCode)
        Me.TabPageCodeTable.Controls.Add(Me.btnExcelCode)
        Me.TabPageCodeTable.Controls.Add(Me.btnSearchCode)
        Me.TabPageCodeTable.Location = New System.Drawing.Point(4, 22)
        Me.TabPageCodeTable.Name = "TabPageCodeTable"
        Me.TabPageCodeTable.Size = New System.Drawing.Size(1098, 572)
        Me.TabPageCodeTable.TabIndex = 9
        Me.TabPageCodeTable.Text = "编码表"
        Me.TabPageCodeTable.UseVisualStyleBackColor = True
        '
        'DataGridViewSearchCode
        '
        Me.DataGridViewSearchCode.AllowUserToAddRows = False
        Me.DataGridViewSearchCode.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridViewSearchCode.BackgroundColor = System.Drawing.SystemColors.ButtonHighlight
        DataGridViewCellStyle41.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle41.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle41.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle41.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle41.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle41.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle41.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewSearchCode.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle41
        Me.DataGridViewSearchCode.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewSearchCode.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn26, Me.Column21, Me.Column22})
        Me.DataGridViewSearchCode.ContextMenuStrip = Me.CMS_SearchCode
        DataGridViewCellStyle42.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle42.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle42.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle42.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle42.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle42.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle42.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewSearchCode.DefaultCellStyle = DataGridViewCellStyle42
        Me.DataGridViewSearchCode.Location = New System.Drawing.Point(4, 5)
        Me.DataGridViewSearchCode.Margin = New System.Windows.Forms.Padding(2)
        Me.DataGridViewSearchCode.Name = "DataGridViewSearchCode"
        Me.DataGridViewSearchCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        DataGridViewCellStyle43.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle43.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle43.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle43.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle43.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle43.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle43.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewSearchCode.RowHeadersDefaultCellStyle = DataGridViewCellStyle43
        Me.DataGridViewSearchCode.RowHeadersVisible = False
        Me.DataGridViewSearchCode.RowTemplate.Height = 27
        Me.DataGridViewSearchCode.Size = New System.Drawing.Size(408, 59)
        Me.DataGridViewSearchCode.TabIndex = 264
        '
        'DataGridViewTextBoxColumn26
        '
        Me.DataGridViewTextBoxColumn26.HeaderText = "编码"
        Me.DataGridViewTextBoxColumn26.Name = "DataGridViewTextBoxColumn26"
        Me.DataGridViewTextBoxColumn26.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'Column21
        '
        Me.Column21.HeaderText = "文件名"
        Me.Column21.Name = "Column21"
        '
        'Column22
        '
        Me.Column22.HeaderText = "主机名"
        Me.Column22.Name = "Column22"
        '
        'CMS_SearchCode
        '
        Me.CMS_SearchCode.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.CMS_SearchCode.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemAddCode})
        Me.CMS_SearchCode.Name = "ContextMenuStripM"
        Me.CMS_SearchCode.Size = New System.Drawing.Size(161, 26)
        Me.CMS_SearchCode.Text = "表格右键"
        '
        'ToolStripMenuItemAddCode
        '
        Me.ToolStripMenuItemAddCode.Name = "ToolStripMenuItemAddCode"
        Me.ToolStripMenuItemAddCode.Size = New System.Drawing.Size(160, 22)
        Me.ToolStripMenuItemAddCode.Text = "添加本编码入库"
        '
        'DataGridViewCodeTable
        '
        Me.DataGridViewCodeTable.AllowUserToAddRows = False
        Me.DataGridViewCodeTable.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridViewCodeTable.BackgroundColor = System.Drawing.Color.White
        Me.DataGridViewCodeTable.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle44.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle44.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle44.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle44.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle44.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle44.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle44.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewCodeTable.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle44
        Me.DataGridViewCodeTable.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewCodeTable.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column19, Me.Column20, Me.DataGridViewTextBoxColumn25, Me.Column13, Me.Column14, Me.Column16, Me.Column15})
        Me.DataGridViewCodeTable.ContextMenuStrip = Me.CMS_CodeTable
        DataGridViewCellStyle45.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle45.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle45.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle45.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle45.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle45.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle45.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewCodeTable.DefaultCellStyle = DataGridViewCellStyle45
        Me.DataGridViewCodeTable.Location = New System.Drawing.Point(2, 68)
        Me.DataGridViewCodeTable.Margin = New System.Windows.Forms.Padding(2)
        Me.DataGridViewCodeTable.Name = "DataGridViewCodeTable"
        DataGridViewCellStyle46.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle46.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle46.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle46.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle46.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle46.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle46.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewCodeTable.RowHeadersDefaultCellStyle = DataGridViewCellStyle46
        Me.DataGridViewCodeTable.RowHeadersVisible = False
        Me.DataGridViewCodeTable.RowTemplate.Height = 27
        Me.DataGridViewCodeTable.Size = New System.Drawing.Size(1094, 502)
        Me.DataGridViewCodeTable.TabIndex = 260
        '
        'Column19
        '
        Me.Column19.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Column19.HeaderText = "标记"
        Me.Column19.Name = "Column19"
        Me.Column19.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column19.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Column19.Width = 54
        '
        'Column20
        '
        Me.Column20.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Column20.HeaderText = "ID"
        Me.Column20.Name = "Column20"
        Me.Column20.ReadOnly = True
        Me.Column20.Width = 42
        '
        'DataGridViewTextBoxColumn25
        '
        Me.DataGridViewTextBoxColumn25.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn25.HeaderText = "编码"
        Me.DataGridViewTextBoxColumn25.Name = "DataGridViewTextBoxColumn25"
        Me.DataGridViewTextBoxColumn25.ReadOnly = True
        Me.DataGridViewTextBoxColumn25.Width = 54
        '
        'Column13
        '
        Me.Column13.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Column13.HeaderText = "文件名"
        Me.Column13.Name = "Column13"
        Me.Column13.ReadOnly = True
        Me.Column13.Width = 66
        '
        'Column14
        '
        Me.Column14.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Column14.HeaderText = "配置"
        Me.Column14.Name = "Column14"
        Me.Column14.ReadOnly = True
        Me.Column14.Width = 54
        '
        'Column16
        '
        Me.Column16.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Column16.HeaderText = "主机名"
        Me.Column16.Name = "Column16"
        Me.Column16.ReadOnly = True
        Me.Column16.Width = 66
        '
        'Column15
        '
        Me.Column15.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Column15.HeaderText = "生成日期"
        Me.Column15.Name = "Column15"
        Me.Column15.ReadOnly = True
        Me.Column15.Width = 78
        '
        'CMS_CodeTable
        '
        Me.CMS_CodeTable.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.CMS_CodeTable.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemDelCode})
        Me.CMS_CodeTable.Name = "ContextMenuStripM"
        Me.CMS_CodeTable.Size = New System.Drawing.Size(149, 26)
        Me.CMS_CodeTable.Text = "表格右键"
        '
        'ToolStripMenuItemDelCode
        '
        Me.ToolStripMenuItemDelCode.Name = "ToolStripMenuItemDelCode"
        Me.ToolStripMenuItemDelCode.Size = New System.Drawing.Size(148, 22)
        Me.ToolStripMenuItemDelCode.Text = "删除选中编码"
        '
        'BrowsePathCode
        '
        Me.BrowsePathCode.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BrowsePathCode.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BrowsePathCode.Location = New System.Drawing.Point(949, 26)
        Me.BrowsePathCode.Name = "BrowsePathCode"
        Me.BrowsePathCode.Size = New System.Drawing.Size(41, 20)
        Me.BrowsePathCode.TabIndex = 256
        Me.BrowsePathCode.Text = "..."
        Me.BrowsePathCode.UseVisualStyleBackColor = True
        '
        'InputExcelCode
        '
        Me.InputExcelCode.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.InputExcelCode.Location = New System.Drawing.Point(605, 26)
        Me.InputExcelCode.Name = "InputExcelCode"
        Me.InputExcelCode.Size = New System.Drawing.Size(334, 21)
        Me.InputExcelCode.TabIndex = 257
        '
        'btnExcelCode
        '
        Me.btnExcelCode.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExcelCode.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnExcelCode.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnExcelCode.ForeColor = System.Drawing.Color.DarkBlue
        Me.btnExcelCode.Location = New System.Drawing.Point(1006, 24)
        Me.btnExcelCode.Margin = New System.Windows.Forms.Padding(2)
        Me.btnExcelCode.Name = "btnExcelCode"
        Me.btnExcelCode.Size = New System.Drawing.Size(78, 24)
        Me.btnExcelCode.TabIndex = 258
        Me.btnExcelCode.Text = "导入数据"
        Me.btnExcelCode.UseVisualStyleBackColor = True
        '
        'btnSearchCode
        '
        Me.btnSearchCode.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSearchCode.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSearchCode.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnSearchCode.ForeColor = System.Drawing.Color.DarkBlue
        Me.btnSearchCode.Location = New System.Drawing.Point(440, 24)
        Me.btnSearchCode.Margin = New System.Windows.Forms.Padding(2)
        Me.btnSearchCode.Name = "btnSearchCode"
        Me.btnSearchCode.Size = New System.Drawing.Size(85, 24)
        Me.btnSearchCode.TabIndex = 259
        Me.btnSearchCode.Text = "查询"
        Me.btnSearchCode.UseVisualStyleBackColor = True
        '
        'TabPageSettings
        '
        Me.TabPageSettings.Controls.Add(Me.TabControlSet)
        Me.TabPageSettings.Controls.Add(Me.SaveSetting)
        Me.TabPageSettings.Location = New System.Drawing.Point(4, 22)
        Me.TabPageSettings.Name = "TabPageSettings"
        Me.TabPageSettings.Size = New System.Drawing.Size(1098, 572)
        Me.TabPageSettings.TabIndex = 5
        Me.TabPageSettings.Text = "设置"
        Me.TabPageSettings.UseVisualStyleBackColor = True
        '
        'TabControlSet
        '
        Me.TabControlSet.Alignment = System.Windows.Forms.TabAlignment.Left
        Me.TabControlSet.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TabControlSet.Controls.Add(Me.TabPageDB)
        Me.TabControlSet.Controls.Add(Me.TabPageCodeRule)
        Me.TabControlSet.Controls.Add(Me.TabPageCodeOption)
        Me.TabControlSet.Controls.Add(Me.TabPageRename)
        Me.TabControlSet.Controls.Add(Me.TabPageOption)
        Me.TabControlSet.Controls.Add(Me.TabPageCodeLevel)
        Me.TabControlSet.Controls.Add(Me.TabPageCheckList)
        Me.TabControlSet.Location = New System.Drawing.Point(2, 2)
        Me.TabControlSet.Margin = New System.Windows.Forms.Padding(2)
        Me.TabControlSet.Multiline = True
        Me.TabControlSet.Name = "TabControlSet"
        Me.TabControlSet.SelectedIndex = 0
        Me.TabControlSet.Size = New System.Drawing.Size(1095, 521)
        Me.TabControlSet.TabIndex = 47
        '
        'TabPageDB
        '
        Me.TabPageDB.Controls.Add(Me.Button1)
        Me.TabPageDB.Controls.Add(Me.Label43)
        Me.TabPageDB.Controls.Add(Me.Label40)
        Me.TabPageDB.Controls.Add(Me.Label39)
        Me.TabPageDB.Controls.Add(Me.TextBoxList)
        Me.TabPageDB.Controls.Add(Me.textBoxCount)
        Me.TabPageDB.Controls.Add(Me.textBoxName)
        Me.TabPageDB.Controls.Add(Me.btnSaveSQL)
        Me.TabPageDB.Controls.Add(Me.GroupBox1)
        Me.TabPageDB.Controls.Add(Me.Test)
        Me.TabPageDB.Location = New System.Drawing.Point(22, 4)
        Me.TabPageDB.Margin = New System.Windows.Forms.Padding(2)
        Me.TabPageDB.Name = "TabPageDB"
        Me.TabPageDB.Padding = New System.Windows.Forms.Padding(2)
        Me.TabPageDB.Size = New System.Drawing.Size(1069, 513)
        Me.TabPageDB.TabIndex = 0
        Me.TabPageDB.Text = "数据库"
        Me.TabPageDB.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Location = New System.Drawing.Point(692, 458)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(105, 27)
        Me.Button1.TabIndex = 328
        Me.Button1.Text = "申请（测试）"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(722, 419)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(65, 12)
        Me.Label43.TabIndex = 327
        Me.Label43.Text = "编码列表："
        Me.Label43.Visible = False
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(722, 393)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(65, 12)
        Me.Label40.TabIndex = 326
        Me.Label40.Text = "编码数量："
        Me.Label40.Visible = False
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(722, 366)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(65, 12)
        Me.Label39.TabIndex = 325
        Me.Label39.Text = "编码规则："
        Me.Label39.Visible = False
        '
        'TextBoxList
        '
        Me.TextBoxList.Location = New System.Drawing.Point(829, 417)
        Me.TextBoxList.Multiline = True
        Me.TextBoxList.Name = "TextBoxList"
        Me.TextBoxList.Size = New System.Drawing.Size(168, 70)
        Me.TextBoxList.TabIndex = 324
        Me.TextBoxList.Visible = False
        '
        'textBoxCount
        '
        Me.textBoxCount.Location = New System.Drawing.Point(829, 390)
        Me.textBoxCount.Name = "textBoxCount"
        Me.textBoxCount.Size = New System.Drawing.Size(168, 21)
        Me.textBoxCount.TabIndex = 323
        Me.textBoxCount.Text = "2"
        Me.textBoxCount.Visible = False
        '
        'textBoxName
        '
        Me.textBoxName.Location = New System.Drawing.Point(829, 363)
        Me.textBoxName.Name = "textBoxName"
        Me.textBoxName.Size = New System.Drawing.Size(168, 21)
        Me.textBoxName.TabIndex = 322
        Me.textBoxName.Text = "08板式家具零件编码规则"
        Me.textBoxName.Visible = False
        '
        'btnSaveSQL
        '
        Me.btnSaveSQL.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSaveSQL.ForeColor = System.Drawing.Color.DarkBlue
        Me.btnSaveSQL.Location = New System.Drawing.Point(408, 366)
        Me.btnSaveSQL.Name = "btnSaveSQL"
        Me.btnSaveSQL.Size = New System.Drawing.Size(142, 28)
        Me.btnSaveSQL.TabIndex = 261
        Me.btnSaveSQL.Text = "保存数据库设置"
        Me.btnSaveSQL.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.BC_CheckCode4)
        Me.GroupBox1.Controls.Add(Me.txtUser4)
        Me.GroupBox1.Controls.Add(Me.txtPassword4)
        Me.GroupBox1.Controls.Add(Me.Label19)
        Me.GroupBox1.Controls.Add(Me.BC_SQLDB)
        Me.GroupBox1.Controls.Add(Me.BC_CheckCode3)
        Me.GroupBox1.Controls.Add(Me.DGVComboList)
        Me.GroupBox1.Controls.Add(Me.BC_CheckCode2)
        Me.GroupBox1.Controls.Add(Me.txtCode)
        Me.GroupBox1.Controls.Add(Me.txtCode3)
        Me.GroupBox1.Controls.Add(Me.Label44)
        Me.GroupBox1.Controls.Add(Me.txtCode2)
        Me.GroupBox1.Controls.Add(Me.Label35)
        Me.GroupBox1.Controls.Add(Me.txtTable)
        Me.GroupBox1.Controls.Add(Me.txtUser3)
        Me.GroupBox1.Controls.Add(Me.Label36)
        Me.GroupBox1.Controls.Add(Me.txtServer3)
        Me.GroupBox1.Controls.Add(Me.txtDatabase3)
        Me.GroupBox1.Controls.Add(Me.Label26)
        Me.GroupBox1.Controls.Add(Me.txtTable3)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.txtPassword3)
        Me.GroupBox1.Controls.Add(Me.txtTable2)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.txtPassword)
        Me.GroupBox1.Controls.Add(Me.txtDatabase)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.txtPassword2)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.txtServer)
        Me.GroupBox1.Controls.Add(Me.Label27)
        Me.GroupBox1.Controls.Add(Me.txtDatabase2)
        Me.GroupBox1.Controls.Add(Me.txtUser)
        Me.GroupBox1.Controls.Add(Me.txtUser2)
        Me.GroupBox1.Controls.Add(Me.txtServer2)
        Me.GroupBox1.Location = New System.Drawing.Point(20, 18)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1018, 323)
        Me.GroupBox1.TabIndex = 46
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "服务器设置"
        '
        'BC_CheckCode4
        '
        Me.BC_CheckCode4.AutoSize = True
        Me.BC_CheckCode4.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.BC_CheckCode4.Location = New System.Drawing.Point(809, 267)
        Me.BC_CheckCode4.Margin = New System.Windows.Forms.Padding(2)
        Me.BC_CheckCode4.Name = "BC_CheckCode4"
        Me.BC_CheckCode4.Size = New System.Drawing.Size(96, 16)
        Me.BC_CheckCode4.TabIndex = 321
        Me.BC_CheckCode4.Text = "启用编码申请"
        Me.BC_CheckCode4.UseVisualStyleBackColor = True
        '
        'txtUser4
        '
        Me.txtUser4.Location = New System.Drawing.Point(809, 116)
        Me.txtUser4.Name = "txtUser4"
        Me.txtUser4.ReadOnly = True
        Me.txtUser4.Size = New System.Drawing.Size(168, 21)
        Me.txtUser4.TabIndex = 319
        Me.txtUser4.Text = "sa"
        '
        'txtPassword4
        '
        Me.txtPassword4.Location = New System.Drawing.Point(809, 154)
        Me.txtPassword4.Name = "txtPassword4"
        Me.txtPassword4.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword4.ReadOnly = True
        Me.txtPassword4.Size = New System.Drawing.Size(168, 21)
        Me.txtPassword4.TabIndex = 320
        Me.txtPassword4.Text = "YOUR_PASSWORD"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(806, 18)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(161, 12)
        Me.Label19.TabIndex = 318
        Me.Label19.Text = "申请编码（调用编码插件）："
        '
        'BC_SQLDB
        '
        Me.BC_SQLDB.AutoSize = True
        Me.BC_SQLDB.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.BC_SQLDB.Location = New System.Drawing.Point(110, 271)
        Me.BC_SQLDB.Margin = New System.Windows.Forms.Padding(2)
        Me.BC_SQLDB.Name = "BC_SQLDB"
        Me.BC_SQLDB.Size = New System.Drawing.Size(96, 16)
        Me.BC_SQLDB.TabIndex = 313
        Me.BC_SQLDB.Text = "启用协同编码"
        Me.BC_SQLDB.UseVisualStyleBackColor = True
        '
        'BC_CheckCode3
        '
        Me.BC_CheckCode3.AutoSize = True
        Me.BC_CheckCode3.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.BC_CheckCode3.Location = New System.Drawing.Point(578, 271)
        Me.BC_CheckCode3.Margin = New System.Windows.Forms.Padding(2)
        Me.BC_CheckCode3.Name = "BC_CheckCode3"
        Me.BC_CheckCode3.Size = New System.Drawing.Size(96, 16)
        Me.BC_CheckCode3.TabIndex = 312
        Me.BC_CheckCode3.Text = "启用物料查询"
        Me.BC_CheckCode3.UseVisualStyleBackColor = True
        '
        'DGVComboList
        '
        Me.DGVComboList.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.DGVComboList.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.DGVComboList.FormattingEnabled = True
        Me.DGVComboList.Location = New System.Drawing.Point(21, 267)
        Me.DGVComboList.Name = "DGVComboList"
        Me.DGVComboList.Size = New System.Drawing.Size(62, 22)
        Me.DGVComboList.TabIndex = 170
        Me.DGVComboList.Visible = False
        '
        'BC_CheckCode2
        '
        Me.BC_CheckCode2.AutoSize = True
        Me.BC_CheckCode2.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.BC_CheckCode2.Location = New System.Drawing.Point(350, 271)
        Me.BC_CheckCode2.Margin = New System.Windows.Forms.Padding(2)
        Me.BC_CheckCode2.Name = "BC_CheckCode2"
        Me.BC_CheckCode2.Size = New System.Drawing.Size(96, 16)
        Me.BC_CheckCode2.TabIndex = 311
        Me.BC_CheckCode2.Text = "启用编码查重"
        Me.BC_CheckCode2.UseVisualStyleBackColor = True
        '
        'txtCode
        '
        Me.txtCode.Location = New System.Drawing.Point(111, 231)
        Me.txtCode.Name = "txtCode"
        Me.txtCode.ReadOnly = True
        Me.txtCode.Size = New System.Drawing.Size(185, 21)
        Me.txtCode.TabIndex = 61
        Me.txtCode.Text = "Code"
        '
        'txtCode3
        '
        Me.txtCode3.Location = New System.Drawing.Point(578, 231)
        Me.txtCode3.Name = "txtCode3"
        Me.txtCode3.ReadOnly = True
        Me.txtCode3.Size = New System.Drawing.Size(168, 21)
        Me.txtCode3.TabIndex = 64
        Me.txtCode3.Text = "Number"
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(19, 235)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(65, 12)
        Me.Label44.TabIndex = 62
        Me.Label44.Text = "查询字段："
        '
        'txtCode2
        '
        Me.txtCode2.Location = New System.Drawing.Point(350, 231)
        Me.txtCode2.Name = "txtCode2"
        Me.txtCode2.ReadOnly = True
        Me.txtCode2.Size = New System.Drawing.Size(168, 21)
        Me.txtCode2.TabIndex = 63
        Me.txtCode2.Text = "Number"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(575, 18)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(125, 12)
        Me.Label35.TabIndex = 52
        Me.Label35.Text = "查询数据库（只读）："
        '
        'txtTable
        '
        Me.txtTable.Location = New System.Drawing.Point(111, 193)
        Me.txtTable.Name = "txtTable"
        Me.txtTable.ReadOnly = True
        Me.txtTable.Size = New System.Drawing.Size(185, 21)
        Me.txtTable.TabIndex = 57
        Me.txtTable.Text = "SK_CodeTable"
        '
        'txtUser3
        '
        Me.txtUser3.Location = New System.Drawing.Point(578, 116)
        Me.txtUser3.Name = "txtUser3"
        Me.txtUser3.ReadOnly = True
        Me.txtUser3.Size = New System.Drawing.Size(168, 21)
        Me.txtUser3.TabIndex = 55
        Me.txtUser3.Text = "sa"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(19, 198)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(59, 12)
        Me.Label36.TabIndex = 58
        Me.Label36.Text = "SQL名表："
        '
        'txtServer3
        '
        Me.txtServer3.Location = New System.Drawing.Point(578, 41)
        Me.txtServer3.Name = "txtServer3"
        Me.txtServer3.ReadOnly = True
        Me.txtServer3.Size = New System.Drawing.Size(168, 21)
        Me.txtServer3.TabIndex = 53
        '
        'txtDatabase3
        '
        Me.txtDatabase3.Location = New System.Drawing.Point(578, 77)
        Me.txtDatabase3.Name = "txtDatabase3"
        Me.txtDatabase3.ReadOnly = True
        Me.txtDatabase3.Size = New System.Drawing.Size(168, 21)
        Me.txtDatabase3.TabIndex = 54
        Me.txtDatabase3.Text = "SyteRix"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(108, 18)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(125, 12)
        Me.Label26.TabIndex = 42
        Me.Label26.Text = "编码数据库（读写）："
        '
        'txtTable3
        '
        Me.txtTable3.Location = New System.Drawing.Point(578, 192)
        Me.txtTable3.Name = "txtTable3"
        Me.txtTable3.ReadOnly = True
        Me.txtTable3.Size = New System.Drawing.Size(168, 21)
        Me.txtTable3.TabIndex = 60
        Me.txtTable3.Text = "SK_CodeTable3"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(19, 43)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(71, 12)
        Me.Label8.TabIndex = 36
        Me.Label8.Text = "SQL服务器："
        '
        'txtPassword3
        '
        Me.txtPassword3.Location = New System.Drawing.Point(578, 154)
        Me.txtPassword3.Name = "txtPassword3"
        Me.txtPassword3.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword3.ReadOnly = True
        Me.txtPassword3.Size = New System.Drawing.Size(168, 21)
        Me.txtPassword3.TabIndex = 56
        Me.txtPassword3.Text = "YOUR_PASSWORD"
        '
        'txtTable2
        '
        Me.txtTable2.Location = New System.Drawing.Point(350, 192)
        Me.txtTable2.Name = "txtTable2"
        Me.txtTable2.ReadOnly = True
        Me.txtTable2.Size = New System.Drawing.Size(168, 21)
        Me.txtTable2.TabIndex = 59
        Me.txtTable2.Text = "SK_CodeTable2"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(19, 118)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(59, 12)
        Me.Label6.TabIndex = 40
        Me.Label6.Text = "SQL账号："
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(111, 154)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.ReadOnly = True
        Me.txtPassword.Size = New System.Drawing.Size(185, 21)
        Me.txtPassword.TabIndex = 39
        '
        'txtDatabase
        '
        Me.txtDatabase.Location = New System.Drawing.Point(111, 77)
        Me.txtDatabase.Name = "txtDatabase"
        Me.txtDatabase.ReadOnly = True
        Me.txtDatabase.Size = New System.Drawing.Size(185, 21)
        Me.txtDatabase.TabIndex = 35
        Me.txtDatabase.Text = "SyteRix"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(19, 78)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(59, 12)
        Me.Label7.TabIndex = 38
        Me.Label7.Text = "SQL库名："
        '
        'txtPassword2
        '
        Me.txtPassword2.Location = New System.Drawing.Point(350, 154)
        Me.txtPassword2.Name = "txtPassword2"
        Me.txtPassword2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword2.ReadOnly = True
        Me.txtPassword2.Size = New System.Drawing.Size(168, 21)
        Me.txtPassword2.TabIndex = 51
        Me.txtPassword2.Text = "YOUR_PASSWORD"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(19, 156)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(59, 12)
        Me.Label5.TabIndex = 41
        Me.Label5.Text = "SQL密码："
        '
        'txtServer
        '
        Me.txtServer.Location = New System.Drawing.Point(111, 41)
        Me.txtServer.Name = "txtServer"
        Me.txtServer.ReadOnly = True
        Me.txtServer.Size = New System.Drawing.Size(185, 21)
        Me.txtServer.TabIndex = 34
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(349, 18)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(125, 12)
        Me.Label27.TabIndex = 43
        Me.Label27.Text = "查重数据库（只读）："
        '
        'txtDatabase2
        '
        Me.txtDatabase2.Location = New System.Drawing.Point(350, 77)
        Me.txtDatabase2.Name = "txtDatabase2"
        Me.txtDatabase2.ReadOnly = True
        Me.txtDatabase2.Size = New System.Drawing.Size(168, 21)
        Me.txtDatabase2.TabIndex = 49
        Me.txtDatabase2.Text = "SyteRix"
        '
        'txtUser
        '
        Me.txtUser.Location = New System.Drawing.Point(111, 116)
        Me.txtUser.Name = "txtUser"
        Me.txtUser.ReadOnly = True
        Me.txtUser.Size = New System.Drawing.Size(185, 21)
        Me.txtUser.TabIndex = 37
        Me.txtUser.Text = "sa"
        '
        'txtUser2
        '
        Me.txtUser2.Location = New System.Drawing.Point(350, 116)
        Me.txtUser2.Name = "txtUser2"
        Me.txtUser2.ReadOnly = True
        Me.txtUser2.Size = New System.Drawing.Size(168, 21)
        Me.txtUser2.TabIndex = 50
        Me.txtUser2.Text = "sa"
        '
        'txtServer2
        '
        Me.txtServer2.Location = New System.Drawing.Point(350, 41)
        Me.txtServer2.Name = "txtServer2"
        Me.txtServer2.ReadOnly = True
        Me.txtServer2.Size = New System.Drawing.Size(168, 21)
        Me.txtServer2.TabIndex = 48
        '
        'Test
        '
        Me.Test.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Test.Location = New System.Drawing.Point(230, 367)
        Me.Test.Name = "Test"
        Me.Test.Size = New System.Drawing.Size(85, 27)
        Me.Test.TabIndex = 258
        Me.Test.Text = "测试连接"
        Me.Test.UseVisualStyleBackColor = True
        '
        'TabPageCodeRule
        '
        Me.TabPageCodeRule.Controls.Add(Me.Label57)
        Me.TabPageCodeRule.Controls.Add(Me.Label58)
        Me.TabPageCodeRule.Controls.Add(Me.BC_NewCodProp)
        Me.TabPageCodeRule.Controls.Add(Me.Label56)
        Me.TabPageCodeRule.Controls.Add(Me.Label55)
        Me.TabPageCodeRule.Controls.Add(Me.BC_NewCodFile)
        Me.TabPageCodeRule.Controls.Add(Me.Label45)
        Me.TabPageCodeRule.Controls.Add(Me.BC_CodeStr)
        Me.TabPageCodeRule.Controls.Add(Me.Label47)
        Me.TabPageCodeRule.Controls.Add(Me.Label1)
        Me.TabPageCodeRule.Controls.Add(Me.Label31)
        Me.TabPageCodeRule.Controls.Add(Me.BC_LockCodeSec)
        Me.TabPageCodeRule.Controls.Add(Me.Label12)
        Me.TabPageCodeRule.Controls.Add(Me.DataGridViewCodeInfo)
        Me.TabPageCodeRule.Controls.Add(Me.Label4)
        Me.TabPageCodeRule.Controls.Add(Me.Label3)
        Me.TabPageCodeRule.Controls.Add(Me.Label68)
        Me.TabPageCodeRule.Controls.Add(Me.BC_CfgName)
        Me.TabPageCodeRule.Controls.Add(Me.Label51)
        Me.TabPageCodeRule.Controls.Add(Me.BC_Number)
        Me.TabPageCodeRule.Controls.Add(Me.Label50)
        Me.TabPageCodeRule.Controls.Add(Me.BC_RandomLen)
        Me.TabPageCodeRule.Controls.Add(Me.Label2)
        Me.TabPageCodeRule.Location = New System.Drawing.Point(22, 4)
        Me.TabPageCodeRule.Margin = New System.Windows.Forms.Padding(2)
        Me.TabPageCodeRule.Name = "TabPageCodeRule"
        Me.TabPageCodeRule.Padding = New System.Windows.Forms.Padding(2)
        Me.TabPageCodeRule.Size = New System.Drawing.Size(1069, 513)
        Me.TabPageCodeRule.TabIndex = 1
        Me.TabPageCodeRule.Text = "编码规则"
        Me.TabPageCodeRule.UseVisualStyleBackColor = True
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(404, 186)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(461, 12)
        Me.Label57.TabIndex = 280
        Me.Label57.Text = "识别文件特定属性值，作为筛选或排除的依据，格式：[列名=自制件]|[列名=!标准件]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Location = New System.Drawing.Point(16, 187)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(77, 12)
        Me.Label58.TabIndex = 279
        Me.Label58.Text = "属性值筛选："
        '
        'BC_NewCodProp
        '
        Me.BC_NewCodProp.Location = New System.Drawing.Point(150, 182)
        Me.BC_NewCodProp.Name = "BC_NewCodProp"
        Me.BC_NewCodProp.Size = New System.Drawing.Size(239, 21)
        Me.BC_NewCodProp.TabIndex = 278
        Me.BC_NewCodProp.Text = "[类型=!标准件]"
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(404, 155)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(329, 12)
        Me.Label56.TabIndex = 277
        Me.Label56.Text = "识别文件名末尾特殊字符串，作为需要生成新编码的判断标识"
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(16, 156)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(77, 12)
        Me.Label55.TabIndex = 276
        Me.Label55.Text = "文件名标识："
        '
        'BC_NewCodFile
        '
        Me.BC_NewCodFile.Location = New System.Drawing.Point(150, 152)
        Me.BC_NewCodFile.Name = "BC_NewCodFile"
        Me.BC_NewCodFile.Size = New System.Drawing.Size(239, 21)
        Me.BC_NewCodFile.TabIndex = 275
        Me.BC_NewCodFile.Text = "-{NEW}"
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(404, 71)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(317, 12)
        Me.Label45.TabIndex = 274
        Me.Label45.Text = "使用列名和固定字符组合成编码前缀，例如：<编码分类>21"
        '
        'BC_CodeStr
        '
        Me.BC_CodeStr.Location = New System.Drawing.Point(150, 69)
        Me.BC_CodeStr.Name = "BC_CodeStr"
        Me.BC_CodeStr.Size = New System.Drawing.Size(239, 21)
        Me.BC_CodeStr.TabIndex = 273
        Me.BC_CodeStr.Text = "<编码标识><产品分类>21"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(16, 74)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(89, 12)
        Me.Label47.TabIndex = 272
        Me.Label47.Text = "编码前缀定义："
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(404, 124)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(371, 12)
        Me.Label1.TabIndex = 271
        Me.Label1.Text = "在缓存区保留的时间，避免多人同时生产编码导致重号（默认600秒）"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(16, 124)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(119, 12)
        Me.Label31.TabIndex = 270
        Me.Label31.Text = "编码锁定时间（S）："
        '
        'BC_LockCodeSec
        '
        Me.BC_LockCodeSec.Location = New System.Drawing.Point(150, 120)
        Me.BC_LockCodeSec.Name = "BC_LockCodeSec"
        Me.BC_LockCodeSec.Size = New System.Drawing.Size(239, 21)
        Me.BC_LockCodeSec.TabIndex = 269
        Me.BC_LockCodeSec.Text = "600"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(16, 225)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(557, 12)
        Me.Label12.TabIndex = 268
        Me.Label12.Text = "主页表格前6列不可修改（标记|路径|文件名|配置|编码|状态），请定义后面表格的列数据（右键操作）"
        '
        'DataGridViewCodeInfo
        '
        Me.DataGridViewCodeInfo.AllowUserToAddRows = False
        Me.DataGridViewCodeInfo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridViewCodeInfo.BackgroundColor = System.Drawing.Color.White
        Me.DataGridViewCodeInfo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGridViewCodeInfo.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewCodeInfo.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column10, Me.Column8, Me.Column17, Me.Column12, Me.Column11, Me.Column9})
        Me.DataGridViewCodeInfo.ContextMenuStrip = Me.CMS_Code
        Me.DataGridViewCodeInfo.Location = New System.Drawing.Point(18, 251)
        Me.DataGridViewCodeInfo.Margin = New System.Windows.Forms.Padding(2)
        Me.DataGridViewCodeInfo.Name = "DataGridViewCodeInfo"
        Me.DataGridViewCodeInfo.RowTemplate.Height = 27
        Me.DataGridViewCodeInfo.Size = New System.Drawing.Size(1030, 258)
        Me.DataGridViewCodeInfo.TabIndex = 267
        '
        'Column10
        '
        Me.Column10.HeaderText = "显示列名"
        Me.Column10.Name = "Column10"
        Me.Column10.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column10.Width = 120
        '
        'Column8
        '
        Me.Column8.FillWeight = 120.0!
        Me.Column8.HeaderText = "对应属性名"
        Me.Column8.Name = "Column8"
        Me.Column8.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column8.Width = 120
        '
        'Column17
        '
        Me.Column17.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Column17.HeaderText = "属性反写"
        Me.Column17.Items.AddRange(New Object() {"", "Y", "N"})
        Me.Column17.Name = "Column17"
        Me.Column17.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'Column12
        '
        Me.Column12.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Column12.HeaderText = "数据类型"
        Me.Column12.Items.AddRange(New Object() {"", "默认序号", "修改日期", "文件类型", "编码分类", "编码前缀", "编码后缀", "编码补充", "前缀长度", "流水码长度", "初始流水码", "取码规则", "取码数量", "[默认值]", "[组合值]"})
        Me.Column12.Name = "Column12"
        Me.Column12.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column12.Width = 120
        '
        'Column11
        '
        Me.Column11.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Column11.HeaderText = "编辑方式"
        Me.Column11.Items.AddRange(New Object() {"文本输入", "下拉列表", "下拉对照", "查询列表", "查询对照", "查询输入", "查询按钮", "对照表"})
        Me.Column11.Name = "Column11"
        Me.Column11.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column11.Width = 120
        '
        'Column9
        '
        Me.Column9.HeaderText = "取值定义"
        Me.Column9.Name = "Column9"
        Me.Column9.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column9.Width = 250
        '
        'CMS_Code
        '
        Me.CMS_Code.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.CMS_Code.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.添加行ToolStripMenuItem, Me.插入行ToolStripMenuItem, Me.删除行ToolStripMenuItem, Me.上移行ToolStripMenuItem, Me.下移行ToolStripMenuItem})
        Me.CMS_Code.Name = "ContextMenuStripM"
        Me.CMS_Code.Size = New System.Drawing.Size(113, 114)
        Me.CMS_Code.Text = "表格右键"
        '
        '添加行ToolStripMenuItem
        '
        Me.添加行ToolStripMenuItem.Name = "添加行ToolStripMenuItem"
        Me.添加行ToolStripMenuItem.Size = New System.Drawing.Size(112, 22)
        Me.添加行ToolStripMenuItem.Text = "添加行"
        '
        '插入行ToolStripMenuItem
        '
        Me.插入行ToolStripMenuItem.Name = "插入行ToolStripMenuItem"
        Me.插入行ToolStripMenuItem.Size = New System.Drawing.Size(112, 22)
        Me.插入行ToolStripMenuItem.Text = "插入行"
        '
        '删除行ToolStripMenuItem
        '
        Me.删除行ToolStripMenuItem.Name = "删除行ToolStripMenuItem"
        Me.删除行ToolStripMenuItem.Size = New System.Drawing.Size(112, 22)
        Me.删除行ToolStripMenuItem.Text = "删除行"
        '
        '上移行ToolStripMenuItem
        '
        Me.上移行ToolStripMenuItem.Name = "上移行ToolStripMenuItem"
        Me.上移行ToolStripMenuItem.Size = New System.Drawing.Size(112, 22)
        Me.上移行ToolStripMenuItem.Text = "上移行"
        '
        '下移行ToolStripMenuItem
        '
        Me.下移行ToolStripMenuItem.Name = "下移行ToolStripMenuItem"
        Me.下移行ToolStripMenuItem.Size = New System.Drawing.Size(112, 22)
        Me.下移行ToolStripMenuItem.Text = "下移行"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(404, 46)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(221, 12)
        Me.Label4.TabIndex = 266
        Me.Label4.Text = "指定编码写入SOLIDWORKS模型的配置名称"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(404, 95)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(233, 12)
        Me.Label3.TabIndex = 265
        Me.Label3.Text = "当列表未指定流水码长度时，默认采用该值"
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.Location = New System.Drawing.Point(16, 49)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(77, 12)
        Me.Label68.TabIndex = 264
        Me.Label68.Text = "写入的配置："
        '
        'BC_CfgName
        '
        Me.BC_CfgName.ForeColor = System.Drawing.Color.Black
        Me.BC_CfgName.FormattingEnabled = True
        Me.BC_CfgName.Items.AddRange(New Object() {"[当前配置]", "[所有配置]", "[自定义配置]", "默认", "Default"})
        Me.BC_CfgName.Location = New System.Drawing.Point(150, 44)
        Me.BC_CfgName.Name = "BC_CfgName"
        Me.BC_CfgName.Size = New System.Drawing.Size(239, 20)
        Me.BC_CfgName.TabIndex = 263
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(404, 20)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(233, 12)
        Me.Label51.TabIndex = 262
        Me.Label51.Text = "当列表未指定编码属性名时，默认采用该值"
        '
        'BC_Number
        '
        Me.BC_Number.Location = New System.Drawing.Point(150, 18)
        Me.BC_Number.Name = "BC_Number"
        Me.BC_Number.Size = New System.Drawing.Size(239, 21)
        Me.BC_Number.TabIndex = 261
        Me.BC_Number.Text = "Number"
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(16, 22)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(77, 12)
        Me.Label50.TabIndex = 260
        Me.Label50.Text = "编码属性名："
        '
        'BC_RandomLen
        '
        Me.BC_RandomLen.Location = New System.Drawing.Point(150, 94)
        Me.BC_RandomLen.Name = "BC_RandomLen"
        Me.BC_RandomLen.Size = New System.Drawing.Size(239, 21)
        Me.BC_RandomLen.TabIndex = 258
        Me.BC_RandomLen.Text = "5"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 99)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 12)
        Me.Label2.TabIndex = 259
        Me.Label2.Text = "流水码长度："
        '
        'TabPageCodeOption
        '
        Me.TabPageCodeOption.Controls.Add(Me.BC_CodingRule)
        Me.TabPageCodeOption.Controls.Add(Me.Label41)
        Me.TabPageCodeOption.Controls.Add(Me.Label42)
        Me.TabPageCodeOption.Controls.Add(Me.Label38)
        Me.TabPageCodeOption.Controls.Add(Me.Label37)
        Me.TabPageCodeOption.Controls.Add(Me.BC_Coding)
        Me.TabPageCodeOption.Controls.Add(Me.Label30)
        Me.TabPageCodeOption.Controls.Add(Me.Label32)
        Me.TabPageCodeOption.Controls.Add(Me.BC_LibPath)
        Me.TabPageCodeOption.Controls.Add(Me.Label29)
        Me.TabPageCodeOption.Controls.Add(Me.BC_CheckCodeType)
        Me.TabPageCodeOption.Controls.Add(Me.Label28)
        Me.TabPageCodeOption.Controls.Add(Me.Label25)
        Me.TabPageCodeOption.Controls.Add(Me.BC_CheckCode)
        Me.TabPageCodeOption.Controls.Add(Me.Label24)
        Me.TabPageCodeOption.Controls.Add(Me.Label33)
        Me.TabPageCodeOption.Controls.Add(Me.BC_CheckCodeStr)
        Me.TabPageCodeOption.Controls.Add(Me.Label23)
        Me.TabPageCodeOption.Controls.Add(Me.Label21)
        Me.TabPageCodeOption.Controls.Add(Me.Label22)
        Me.TabPageCodeOption.Controls.Add(Me.BC_NameVal)
        Me.TabPageCodeOption.Controls.Add(Me.Label16)
        Me.TabPageCodeOption.Controls.Add(Me.Label15)
        Me.TabPageCodeOption.Controls.Add(Me.BC_NameRule)
        Me.TabPageCodeOption.Controls.Add(Me.BC_NameLen)
        Me.TabPageCodeOption.Controls.Add(Me.Label13)
        Me.TabPageCodeOption.Location = New System.Drawing.Point(22, 4)
        Me.TabPageCodeOption.Margin = New System.Windows.Forms.Padding(2)
        Me.TabPageCodeOption.Name = "TabPageCodeOption"
        Me.TabPageCodeOption.Size = New System.Drawing.Size(1069, 513)
        Me.TabPageCodeOption.TabIndex = 3
        Me.TabPageCodeOption.Text = "编码选项"
        Me.TabPageCodeOption.UseVisualStyleBackColor = True
        '
        'BC_CodingRule
        '
        Me.BC_CodingRule.ForeColor = System.Drawing.Color.Black
        Me.BC_CodingRule.FormattingEnabled = True
        Me.BC_CodingRule.Items.AddRange(New Object() {"S-", "S_", "L2", "M3-6"})
        Me.BC_CodingRule.Location = New System.Drawing.Point(181, 170)
        Me.BC_CodingRule.Name = "BC_CodingRule"
        Me.BC_CodingRule.Size = New System.Drawing.Size(214, 20)
        Me.BC_CodingRule.TabIndex = 323
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(410, 173)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(485, 12)
        Me.Label41.TabIndex = 322
        Me.Label41.Text = "示例：S-或S_表示提取-或_左边字符；L2表示提取左侧2个字符；M3-5表示提取第3-5位字符"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(44, 173)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(119, 12)
        Me.Label42.TabIndex = 321
        Me.Label42.Text = "-编码前缀字符提取："
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(410, 143)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(479, 12)
        Me.Label38.TabIndex = 320
        Me.Label38.Text = "自动提取变量组成编码前缀，支持分隔符，变量用<>标记，例如：<大类>.<中类>.<小类>."
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(22, 143)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(89, 12)
        Me.Label37.TabIndex = 319
        Me.Label37.Text = "编码前缀组合："
        '
        'BC_Coding
        '
        Me.BC_Coding.Location = New System.Drawing.Point(156, 139)
        Me.BC_Coding.Name = "BC_Coding"
        Me.BC_Coding.Size = New System.Drawing.Size(239, 21)
        Me.BC_Coding.TabIndex = 318
        Me.BC_Coding.Text = "<大类>.<中类>.<小类>."
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(44, 290)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(107, 12)
        Me.Label30.TabIndex = 317
        Me.Label30.Text = "-标准件入库路径："
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(410, 289)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(485, 12)
        Me.Label32.TabIndex = 316
        Me.Label32.Text = "将[零件类型指定]中定义的，正常编码的零件移动到设计库目录（此处请不要包含根目录）"
        '
        'BC_LibPath
        '
        Me.BC_LibPath.Location = New System.Drawing.Point(181, 286)
        Me.BC_LibPath.Name = "BC_LibPath"
        Me.BC_LibPath.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.BC_LibPath.Size = New System.Drawing.Size(214, 21)
        Me.BC_LibPath.TabIndex = 315
        Me.BC_LibPath.Text = "\2-设计库\标准件库\"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(410, 260)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(383, 12)
        Me.Label29.TabIndex = 314
        Me.Label29.Text = "指定需要查重的零件类型，格式为：变量名1=变量值1/变量名2=变量值2"
        '
        'BC_CheckCodeType
        '
        Me.BC_CheckCodeType.Location = New System.Drawing.Point(181, 259)
        Me.BC_CheckCodeType.Name = "BC_CheckCodeType"
        Me.BC_CheckCodeType.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.BC_CheckCodeType.Size = New System.Drawing.Size(214, 21)
        Me.BC_CheckCodeType.TabIndex = 313
        Me.BC_CheckCodeType.Text = "类型=标准件"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(44, 237)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(107, 12)
        Me.Label28.TabIndex = 312
        Me.Label28.Text = "-编码查重变量名："
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(44, 265)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(95, 12)
        Me.Label25.TabIndex = 311
        Me.Label25.Text = "-零件类型指定："
        '
        'BC_CheckCode
        '
        Me.BC_CheckCode.AutoSize = True
        Me.BC_CheckCode.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.BC_CheckCode.Location = New System.Drawing.Point(22, 205)
        Me.BC_CheckCode.Margin = New System.Windows.Forms.Padding(2)
        Me.BC_CheckCode.Name = "BC_CheckCode"
        Me.BC_CheckCode.Size = New System.Drawing.Size(528, 16)
        Me.BC_CheckCode.TabIndex = 310
        Me.BC_CheckCode.Text = "启用规格查重：编码时，在库内查询指定变量，如果存在，则无需编码，并写入状态列进行反馈"
        Me.BC_CheckCode.UseVisualStyleBackColor = True
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label24.Location = New System.Drawing.Point(22, 14)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(149, 12)
        Me.Label24.TabIndex = 309
        Me.Label24.Text = "以下内容不做定义的请留空"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(410, 235)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(269, 12)
        Me.Label33.TabIndex = 308
        Me.Label33.Text = "如果同时查询多个变量请用|分隔，如：代号|规格"
        '
        'BC_CheckCodeStr
        '
        Me.BC_CheckCodeStr.Location = New System.Drawing.Point(181, 233)
        Me.BC_CheckCodeStr.Name = "BC_CheckCodeStr"
        Me.BC_CheckCodeStr.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.BC_CheckCodeStr.Size = New System.Drawing.Size(214, 21)
        Me.BC_CheckCodeStr.TabIndex = 307
        Me.BC_CheckCodeStr.Text = "规格"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(410, 46)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(377, 12)
        Me.Label23.TabIndex = 306
        Me.Label23.Text = "提取规范的文件名写入属性，文件名示例：SK001_螺栓_M10X20.SLDPRT"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(410, 110)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(425, 12)
        Me.Label21.TabIndex = 305
        Me.Label21.Text = "如果采用分隔符，变量以文件名对应分隔符分隔，例如：<代号>_<名称>_<规格>"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(44, 113)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(107, 12)
        Me.Label22.TabIndex = 304
        Me.Label22.Text = "-文件名对应变量："
        '
        'BC_NameVal
        '
        Me.BC_NameVal.Location = New System.Drawing.Point(181, 107)
        Me.BC_NameVal.Name = "BC_NameVal"
        Me.BC_NameVal.Size = New System.Drawing.Size(214, 21)
        Me.BC_NameVal.TabIndex = 303
        Me.BC_NameVal.Text = "<代号>_<名称>_<规格>"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(410, 78)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(473, 12)
        Me.Label16.TabIndex = 302
        Me.Label16.Text = "填入分隔符、1个数字或2个数字，2个数字示例：3-6，从第3位开始，提取后面的6个字符"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(44, 78)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(131, 12)
        Me.Label15.TabIndex = 301
        Me.Label15.Text = "-文件名字符提取要求："
        '
        'BC_NameRule
        '
        Me.BC_NameRule.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.BC_NameRule.ForeColor = System.Drawing.Color.Black
        Me.BC_NameRule.FormattingEnabled = True
        Me.BC_NameRule.Items.AddRange(New Object() {"", "S-利用分隔符", "L-提取左侧长度", "R-提取右侧长度", "M-提取中间长度", "C-按汉字进行拆分"})
        Me.BC_NameRule.Location = New System.Drawing.Point(156, 42)
        Me.BC_NameRule.Name = "BC_NameRule"
        Me.BC_NameRule.Size = New System.Drawing.Size(239, 20)
        Me.BC_NameRule.TabIndex = 300
        '
        'BC_NameLen
        '
        Me.BC_NameLen.Location = New System.Drawing.Point(181, 74)
        Me.BC_NameLen.Name = "BC_NameLen"
        Me.BC_NameLen.Size = New System.Drawing.Size(214, 21)
        Me.BC_NameLen.TabIndex = 298
        Me.BC_NameLen.Text = "_"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(22, 46)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(101, 12)
        Me.Label13.TabIndex = 299
        Me.Label13.Text = "文件名提取规则："
        '
        'TabPageRename
        '
        Me.TabPageRename.Controls.Add(Me.btnSaveRename)
        Me.TabPageRename.Controls.Add(Me.Label53)
        Me.TabPageRename.Controls.Add(Me.BC_ReplaceReName)
        Me.TabPageRename.Controls.Add(Me.Label54)
        Me.TabPageRename.Controls.Add(Me.BC_PropReName)
        Me.TabPageRename.Controls.Add(Me.BC_Prefix)
        Me.TabPageRename.Controls.Add(Me.BC_Suffix)
        Me.TabPageRename.Controls.Add(Me.BC_PathExclude)
        Me.TabPageRename.Controls.Add(Me.BC_SearchStr)
        Me.TabPageRename.Controls.Add(Me.Label52)
        Me.TabPageRename.Controls.Add(Me.LAB002010)
        Me.TabPageRename.Controls.Add(Me.BC_NewStr)
        Me.TabPageRename.Controls.Add(Me.BC_PathLevel)
        Me.TabPageRename.Controls.Add(Me.LAB002011)
        Me.TabPageRename.Controls.Add(Me.Label49)
        Me.TabPageRename.Controls.Add(Me.Label48)
        Me.TabPageRename.Controls.Add(Me.BC_PathInclude)
        Me.TabPageRename.Controls.Add(Me.Label14)
        Me.TabPageRename.Controls.Add(Me.BC_Rename)
        Me.TabPageRename.Location = New System.Drawing.Point(22, 4)
        Me.TabPageRename.Margin = New System.Windows.Forms.Padding(2)
        Me.TabPageRename.Name = "TabPageRename"
        Me.TabPageRename.Size = New System.Drawing.Size(1069, 513)
        Me.TabPageRename.TabIndex = 6
        Me.TabPageRename.Text = "命名选项"
        Me.TabPageRename.UseVisualStyleBackColor = True
        '
        'btnSaveRename
        '
        Me.btnSaveRename.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSaveRename.ForeColor = System.Drawing.Color.DarkBlue
        Me.btnSaveRename.Location = New System.Drawing.Point(99, 462)
        Me.btnSaveRename.Name = "btnSaveRename"
        Me.btnSaveRename.Size = New System.Drawing.Size(116, 28)
        Me.btnSaveRename.TabIndex = 315
        Me.btnSaveRename.Text = "保存命名选项"
        Me.btnSaveRename.UseVisualStyleBackColor = True
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label53.Location = New System.Drawing.Point(352, 132)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(77, 12)
        Me.Label53.TabIndex = 122
        Me.Label53.Text = "添加后缀文本"
        '
        'BC_ReplaceReName
        '
        Me.BC_ReplaceReName.AutoSize = True
        Me.BC_ReplaceReName.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.BC_ReplaceReName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.BC_ReplaceReName.Location = New System.Drawing.Point(18, 74)
        Me.BC_ReplaceReName.Name = "BC_ReplaceReName"
        Me.BC_ReplaceReName.Size = New System.Drawing.Size(408, 16)
        Me.BC_ReplaceReName.TabIndex = 314
        Me.BC_ReplaceReName.Text = "文本替换命名：通过文本替换和添加前缀、后缀重命名（不区分大小写）"
        Me.BC_ReplaceReName.UseVisualStyleBackColor = True
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label54.Location = New System.Drawing.Point(97, 132)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(77, 12)
        Me.Label54.TabIndex = 121
        Me.Label54.Text = "添加前缀文本"
        '
        'BC_PropReName
        '
        Me.BC_PropReName.AutoSize = True
        Me.BC_PropReName.Checked = True
        Me.BC_PropReName.CheckState = System.Windows.Forms.CheckState.Checked
        Me.BC_PropReName.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.BC_PropReName.ForeColor = System.Drawing.Color.Black
        Me.BC_PropReName.Location = New System.Drawing.Point(18, 16)
        Me.BC_PropReName.Name = "BC_PropReName"
        Me.BC_PropReName.Size = New System.Drawing.Size(852, 16)
        Me.BC_PropReName.TabIndex = 313
        Me.BC_PropReName.Text = "属性组合命名：支持前缀、后缀和分隔符，如：SK_<代号>-<名称>；[类型=标准件]:<代号>_<名称>_<规格>|[类型=!标准件]:<代号>_<名称>|[^SK=1]:<代号" & _
            ">"
        Me.BC_PropReName.UseVisualStyleBackColor = True
        '
        'BC_Prefix
        '
        Me.BC_Prefix.ForeColor = System.Drawing.SystemColors.WindowText
        Me.BC_Prefix.Location = New System.Drawing.Point(191, 128)
        Me.BC_Prefix.Name = "BC_Prefix"
        Me.BC_Prefix.Size = New System.Drawing.Size(110, 21)
        Me.BC_Prefix.TabIndex = 111
        '
        'BC_Suffix
        '
        Me.BC_Suffix.ForeColor = System.Drawing.SystemColors.WindowText
        Me.BC_Suffix.Location = New System.Drawing.Point(440, 128)
        Me.BC_Suffix.Name = "BC_Suffix"
        Me.BC_Suffix.Size = New System.Drawing.Size(110, 21)
        Me.BC_Suffix.TabIndex = 114
        '
        'BC_PathExclude
        '
        Me.BC_PathExclude.Location = New System.Drawing.Point(99, 350)
        Me.BC_PathExclude.Multiline = True
        Me.BC_PathExclude.Name = "BC_PathExclude"
        Me.BC_PathExclude.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.BC_PathExclude.Size = New System.Drawing.Size(451, 84)
        Me.BC_PathExclude.TabIndex = 311
        '
        'BC_SearchStr
        '
        Me.BC_SearchStr.ForeColor = System.Drawing.SystemColors.WindowText
        Me.BC_SearchStr.Location = New System.Drawing.Point(191, 98)
        Me.BC_SearchStr.Name = "BC_SearchStr"
        Me.BC_SearchStr.Size = New System.Drawing.Size(110, 21)
        Me.BC_SearchStr.TabIndex = 116
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(196, 168)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(707, 12)
        Me.Label52.TabIndex = 310
        Me.Label52.Text = "向上搜索路径的层级数，-1为仅限总成文件引用范围（不限路径），0为当前文件夹（以总成或第一行物料为准），n为向上n级文件夹"
        '
        'LAB002010
        '
        Me.LAB002010.AutoSize = True
        Me.LAB002010.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LAB002010.Location = New System.Drawing.Point(97, 102)
        Me.LAB002010.Name = "LAB002010"
        Me.LAB002010.Size = New System.Drawing.Size(77, 12)
        Me.LAB002010.TabIndex = 111
        Me.LAB002010.Text = "替换前的文本"
        '
        'BC_NewStr
        '
        Me.BC_NewStr.ForeColor = System.Drawing.SystemColors.WindowText
        Me.BC_NewStr.Location = New System.Drawing.Point(440, 96)
        Me.BC_NewStr.Name = "BC_NewStr"
        Me.BC_NewStr.Size = New System.Drawing.Size(110, 21)
        Me.BC_NewStr.TabIndex = 119
        '
        'BC_PathLevel
        '
        Me.BC_PathLevel.FormattingEnabled = True
        Me.BC_PathLevel.Items.AddRange(New Object() {"-1", "0", "1", "2", "3"})
        Me.BC_PathLevel.Location = New System.Drawing.Point(99, 166)
        Me.BC_PathLevel.Name = "BC_PathLevel"
        Me.BC_PathLevel.Size = New System.Drawing.Size(78, 20)
        Me.BC_PathLevel.TabIndex = 309
        '
        'LAB002011
        '
        Me.LAB002011.AutoSize = True
        Me.LAB002011.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LAB002011.Location = New System.Drawing.Point(352, 101)
        Me.LAB002011.Name = "LAB002011"
        Me.LAB002011.Size = New System.Drawing.Size(77, 12)
        Me.LAB002011.TabIndex = 118
        Me.LAB002011.Text = "替换后的文本"
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(16, 324)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(473, 12)
        Me.Label49.TabIndex = 308
        Me.Label49.Text = "排除路径：支持绝对路径和相对路径，回车换行；前面包含盘符为绝对路径，如 D:\ABC\"
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(16, 202)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(695, 12)
        Me.Label48.TabIndex = 306
        Me.Label48.Text = "指定路径：支持绝对路径和相对路径，回车换行；前面加n个点为向上n级路径，如当前路径\A\，上级路径 .\B\C\，向上2级 ..\D\"
        '
        'BC_PathInclude
        '
        Me.BC_PathInclude.Location = New System.Drawing.Point(99, 226)
        Me.BC_PathInclude.Multiline = True
        Me.BC_PathInclude.Name = "BC_PathInclude"
        Me.BC_PathInclude.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.BC_PathInclude.Size = New System.Drawing.Size(451, 83)
        Me.BC_PathInclude.TabIndex = 305
        Me.BC_PathInclude.Text = ".\ABC\"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(16, 170)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(65, 12)
        Me.Label14.TabIndex = 304
        Me.Label14.Text = "上级路径："
        '
        'BC_Rename
        '
        Me.BC_Rename.Location = New System.Drawing.Point(99, 43)
        Me.BC_Rename.Name = "BC_Rename"
        Me.BC_Rename.Size = New System.Drawing.Size(708, 21)
        Me.BC_Rename.TabIndex = 299
        Me.BC_Rename.Text = "[类型=标准件]:<代号>_<名称>_<品牌>_<规格>|[类型=!标准件]:<代号>_<名称>"
        '
        'TabPageOption
        '
        Me.TabPageOption.Controls.Add(Me.BC_FilterList)
        Me.TabPageOption.Controls.Add(Me.BC_NotResetCode)
        Me.TabPageOption.Controls.Add(Me.BC_RefNameOnly)
        Me.TabPageOption.Controls.Add(Me.BC_CodeStrEnable)
        Me.TabPageOption.Controls.Add(Me.BC_Segment)
        Me.TabPageOption.Controls.Add(Me.BC_RenameMove)
        Me.TabPageOption.Controls.Add(Me.BC_NotPopWin)
        Me.TabPageOption.Controls.Add(Me.BC_EmptyReuse)
        Me.TabPageOption.Controls.Add(Me.BC_CharCheck)
        Me.TabPageOption.Controls.Add(Me.BC_SpaceClean)
        Me.TabPageOption.Controls.Add(Me.BC_SpaceCheck)
        Me.TabPageOption.Location = New System.Drawing.Point(22, 4)
        Me.TabPageOption.Margin = New System.Windows.Forms.Padding(2)
        Me.TabPageOption.Name = "TabPageOption"
        Me.TabPageOption.Size = New System.Drawing.Size(1069, 513)
        Me.TabPageOption.TabIndex = 4
        Me.TabPageOption.Text = "操作选项"
        Me.TabPageOption.UseVisualStyleBackColor = True
        '
        'BC_FilterList
        '
        Me.BC_FilterList.AutoSize = True
        Me.BC_FilterList.Location = New System.Drawing.Point(20, 330)
        Me.BC_FilterList.Margin = New System.Windows.Forms.Padding(2)
        Me.BC_FilterList.Name = "BC_FilterList"
        Me.BC_FilterList.Size = New System.Drawing.Size(660, 16)
        Me.BC_FilterList.TabIndex = 309
        Me.BC_FilterList.Text = "查询列表智能过滤：勾选后，可在动态下拉框中输入关键字，并将鼠标移开点击其他单元格，然后回来点击下拉即可生效"
        Me.BC_FilterList.UseVisualStyleBackColor = True
        '
        'BC_NotResetCode
        '
        Me.BC_NotResetCode.AutoSize = True
        Me.BC_NotResetCode.Location = New System.Drawing.Point(20, 50)
        Me.BC_NotResetCode.Margin = New System.Windows.Forms.Padding(2)
        Me.BC_NotResetCode.Name = "BC_NotResetCode"
        Me.BC_NotResetCode.Size = New System.Drawing.Size(420, 16)
        Me.BC_NotResetCode.TabIndex = 307
        Me.BC_NotResetCode.Text = "禁止编码覆盖：生成编码时，如果该物料已经存在编码，则不再生成新编码"
        Me.BC_NotResetCode.UseVisualStyleBackColor = True
        '
        'BC_RefNameOnly
        '
        Me.BC_RefNameOnly.AutoSize = True
        Me.BC_RefNameOnly.Checked = True
        Me.BC_RefNameOnly.CheckState = System.Windows.Forms.CheckState.Checked
        Me.BC_RefNameOnly.Location = New System.Drawing.Point(20, 266)
        Me.BC_RefNameOnly.Margin = New System.Windows.Forms.Padding(2)
        Me.BC_RefNameOnly.Name = "BC_RefNameOnly"
        Me.BC_RefNameOnly.Size = New System.Drawing.Size(816, 16)
        Me.BC_RefNameOnly.TabIndex = 306
        Me.BC_RefNameOnly.Text = "宽松的关联参考：重命名时，需要更新上级装配的引用，勾选此项，则在更新引用时仅针对文件名匹配，避免总成未更新导致路径差异造成的更新失败"
        Me.BC_RefNameOnly.UseVisualStyleBackColor = True
        '
        'BC_CodeStrEnable
        '
        Me.BC_CodeStrEnable.AutoSize = True
        Me.BC_CodeStrEnable.Location = New System.Drawing.Point(20, 231)
        Me.BC_CodeStrEnable.Margin = New System.Windows.Forms.Padding(2)
        Me.BC_CodeStrEnable.Name = "BC_CodeStrEnable"
        Me.BC_CodeStrEnable.Size = New System.Drawing.Size(816, 16)
        Me.BC_CodeStrEnable.TabIndex = 305
        Me.BC_CodeStrEnable.Text = "全局编码规则优先：在【编码规则】页面，如果编码前缀、流水码长度，同时在全局和表格中做了定义，勾选此项，全局定义优先，否则表格定义优先"
        Me.BC_CodeStrEnable.UseVisualStyleBackColor = True
        '
        'BC_Segment
        '
        Me.BC_Segment.AutoSize = True
        Me.BC_Segment.Location = New System.Drawing.Point(20, 202)
        Me.BC_Segment.Margin = New System.Windows.Forms.Padding(2)
        Me.BC_Segment.Name = "BC_Segment"
        Me.BC_Segment.Size = New System.Drawing.Size(780, 16)
        Me.BC_Segment.TabIndex = 304
        Me.BC_Segment.Text = "检测分段开启变量：勾选时，数据卡需定义""分段""变量并被选中，初始流水号才生效，否则无需检测""分段""变量，直接按照初始流水号计算编码"
        Me.BC_Segment.UseVisualStyleBackColor = True
        '
        'BC_RenameMove
        '
        Me.BC_RenameMove.AutoSize = True
        Me.BC_RenameMove.Location = New System.Drawing.Point(20, 298)
        Me.BC_RenameMove.Margin = New System.Windows.Forms.Padding(2)
        Me.BC_RenameMove.Name = "BC_RenameMove"
        Me.BC_RenameMove.Size = New System.Drawing.Size(684, 16)
        Me.BC_RenameMove.TabIndex = 303
        Me.BC_RenameMove.Text = "自动重命名及移库：如果定义了重命名规则以及标准件入库规则，在生成编码时自动执行这两项操作（也可以通过右键执行）"
        Me.BC_RenameMove.UseVisualStyleBackColor = True
        '
        'BC_NotPopWin
        '
        Me.BC_NotPopWin.AutoSize = True
        Me.BC_NotPopWin.Location = New System.Drawing.Point(20, 20)
        Me.BC_NotPopWin.Margin = New System.Windows.Forms.Padding(2)
        Me.BC_NotPopWin.Name = "BC_NotPopWin"
        Me.BC_NotPopWin.Size = New System.Drawing.Size(636, 16)
        Me.BC_NotPopWin.TabIndex = 296
        Me.BC_NotPopWin.Text = "静默执行：点击【生成编码】按钮时，不弹出确认窗口和完成提示窗口，直接执行（中间错误信息窗口仍然会弹出）"
        Me.BC_NotPopWin.UseVisualStyleBackColor = True
        '
        'BC_EmptyReuse
        '
        Me.BC_EmptyReuse.AutoSize = True
        Me.BC_EmptyReuse.Location = New System.Drawing.Point(20, 82)
        Me.BC_EmptyReuse.Margin = New System.Windows.Forms.Padding(2)
        Me.BC_EmptyReuse.Name = "BC_EmptyReuse"
        Me.BC_EmptyReuse.Size = New System.Drawing.Size(504, 16)
        Me.BC_EmptyReuse.TabIndex = 294
        Me.BC_EmptyReuse.Text = "空码重用：编码时搜索最大编码之前的空余编码，进行重用（本选项比较耗时，慎重选择）"
        Me.BC_EmptyReuse.UseVisualStyleBackColor = True
        '
        'BC_CharCheck
        '
        Me.BC_CharCheck.AutoSize = True
        Me.BC_CharCheck.Location = New System.Drawing.Point(20, 168)
        Me.BC_CharCheck.Margin = New System.Windows.Forms.Padding(2)
        Me.BC_CharCheck.Name = "BC_CharCheck"
        Me.BC_CharCheck.Size = New System.Drawing.Size(468, 16)
        Me.BC_CharCheck.TabIndex = 293
        Me.BC_CharCheck.Text = "合法性检测：当采用分隔符时，如果有空缺分类段，弹出提示（分隔符为.或-有效）"
        Me.BC_CharCheck.UseVisualStyleBackColor = True
        '
        'BC_SpaceClean
        '
        Me.BC_SpaceClean.AutoSize = True
        Me.BC_SpaceClean.Location = New System.Drawing.Point(20, 140)
        Me.BC_SpaceClean.Margin = New System.Windows.Forms.Padding(2)
        Me.BC_SpaceClean.Name = "BC_SpaceClean"
        Me.BC_SpaceClean.Size = New System.Drawing.Size(396, 16)
        Me.BC_SpaceClean.TabIndex = 292
        Me.BC_SpaceClean.Text = "空格清除：发现编码中包含空格（中间及前后），自动清除，继续操作"
        Me.BC_SpaceClean.UseVisualStyleBackColor = True
        '
        'BC_SpaceCheck
        '
        Me.BC_SpaceCheck.AutoSize = True
        Me.BC_SpaceCheck.Location = New System.Drawing.Point(20, 112)
        Me.BC_SpaceCheck.Margin = New System.Windows.Forms.Padding(2)
        Me.BC_SpaceCheck.Name = "BC_SpaceCheck"
        Me.BC_SpaceCheck.Size = New System.Drawing.Size(432, 16)
        Me.BC_SpaceCheck.TabIndex = 291
        Me.BC_SpaceCheck.Text = "空格检测：发现编码中包含空格（中间及前后），不进行编码，写入状态反馈"
        Me.BC_SpaceCheck.UseVisualStyleBackColor = True
        '
        'TabPageCodeLevel
        '
        Me.TabPageCodeLevel.Controls.Add(Me.Label9)
        Me.TabPageCodeLevel.Controls.Add(Me.btnImportCodeLevel)
        Me.TabPageCodeLevel.Controls.Add(Me.BrowseCodeLevel)
        Me.TabPageCodeLevel.Controls.Add(Me.AddRowCodeLevel)
        Me.TabPageCodeLevel.Controls.Add(Me.DelRowCodeLevel)
        Me.TabPageCodeLevel.Controls.Add(Me.btnSaveCodeLevel)
        Me.TabPageCodeLevel.Controls.Add(Me.btnDelCodeLevel)
        Me.TabPageCodeLevel.Controls.Add(Me.ComboBoxCodeLevel)
        Me.TabPageCodeLevel.Controls.Add(Me.PathCodeLevel)
        Me.TabPageCodeLevel.Controls.Add(Me.DataGridViewCodeLevel)
        Me.TabPageCodeLevel.Location = New System.Drawing.Point(22, 4)
        Me.TabPageCodeLevel.Margin = New System.Windows.Forms.Padding(2)
        Me.TabPageCodeLevel.Name = "TabPageCodeLevel"
        Me.TabPageCodeLevel.Size = New System.Drawing.Size(1069, 513)
        Me.TabPageCodeLevel.TabIndex = 5
        Me.TabPageCodeLevel.Text = "分类表"
        Me.TabPageCodeLevel.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label9.Location = New System.Drawing.Point(10, 14)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(77, 12)
        Me.Label9.TabIndex = 211
        Me.Label9.Text = "编码分类表："
        '
        'btnImportCodeLevel
        '
        Me.btnImportCodeLevel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnImportCodeLevel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnImportCodeLevel.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnImportCodeLevel.ForeColor = System.Drawing.Color.DarkBlue
        Me.btnImportCodeLevel.Location = New System.Drawing.Point(956, 6)
        Me.btnImportCodeLevel.Margin = New System.Windows.Forms.Padding(2)
        Me.btnImportCodeLevel.Name = "btnImportCodeLevel"
        Me.btnImportCodeLevel.Size = New System.Drawing.Size(87, 26)
        Me.btnImportCodeLevel.TabIndex = 210
        Me.btnImportCodeLevel.Text = "导入分类表"
        Me.btnImportCodeLevel.UseVisualStyleBackColor = True
        '
        'BrowseCodeLevel
        '
        Me.BrowseCodeLevel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BrowseCodeLevel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BrowseCodeLevel.Location = New System.Drawing.Point(906, 8)
        Me.BrowseCodeLevel.Name = "BrowseCodeLevel"
        Me.BrowseCodeLevel.Size = New System.Drawing.Size(41, 21)
        Me.BrowseCodeLevel.TabIndex = 209
        Me.BrowseCodeLevel.Text = "..."
        Me.BrowseCodeLevel.UseVisualStyleBackColor = True
        '
        'AddRowCodeLevel
        '
        Me.AddRowCodeLevel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.AddRowCodeLevel.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.AddRowCodeLevel.Location = New System.Drawing.Point(419, 6)
        Me.AddRowCodeLevel.Margin = New System.Windows.Forms.Padding(2)
        Me.AddRowCodeLevel.Name = "AddRowCodeLevel"
        Me.AddRowCodeLevel.Size = New System.Drawing.Size(28, 25)
        Me.AddRowCodeLevel.TabIndex = 208
        Me.AddRowCodeLevel.Text = "+"
        Me.AddRowCodeLevel.UseVisualStyleBackColor = True
        '
        'DelRowCodeLevel
        '
        Me.DelRowCodeLevel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.DelRowCodeLevel.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.DelRowCodeLevel.Location = New System.Drawing.Point(463, 6)
        Me.DelRowCodeLevel.Margin = New System.Windows.Forms.Padding(2)
        Me.DelRowCodeLevel.Name = "DelRowCodeLevel"
        Me.DelRowCodeLevel.Size = New System.Drawing.Size(28, 25)
        Me.DelRowCodeLevel.TabIndex = 207
        Me.DelRowCodeLevel.Text = "-"
        Me.DelRowCodeLevel.UseVisualStyleBackColor = True
        '
        'btnSaveCodeLevel
        '
        Me.btnSaveCodeLevel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSaveCodeLevel.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnSaveCodeLevel.ForeColor = System.Drawing.Color.DarkBlue
        Me.btnSaveCodeLevel.Location = New System.Drawing.Point(269, 6)
        Me.btnSaveCodeLevel.Margin = New System.Windows.Forms.Padding(2)
        Me.btnSaveCodeLevel.Name = "btnSaveCodeLevel"
        Me.btnSaveCodeLevel.Size = New System.Drawing.Size(64, 26)
        Me.btnSaveCodeLevel.TabIndex = 206
        Me.btnSaveCodeLevel.Text = "保存表"
        Me.btnSaveCodeLevel.UseVisualStyleBackColor = True
        '
        'btnDelCodeLevel
        '
        Me.btnDelCodeLevel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDelCodeLevel.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnDelCodeLevel.ForeColor = System.Drawing.Color.DarkRed
        Me.btnDelCodeLevel.Location = New System.Drawing.Point(345, 6)
        Me.btnDelCodeLevel.Margin = New System.Windows.Forms.Padding(2)
        Me.btnDelCodeLevel.Name = "btnDelCodeLevel"
        Me.btnDelCodeLevel.Size = New System.Drawing.Size(60, 26)
        Me.btnDelCodeLevel.TabIndex = 205
        Me.btnDelCodeLevel.Text = "删除表"
        Me.btnDelCodeLevel.UseVisualStyleBackColor = True
        '
        'ComboBoxCodeLevel
        '
        Me.ComboBoxCodeLevel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxCodeLevel.ForeColor = System.Drawing.Color.Blue
        Me.ComboBoxCodeLevel.FormattingEnabled = True
        Me.ComboBoxCodeLevel.Location = New System.Drawing.Point(106, 11)
        Me.ComboBoxCodeLevel.Name = "ComboBoxCodeLevel"
        Me.ComboBoxCodeLevel.Size = New System.Drawing.Size(152, 20)
        Me.ComboBoxCodeLevel.TabIndex = 204
        '
        'PathCodeLevel
        '
        Me.PathCodeLevel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PathCodeLevel.Location = New System.Drawing.Point(507, 9)
        Me.PathCodeLevel.Name = "PathCodeLevel"
        Me.PathCodeLevel.Size = New System.Drawing.Size(385, 21)
        Me.PathCodeLevel.TabIndex = 203
        '
        'DataGridViewCodeLevel
        '
        Me.DataGridViewCodeLevel.AllowUserToAddRows = False
        Me.DataGridViewCodeLevel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridViewCodeLevel.BackgroundColor = System.Drawing.Color.White
        Me.DataGridViewCodeLevel.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle47.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle47.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle47.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle47.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle47.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle47.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle47.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewCodeLevel.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle47
        Me.DataGridViewCodeLevel.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewCodeLevel.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column3, Me.DataGridViewTextBoxColumn1, Me.Column23, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3, Me.Column4, Me.DataGridViewTextBoxColumn4})
        DataGridViewCellStyle48.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle48.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle48.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle48.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle48.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle48.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle48.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewCodeLevel.DefaultCellStyle = DataGridViewCellStyle48
        Me.DataGridViewCodeLevel.Location = New System.Drawing.Point(12, 45)
        Me.DataGridViewCodeLevel.Margin = New System.Windows.Forms.Padding(2)
        Me.DataGridViewCodeLevel.Name = "DataGridViewCodeLevel"
        DataGridViewCellStyle49.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle49.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle49.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle49.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle49.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle49.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle49.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewCodeLevel.RowHeadersDefaultCellStyle = DataGridViewCellStyle49
        Me.DataGridViewCodeLevel.RowHeadersVisible = False
        Me.DataGridViewCodeLevel.RowTemplate.Height = 27
        Me.DataGridViewCodeLevel.Size = New System.Drawing.Size(1032, 466)
        Me.DataGridViewCodeLevel.TabIndex = 202
        '
        'Column3
        '
        Me.Column3.HeaderText = "分类层级"
        Me.Column3.Name = "Column3"
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "父级分类"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.Width = 200
        '
        'Column23
        '
        Me.Column23.HeaderText = "分类ID"
        Me.Column23.Name = "Column23"
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.HeaderText = "子级分类"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.Width = 200
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.HeaderText = "分类代码"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        '
        'Column4
        '
        Me.Column4.HeaderText = "编码前缀"
        Me.Column4.Name = "Column4"
        Me.Column4.Width = 120
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.HeaderText = "流水长度"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        '
        'TabPageCheckList
        '
        Me.TabPageCheckList.Controls.Add(Me.UpdateCheckList)
        Me.TabPageCheckList.Controls.Add(Me.btnCheckList)
        Me.TabPageCheckList.Controls.Add(Me.OpenRegex)
        Me.TabPageCheckList.Controls.Add(Me.Label46)
        Me.TabPageCheckList.Controls.Add(Me.ComboBoxRegex)
        Me.TabPageCheckList.Controls.Add(Me.AddRow)
        Me.TabPageCheckList.Controls.Add(Me.DelRow)
        Me.TabPageCheckList.Controls.Add(Me.SaveCheckList)
        Me.TabPageCheckList.Controls.Add(Me.Label10)
        Me.TabPageCheckList.Controls.Add(Me.DelCheckList)
        Me.TabPageCheckList.Controls.Add(Me.ComboBoxCheckList)
        Me.TabPageCheckList.Controls.Add(Me.TextCheckList)
        Me.TabPageCheckList.Controls.Add(Me.DataGridViewCheckList)
        Me.TabPageCheckList.Location = New System.Drawing.Point(22, 4)
        Me.TabPageCheckList.Margin = New System.Windows.Forms.Padding(2)
        Me.TabPageCheckList.Name = "TabPageCheckList"
        Me.TabPageCheckList.Size = New System.Drawing.Size(1069, 513)
        Me.TabPageCheckList.TabIndex = 2
        Me.TabPageCheckList.Text = "对照表"
        Me.TabPageCheckList.UseVisualStyleBackColor = True
        '
        'UpdateCheckList
        '
        Me.UpdateCheckList.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UpdateCheckList.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.UpdateCheckList.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.UpdateCheckList.ForeColor = System.Drawing.Color.DarkBlue
        Me.UpdateCheckList.Location = New System.Drawing.Point(956, 6)
        Me.UpdateCheckList.Margin = New System.Windows.Forms.Padding(2)
        Me.UpdateCheckList.Name = "UpdateCheckList"
        Me.UpdateCheckList.Size = New System.Drawing.Size(87, 26)
        Me.UpdateCheckList.TabIndex = 201
        Me.UpdateCheckList.Text = "导入对照表"
        Me.UpdateCheckList.UseVisualStyleBackColor = True
        '
        'btnCheckList
        '
        Me.btnCheckList.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCheckList.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCheckList.Location = New System.Drawing.Point(906, 8)
        Me.btnCheckList.Name = "btnCheckList"
        Me.btnCheckList.Size = New System.Drawing.Size(41, 21)
        Me.btnCheckList.TabIndex = 200
        Me.btnCheckList.Text = "..."
        Me.btnCheckList.UseVisualStyleBackColor = True
        '
        'OpenRegex
        '
        Me.OpenRegex.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.OpenRegex.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.OpenRegex.ForeColor = System.Drawing.Color.Black
        Me.OpenRegex.Location = New System.Drawing.Point(269, 38)
        Me.OpenRegex.Margin = New System.Windows.Forms.Padding(2)
        Me.OpenRegex.Name = "OpenRegex"
        Me.OpenRegex.Size = New System.Drawing.Size(221, 26)
        Me.OpenRegex.TabIndex = 199
        Me.OpenRegex.Text = "启动正则表达式速查工具"
        Me.OpenRegex.UseVisualStyleBackColor = True
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label46.Location = New System.Drawing.Point(13, 46)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(89, 12)
        Me.Label46.TabIndex = 198
        Me.Label46.Text = "匹配规则说明："
        '
        'ComboBoxRegex
        '
        Me.ComboBoxRegex.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxRegex.ForeColor = System.Drawing.Color.Blue
        Me.ComboBoxRegex.FormattingEnabled = True
        Me.ComboBoxRegex.Items.AddRange(New Object() {"0:完全匹配", "1:任意位置包含", "2:从开头包含", "3:从末尾包含", "4:采用正则表达式", "5:自动编码流水号", "n-m:指定位置匹配"})
        Me.ComboBoxRegex.Location = New System.Drawing.Point(106, 43)
        Me.ComboBoxRegex.Name = "ComboBoxRegex"
        Me.ComboBoxRegex.Size = New System.Drawing.Size(152, 20)
        Me.ComboBoxRegex.TabIndex = 197
        '
        'AddRow
        '
        Me.AddRow.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.AddRow.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.AddRow.Location = New System.Drawing.Point(419, 6)
        Me.AddRow.Margin = New System.Windows.Forms.Padding(2)
        Me.AddRow.Name = "AddRow"
        Me.AddRow.Size = New System.Drawing.Size(28, 25)
        Me.AddRow.TabIndex = 196
        Me.AddRow.Text = "+"
        Me.AddRow.UseVisualStyleBackColor = True
        '
        'DelRow
        '
        Me.DelRow.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.DelRow.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.DelRow.Location = New System.Drawing.Point(463, 6)
        Me.DelRow.Margin = New System.Windows.Forms.Padding(2)
        Me.DelRow.Name = "DelRow"
        Me.DelRow.Size = New System.Drawing.Size(28, 25)
        Me.DelRow.TabIndex = 195
        Me.DelRow.Text = "-"
        Me.DelRow.UseVisualStyleBackColor = True
        '
        'SaveCheckList
        '
        Me.SaveCheckList.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SaveCheckList.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.SaveCheckList.ForeColor = System.Drawing.Color.DarkBlue
        Me.SaveCheckList.Location = New System.Drawing.Point(269, 6)
        Me.SaveCheckList.Margin = New System.Windows.Forms.Padding(2)
        Me.SaveCheckList.Name = "SaveCheckList"
        Me.SaveCheckList.Size = New System.Drawing.Size(64, 26)
        Me.SaveCheckList.TabIndex = 194
        Me.SaveCheckList.Text = "保存表"
        Me.SaveCheckList.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label10.Location = New System.Drawing.Point(13, 14)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(77, 12)
        Me.Label10.TabIndex = 193
        Me.Label10.Text = "对照表记录："
        '
        'DelCheckList
        '
        Me.DelCheckList.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.DelCheckList.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.DelCheckList.ForeColor = System.Drawing.Color.DarkRed
        Me.DelCheckList.Location = New System.Drawing.Point(345, 6)
        Me.DelCheckList.Margin = New System.Windows.Forms.Padding(2)
        Me.DelCheckList.Name = "DelCheckList"
        Me.DelCheckList.Size = New System.Drawing.Size(60, 26)
        Me.DelCheckList.TabIndex = 192
        Me.DelCheckList.Text = "删除表"
        Me.DelCheckList.UseVisualStyleBackColor = True
        '
        'ComboBoxCheckList
        '
        Me.ComboBoxCheckList.ForeColor = System.Drawing.Color.Blue
        Me.ComboBoxCheckList.FormattingEnabled = True
        Me.ComboBoxCheckList.Location = New System.Drawing.Point(106, 11)
        Me.ComboBoxCheckList.Name = "ComboBoxCheckList"
        Me.ComboBoxCheckList.Size = New System.Drawing.Size(152, 20)
        Me.ComboBoxCheckList.TabIndex = 191
        '
        'TextCheckList
        '
        Me.TextCheckList.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextCheckList.Location = New System.Drawing.Point(507, 9)
        Me.TextCheckList.Name = "TextCheckList"
        Me.TextCheckList.Size = New System.Drawing.Size(385, 21)
        Me.TextCheckList.TabIndex = 190
        '
        'DataGridViewCheckList
        '
        Me.DataGridViewCheckList.AllowUserToAddRows = False
        Me.DataGridViewCheckList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridViewCheckList.BackgroundColor = System.Drawing.Color.White
        Me.DataGridViewCheckList.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle50.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle50.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle50.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle50.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle50.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle50.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle50.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewCheckList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle50
        Me.DataGridViewCheckList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewCheckList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn6, Me.DataGridViewTextBoxColumn7, Me.DataGridViewTextBoxColumn9, Me.DataGridViewTextBoxColumn10})
        DataGridViewCellStyle51.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle51.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle51.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle51.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle51.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle51.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle51.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewCheckList.DefaultCellStyle = DataGridViewCellStyle51
        Me.DataGridViewCheckList.Location = New System.Drawing.Point(12, 80)
        Me.DataGridViewCheckList.Margin = New System.Windows.Forms.Padding(2)
        Me.DataGridViewCheckList.Name = "DataGridViewCheckList"
        DataGridViewCellStyle52.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle52.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle52.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle52.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle52.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle52.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle52.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewCheckList.RowHeadersDefaultCellStyle = DataGridViewCellStyle52
        Me.DataGridViewCheckList.RowHeadersVisible = False
        Me.DataGridViewCheckList.RowTemplate.Height = 27
        Me.DataGridViewCheckList.Size = New System.Drawing.Size(1032, 433)
        Me.DataGridViewCheckList.TabIndex = 1
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.HeaderText = "匹配规则"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.Width = 120
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.HeaderText = "对照值"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.Width = 250
        '
        'DataGridViewTextBoxColumn9
        '
        Me.DataGridViewTextBoxColumn9.HeaderText = "对应值"
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.Width = 250
        '
        'DataGridViewTextBoxColumn10
        '
        Me.DataGridViewTextBoxColumn10.HeaderText = "实际值/形式"
        Me.DataGridViewTextBoxColumn10.Name = "DataGridViewTextBoxColumn10"
        Me.DataGridViewTextBoxColumn10.Width = 250
        '
        'SaveSetting
        '
        Me.SaveSetting.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SaveSetting.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SaveSetting.ForeColor = System.Drawing.Color.DarkBlue
        Me.SaveSetting.Location = New System.Drawing.Point(432, 533)
        Me.SaveSetting.Name = "SaveSetting"
        Me.SaveSetting.Size = New System.Drawing.Size(116, 28)
        Me.SaveSetting.TabIndex = 257
        Me.SaveSetting.Text = "保存设置"
        Me.SaveSetting.UseVisualStyleBackColor = True
        Me.SaveSetting.Visible = False
        '
        'TabPageReg
        '
        Me.TabPageReg.Controls.Add(Me.LAB005006)
        Me.TabPageReg.Controls.Add(Me.MyLogo)
        Me.TabPageReg.Controls.Add(Me.LinkMore)
        Me.TabPageReg.Controls.Add(Me.LinkReg)
        Me.TabPageReg.Controls.Add(Me.LabelLic)
        Me.TabPageReg.Controls.Add(Me.PictureBoxMain)
        Me.TabPageReg.Controls.Add(Me.Reg)
        Me.TabPageReg.Controls.Add(Me.ButtonGetID)
        Me.TabPageReg.Controls.Add(Me.GroupBox6)
        Me.TabPageReg.Controls.Add(Me.GroupBox7)
        Me.TabPageReg.Location = New System.Drawing.Point(4, 22)
        Me.TabPageReg.Margin = New System.Windows.Forms.Padding(2)
        Me.TabPageReg.Name = "TabPageReg"
        Me.TabPageReg.Size = New System.Drawing.Size(1098, 572)
        Me.TabPageReg.TabIndex = 7
        Me.TabPageReg.Text = "授权"
        Me.TabPageReg.UseVisualStyleBackColor = True
        '
        'LAB005006
        '
        Me.LAB005006.AutoSize = True
        Me.LAB005006.Font = New System.Drawing.Font("宋体", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LAB005006.ForeColor = System.Drawing.Color.DarkBlue
        Me.LAB005006.Location = New System.Drawing.Point(63, 410)
        Me.LAB005006.Name = "LAB005006"
        Me.LAB005006.Size = New System.Drawing.Size(427, 30)
        Me.LAB005006.TabIndex = 118
        Me.LAB005006.Text = "注意：在获取机器码时，不要插入移动硬盘、U盘等外接硬件。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "如果授权失败，请先弹出并点击刷新按钮，" & _
            "以便重新检查授权。"
        '
        'MyLogo
        '
        Me.MyLogo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MyLogo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.MyLogo.ErrorImage = Nothing
        Me.MyLogo.Image = CType(resources.GetObject("MyLogo.Image"), System.Drawing.Image)
        Me.MyLogo.InitialImage = Nothing
        Me.MyLogo.Location = New System.Drawing.Point(916, 18)
        Me.MyLogo.Margin = New System.Windows.Forms.Padding(2)
        Me.MyLogo.Name = "MyLogo"
        Me.MyLogo.Size = New System.Drawing.Size(150, 40)
        Me.MyLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.MyLogo.TabIndex = 117
        Me.MyLogo.TabStop = False
        '
        'LinkMore
        '
        Me.LinkMore.AutoSize = True
        Me.LinkMore.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LinkMore.Location = New System.Drawing.Point(624, 128)
        Me.LinkMore.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LinkMore.Name = "LinkMore"
        Me.LinkMore.Size = New System.Drawing.Size(104, 16)
        Me.LinkMore.TabIndex = 116
        Me.LinkMore.TabStop = True
        Me.LinkMore.Text = "更多增效工具"
        '
        'LinkReg
        '
        Me.LinkReg.AutoSize = True
        Me.LinkReg.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LinkReg.Location = New System.Drawing.Point(826, 128)
        Me.LinkReg.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LinkReg.Name = "LinkReg"
        Me.LinkReg.Size = New System.Drawing.Size(72, 16)
        Me.LinkReg.TabIndex = 115
        Me.LinkReg.TabStop = True
        Me.LinkReg.Text = "我要升级"
        '
        'LabelLic
        '
        Me.LabelLic.AutoSize = True
        Me.LabelLic.Font = New System.Drawing.Font("宋体", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LabelLic.ForeColor = System.Drawing.Color.Black
        Me.LabelLic.Location = New System.Drawing.Point(170, 83)
        Me.LabelLic.Name = "LabelLic"
        Me.LabelLic.Size = New System.Drawing.Size(142, 19)
        Me.LabelLic.TabIndex = 113
        Me.LabelLic.Text = "软件授权类型："
        '
        'PictureBoxMain
        '
        Me.PictureBoxMain.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBoxMain.ErrorImage = Nothing
        Me.PictureBoxMain.Image = CType(resources.GetObject("PictureBoxMain.Image"), System.Drawing.Image)
        Me.PictureBoxMain.InitialImage = Nothing
        Me.PictureBoxMain.Location = New System.Drawing.Point(42, 38)
        Me.PictureBoxMain.Margin = New System.Windows.Forms.Padding(2)
        Me.PictureBoxMain.Name = "PictureBoxMain"
        Me.PictureBoxMain.Size = New System.Drawing.Size(102, 106)
        Me.PictureBoxMain.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBoxMain.TabIndex = 114
        Me.PictureBoxMain.TabStop = False
        Me.PictureBoxMain.Tag = ""
        '
        'Reg
        '
        Me.Reg.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Reg.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Reg.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Reg.ForeColor = System.Drawing.Color.DarkBlue
        Me.Reg.Location = New System.Drawing.Point(868, 317)
        Me.Reg.Name = "Reg"
        Me.Reg.Size = New System.Drawing.Size(77, 27)
        Me.Reg.TabIndex = 109
        Me.Reg.Text = "点击授权"
        Me.Reg.UseVisualStyleBackColor = True
        '
        'ButtonGetID
        '
        Me.ButtonGetID.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonGetID.Location = New System.Drawing.Point(561, 317)
        Me.ButtonGetID.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonGetID.Name = "ButtonGetID"
        Me.ButtonGetID.Size = New System.Drawing.Size(64, 27)
        Me.ButtonGetID.TabIndex = 112
        Me.ButtonGetID.Text = "刷新"
        Me.ButtonGetID.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox6.Controls.Add(Me.S_AutoWorksLic)
        Me.GroupBox6.Controls.Add(Me.New_SN)
        Me.GroupBox6.Controls.Add(Me.SN)
        Me.GroupBox6.Location = New System.Drawing.Point(530, 166)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(536, 130)
        Me.GroupBox6.TabIndex = 111
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "注册码信息"
        '
        'S_AutoWorksLic
        '
        Me.S_AutoWorksLic.AutoSize = True
        Me.S_AutoWorksLic.Location = New System.Drawing.Point(14, 87)
        Me.S_AutoWorksLic.Margin = New System.Windows.Forms.Padding(2)
        Me.S_AutoWorksLic.Name = "S_AutoWorksLic"
        Me.S_AutoWorksLic.Size = New System.Drawing.Size(126, 16)
        Me.S_AutoWorksLic.TabIndex = 106
        Me.S_AutoWorksLic.Text = "MelvoVia统一授权"
        Me.S_AutoWorksLic.UseVisualStyleBackColor = True
        '
        'New_SN
        '
        Me.New_SN.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.New_SN.AutoSize = True
        Me.New_SN.Location = New System.Drawing.Point(435, 46)
        Me.New_SN.Margin = New System.Windows.Forms.Padding(2)
        Me.New_SN.Name = "New_SN"
        Me.New_SN.Size = New System.Drawing.Size(84, 16)
        Me.New_SN.TabIndex = 102
        Me.New_SN.Text = "输入注册码"
        Me.New_SN.UseVisualStyleBackColor = True
        '
        'SN
        '
        Me.SN.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SN.Location = New System.Drawing.Point(14, 44)
        Me.SN.Name = "SN"
        Me.SN.ReadOnly = True
        Me.SN.Size = New System.Drawing.Size(402, 21)
        Me.SN.TabIndex = 34
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.Set_ComName)
        Me.GroupBox7.Controls.Add(Me.Label11)
        Me.GroupBox7.Controls.Add(Me.TextSWSN)
        Me.GroupBox7.Controls.Add(Me.Label20)
        Me.GroupBox7.Controls.Add(Me.TextMachID)
        Me.GroupBox7.Controls.Add(Me.TextSoftID)
        Me.GroupBox7.Controls.Add(Me.Label18)
        Me.GroupBox7.Controls.Add(Me.Label17)
        Me.GroupBox7.Controls.Add(Me.TextComNeme)
        Me.GroupBox7.Location = New System.Drawing.Point(34, 166)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(477, 223)
        Me.GroupBox7.TabIndex = 110
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "注册所需信息"
        '
        'Set_ComName
        '
        Me.Set_ComName.AutoSize = True
        Me.Set_ComName.ForeColor = System.Drawing.Color.DarkBlue
        Me.Set_ComName.Location = New System.Drawing.Point(384, 66)
        Me.Set_ComName.Margin = New System.Windows.Forms.Padding(2)
        Me.Set_ComName.Name = "Set_ComName"
        Me.Set_ComName.Size = New System.Drawing.Size(72, 16)
        Me.Set_ComName.TabIndex = 103
        Me.Set_ComName.Text = "点击修改"
        Me.Set_ComName.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.ForeColor = System.Drawing.Color.Maroon
        Me.Label11.Location = New System.Drawing.Point(6, 182)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(53, 12)
        Me.Label11.TabIndex = 75
        Me.Label11.Text = "系列号："
        '
        'TextSWSN
        '
        Me.TextSWSN.Location = New System.Drawing.Point(92, 178)
        Me.TextSWSN.Name = "TextSWSN"
        Me.TextSWSN.ReadOnly = True
        Me.TextSWSN.Size = New System.Drawing.Size(363, 21)
        Me.TextSWSN.TabIndex = 74
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.ForeColor = System.Drawing.Color.Maroon
        Me.Label20.Location = New System.Drawing.Point(6, 144)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(53, 12)
        Me.Label20.TabIndex = 73
        Me.Label20.Text = "机器码："
        '
        'TextMachID
        '
        Me.TextMachID.ForeColor = System.Drawing.Color.Blue
        Me.TextMachID.Location = New System.Drawing.Point(92, 142)
        Me.TextMachID.Name = "TextMachID"
        Me.TextMachID.ReadOnly = True
        Me.TextMachID.Size = New System.Drawing.Size(363, 21)
        Me.TextMachID.TabIndex = 72
        '
        'TextSoftID
        '
        Me.TextSoftID.Location = New System.Drawing.Point(92, 22)
        Me.TextSoftID.Name = "TextSoftID"
        Me.TextSoftID.ReadOnly = True
        Me.TextSoftID.Size = New System.Drawing.Size(363, 21)
        Me.TextSoftID.TabIndex = 71
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(6, 25)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(65, 12)
        Me.Label18.TabIndex = 70
        Me.Label18.Text = "软件编号："
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(6, 66)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(65, 12)
        Me.Label17.TabIndex = 66
        Me.Label17.Text = "公司名称："
        '
        'TextComNeme
        '
        Me.TextComNeme.Location = New System.Drawing.Point(92, 64)
        Me.TextComNeme.Name = "TextComNeme"
        Me.TextComNeme.ReadOnly = True
        Me.TextComNeme.Size = New System.Drawing.Size(264, 21)
        Me.TextComNeme.TabIndex = 34
        '
        'TabPageAbout
        '
        Me.TabPageAbout.Controls.Add(Me.PictureBox1)
        Me.TabPageAbout.Controls.Add(Me.TextAbout)
        Me.TabPageAbout.Location = New System.Drawing.Point(4, 22)
        Me.TabPageAbout.Margin = New System.Windows.Forms.Padding(2)
        Me.TabPageAbout.Name = "TabPageAbout"
        Me.TabPageAbout.Size = New System.Drawing.Size(1098, 572)
        Me.TabPageAbout.TabIndex = 8
        Me.TabPageAbout.Text = "关于"
        Me.TabPageAbout.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox1.ErrorImage = Nothing
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.InitialImage = Nothing
        Me.PictureBox1.Location = New System.Drawing.Point(967, 10)
        Me.PictureBox1.Margin = New System.Windows.Forms.Padding(2)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(104, 107)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 108
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.Tag = ""
        '
        'TextAbout
        '
        Me.TextAbout.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextAbout.BackColor = System.Drawing.Color.White
        Me.TextAbout.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.TextAbout.ForeColor = System.Drawing.Color.Black
        Me.TextAbout.Location = New System.Drawing.Point(4, 2)
        Me.TextAbout.Margin = New System.Windows.Forms.Padding(2)
        Me.TextAbout.Multiline = True
        Me.TextAbout.Name = "TextAbout"
        Me.TextAbout.ReadOnly = True
        Me.TextAbout.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextAbout.Size = New System.Drawing.Size(1093, 565)
        Me.TextAbout.TabIndex = 1
        '
        'Label_ex
        '
        Me.Label_ex.AutoSize = True
        Me.Label_ex.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label_ex.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label_ex.Location = New System.Drawing.Point(49, 115)
        Me.Label_ex.Name = "Label_ex"
        Me.Label_ex.Size = New System.Drawing.Size(714, 210)
        Me.Label_ex.TabIndex = 206
        Me.Label_ex.Text = resources.GetString("Label_ex.Text")
        '
        'BatchCoding
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1112, 602)
        Me.Controls.Add(Me.TabControlMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "BatchCoding"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MelvoVia 批量编码工具"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.TabControlMain.ResumeLayout(False)
        Me.TabPageMain.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.PreviewPic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridViewFiles, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CMS_Main.ResumeLayout(False)
        Me.TabPageCodeTable.ResumeLayout(False)
        Me.TabPageCodeTable.PerformLayout()
        CType(Me.DataGridViewSearchCode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CMS_SearchCode.ResumeLayout(False)
        CType(Me.DataGridViewCodeTable, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CMS_CodeTable.ResumeLayout(False)
        Me.TabPageSettings.ResumeLayout(False)
        Me.TabControlSet.ResumeLayout(False)
        Me.TabPageDB.ResumeLayout(False)
        Me.TabPageDB.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabPageCodeRule.ResumeLayout(False)
        Me.TabPageCodeRule.PerformLayout()
        CType(Me.DataGridViewCodeInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CMS_Code.ResumeLayout(False)
        Me.TabPageCodeOption.ResumeLayout(False)
        Me.TabPageCodeOption.PerformLayout()
        Me.TabPageRename.ResumeLayout(False)
        Me.TabPageRename.PerformLayout()
        Me.TabPageOption.ResumeLayout(False)
        Me.TabPageOption.PerformLayout()
        Me.TabPageCodeLevel.ResumeLayout(False)
        Me.TabPageCodeLevel.PerformLayout()
        CType(Me.DataGridViewCodeLevel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageCheckList.ResumeLayout(False)
        Me.TabPageCheckList.PerformLayout()
        CType(Me.DataGridViewCheckList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageReg.ResumeLayout(False)
        Me.TabPageReg.PerformLayout()
        CType(Me.MyLogo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.TabPageAbout.ResumeLayout(False)
        Me.TabPageAbout.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
