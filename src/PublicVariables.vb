Imports System.Data.SqlClient
Imports System.Data.SQLite
Imports Microsoft.Win32
Imports System.Security.Cryptography

''' <summary>
''' Shared state, text helpers, the data layer and the licence check used across the form.
''' </summary>
Public Module PublicVariables

#Region "公共变量"
    Public G_winName As String = "MelvoVia 批量编码工具"
    Public G_Version As String = "2.0"
    Public About_SK As String = "MelvoVia 批量编码工具" & vbCrLf & vbCrLf &
        "列出SOLIDWORKS零件和装配体，按数据库中的编码规则生成编码，" & vbCrLf &
        "将编码和规则列写入文件的自定义属性，并在保持装配体和工程图参考的同时重命名文件。"
    Public G_HostName As String = ""
    Public G_UserName As String = Environment.UserName
    Public G_ComName As String = ""
    ''' <summary>
    ''' These four fields build the default SQL Server connection in G_ExecuteSQL, and GetSettings,
    ''' GetRegInfo and the save button copy them from the form.
    ''' </summary>
    Public G_serverName As String = ""
    Public G_dbName As String = ""
    Public G_SKSQLName As String = ""
    Public G_dbUser As String = ""
    Public G_dbPassword As String = ""
    Public G_SQLDB As Boolean = False
    Public G_DBConnOK As Boolean = False
    ''' <summary>
    ''' GetSettings sets this True once its connection checks pass, and tests it again before
    ''' loading the column grid.
    ''' </summary>
    Public G_OptionOK As Boolean = False
    '查询数据库：0服务器，1数据库，2用户，3密码，4表名，5编码列
    Public G_dbInfo3(5) As String
    '0列号，1字段名，2选中的值
    Public G_tbNameCol3(,) As String
    Public G_tbInitCol3(,) As String
    Public G_tbOutValueCol3(,) As String
    Public G_SearchWin3() As String
    Public G_SearchOK As Boolean = False
    Public G_SksInfo As String = ""
    ''' <summary>
    ''' GetRegValue opens this subkey of HKEY_CURRENT_USER and creates it empty when it is absent;
    ''' RegLoad reads its key from the parent path instead.
    ''' </summary>
    Public G_SKSoftware As String = "Software\MelvoVia\BatchCoding"
    '网页地址：源文件中未给出，以下为占位地址
    Public G_MainPage As String = "https://www.example.com/"
    Public G_MoreInfo As String = "https://www.example.com/"
    '体验版加载的编码定义所属公司标识
    Public G_EX_SK As String = "MelvoVia"
    ''' <summary>
    ''' Separates the fields of a stored column row and wraps each dropdown list entry; Split treats
    ''' all three characters as one separator.
    ''' </summary>
    Public G_sign_str As String = "|#|"
    '本地数据库文件，位于程序目录
    Public G_SQLiteFile As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "BatchCoding.db")
#End Region

#Region "授权变量"
    ''' <summary>
    ''' IsReg resets this on every call, and while it is False GetSettings loads only the column
    ''' rows stored under G_EX_SK.
    ''' </summary>
    Public G_RegOK As Boolean = False
    Public G_RegEdition(3) As Boolean
    Public G_RegType As String = ""
    Public G_SN As String = ""
    Public G_SN_Name As String = "BatchCodingSN"
    Public G_SN_Str As String = ""
    Public G_SaveSN As Boolean = False
    Public G_Trial As Boolean = True
    Public G_LicTest As Boolean = False
    Public G_AutoWorksLic As Boolean = False
    ''' <summary>
    ''' RegLoad fills this from the machine name and a network address, then fills G_SWSN from
    ''' G_SOFT_ID followed by this value.
    ''' </summary>
    Public G_MCID As String = ""
    Public G_SWSN As String = ""
    Public G_SOFT_ID As String = "MelvoVia-BatchCoding"
    Public NoRegStr As String = "【免费体验版】"
    ''' <summary>
    ''' Module fields are initialized in declaration order, so this line and the next need G_Version
    ''' and G_winName declared above them.
    ''' </summary>
    Public G_VersionNew As String = G_Version
    Public G_Description As String = G_winName
#End Region

#Region "字符串函数"
    '第一个符号左侧的字符；没有该符号时返回原字符串（空值返回空字符串）
    Public Function GetLeftStr(ByVal str As String, ByVal sign As String, Optional ByVal IgnoreCase As Boolean = True) As String
        ' InStr is 1-based, so Left keeps i-1 characters: GetLeftStr("ab|cd", "|") finds i=3 and
        ' returns "ab". With IgnoreCase set, a sign made of letters matches in either case.
        Dim i As Integer = InStr(1, str, sign, If(IgnoreCase, CompareMethod.Text, CompareMethod.Binary))
        If i = 0 Then Return If(str, "")
        Return Strings.Left(str, i - 1)
    End Function

    '第一个符号右侧的字符；没有该符号时返回原字符串（空值返回空字符串）
    Public Function GetRightStr(ByVal str As String, ByVal sign As String, Optional ByVal IgnoreCase As Boolean = True) As String
        Dim i As Integer = InStr(1, str, sign, If(IgnoreCase, CompareMethod.Text, CompareMethod.Binary))
        If i = 0 Then Return If(str, "")
        ' Mid starts after the whole sign: for "ab|#|cd" and "|#|", i=3, and Mid from 6 gives
        ' "cd".
        Return Mid(str, i + Len(sign))
    End Function

    '最后一个符号左侧的字符；没有该符号时返回原字符串（空值返回空字符串）
    Public Function GetLeftStr2(ByVal str As String, ByVal sign As String, Optional ByVal IgnoreCase As Boolean = True) As String
        ' A start of -1 makes InStrRev search from the end, so GetLeftStr2("a.b.c", ".") finds i=4
        ' and returns "a.b".
        Dim i As Integer = InStrRev(str, sign, -1, If(IgnoreCase, CompareMethod.Text, CompareMethod.Binary))
        If i = 0 Then Return If(str, "")
        Return Strings.Left(str, i - 1)
    End Function

    '最后一个符号右侧的字符；没有该符号时返回原字符串（空值返回空字符串）
    Public Function GetRightStr2(ByVal str As String, ByVal sign As String, Optional ByVal IgnoreCase As Boolean = True) As String
        Dim i As Integer = InStrRev(str, sign, -1, If(IgnoreCase, CompareMethod.Text, CompareMethod.Binary))
        If i = 0 Then Return If(str, "")
        Return Mid(str, i + Len(sign))
    End Function

    '两个符号之间的字符；缺少任一符号时返回空
    Public Function GetStrIn2Sign(ByVal str As String, ByVal sign1 As String, ByVal sign2 As String) As String
        Dim i As Integer = InStr(str, sign1)
        If i = 0 Then Return ""
        ' The search for sign2 starts after sign1, so both signs can be the same. For "x[ab]y"
        ' with "[" and "]", i=2, j=5 and Mid(str, 3, 2) gives "ab".
        Dim j As Integer = InStr(i + Len(sign1), str, sign2)
        If j = 0 Then Return ""
        Return Mid(str, i + Len(sign1), j - i - Len(sign1))
    End Function

    '左侧用填充字符补足到指定长度：FormatStr("9", 3, "9") = "999"
    Public Function FormatStr(ByVal str As String, ByVal length As Integer, ByVal fill As String) As String
        ' A string already at the given length or longer comes back whole, so "1234" with length 3
        ' stays "1234". StrDup repeats only the first character of fill.
        If Len(str) >= length Then Return str
        Return StrDup(length - Len(str), fill) & str
    End Function

    '整数补零到指定长度：FormatInt(12, 3) = "012"
    Public Function FormatInt(ByVal value As Integer, ByVal length As Integer) As String
        Return FormatStr(CStr(value), length, "0")
    End Function

    ''' <summary>
    ''' A "/" or ":" sign is a format character, so Format puts the culture's date or time separator
    ''' there. An empty sign gives yyyyMMdd.
    ''' </summary>
    Public Function GetDateStr(ByVal d As Date, ByVal sign As String) As String
        Return Format(d, "yyyy" & sign & "MM" & sign & "dd")
    End Function
#End Region

#Region "数据库"
    ''' <summary>
    ''' Runs a statement and returns its rows (an empty table for a statement without rows), or
    ''' Nothing on an error. Single-machine mode runs every mode but 8 on the local SQLite file,
    ''' whatever connection string is given; shared mode and mode 8 run on SQL Server, on strConn or
    ''' on the main connection when strConn is "". On an error mode 1 reports it when err names the
    ''' place; mode 2 stays silent. values fill the parameters @p0, @p1, ...
    ''' </summary>
    Public Function G_ExecuteSQL(ByVal strConn As String, ByVal sql As String, ByVal err As String, ByVal mode As Integer, ByVal ParamArray values() As Object) As DataTable
        ' Mode 2 passes an empty place, so QuerySQLite shows nothing; every other mode passes err
        ' through.
        If mode <> 8 And G_SQLDB = False Then Return QuerySQLite(sql, If(mode = 2, "", err), values)
        Try
            If strConn = "" Then strConn = "Persist Security Info=False;Data Source=" & G_serverName & ";Initial Catalog=" & G_dbName & ";User ID=" & G_dbUser & ";Password=" & G_dbPassword
            Return RunSQL(New SqlConnection(strConn), sql, values)
        Catch ex As Exception
            If mode <> 2 And err <> "" Then MsgBox(ex.Message & vbCrLf & "错误位置：" & err)
            ' A failure gives Nothing, while a statement that ran without rows gives an empty
            ' table, so callers test for Nothing first.
            Return Nothing
        End Try
    End Function

    '本地SQLite查询，出错返回Nothing；err给出位置时提示错误
    Public Function QuerySQLite(ByVal sql As String, ByVal err As String, ByVal ParamArray values() As Object) As DataTable
        Try
            ' SQLiteText strips the T-SQL N prefixes, so the same statement text works on both
            ' databases.
            Return RunSQL(New SQLiteConnection("Data Source=" & G_SQLiteFile), SQLiteText(sql), values)
        Catch ex As Exception
            If err <> "" Then MsgBox(ex.Message & vbCrLf & "错误位置：" & err)
            Return Nothing
        End Try
    End Function

    '本地SQLite执行，成功返回True；dbFile为空时使用程序目录下的数据库
    Public Function ExecuteSQLite(ByVal sql As String, ByVal err As String, ByVal dbFile As String, ByVal ParamArray values() As Object) As Boolean
        Try
            If dbFile = "" Then dbFile = G_SQLiteFile
            RunSQL(New SQLiteConnection("Data Source=" & dbFile), SQLiteText(sql), values)
            Return True
        Catch ex As Exception
            If err <> "" Then MsgBox(ex.Message & vbCrLf & "错误位置：" & err)
            Return False
        End Try
    End Function

    '在连接上执行语句，values依次填入参数@p0、@p1……，返回结果行
    Private Function RunSQL(ByVal conn As Common.DbConnection, ByVal sql As String, ByVal values() As Object) As DataTable
        Using conn
            conn.Open()
            Dim cmd As Common.DbCommand = conn.CreateCommand()
            cmd.CommandText = sql
            ' An empty ParamArray has UBound -1, so a call without values adds no parameters.
            ' Values bind by position: values(0) becomes @p0.
            For i As Integer = 0 To UBound(values)
                Dim p As Common.DbParameter = cmd.CreateParameter()
                p.ParameterName = "@p" & i
                p.Value = values(i)
                cmd.Parameters.Add(p)
            Next
            Dim dt As New DataTable
            ' Load also accepts a statement that returns no rows and leaves the table empty, which
            ' is what DELETE, INSERT and CREATE calls get back.
            dt.Load(cmd.ExecuteReader())
            Return dt
        End Using
    End Function

    ''' <summary>
    ''' SQLite has no T-SQL N'...' literal: the N before a quote outside any literal is dropped,
    ''' and text inside literals ('' included) is left as it is.
    ''' </summary>
    Private Function SQLiteText(ByVal sql As String) As String
        Dim sb As New System.Text.StringBuilder
        Dim inText As Boolean = False
        For i As Integer = 0 To sql.Length - 1
            Dim c As Char = sql(i)
            ' Each quote flips inText, so a doubled quote inside a literal flips twice and stays
            ' inside. In N'O''Brien', the letters after '' still count as literal text.
            If c = "'"c Then
                inText = Not inText
            ElseIf Not inText And (c = "N"c Or c = "n"c) And i + 1 < sql.Length Then
                ' The N is dropped only when a quote follows and no letter, digit or underscore
                ' comes before it, so "(TBName = N'BC_MainTable')" becomes "(TBName =
                ' 'BC_MainTable')". OrElse guards sql(i-1) when i=0.
                If sql(i + 1) = "'"c And (i = 0 OrElse Not (Char.IsLetterOrDigit(sql(i - 1)) Or sql(i - 1) = "_"c)) Then Continue For
            End If
            sb.Append(c)
        Next
        Return sb.ToString
    End Function

    '读取编码选项（SK_CodingOptions）；ShowErr为True时提示读取错误
    Public Sub GetOption(ByVal OptionName As String, ByRef OptionValue As String, Optional ByVal ShowErr As Boolean = False)
        ' A matching row overwrites the ByRef OptionValue, while no row or a failed query leaves
        ' it unchanged. VB copies a property argument such as txtServer2.Text in and writes it
        ' back after the call. Only the first row is read, whatever its ComName.
        Dim dt As DataTable = G_ExecuteSQL("", "SELECT OptionValue FROM SK_CodingOptions WHERE OptionName = @p0", "GetOption", If(ShowErr, 1, 2), OptionName)
        If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then OptionValue = dt.Rows(0)(0).ToString
    End Sub

    Public Sub SetOption(ByVal OptionName As String, ByVal OptionValue As String)
        ' Every row with this name is deleted first, whatever its ComName, so one row per name is
        ' left, and the new row carries the current G_ComName.
        G_ExecuteSQL("", "DELETE FROM SK_CodingOptions WHERE OptionName = @p0", "SetOption", 1, OptionName)
        G_ExecuteSQL("", "INSERT INTO SK_CodingOptions (OptionName, OptionValue, ComName) VALUES (@p0, @p1, @p2)", "SetOption", 1, OptionName, OptionValue, G_ComName)
    End Sub

    '读取本地选项（SK_Options）
    Public Sub GetOptionSQLite(ByVal ParaName As String, ByRef ParaValue As String)
        ' Errors are silent and leave ParaValue unchanged. GetSettings creates SK_Options instead
        ' of reading when the table is absent.
        Dim dt As DataTable = QuerySQLite("SELECT ParaValue FROM SK_Options WHERE ParaName = @p0", "", ParaName)
        If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then ParaValue = dt.Rows(0)(0).ToString
    End Sub

    Public Sub SetOptionSQLite(ByVal ParaName As String, ByVal ParaValue As String)
        ExecuteSQLite("DELETE FROM SK_Options WHERE ParaName = @p0", "SetOptionSQLite", "", ParaName)
        ' DBName records G_dbName as it is at the time of the call, and the save button writes its
        ' first local options before it updates G_dbName from the form.
        ExecuteSQLite("INSERT INTO SK_Options (ParaName, ParaValue, DBName) VALUES (@p0, @p1, @p2)", "SetOptionSQLite", "", ParaName, ParaValue, G_dbName)
    End Sub

    '数据库版本：SK_Version中记录的最高主版本号，没有记录时为0
    Public Function G_VerCheck() As Integer
        G_VerCheck = 0
        ' This always reads the local SQLite file, even in shared mode. A missing table gives
        ' Nothing and the result 0.
        Dim dt As DataTable = QuerySQLite("SELECT Version FROM SK_Version", "")
        If dt Is Nothing Then Exit Function
        For Each r As DataRow In dt.Rows
            ' Val reads the leading number and Int drops the fraction, so rows "1.5" then "2.3"
            ' give 1 and then 2. Text with no leading number reads as 0.
            If Val(r(0).ToString) > G_VerCheck Then G_VerCheck = Int(Val(r(0).ToString))
        Next
    End Function
#End Region

#Region "授权"
    ''' <summary>
    ''' Reads the stored key (HKEY_CURRENT_USER\Software\MelvoVia, as SaveSN2 writes it), fills the
    ''' IDs shown on the registration tab and checks the key with IsReg.
    ''' </summary>
    Public Sub RegLoad()
        Try
            Dim mac As String = ""
            For Each nic As Net.NetworkInformation.NetworkInterface In Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces()
                ' The first interface whose address is neither empty nor "000000000000" is used.
                ' If none qualifies, mac keeps the last interface's value.
                mac = nic.GetPhysicalAddress().ToString()
                If mac <> "" And mac <> "000000000000" Then Exit For
            Next
            G_MCID = HashID(Environment.MachineName & mac)
            G_SWSN = HashID(G_SOFT_ID & G_MCID)
            Dim key As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\MelvoVia")
            G_SN = ""
            If key IsNot Nothing Then G_SN = CStr(key.GetValue(G_SN_Name, ""))
            '统一授权（G_AutoWorksLic）与单机注册码使用同一校验，均不通过
            IsReg(G_SN, "")
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "错误位置：RegLoad")
        End Try
    End Sub

    '由文本得到的16位标识码，如 1A2B-3C4D-5E6F-7A8B
    Private Function HashID(ByVal str As String) As String
        Dim b() As Byte = MD5.Create().ComputeHash(System.Text.Encoding.UTF8.GetBytes(str))
        ' Only the first 8 of the 16 MD5 bytes are kept. BitConverter writes them as uppercase
        ' hex, which gives 16 characters cut into four groups.
        Dim s As String = BitConverter.ToString(b, 0, 8).Replace("-", "")
        Return s.Substring(0, 4) & "-" & s.Substring(4, 4) & "-" & s.Substring(8, 4) & "-" & s.Substring(12, 4)
    End Function

    ''' <summary>
    ''' The key scheme is not part of this program's files, so no key passes: G_RegOK and every
    ''' G_RegEdition stay False whatever key is given, and the program runs as the free trial.
    ''' </summary>
    Public Function IsReg(ByVal sn As String, ByVal x As String) As Boolean
        G_RegOK = False
        For i As Integer = 0 To UBound(G_RegEdition)
            G_RegEdition(i) = False
        Next
        Return G_RegOK
    End Function
#End Region

End Module
