' Runs the connection-test, licence-registration and company-name controls of the BatchCoding
' form, plus the storage and sorting helpers behind them. Test_Click checks up to three SQL Server
' connections through TestDB. The local SQLite tables are created and altered through
' CreateSQLOptions, CreateSQLCodeTable and AlterSQLTable, and AlterSQLTable sends the change to
' Update_SQL instead when G_SQLDB is set. The registration handlers share global state: IsReg or
' RegLoad sets G_RegOK, the handler reads it afterwards, and then it reruns Main_Load to refresh
' the form. Sort2DAdv sorts a 2D string array by several keys by reordering a row-index array with
' the recursive QSort.
Imports System.Text.Encoding
Imports Microsoft.Win32
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.FileIO
Imports SolidWorks.Interop.swdocumentmgr

Partial Public Class BatchCoding
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Tests each enabled database in turn, in the order coding, duplicate-check and query, and
    ''' reports one combined result. A company name is required first, because it is stored in
    ''' G_ComName for display elsewhere.
    ''' </summary>
    Private Sub Test_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Test.Click
        Dim server As String = txtServer.Text
        Dim dbname As String = txtDatabase.Text
        Dim user As String = txtUser.Text
        Dim pwd As String = txtPassword.Text

        G_ComName = TextComNeme.Text
        If G_ComName = "" Then
            MsgBox("请填入您的公司名称，以便在软件界面显示。")
            Exit Sub
        End If


        ' If none of the three database checkboxes is ticked, there is nothing to test.
        If BC_SQLDB.Checked = False And BC_CheckCode2.Checked = False And BC_CheckCode3.Checked = False Then
            MsgBox("未启用任何数据库，无需进行连接测试操作。", vbInformation)
            Exit Sub
        End If


        Dim S1 As Boolean = True
        If BC_SQLDB.Checked Then
            ' The conditions are joined with And, so this prompt only appears when all four
            ' primary fields are empty. Any partly filled set goes on to TestDB.
            If user.Length = 0 And dbname.Length = 0 And server.Length = 0 And pwd.Length = 0 Then
                MsgBox("请将信息填写完整！", vbInformation, "连接数据库失败！")
                Exit Sub
            End If


            ' popmsg is False so TestDB shows no dialog of its own; this handler reports the
            ' result instead. A failure here exits at once, so the second and third connections
            ' are not tried.
            S1 = TestDB(server, dbname, user, pwd, False)
            If S1 = False Then
                MsgBox("连接编码数据库失败！", vbInformation)
                Exit Sub
            End If
        End If

        Dim S2 As Boolean = True
        If BC_CheckCode2.Checked Then
            ' The second connection is tested only when all four of its fields are filled.
            ' Otherwise S2 stays True and counts as a pass.
            If txtServer2.Text <> "" And txtDatabase2.Text <> "" And txtUser2.Text <> "" And txtPassword2.Text <> "" Then
                server = txtServer2.Text
                dbname = txtDatabase2.Text
                user = txtUser2.Text
                pwd = txtPassword2.Text
                S2 = TestDB(server, dbname, user, pwd, False)
            End If
        End If

        Dim S3 As Boolean = True
        If BC_CheckCode3.Checked Then
            ' Uses the same rule as the second connection: any empty field skips the test and
            ' leaves S3 True.
            If txtServer3.Text <> "" And txtDatabase3.Text <> "" And txtUser3.Text <> "" And txtPassword3.Text <> "" Then
                server = txtServer3.Text
                dbname = txtDatabase3.Text
                user = txtUser3.Text
                pwd = txtPassword3.Text
                S3 = TestDB(server, dbname, user, pwd, False)
            End If
        End If

        ' Only the first failing flag is reported, checked in the order S1, S2, S3.
        If S1 = True And S2 = True And S3 = True Then
            MsgBox("连接数据库成功！", vbInformation)
        Else
            If S1 = False Then
                MsgBox("连接【编码数据库】失败！", vbCritical)
            ElseIf S2 = False Then
                MsgBox("连接【查重数据库】失败！", vbCritical)
            ElseIf S3 = False Then
                MsgBox("连接【查询数据库】失败！", vbCritical)
            End If
        End If



    End Sub

    ''' <summary>
    ''' Returns True only if a connection built from the four values opens successfully. The
    ''' connection is closed right away and no query is run. When popmsg is True, the outcome is
    ''' also shown in a message box.
    ''' </summary>
    Private Function TestDB(ByVal server As String, ByVal Database As String, ByVal User As String, ByVal Password As String, Optional ByVal popmsg As Boolean = True) As Boolean
        TestDB = False
        Dim sqlCnt As SqlClient.SqlConnection = Nothing
        Try
            ' Uses the short keywords server/uid/pwd/database. Update_SQL builds its connection
            ' strings with the long forms Data Source, Initial Catalog and so on instead.
            Dim connStr As String = "server=" + server + ";uid=" + User + ";pwd=" + Password + ";database=" + Database
            sqlCnt = New SqlConnection(If(connStr, ""))

            sqlCnt.Open()
            TestDB = True
            sqlCnt.Close()
            If popmsg Then
                MsgBox("连接数据库 【" + server + "】 及实例 【" + Database + " 】成功！", vbInformation)
            End If

        Catch ex As Exception
            TestDB = False
            ' Closes a connection that may have been created before Open failed.
            If sqlCnt IsNot Nothing Then sqlCnt.Close()
            If popmsg Then
                MsgBox("连接数据库失败！" + vbLf + ex.Message)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Treats the table as present when QuerySQLite returns a non-Nothing DataTable for a select of
    ''' all its rows. Any exception, such as a missing table, gives False.
    ''' </summary>
    Private Function TestSQLiteTable(ByVal TableName As String) As Boolean
        TestSQLiteTable = False
        Try
            Dim sqlstr = "Select * From " + TableName
            Dim dt As DataTable = QuerySQLite(sqlstr, "")
            If dt IsNot Nothing Then TestSQLiteTable = True
        Catch ex As Exception
            TestSQLiteTable = False
        End Try
    End Function

    ''' <summary>
    ''' Creates the key/value options table in SQLite. Errors, including the table already existing,
    ''' are shown in a message box tagged with this method's name and are not rethrown.
    ''' </summary>
    Private Sub CreateSQLOptions()
        Try

            Dim str = "Create Table SK_Options ( " & vbCr &
            " ParaName nvarchar(200), " & vbCr &
            " ParaValue nvarchar(200), " & vbCr &
            " DBName nvarchar(100) " & vbCr &
            ") "
            ExecuteSQLite(str, "", "")
        Catch ex As Exception
            MsgBox(ex.Message + vbCrLf + "CreateSQLOptions")
        End Try
    End Sub

    ''' <summary>
    ''' COLLATE NOCASE makes SQLite compare the code, file name, configuration and path columns
    ''' case-insensitively, so lookups on them ignore letter case.
    ''' </summary>
    Private Sub CreateSQLCodeTable()
        Try
            Dim str = "Create Table SK_CodeTable ( " & vbCr &
                " Code nvarchar(50) COLLATE NOCASE, " & vbCr &
                " FileName nvarchar(100) COLLATE NOCASE, " & vbCr &
                " Config nvarchar(100) COLLATE NOCASE, " & vbCr &
                " FilePath nvarchar(255) COLLATE NOCASE, " & vbCr &
                " Creator nvarchar(100), " & vbCr &
                " HostName nvarchar(100), " & vbCr &
                " DateTime nvarchar(50), " & vbCr &
                " ComName nvarchar(200), " & vbCr &
                " DBName nvarchar(100) " & vbCr &
                " ) "
            ExecuteSQLite(str, "", "")
        Catch ex As Exception
            MsgBox(ex.Message + vbCrLf + "CreateSQLCodeTable")
        End Try
    End Sub

    ''' <summary>
    ''' Builds "Alter Table [T] &lt;AlterType&gt; [Col] &lt;type&gt;". AlterType defaults to "Add",
    ''' and callers may pass "ALTER COLUMN". On SQL Server the statement runs as is. On SQLite,
    ''' changing a column of SK_CodeLevelTable needs a table rebuild instead.
    ''' </summary>
    Private Sub AlterSQLTable(ByVal DBName As String, ByVal TableName As String, ByVal ColumnName As String, ByVal ColTypeLen As String, Optional ByVal AlterType As String = "Add")

        Dim sqlstr As String
        Dim SubName As String = "AlterSQLTable"
        Try
            sqlstr = "Alter Table [" + TableName + "] " + AlterType + " [" + ColumnName + "] " + ColTypeLen
            If G_SQLDB Then
                ' An empty dbname makes Update_SQL use the primary connection fields and the
                ' G_SKSQLName catalog.
                Update_SQL("", sqlstr, SubName)
            Else


                ' SQLite has no ALTER COLUMN, so this column change is done in three steps: rename
                ' the old table, create a fresh one with the new definition, then copy the rows
                ' across.
                If AlterType = "ALTER COLUMN" And TableName = "SK_CodeLevelTable" Then

                    sqlstr = "Alter Table [" + TableName + "] Rename to [" + TableName + "_OLD_TBNAME]"
                    ExecuteSQLite(sqlstr, "", "")
                    ' The rename has freed the name, so CreateSQLTable_CodeLevel builds the table
                    ' again from its current definition.
                    If Not TestSQLTable(G_dbName, "SK_CodeLevelTable") Then CreateSQLTable_CodeLevel(G_dbName)

                    ' The column list is fixed. Both the old and the new table must have these ten
                    ' columns for the copy to succeed.
                    sqlstr = "Insert into [" + TableName + "] Select ID,CLevel,ParentLevel,ChildrenID,ChildrenLevel,LevelCode,CodePrefix,SequenceLen,TBName,ComName From [" + TableName + "_OLD_TBNAME]"
                    ExecuteSQLite(sqlstr, "", "")

                    sqlstr = "Drop Table [" + TableName + "_OLD_TBNAME]"
                    ExecuteSQLite(sqlstr, "", "")
                Else
                    ExecuteSQLite(sqlstr, "", "")
                End If

            End If
        Catch ex As Exception
            MsgBox(ex.Message + vbCrLf + "错误位置：升级")
        End Try
    End Sub

    ''' <summary>
    ''' Runs a SQL statement on SQL Server. It connects with the primary form fields and G_SKSQLName
    ''' when dbname is empty, and with the second set of fields and the given dbname otherwise.
    ''' </summary>
    Private Sub Update_SQL(ByVal dbname As String, ByVal sqlStr As String, ByVal ErrPlace As String)
        Dim sqlConnetion As SqlConnection = Nothing
        Try
            Dim sqlConn As SqlClient.SqlConnection = Nothing

            Dim connStr As String = "Persist Security Info=False;Data Source=" + txtServer.Text + ";Initial Catalog=" + G_SKSQLName + ";User ID=" + txtUser.Text + ";Password=" + txtPassword.Text
            If dbname <> "" Then
                connStr = "Persist Security Info=False;Data Source=" + txtServer2.Text + ";Initial Catalog=" + dbname + ";User ID=" + txtUser2.Text + ";Password=" + txtPassword2.Text
            End If

            Dim ds As New DataSet()
            sqlConnetion = New SqlConnection(connStr)
            sqlConnetion.Open()
            Dim comm As New SqlCommand(sqlStr, sqlConnetion)

            Dim da As SqlDataAdapter = New SqlDataAdapter(comm)
            ' Fill runs the command. Any rows it returns are loaded into a local DataSet and then
            ' dropped, so this method is only useful for its side effects.
            da.Fill(ds)
            sqlConnetion.Close()
            sqlConnetion.Dispose()
        Catch ex As Exception
            If sqlConnetion IsNot Nothing Then sqlConnetion.Dispose()
            ' The failure is rethrown with "ERR=SQL" added to the message, so the caller's catch
            ' shows where it came from.
            Throw New Exception(ex.Message + "ERR=SQL")
        End Try

    End Sub

    ''' <summary>
    ''' Sorts the array in place into ascending order by exchange. Each pass i swaps any later
    ''' smaller element into slot i, which takes O(n²) comparisons. The same array is also returned.
    ''' For example, {"b","a","c"}: at i=0, "b"&gt;"a" swaps to {"a","b","c"}, and no further swaps
    ''' follow.
    ''' </summary>
    Public Function QuickSort(ByVal Arr() As String) As String()
        Dim i, J, n As Object
        Dim iMaxIndex As Object
        iMaxIndex = UBound(Arr)
        For i = 0 To iMaxIndex - 1
            For J = i + 1 To iMaxIndex
                If Arr(i) > Arr(J) Then
                    n = Arr(i)
                    Arr(i) = Arr(J)
                    Arr(J) = CStr(n)
                End If
            Next
        Next i
        Return Arr
    End Function

    ''' <summary>
    ''' Col_Order holds (column, direction) pairs, where direction 0 means ascending. For example,
    ''' {1,0,2,1} sorts by column 1 ascending, and then, within runs of equal column-1 values, by
    ''' column 2 descending. ArrIn itself is never reordered; only Positions is, and the output is
    ''' copied through it.
    ''' </summary>
    Public Function Sort2DAdv(ByVal ArrIn(,) As String, ByVal Col_Order() As Integer, Optional ByVal FirstRow As Boolean = False, Optional ByVal LastRow As Boolean = False) As String(,)
        Try
            ' 基于快速排序算法，QUICKSORT 方法
            ' 在二维数组中对任意行（单行，第一行，最后一行）的数值顺序（递减或递增）进行排序调整,该方法比冒泡排序要快，最优时间N*log(N)，最差N*N；空间复杂度logN或者N，冒泡为1
            ' （冒泡排序，如果已排序好，会很快（一次遍历），冒泡排序最优时间复杂度为：O(n)
            ' 也可以理解为第一行的不同数值决定的列的顺序，在第二个数值相同时，再由第二行的不同数值决定，以此类推
            ' 参数说明：
            ' ArrIn = 二维输入数组
            ' Col_Order（）= 整数型一维数组（数组元素为2，4，6，... 例如 排序的顺序为 3，5，2，1，4 则该数组的值为（3,1,5,2,2,0,1,0,4,1）,如果为0，则按递增排序
            ' 2D 阵列
            ' FirstRow 是可选的 Boolean 值 — 忽略 2D 阵列的第一行（如标头）
            ' LastRow 是可选的 Boolean 值 — assume 需要忽略 2D 阵列的最后一行
            ' 例如
            ' arrInAll = Sort2DAdv(arrInAll, [{1, 0, 2, 0}], True, False)
            '------------------------------------
            If ArrIn.Length = 0 Then Return Nothing
            ' Sort_Cols is the last index of Col_Order, so the key loop below visits indices 2, 4,
            ' … up to it.
            Dim Sort_Cols As Integer = Col_Order.Length - 1
            Dim StartRow As Integer = 0
            If FirstRow = True Then StartRow = 1
            Dim End_Row As Integer = ArrIn.GetUpperBound(0)
            If LastRow Then End_Row = End_Row - 1 ' 必须忽略最后一行
            Dim TotalCols As Integer = ArrIn.GetUpperBound(1)
            ' Positions(k) is the source row that will end up at output row k. With FirstRow set,
            ' Positions(0) keeps its default of 0, which matches the header copied to row 0 of the
            ' output.
            Dim Positions(End_Row) As Integer
            Dim MarkedRows(End_Row) As Integer

            ' 初始化长度为 End_Row + 1 的整数数组
            ' 用“beginning positions”…0, 1, 2, ..., End_Row 来填充
            ' 该数组保留了每行原始的 "position"。
            Dim Start_Row As Integer
            For Start_Row = StartRow To End_Row
                Positions(Start_Row) = Start_Row
                MarkedRows(Start_Row) = 0      ' & 然后我们已经完成了对此行的排序
            Next Start_Row

            ' 在第一列上按顺/逆序排序
            Dim Order As Boolean = True
            If Col_Order(1) <> 0 Then
                Order = False ' 递减排序,
            End If

            ' The whole data range is sorted by the first key before any tie groups can be found.
            QSort(ArrIn, Positions, Col_Order(0), StartRow, End_Row, Order) ' 在第一列进行排序（排序前已有顺序的列）
            ' 快速排序
            Dim Col_Ind, First_In_Set, Next_First_In_Set As Integer
            Dim Order_In_Col As Boolean
            ' For each further key, the rows are scanned for runs that are equal on the previous
            ' key, and each run is sorted by this key.
            For Col_Ind = 2 To Sort_Cols Step 2
                First_In_Set = StartRow
                Next_First_In_Set = StartRow

                Order_In_Col = True
                If Col_Order(Col_Ind + 1) <> 0 Then
                    Order_In_Col = False
                End If

                ' The GoTo below loops back here to extend the current run while the previous-key
                ' value matches the row above. A row marked -1 always starts a new run, even when
                ' its value matches. This keeps group boundaries set by earlier keys from merging.
                Do While Next_First_In_Set < End_Row
NxtFirstInSet:
                    Next_First_In_Set = Next_First_In_Set + 1

                    If Next_First_In_Set <= End_Row Then
                        ' 查找如果未排序或已感知旧集合的顺序，
                        ' 则标记新集合的第一个条目
                        If Comparer.Default.Compare(ArrIn(Positions(Next_First_In_Set), Col_Order(Col_Ind - 2)), ArrIn(Positions(Next_First_In_Set - 1), Col_Order(Col_Ind - 2))) = 0 _
                                                                    AndAlso MarkedRows(Next_First_In_Set) <> -1 Then GoTo NxtFirstInSet
                    End If

                    ' 已到新集合末尾，请根据此列再次排序此集合中的行
                    ' 此处仅在多个行加入集合时排序

                    If (Next_First_In_Set - First_In_Set) > 1 Then
                        ' Only the run First_In_Set..Next_First_In_Set-1 is reordered, so rows
                        ' never cross group boundaries.
                        QSort(ArrIn, Positions, Col_Order(Col_Ind), First_In_Set, Next_First_In_Set - 1, Order_In_Col)
                    End If

                    If (Next_First_In_Set <= End_Row) Then
                        ' Marks the start of the next run so that later key passes keep this
                        ' boundary.
                        MarkedRows(Next_First_In_Set) = -1  ' 不排序此行，因为它将是集合中的第一个
                        First_In_Set = Next_First_In_Set
                    End If

                Loop
            Next Col_Ind

            ' The output keeps the ignored trailing row, so it has the same row count as the
            ' input.
            Dim Last_Row_All As Integer = End_Row
            If LastRow Then Last_Row_All = End_Row + 1


            ' 使用已排序的索引数组设置输出数组
            Dim Col_Ind_All, Row_In_All As Integer
            Dim ArrOut(Last_Row_All, TotalCols) As String
            ' 首先，复制标题
            If FirstRow Then
                For Col_Ind_All = 0 To TotalCols
                    ArrOut(0, Col_Ind_All) = ArrIn(0, Col_Ind_All)
                Next
            End If

            ' 然后，复制已排序的行
            For Row_In_All = StartRow To End_Row
                For Col_Ind_All = 0 To TotalCols
                    ArrOut(Row_In_All, Col_Ind_All) = ArrIn(Positions(Row_In_All), Col_Ind_All)
                Next
            Next

            ' 最后，复制结尾行
            If LastRow Then
                For Col_Ind_All = 0 To TotalCols
                    ArrOut(End_Row + 1, Col_Ind_All) = ArrIn(End_Row + 1, Col_Ind_All)
                Next
            End If
            Return ArrOut

        Catch ex As Exception
            Throw New Exception(ex.Message + vbCrLf + "--Sort2DAdv" + vbCrLf)
        End Try
    End Function


    ''' <summary>
    ''' Sorts Positions(Low..High) by column Key of the rows they point to, using a two-pointer
    ''' partition around a randomly chosen pivot value, then recurses on each side. Arrays are
    ''' reference types, so the reordering is visible to the caller.
    ''' </summary>
    Private Sub QSort(ByVal ArrIn(,) As String, <Runtime.InteropServices.Out()> ByVal Positions() As Integer, ByVal Key As Integer, ByVal Low As Integer, ByVal High As Integer, Optional ByVal Order As Boolean = True)
        Try
            ' 将以 2D 阵列（在整数阵列：位置中指定的指定首选项）中指定列进行排序
            ' ArrIn 是二维数组（基于ArrIn中的提供的整数Key值作为按哪列数值排序）
            ' Positions = 数组大小为 End_Row + 1。开始时，每行均处于初始“位置”。
            '             通过 QSort 来回传递，以便 Qsort 对 Positions 数组重新排序，在原始行位置中反映已排序的顺序。
            ' Key = 排序顺序中“Positions”的对应列
            ' Low = “Low”行位置（因为排序可能很快）
            ' High = 排序时的“High”行位置
            ' Order = Order 是一个布尔值 （True / False), 如果等于True,则  （顺序）升序，如果等于False，则 （顺序）降序

            ' 本程序利用随机数来确定基准元素，而不是简单的选择第一个数组元素。 
            ' 一般来说，随机选择基准元素始终是最正确的方法，它谱写出的程序要快于总是选择第一个元素作为基准元素的作法，而且，它也能更快地避开
            ' 那些出现得概率并不大的最坏情况（假如初始待排序数组已经有序，我们的程序将仍然如以前表现的那么糟糕）。
            ' 不过，随机数的生成操作较之于两个数的赋值操作需要更多的机器指令，所以在程序中使用随机数也并非绝对合算。

            Dim I As Integer = Low
            Dim J As Integer = High
            ' Seeding from a fresh GUID hash gives each recursive call its own seed rather than
            ' one based on the clock.
            Dim objRandom As Random = New Random(System.Guid.NewGuid().GetHashCode())
            ' 随机获取一个元素作为基准元素
            Dim Math_Key As String = ArrIn(Positions(objRandom.Next(Low, High + 1)), Key)

            ' 越大越靠后 Key （对应的 Key 值越大）将越靠近数组末；越小越靠前 Key（对应的 Key 值越小）将越靠近数组首
            Dim SetEQ1 As Integer = -1
            Dim SetEQ2 As Integer = 1

            ' In descending order the comparison results the pointers move on are swapped, so
            ' larger keys gather on the left.
            If Order = False Then
                SetEQ1 = 1  '从小到大  ' 注意：如果按键相同则按[位置-1对列表进行顺序排序
                SetEQ2 = -1 '从大到小
            End If

            Do Until I > J  ' 当 I <= J 时（如果 I = J，则可交换它们的内容，但不是强制的，本程序我们选择强制交换）
                ' 左指针右移（即如果左指针所指对象的 Key 值 > Math_key ，则循环右移左指针
                While (Comparer.Default.Compare(ArrIn(Positions(I), Key), Math_Key) = SetEQ1 AndAlso I < High)
                    I = I + 1
                End While

                ' 右指针左移（即如果待排序数组尾部 Key 值 < Math_key ，则循环左移右指针
                While (Comparer.Default.Compare(ArrIn(Positions(J), Key), Math_Key) = SetEQ2 AndAlso J > Low)
                    J = J - 1
                End While

                ' Swapping at I = J is allowed. It moves both pointers past each other, which ends
                ' the loop.
                If I <= J Then ' I 小于或等于 J，交换内容
                    ' 交换行位置数组中的连续位置，因为基于当前的按键值，这两行的位置应该交换。Order 则按当前列的顺序决定，
                    ' True 为按顺序排序，False 为按倒序排序
                    Dim Swap_Val As Integer = Positions(I)
                    Positions(I) = Positions(J)
                    Positions(J) = Swap_Val
                    I = I + 1      ' 指针向中间收拢
                    J = J - 1
                End If
            Loop

            ' 如果分界线前面仍有多个元素，那么使用递归调用，重复刚才的比较和交换过程
            If J > Low Then QSort(ArrIn, Positions, Key, Low, J, Order)

            ' 如果分界线后面有多个元素，那么使用递归调用，重复刚才的比较和交换过程
            If I < High Then QSort(ArrIn, Positions, Key, I, High, Order)
            Return
        Catch ex As Exception
            Throw New Exception(ex.Message + vbCrLf + "--QSort" + vbCrLf)
        End Try
    End Sub

    ''' <summary>
    ''' Returns a new array with the rows in reverse order. For example, with 3 rows, output row 0
    ''' is input row 2 and output row 2 is input row 0. The input array is left unchanged.
    ''' </summary>
    Private Function Sort_2D_Rev(ByVal a(,) As String) As String(,)
        ' Reverse the row order to bottom to top of a 2 dimensional array
        Dim Last_Row As Long = UBound(a, 1)
        Dim Last_Col As Long = UBound(a, 2)
        Dim r, c As Long
        Dim aOut(Last_Row, Last_Col) As String
        For r = 0 To Last_Row
            For c = 0 To Last_Col
                aOut(r, c) = a(Last_Row - r, c)
            Next
        Next
        Return aOut
    End Function


    ''' <summary>
    ''' Compares two bubble sorts on copies of the same 1000 random arrays of 10 values. The plain
    ''' version always makes 9 passes per array, so its count is 9000. The second stops after the
    ''' first pass with no swaps, so its count is at most 9000.
    ''' </summary>
    Private Shared Sub Main(ByVal args() As String)
        Dim i As Integer = 0, k As Integer = 0, t As Integer
        Dim bigArr As Integer()() = New Integer(999)() {}

        ''创建1000个10个元素的随机数组
        Dim r As Random = New Random()
        For k = 0 To bigArr.Length - 1

            Dim arr As Integer() = New Integer(9) {}
            For j As Integer = 0 To arr.Length - 1
                arr(j) = r.[Next](1000)
            Next
            bigArr(k) = arr
        Next

        ''拷贝数组
        Dim bigArr2 As Integer()() = New Integer(999)() {}
        For j As Integer = 0 To bigArr.Length - 1

            bigArr2(j) = New Integer(9) {}
            bigArr(j).CopyTo(bigArr2(j), 0)
        Next

        ''开始冒泡排序
        '冒泡法排序
        For k1 As Integer = 0 To bigArr.Length - 1

            For k2 As Integer = 1 To bigArr(k1).Length - 1

                For k3 As Integer = 0 To bigArr(k1).Length - 2

                    If bigArr(k1)(k3) > bigArr(k1)(k3 + 1) Then
                        t = bigArr(k1)(k3)
                        bigArr(k1)(k3) = bigArr(k1)(k3 + 1)
                        bigArr(k1)(k3 + 1) = t
                    End If
                Next
                i += 1
            Next
        Next
        Console.WriteLine("对1000个长度为10的随机数组使用【冒泡排序算法】排序总次数：/t" & i)


        Dim j1 As Integer = 0
        '冒泡法排序，改进的冒泡排序算法
        Dim isContinue As Boolean = True
        For k1 As Integer = 0 To bigArr2.Length - 1

            For k2 As Integer = 1 To bigArr2(k1).Length - 1
                isContinue = True
                For k3 As Integer = 0 To bigArr2(k1).Length - 2

                    If bigArr2(k1)(k3) > bigArr2(k1)(k3 + 1) Then
                        t = bigArr2(k1)(k3)
                        bigArr2(k1)(k3) = bigArr2(k1)(k3 + 1)
                        bigArr2(k1)(k3 + 1) = t
                        '发生了交换，isContinue置为false
                        isContinue = False
                    End If
                Next
                j1 += 1
                '如果没有发生交换，则排序完成
                If isContinue Then
                    Exit For
                End If
            Next
        Next
        Console.WriteLine("对1000个长度为10的随机数组使用【改进的冒泡排序算法】排序总次数：/t" & j1)
    End Sub

    ''' <summary>
    ''' Changes the licence mode after confirmation. Reverting the checkbox below raises this event
    ''' again, but by then G_AutoWorksLic matches the restored state, so the check at the top exits.
    ''' New_SN being checked also blocks the change.
    ''' </summary>
    Private Sub S_AutoWorksLic_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles S_AutoWorksLic.CheckedChanged

        Try
            If G_LicTest = False Then Exit Sub

            If G_AutoWorksLic = S_AutoWorksLic.Checked Then Exit Sub

            If New_SN.Checked Then Exit Sub

            If MsgBox("您确定要修改授权方式？", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then
                If S_AutoWorksLic.Checked Then
                    S_AutoWorksLic.Checked = False
                Else
                    S_AutoWorksLic.Checked = True
                End If
                Exit Sub
            End If

            ' The new mode is saved before verification. G_SaveSN stays True through the re-check
            ' and Main_Load, and is reset to False at the end.
            SetOptionSQLite("S_AutoWorksLic", S_AutoWorksLic.CheckState)
            G_AutoWorksLic = S_AutoWorksLic.Checked
            G_SaveSN = True
            Threading.Thread.Sleep(100)
            ' When the box is unchecked, the code in SN is verified through IsReg. When it is
            ' checked, RegLoad runs instead. Either path leaves its verdict in G_RegOK.
            If S_AutoWorksLic.Checked = False Then
                IsReg(SN.Text, "")
            Else
                RegLoad()
            End If

            If G_RegOK Then
                MsgBox("授权验证有效。")
            Else
                MsgBox("授权验证无效。")

            End If

            Main_Load(sender, e)
            G_SaveSN = False
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Switches SN between editable and read-only, and changes the button caption to match.
    ''' </summary>
    Private Sub New_SN_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles New_SN.CheckedChanged
        If New_SN.Checked Then
            SN.ReadOnly = False
            New_SN.Text = "输入注册码"
        Else
            SN.ReadOnly = True
            New_SN.Text = "修改注册码"
        End If
    End Sub

    ''' <summary>
    ''' Despite its name, this runs on Click. The caption text acts as the state: "点击修改" unlocks the
    ''' name box, and the other caption saves the name. Saving updates G_ComName, stores it in
    ''' SQLite, and rebuilds the machine ID and SW SN fields with the company name as a prefix.
    ''' </summary>
    Private Sub Set_ComName_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Set_ComName.Click
        If Set_ComName.Text = "点击修改" Then
            TextComNeme.ReadOnly = False
            Set_ComName.Text = "点击保存"
            Set_ComName.ForeColor = Color.DarkRed
        Else
            TextComNeme.ReadOnly = True
            Set_ComName.Text = "点击修改"
            Set_ComName.ForeColor = Color.DarkBlue
            G_ComName = TextComNeme.Text
            SetOptionSQLite("ComName", TextComNeme.Text)
            TextMachID.Text = G_ComName + "-" + G_MCID
            TextSWSN.Text = G_ComName + "-" + G_SWSN
        End If
        ' Clears Checked so that only the caption text tracks the edit state.
        Set_ComName.Checked = False
    End Sub

    ''' <summary>
    ''' Registers only after the user has unlocked SN and entered a code. IsReg sets G_RegOK, and
    ''' the saving step depends on the code's first letter.
    ''' </summary>
    Private Sub Reg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Reg.Click


        If New_SN.Checked = False Then
            MsgBox("请先修改注册码，再点击注册。")
            Exit Sub
        End If

        If SN.Text = "" Then
            MsgBox("请输入注册码，再进行注册。")
            Exit Sub
        End If

        Threading.Thread.Sleep(200)
        IsReg(SN.Text, "")

        If G_RegOK Then

            MsgBox("授权验证有效。")
            ' Codes starting with "P" go to SaveSN. Any other code runs Clear and then SaveSN2.
            If Strings.Left(SN.Text, 1) = "P" Then
                SaveSN()
            Else
                Clear()
                SaveSN2()
            End If

            ' The company name is also written through SetOption when G_RegEdition(3) is set and
            ' the SQL database option is on.
            If G_RegEdition(3) And BC_SQLDB.Checked Then
                SetOption("ComName", TextComNeme.Text)
            End If
            Dim Item As String = "NewReg"
            Main_Load(sender, e)
            SN.ReadOnly = True
            New_SN.Checked = False
        Else
            MsgBox("授权验证无效。")
        End If
    End Sub

    Private Sub SaveSN()
        Try

        Catch ex As Exception
            MsgBox(ex.Message + vbCrLf + "错误位置：SaveSN")
        End Try
    End Sub

    Private Sub Clear()
        Try

        Catch ex As Exception
            MsgBox(ex.Message + vbCrLf + "错误位置：Clear")
        End Try
    End Sub

    ''' <summary>
    ''' Stores the trimmed code in a subkey under HKEY_CURRENT_USER, creating the subkey if it is
    ''' missing, with G_SN_Name as the value name. It then records the registration as a row in
    ''' SK_Version.
    ''' </summary>
    Private Sub SaveSN2()
        Try
            Dim key As RegistryKey
            key = My.Computer.Registry.CurrentUser
            Dim subKey As RegistryKey
            subKey = key.OpenSubKey("Software\MelvoVia", True)
            If subKey Is Nothing Then
                subKey = key.CreateSubKey("Software\MelvoVia")
            End If
            subKey.SetValue(G_SN_Name, SN.Text.Trim)
            G_SN_Str = SN.Text.Trim

            ' Single quotes are doubled so the text values stay valid inside SQL string literals.
            Dim sqlstr As String = "INSERT INTO SK_Version (Version, Description, SN, Mark, Date, Company) " &
                " VALUES (" &
                "'" & Replace(G_VersionNew, "'", "''") & "', " &
                "'" & Replace(G_Description, "'", "''") & "', " &
                "'" & Replace(SN.Text, "'", "''") & "', " &
                "'" & G_Trial & "', " &
                "'" & GetDateStr(Now, "-") & "', " &
                "'" & Replace(G_ComName, "'", "''") & " ')"
            ExecuteSQLite(sqlstr, "DataBakRecord", "")

        Catch ex As Exception
            MsgBox(ex.Message + vbCrLf + "错误位置：SaveSN2")
        End Try
    End Sub

    ''' <summary>
    ''' Fills the ID fields from globals, with the company name as a prefix. SN is cleared when G_SN
    ''' is empty.
    ''' </summary>
    Private Sub TextInfoLoad()
        Try
            TextSoftID.Text = G_SOFT_ID
            TextMachID.Text = G_ComName + "-" + G_MCID
            TextSWSN.Text = G_ComName + "-" + G_SWSN
            If G_SN <> "" Then
                SN.Text = G_SN
            Else
                SN.Text = ""
            End If
        Catch ex As Exception
            MsgBox(ex.Message + vbCrLf + "错误位置：TextInfoLoad")
        End Try
    End Sub

    Private Sub ButtonGetID_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonGetID.Click

        ' The order matters: RegLoad runs first, then TextInfoLoad copies G_SN into SN, so IsReg
        ' checks the code that was just loaded.
        RegLoad()
        TextInfoLoad()
        IsReg(SN.Text, "")
        If G_RegOK Then
            MsgBox("授权验证有效。")
            Main_Load(sender, e)
        Else
            MsgBox("授权验证无效。")
        End If
    End Sub

    Private Sub LinkReg_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkReg.LinkClicked

        ' ShowDialog blocks this form until the registration page is closed.
        Dim fr As New RegPage
        fr.ShowDialog()

    End Sub

    Private Sub PictureBoxMain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBoxMain.Click
        ' Process.Start opens G_MainPage with the system's default handler.
        Process.Start(G_MainPage)
    End Sub

    Private Sub LinkMore_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkMore.LinkClicked
        Process.Start(G_MoreInfo)
    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        Process.Start(G_MainPage)
    End Sub

    ''' <summary>
    ''' Disposes the designer components only on an explicit dispose. The base Dispose runs in
    ''' Finally, so it is always called.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub


End Class
