' Holds the state for a Windows Forms window: a SolidWorks Document Manager factory and
' application handle, command, configuration and file-path buffers, two-dimensional string tables
' for column and check settings, and every control the designer places on the form. The controls
' are declared WithEvents, so event handlers are bound to them by name. Array and List fields
' start as Nothing and must be created or sized before they are read or written. The class also
' declares the Win32 ShellExecute function from shell32 for calls into the Windows shell.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports SolidWorks.Interop.swdocumentmgr
Imports Microsoft.Office.Interop
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.Management
Imports System.Security.Cryptography

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class BatchCoding
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A String field with no initializer, so it is Nothing until assigned and stays in memory for
    ''' as long as the form instance lives.
    ''' </summary>
    Private sLicenseKey As String
    ''' <summary>
    ''' Starts as Nothing and must be assigned before the g_dmDocMgr handle can be obtained from it.
    ''' </summary>
    Private g_dmClassFact As SwDMClassFactory
    ''' <summary>
    ''' Typed as the SwDMApplication4 interface, so only members exposed through that interface can
    ''' be called without a cast.
    ''' </summary>
    Private g_dmDocMgr As SwDMApplication4
    Private g_cmd_str As String
    ''' <summary>
    ''' A one-dimensional array that stays Nothing until it is assigned or sized with ReDim, so
    ''' reading its Length or an element before then throws.
    ''' </summary>
    Private g_cmd_list() As String
    ''' <summary>
    ''' Boolean fields start as False, so this flag and g_AddFileOK read False until some code sets
    ''' them.
    ''' </summary>
    Private g_ListFolder As Boolean
    Private g_AddFileOK As Boolean
    ''' <summary>
    ''' Inside this class the name Err resolves to this String field, so the Visual Basic Err object
    ''' has to be written in full as Microsoft.VisualBasic.Information.Err here.
    ''' </summary>
    Private Err As String
    Private g_cfg_list() As String
    ''' <summary>
    ''' A two-dimensional table: ReDim Preserve can only grow its last dimension, so rows are
    ''' usually kept in the second index if the table must grow while keeping its data.
    ''' </summary>
    Private g_FilesList(,) As String
    ''' <summary>
    ''' None of these three lists is created with New, so each one is Nothing until it is built, and
    ''' calling Add or Count on it earlier throws NullReferenceException.
    ''' </summary>
    Private g_FilePath As List(Of String)
    Private g_FileRefCfg As List(Of String)
    Private g_FilePathErr As List(Of String)
    ''' <summary>
    ''' Holds a single path string, Nothing until set, and it is separate from the g_FilePath list.
    ''' </summary>
    Private g_CurrentPath As String
    ''' <summary>
    ''' Unsized String array. Because it is Nothing at first, its bounds come from whatever array is
    ''' first assigned or from the first ReDim.
    ''' </summary>
    Private g_Ver_Rev_Comment() As String
    Private g_TreePath() As String '添加文件树显示路径
#Region "表格列名数组"
    Private g_CustomCol(,) As String  '选项卡配置列表
    Private g_CheckList(,) As String
    Private g_ListCheckTable(,) As String
    ''' <summary>
    ''' Unlike the other tables this one holds Integers, so its cells read 0 until filled, and 0 is
    ''' also a valid column index.
    ''' </summary>
    Private g_CheckColNameTable(,) As Integer  '校审权限列顺序表
    Private g_CodeLevelCol(,) As String      '属性配置列表
    ''' <summary>
    ''' A table name kept as text. If it is ever joined into SQL text it is used exactly as stored.
    ''' </summary>
    Private g_CodeLevelTBName As String  '属性数据表名
    ''' <summary>
    ''' Integer fields start at 0 until assigned, and this group is read as column indexes and
    ''' lengths.
    ''' </summary>
    Private g_CodeStrCol As Integer
    Private g_CodeAddStrCol As Integer
    ''' <summary>
    ''' Starts at 0, so any length taken from it gives an empty span until it is set.
    ''' </summary>
    Private g_CodeRamLen As Integer   '可变更的数字长度
    Private g_btnCol As Integer
    Private g_AsmPrt(,) As String     '装配体零件列表
    ''' <summary>
    ''' A single String rather than an array, so any list it carries has to be packed into one
    ''' value.
    ''' </summary>
    Private g_DGVComboList As String
    Private g_Cutlist(,) As String       '物料代码添加以物料代码截取
#End Region

    ''' <summary>
    ''' Designer container. Components added to it are disposed when the container itself is
    ''' disposed.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

#Region "控件定义"

    ''' <summary>
    ''' Every field in this region is WithEvents, so a method with a Handles clause naming one of
    ''' them is hooked up automatically. Assigning a new control to a field unhooks those handlers
    ''' from the old control and hooks them to the new one.
    ''' </summary>
    Friend WithEvents TabPageRename As System.Windows.Forms.TabPage
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents BC_PathInclude As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents BC_PathExclude As System.Windows.Forms.TextBox
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents BC_PathLevel As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBoxRnOnly As System.Windows.Forms.CheckBox
    Friend WithEvents btnRename As System.Windows.Forms.Button
    Friend WithEvents BC_CodeStrEnable As System.Windows.Forms.CheckBox
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents BC_RefNameOnly As System.Windows.Forms.CheckBox
    Friend WithEvents TabPageCodeTable As System.Windows.Forms.TabPage  '标准件入库
    ''' <summary>
    ''' The button, textbox and button here sit side by side with the code-table grids below, and
    ''' the grids are declared before their columns are added.
    ''' </summary>
    Friend WithEvents BrowsePathCode As System.Windows.Forms.Button
    Friend WithEvents InputExcelCode As System.Windows.Forms.TextBox
    Friend WithEvents btnExcelCode As System.Windows.Forms.Button
    Friend WithEvents btnSearchCode As System.Windows.Forms.Button  '反向查询
    Friend WithEvents DataGridViewCodeTable As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewSearchCode As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn26 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column21 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column22 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column19 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Column20 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn25 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column13 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column14 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column16 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column15 As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' Context menus are declared apart from the grids; each one applies only once it is assigned
    ''' to a control's ContextMenuStrip.
    ''' </summary>
    Friend WithEvents CMS_SearchCode As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItemAddCode As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CMS_CodeTable As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItemDelCode As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents BC_ReplaceReName As System.Windows.Forms.CheckBox
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents BC_PropReName As System.Windows.Forms.CheckBox
    Friend WithEvents BC_Prefix As System.Windows.Forms.TextBox
    Friend WithEvents BC_Suffix As System.Windows.Forms.TextBox
    Friend WithEvents BC_SearchStr As System.Windows.Forms.TextBox
    Friend WithEvents LAB002010 As System.Windows.Forms.Label
    Friend WithEvents BC_NewStr As System.Windows.Forms.TextBox
    Friend WithEvents LAB002011 As System.Windows.Forms.Label
    Friend WithEvents btnSaveRename As System.Windows.Forms.Button
    Friend WithEvents BC_SQLDB As System.Windows.Forms.CheckBox
    Friend WithEvents Set_ComName As System.Windows.Forms.CheckBox
    Friend WithEvents LAB005006 As System.Windows.Forms.Label
    Friend WithEvents MyLogo As System.Windows.Forms.PictureBox
    Friend WithEvents BC_NotResetCode As System.Windows.Forms.CheckBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents BC_CheckCode4 As System.Windows.Forms.CheckBox
    Friend WithEvents txtUser4 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' A plain TextBox holds this value, and the text stays visible unless its PasswordChar or
    ''' UseSystemPasswordChar is set.
    ''' </summary>
    Friend WithEvents txtPassword4 As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents BC_FilterList As System.Windows.Forms.CheckBox
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents BC_NewCodFile As System.Windows.Forms.TextBox
    Friend WithEvents 标识筛选ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column23 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 标记选中ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 选择零件ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 选择部件ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Column10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column8 As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' These three columns are combo-box columns, so a cell value that is not in the column's items
    ''' list raises the grid's DataError event when the cell is shown.
    ''' </summary>
    Friend WithEvents Column17 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Column12 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Column11 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Column9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents BC_NewCodProp As System.Windows.Forms.TextBox
    Friend WithEvents 属性筛选ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 日期过滤ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column18 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Label_ex As System.Windows.Forms.Label

#End Region

    ''' <summary>
    ''' The alias points to the ANSI entry point ShellExecuteA, so the String arguments are
    ''' converted to the system ANSI code page, and characters outside that code page in a path do
    ''' not come through unchanged. In Win32, a return value greater than 32 means success and 32 or
    ''' less is an error code.
    ''' </summary>
    Private Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hwnd As Integer, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Long

End Class
