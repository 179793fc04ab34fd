Imports System.Runtime.InteropServices
Imports Microsoft.Office.Interop

Partial Public Class BatchCoding
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Imports code records from the Excel file named in InputExcelCode and appends only the codes
    ''' the table does not already hold. Nothing is read until G_RegEdition(3) passes, a file is
    ''' named and the user confirms. Each record is checked and inserted on its own, so the work
    ''' happens one row at a time.
    ''' </summary>
    Private Sub btnExcelCode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExcelCode.Click
        If G_RegEdition(3) = False Then
            MsgBox("本操作需管理员高级权限。")
            Exit Sub
        End If
        If InputExcelCode.Text = "" Then
            MsgBox("请先指定要导入的Excel数据文件。")
            Exit Sub
        End If
        Dim c_CodeExist As Boolean
        Dim c_BackInsert As Boolean
        c_CodeExist = False
        c_BackInsert = False
        Err = 0
        Try
            Err = 1
            If MsgBox("该操作将编码表中的数据以追加方式导入。您确定要进行操作？", MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then Exit Sub
            Err = 2
            Dim c_strsql As String
            Dim c_SearchDT As DataTable
            Dim c_ExcelData(,) As String
            ' Reading starts at sheet row 2, column 1, and takes three columns. The first array
            ' index is the column (0 code, 1 file path, 2 configuration) and the second is the
            ' record. So data in rows 2 to 4 gives indexes 0 to 2 in the second dimension.
            c_ExcelData = ReadExcelFile(InputExcelCode.Text, 2, 1, 3)
            If c_ExcelData Is Nothing Then
                MsgBox("读取Excel文件出错，请确认文件内容及格式符合要求。")
                Exit Sub
            End If
            Err = 3
            Dim c_tbName As String
            ' The fixed name is replaced by txtTable only when G_SQLDB is set. The same rule picks
            ' the table in the add and delete handlers and in CreateSQLTable_Code, so all of them
            ' use one table.
            c_tbName = "SK_CodeTable"
            If G_SQLDB Then c_tbName = txtTable.Text
            Dim c_strConnection As String
            ' The connection string is rebuilt from the form's text boxes on each click. Edits to
            ' server, database, user or password take effect without a restart.
            c_strConnection = "Persist Security Info=False;Data Source=" & txtServer.Text & ";Initial Catalog=" & txtDatabase.Text & ";User ID=" & txtUser.Text & ";Password=" & txtPassword.Text
            Dim c_i As Integer
            ' UBound of dimension 2 is the last record index. One record gives 0, so the loop runs
            ' once.
            For c_i = 0 To UBound(c_ExcelData, 2)
                Err = "3-i=" & c_i
                c_CodeExist = False
                ' SqlText doubles single quotes inside the literal, so a code A'B is searched as
                ' N'A''B'. The N prefix keeps Unicode codes intact.
                c_strsql = "SELECT rowid  FROM " & c_tbName & " WHERE (Code = N'" & SqlText(c_ExcelData(0, c_i)) & "') "
                c_SearchDT = G_ExecuteSQL(c_strConnection, c_strsql, "", 1)
                ' A Nothing result from G_ExecuteSQL counts as no match, so that record goes on to
                ' be inserted.
                If Not c_SearchDT Is Nothing Then
                    If c_SearchDT.Rows.Count <> 0 Then
                        c_CodeExist = True
                    End If
                End If
                If c_CodeExist = False Then
                    ' The FileName column is taken from the path with GetRightStr2 and "\".
                    ' HostName, Creator and ComName come from the globals, and DateTime is the
                    ' text form of Now at insert time.
                    c_strsql = "INSERT INTO " & c_tbName & " (Code, FilePath, Config, HostName, DateTime, FileName, Creator, ComName) " & _
                    " VALUES (N'" & SqlText(c_ExcelData(0, c_i)) & "', N'" & SqlText(c_ExcelData(1, c_i)) & "', N'" & SqlText(c_ExcelData(2, c_i)) & "', " & _
                    " N'" & G_HostName & "', N'" & Now & "', N'" & SqlText(GetRightStr2(c_ExcelData(1, c_i), "\", True)) & "', N'" & G_UserName & "', N'" & _
                    G_ComName & "')"
                    G_ExecuteSQL(c_strConnection, c_strsql, "", 1)
                    ' The flag is set once any insert has been issued. A file made only of
                    ' existing codes leaves it False and leads to the "nothing imported" message.
                    c_BackInsert = True
                End If
            Next
            If c_BackInsert = True Then
                MsgBox("编码信息导入完毕！", MsgBoxStyle.Information)
            Else
                MsgBox("没有任何编码信息导入！", MsgBoxStyle.Critical)
            End If
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "导入失败！请检查Excel定义是否有错误。")
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Adds the one code typed in the first row of DataGridViewSearchCode, with the file path taken
    ''' from that row's second cell. It checks G_RegEdition(2), while import and delete check index
    ''' 3.
    ''' </summary>
    Private Sub ToolStripMenuItemAddCode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemAddCode.Click
        If G_RegEdition(2) = False Then
            MsgBox("本操作需管理员高级权限。")
            Exit Sub
        End If
        Err = 0
        Try
            Dim c_strsql As String
            Dim c_SearchDT As DataTable
            Dim c_value(,) As Object
            ' The five slots in dimension 1 are code, path, configuration, host name and
            ' date/time, all for a single record.
            ReDim c_value(4, 0)
            c_value(0, 0) = DataGridViewSearchCode.Rows(0).Cells(0).Value
            ' A Nothing cell compares equal to "" in Visual Basic, so an untouched cell also stops
            ' here.
            If c_value(0, 0) = "" Then
                MsgBox("编码不能为空。")
                Exit Sub
            End If
            Err = 1
            If MsgBox("本操作将编码【" & DataGridViewSearchCode.Rows(0).Cells(0).Value & "】添加入库。您确定要继续进行？", MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then
                Exit Sub
            End If
            Dim c_strConnection, c_tbName As String
            c_tbName = "SK_CodeTable"
            If G_SQLDB Then c_tbName = txtTable.Text
            c_strConnection = "Persist Security Info=False;Data Source=" & txtServer.Text & ";Initial Catalog=" & txtDatabase.Text & ";User ID=" & txtUser.Text & ";Password=" & txtPassword.Text
            ' This uses the same duplicate test as the import. Here a match ends the add with a
            ' message instead of skipping silently.
            c_strsql = "SELECT rowid  FROM " & c_tbName & " WHERE (Code = N'" & SqlText(c_value(0, 0)) & "') "
            c_SearchDT = G_ExecuteSQL(c_strConnection, c_strsql, "", 1)
            If Not c_SearchDT Is Nothing Then
                If c_SearchDT.Rows.Count <> 0 Then
                    MsgBox("编码重复，添加失败！", MsgBoxStyle.Critical)
                    Exit Sub
                End If
            End If
            c_value(1, 0) = DataGridViewSearchCode.Rows(0).Cells(1).Value
            ' A code added by hand always stores an empty configuration.
            c_value(2, 0) = ""
            ' Slots 3 and 4 are not filled after the ReDim, so these defaults apply. The host
            ' comes from G_HostName and the time from Now, which SqlText later turns into text.
            If c_value(3, 0) = "" Then c_value(3, 0) = G_HostName
            If c_value(4, 0) = "" Then c_value(4, 0) = Now
            c_strsql = "INSERT INTO " & c_tbName & " (Code, FilePath, Config, HostName, DateTime, FileName, Creator, ComName) " & _
            " VALUES (N'" & SqlText(c_value(0, 0)) & "', N'" & SqlText(c_value(1, 0)) & "', " & _
            " N'" & SqlText(c_value(2, 0)) & "',  N'" & SqlText(c_value(3, 0)) & "', N'" & SqlText(c_value(4, 0)) & "', N'" & _
            SqlText(GetRightStr2(c_value(1, 0), "\", True)) & "', N'" & G_UserName & "', N'" & G_ComName & "')"
            G_ExecuteSQL(c_strConnection, c_strsql, "", 1)
            MsgBox("编码信息添加完毕！", MsgBoxStyle.Information)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Deletes every grid row whose check box in column 0 is ticked, using the rowid held in column
    ''' 1. It then reruns the code search to refresh the grid.
    ''' </summary>
    Private Sub ToolStripMenuItemDelCode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemDelCode.Click
        If G_RegEdition(3) = False Then
            MsgBox("本操作需管理员高级权限。")
            Exit Sub
        End If
        ' With an empty grid the handler exits without any prompt.
        If DataGridViewCodeTable.Rows.Count = 0 Then Exit Sub
        Try
            ' This first box only warns. The Yes/No box that follows decides whether anything is
            ' deleted.
            MsgBox("警告：删除的编码信息将无法恢复！", MsgBoxStyle.Critical)
            If MsgBox("本操作将删除所有选中的物料数据，删除后将无法恢复。" & vbCrLf & "您确定要进行删除动作？", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Exit Sub
            Dim c_del As Boolean = False
            Dim c_id As Integer
            Dim c_strsql, c_strConnection As String
            Dim c_tbName As String
            c_tbName = "SK_CodeTable"
            If G_SQLDB Then c_tbName = txtTable.Text
            c_strConnection = "Persist Security Info=False;Data Source=" & txtServer.Text & ";Initial Catalog=" & txtDatabase.Text & ";User ID=" & txtUser.Text & ";Password=" & txtPassword.Text
            ' Each ticked row sends its own DELETE. An exception partway through leaves the
            ' earlier deletions in place.
            For i = 0 To DataGridViewCodeTable.Rows.Count - 1
                If DataGridViewCodeTable.Rows(i).Cells(0).Value = True Then
                    c_id = DataGridViewCodeTable.Rows(i).Cells(1).Value
                    c_strsql = " DELETE FROM " & c_tbName & " WHERE (rowid = " & c_id & ") "
                    G_ExecuteSQL(c_strConnection, c_strsql, "", 1)
                    c_del = True
                End If
            Next
            If c_del Then
                MsgBox("选中的记录删除成功。")
                ' The refresh calls the search button's handler directly, passing this event's
                ' sender and arguments.
                btnSearchCode_Click(sender, e)
            Else
                MsgBox("请先勾选要删除的数据。")
            End If
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "错误位置：删除")
            Exit Sub
        End Try
    End Sub

#Region "辅助函数"

    '转义SQL字符串中的单引号
    Private Function SqlText(ByVal value As Object) As String
        ' Appending "" turns Nothing into "" before CStr, and each single quote is doubled. For
        ' example, O'K becomes O''K, ready to sit inside N'...'.
        SqlText = Replace(CStr(value & ""), "'", "''")
    End Function
    '浏览文件
    Private Function ExcelBrowse()
        Try
            Dim c_path As String
            c_path = ""

            Dim c_fileDialog As New OpenFileDialog
            With c_fileDialog
                .Title = "选择数据文件（Excel格式）"
                .Filter = "Excel File (*.xls;*.xlsx;*.xlsm)|*.xls;*.xlsx;*.xlsm|All files (*.*)|*.*"
                .FilterIndex = 1
            End With
            ' On Cancel, c_path stays "", so the caller gets an empty string. A thrown error also
            ' gives "".
            If c_fileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                c_path = c_fileDialog.FileName
            End If
            c_fileDialog.Dispose()
            c_fileDialog = Nothing

            ExcelBrowse = c_path
        Catch ex As Exception
            ExcelBrowse = ""
            MsgBox(ex.Message & vbCrLf & "错误位置：ExcelBrowse")
        End Try
    End Function
    '读取Excel文件，返回字符串数组
    Private Function ReadExcelFile(filepath As String, startRow As Integer, startCol As Integer, ColCount As Integer) As String(,)
        Try
            Dim MyApp As Excel.Application = New Excel.ApplicationClass
            MyApp = CreateObject("Excel.Application")   '创建EXCEL实例
            ' DisplayAlerts set to False stops Excel from showing prompts while the workbook is
            ' opened and closed.
            MyApp.DisplayAlerts = False
            Dim wb As Excel.Workbook = MyApp.Workbooks.Open(filepath)
            Dim sheet As Excel.Worksheet
            ' Only the first worksheet of the workbook is read.
            sheet = wb.Worksheets(1)
            Dim ExcelData(,) As String
            ' Records grow along the last dimension because ReDim Preserve can only resize that
            ' one. That is why each record is a column of this array.
            ReDim ExcelData(ColCount - 1, 0)

            Dim j, n As Integer
            Dim c_InfoValue As String
            ' Reading stops at the first row whose start column is empty. Rows after a gap are
            ' never reached. For example, data in rows 2 to 4 with row 5 blank gives n = 3.
            c_InfoValue = sheet.Cells(startRow, startCol).Value
            n = 0
            Do Until c_InfoValue = ""
                ReDim Preserve ExcelData(ColCount - 1, n)
                For j = 0 To ColCount - 1
                    ExcelData(j, n) = CStr(sheet.Cells(startRow + n, startCol + j).Value)
                Next
                n = n + 1
                c_InfoValue = sheet.Cells(startRow + n, startCol).Value
            Loop

            sheet = Nothing
            wb.Close()
            wb = Nothing
            MyApp.Quit()
            MyApp = Nothing

            ' A sheet whose first data cell is empty holds no records.
            ReadExcelFile = If(n = 0, Nothing, ExcelData)
        Catch ex As Exception
            ReadExcelFile = Nothing
            MsgBox(ex.Message & vbCrLf & "错误位置：ReadExcelFile")
        End Try
    End Function

    ''' <summary>
    ''' Reports whether a database with the given name exists, by asking the server's database
    ''' catalog. It passes "" as the connection to G_ExecuteSQL. A Nothing result, zero rows or any
    ''' exception all give False.
    ''' </summary>
    Private Function TestSQLDB(DBName As String) As Boolean
        TestSQLDB = False
        Try
            Dim c_SearchDT As DataTable
            Dim c_strsql As String

            c_strsql = "Select * From master.dbo.sysdatabases Where Name='" & SqlText(DBName) & "' "
            c_SearchDT = G_ExecuteSQL("", c_strsql, "", 1)

            If Not c_SearchDT Is Nothing Then
                If c_SearchDT.Rows.Count <> 0 Then
                    TestSQLDB = True
                End If
            End If
        Catch ex As Exception
            TestSQLDB = False
        End Try
    End Function
    '添加列
    Private Sub AlterSQLTable(DBName As String, TableName As String, ColumnName As String, DataType As String, Err As String, Optional ByVal strConn As String = "")
        Try
            Dim c_strsql As String
            ' The database, table, column and type are joined into a DBName.dbo.TableName
            ' statement without quoting. Each must already be a valid identifier or type name.
            c_strsql = "Alter Table " & DBName & ".dbo." & TableName & " Add " & ColumnName & " " & DataType
            G_ExecuteSQL(strConn, c_strsql, Err, 1)
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "出错位置：AlterSQLTable")
        End Try
    End Sub
    '创建数据库
    Private Sub CreateSQLDatabase(DatabaseName As String)
        Dim c_Err As String
        c_Err = "CreateSQLDatabase"
        Try
            Dim c_strsql, c_strConnection As String
            c_strConnection = "Persist Security Info=False;Data Source=" & txtServer.Text & ";Initial Catalog=" & txtDatabase.Text & ";User ID=" & txtUser.Text & ";Password=" & txtPassword.Text
            ' The new database name goes into the statement as it stands. The connection opens on
            ' the catalog named in txtDatabase.
            c_strsql = "Create Database " & DatabaseName
            G_ExecuteSQL(c_strConnection, c_strsql, c_Err, 1)
        Catch ex As Exception
            MsgBox(ex.Message & "ERR：CreateSQLDB")
        End Try
    End Sub
    '检测数据表是否存在
    Private Function TestSQLTable(DBName As String, TableName As String) As Boolean
        Dim n As Integer = 0
        TestSQLTable = False
        Dim c_strsql, c_strConnection As String
        Dim c_SearchDT As DataTable
        ' This connection opens on DBName, not on txtDatabase. Any non-Nothing result, even one
        ' with no rows, counts as the table existing, and an exception counts as missing.
        c_strConnection = "Persist Security Info=False;Data Source=" & txtServer.Text & ";Initial Catalog=" & DBName & ";User ID=" & txtUser.Text & ";Password=" & txtPassword.Text
        Try
            c_strsql = "Select * From " & TableName
            c_SearchDT = G_ExecuteSQL(c_strConnection, c_strsql, "", 1)
            If Not c_SearchDT Is Nothing Then
                TestSQLTable = True
            End If
        Catch ex As Exception
            TestSQLTable = False
        End Try
    End Function

    ''' <summary>
    ''' Creates the code table with the columns that the import, add and delete handlers use. The
    ''' rowid identity gives the key that deletion matches on.
    ''' </summary>
    Public Sub CreateSQLTable_Code(DBName As String)
        Dim c_TableName As String
        Dim c_Err As String

        c_TableName = txtTable.Text
        c_Err = "CreateSQLTable"
        Try
            ' The table-name rule matches the one the handlers use, so the table created here is
            ' the one they query.
            If G_SQLDB = False Then c_TableName = "SK_CodeTable"
            Dim c_strsql As String
            ' The statement goes to G_ExecuteSQL with an empty connection string, not the text-box
            ' connection built in the handlers. DateTime is nvarchar, so the Now value is kept as
            ' text.
            c_strsql = " Create table " & c_TableName & "( " & vbCr & _
                    " rowid Int Identity(1,1) Primary Key Not Null, " & vbCr & _
                    " Code nvarchar(50) NULL, " & vbCr & _
                    " FileName nvarchar(100) NULL, " & vbCr & _
                    " Config nvarchar(100) NULL, " & vbCr & _
                    " FilePath nvarchar(255) NULL, " & vbCr & _
                    " Creator nvarchar(100) NULL, " & vbCr & _
                    " HostName nvarchar(100) NULL, " & vbCr & _
                    " DateTime nvarchar(50) NULL, " & vbCr & _
                    " ComName nvarchar(200) NULL " & vbCr & _
                ") "
            G_ExecuteSQL("", c_strsql, c_Err, 1)
        Catch ex As Exception
            MsgBox(ex.Message & "ERR：Code")
        End Try
    End Sub
    ''' <summary>
    ''' Creates the coding cache table under a fixed name. Like the other create methods, it sends
    ''' the statement with an empty connection string and shows its own tag if an exception reaches
    ''' the catch.
    ''' </summary>
    Public Sub CreateSQLTable_Cache(DBName As String)
        Dim c_TableName As String
        Dim c_Err As String

        c_TableName = "SK_CodingCache"
        c_Err = "CreateSQLTable"
        Try
            Dim c_strsql As String
            c_strsql = " Create table " & c_TableName & "( " & vbCr & _
                    " rowid Int Identity(1,1) Primary Key Not Null, " & vbCr & _
                    " Code nvarchar(50) NULL, " & vbCr & _
                    " Creator nvarchar(100) NULL, " & vbCr & _
                    " HostName nvarchar(100) NULL, " & vbCr & _
                    " DateTime nvarchar(50) NULL, " & vbCr & _
                    " DBName nvarchar(200) NULL " & vbCr & _
                " ) "
            G_ExecuteSQL("", c_strsql, c_Err, 1)
        Catch ex As Exception
            MsgBox(ex.Message & "ERR：Cache")
        End Try
    End Sub
    Public Sub CreateSQLTable_Options(DBName As String)
        Dim c_TableName As String
        Dim c_Err As String

        c_TableName = "SK_CodingOptions"
        c_Err = "CreateSQLTable"
        Try
            Dim c_strsql As String
            ' This table has no key or identity column, so the schema itself does not stop
            ' duplicate option rows.
            c_strsql = " Create table " & c_TableName & "( " & vbCr & _
                    " OptionName nvarchar(50) NULL, " & vbCr & _
                    " OptionValue nvarchar(2000) NULL, " & vbCr & _
                    " ComName nvarchar(100) NULL " & vbCr & _
                ") "
            G_ExecuteSQL("", c_strsql, c_Err, 1)
        Catch ex As Exception
            MsgBox(ex.Message & "ERR：Options")
        End Try
    End Sub
    Public Sub CreateSQLTable_CheckList(DBName As String)
        Dim c_TableName As String
        Dim c_Err As String

        c_TableName = "SK_CheckList"
        c_Err = "CreateSQLTable"
        Try
            Dim c_strsql As String
            ' The check list table also has only nullable text columns and no key.
            c_strsql = " Create table " & c_TableName & "( " & vbCr & _
                    " MatchedRule nvarchar(200) NULL, " & vbCr & _
                    " MatchedValue nvarchar(200) NULL, " & vbCr & _
                    " CorrespondingValue nvarchar(200) NULL, " & vbCr & _
                    " ActualValue nvarchar(200) NULL, " & vbCr & _
                    " TBName nvarchar(200) NULL, " & vbCr & _
                    " ComName nvarchar(100) NULL " & vbCr & _
                ") "
            G_ExecuteSQL("", c_strsql, c_Err, 1)
        Catch ex As Exception
            MsgBox(ex.Message & "ERR：CheckList")
        End Try
    End Sub
    Public Sub CreateSQLTable_SQLTableColumn(DBName As String)
        Dim c_TableName As String
        Dim c_Err As String

        c_TableName = "SK_SQLTableColumn"
        c_Err = "CreateSQLTable"
        Try
            Dim c_strsql As String
            c_strsql = " Create table " & c_TableName & "( " & vbCr & _
                    " TBName nvarchar(200) NULL, " & vbCr & _
                    " TBColumn nvarchar(4000) NULL, " & vbCr & _
                    " ComName nvarchar(100) NULL " & vbCr & _
                ") "
            G_ExecuteSQL("", c_strsql, c_Err, 1)
        Catch ex As Exception
            MsgBox(ex.Message & "ERR：Column")
        End Try
    End Sub
    ''' <summary>
    ''' ID here is a plain nullable int, not an identity, so its values come from whatever inserts
    ''' the rows.
    ''' </summary>
    Public Sub CreateSQLTable_CodeLevel(DBName As String)
        Dim c_TableName As String
        Dim c_Err As String

        c_TableName = "SK_CodeLevelTable"
        c_Err = "CreateSQLTable"
        Try
            Dim c_strsql As String
            c_strsql = " Create table " & c_TableName & "( " & vbCr & _
                    " ID int NULL, " & vbCr & _
                    " CLevel nvarchar(2) NULL, " & vbCr & _
                    " ParentLevel nvarchar(1000) NULL, " & vbCr & _
                    " ChildrenID nvarchar(20) NULL, " & vbCr & _
                    " ChildrenLevel nvarchar(100) NULL, " & vbCr & _
                    " LevelCode nvarchar(20) NULL, " & vbCr & _
                    " CodePrefix nvarchar(50) NULL, " & vbCr & _
                    " SequenceLen nvarchar(2) NULL, " & vbCr & _
                    " TBName nvarchar(50) NULL, " & vbCr & _
                    " ComName nvarchar(100) NULL " & vbCr & _
                ") "
            G_ExecuteSQL("", c_strsql, c_Err, 1)
        Catch ex As Exception
            MsgBox(ex.Message & "ERR：CodeLevel")
        End Try
    End Sub

#End Region

End Class
