' Wraps a single OleDbConnection shared by every query and command method, so one of the OpenDB
' variants must succeed before commands run, and CloseDB ends the session. The open methods differ
' only in which Modcon connection string they apply. Write helpers each start a transaction,
' commit on success and roll back on an OleDbException. Caught database errors go through
' ErrorMessage, which appends to an XML log and shows a dialog, and callers get False or Nothing
' instead of an exception.
Imports System.Data.SqlClient
Imports System.Data
Imports System.Data.OleDb
Public Class ClassData
    Dim m_Connection As New OleDbConnection
    Private strServer, strUser, strPassWord, strDatabase As String
    ''' <summary>
    ''' Written into the user column of each XML error log row, separately from the operator name
    ''' passed to ErrorMessage.
    ''' </summary>
    Public strUserID As String

    Public ReadOnly Property ActiveConnection() As OleDbConnection
        Get
            ActiveConnection = m_Connection
        End Get
    End Property

#Region "属性操作"
    Public Property Server() As String
        Get
            Server = strServer
        End Get
        Set(ByVal Value As String)
            strServer = Value
        End Set
    End Property
    Public Property User() As String
        Get
            User = strUser
        End Get
        Set(ByVal Value As String)
            strUser = Value
        End Set
    End Property
    Public Property PassWord() As String
        Get
            PassWord = strPassWord
        End Get
        Set(ByVal Value As String)
            strPassWord = Value
        End Set
    End Property
    Public Property DataBase() As String
        Get
            DataBase = strDatabase
        End Get
        Set(ByVal Value As String)
            strDatabase = Value
        End Set
    End Property
#End Region


#Region "连接数据库"
    '错误信息
    Private Sub ErrorMessage(ByVal errInfo As System.Data.OleDb.OleDbException, ByVal mModule As String, ByVal mUserID As String, Optional ByVal showMsg As Boolean = True)
        Dim tmpErrMessage As String

        ' The dialog shows the mUserID argument, which callers pass as "DBA" or as "DBA" followed
        ' by the SQL text.
        tmpErrMessage = "数据库发生异常在模块" & errInfo.Source & "," & vbCrLf & "操作员:" & mUserID & vbCrLf & "错误内容:" & errInfo.Message & vbCrLf & "错误等级:" & vbCrLf

        '将错误写入日志文件
        On Error Resume Next
        ' Under On Error Resume Next, a missing log file or errLog table makes the logging steps
        ' fail silently, and the dialog still appears.
        Dim sErrDS As New DataSet
        Dim sErrDR As DataRow
        sErrDS.ReadXml(System.AppDomain.CurrentDomain.DynamicDirectory & "errlog.xml")
        ' Columns are filled by position (timestamp, the strUserID field, then the exception
        ' message), so the errLog table's first three columns must follow this order.
        sErrDR = sErrDS.Tables("errLog").NewRow
        sErrDR.Item(0) = Format(Now, "yyyy-MM-dd HH:mm:ss")
        sErrDR.Item(1) = strUserID
        sErrDR.Item(2) = errInfo.Message
        sErrDS.Tables("errLog").Rows.Add(sErrDR)
        sErrDS.WriteXml(System.AppDomain.CurrentDomain.DynamicDirectory & "errlog.xml")

        ' Callers in this class never pass showMsg, so every error logged here also shows a
        ' critical message box.
        If showMsg Then
            MsgBox(tmpErrMessage, MsgBoxStyle.Critical, "数据警告")
        End If
    End Sub

    '打开数据库
    Public Function OpenDB() As Boolean
        Dim strConnect As String
        Try
            strConnect = Modcon.ConnectString
            ' An empty connection string skips opening but still returns True, so True does not
            ' guarantee an open connection.
            If strConnect <> "" Then
                ' Setting ConnectionString or calling Open on an already-open connection raises
                ' InvalidOperationException, which this Catch does not handle, so call CloseDB
                ' before switching variants.
                m_Connection.ConnectionString = strConnect
                m_Connection.Open()
            End If

        Catch OleDbExceptionErr As System.Data.OleDb.OleDbException
            ErrorMessage(OleDbExceptionErr, "数据库", "DBA")
            Return False
        End Try
        Return True
    End Function

    '打开数据库
    Public Function OpenDBLocal() As Boolean
        Dim strConnect As String
        Try
            strConnect = Modcon.ConnectStringLocal
            If strConnect <> "" Then
                m_Connection.ConnectionString = strConnect
                m_Connection.Open()
            End If

        Catch OleDbExceptionErr As System.Data.OleDb.OleDbException
            ErrorMessage(OleDbExceptionErr, "数据库", "DBA")
            Return False
        End Try
        Return True
    End Function


    '打开数据库
    Public Function OpenDBSSL() As Boolean
        Dim strConnect As String
        Try
            strConnect = Modcon.ConnectStringSSL
            If strConnect <> "" Then
                m_Connection.ConnectionString = strConnect
                m_Connection.Open()
            End If

        Catch OleDbExceptionErr As System.Data.OleDb.OleDbException
            ErrorMessage(OleDbExceptionErr, "数据库", "DBA")
            Return False
        End Try
        Return True
    End Function

    '关闭数据库
    Public Sub CloseDB()
        ' Acts only on the Open state, so calling it twice or before opening does nothing.
        If m_Connection.State = ConnectionState.Open Then
            m_Connection.Close()
        End If
    End Sub
#End Region

    Public Function GetDataReader(ByVal sSqlQuery As String) As OleDbDataReader

        Dim sSqlComm As New OleDbCommand(sSqlQuery, m_Connection) 'OleDbCommand对象
        Try
            ' CommandBehavior.Default leaves the connection open when the reader closes; callers
            ' must close the reader and check for Nothing, which follows a logged OleDbException.
            GetDataReader = sSqlComm.ExecuteReader(CommandBehavior.Default)
        Catch OleDbExceptionErr As System.Data.OleDb.OleDbException
            ErrorMessage(OleDbExceptionErr, "数据库", "DBA")
            Return Nothing
        End Try
    End Function

    '****************************************
    '函数名称：GetDataAdapter
    '功    能：根据传入的sql语句得到一个对应的DataAdapter
    '输    入：相应的sql语句,字符串
    '输    出：相应的参数
    '****************************************
    Public Function GetDataAdapter(ByVal sSql As String) As System.Data.OleDb.OleDbDataAdapter
        ' Only SelectCommand is set, bound to the shared connection; the adapter carries no
        ' insert, update or delete commands.
        Dim sAdapter As New OleDbDataAdapter

        '初始化DataAdapater对象
        sAdapter.SelectCommand = New OleDbCommand(sSql, m_Connection)
        GetDataAdapter = sAdapter
    End Function

    '****************************************
    '函数名称：ExecuteCommand
    '功    能：向数据库执行insert、update、delete语句
    '输    入：相应的sql语句,字符串
    '输    出：成功执行返回真，否则为假
    '****************************************
    Public Function ExecuteCommand(ByVal sSqlCommand As String) As Boolean

        ' BeginTransaction runs while the command is built, before Try, so a closed connection
        ' throws out of this method instead of returning False.
        Dim cmd As New System.Data.OleDb.OleDbCommand(sSqlCommand, m_Connection, m_Connection.BeginTransaction())
        Try
            cmd.ExecuteNonQuery()
            cmd.Transaction.Commit()
            Return True
        Catch sqlEx As System.Data.OleDb.OleDbException
            cmd.Transaction.Rollback()
            ' Appending the SQL to "DBA" makes the dialog show the failing statement after the
            ' operator label, e.g. "DBAdelete from t".
            ErrorMessage(sqlEx, "数据库", "DBA" & sSqlCommand)
            Return False
        End Try
    End Function

    Public Function ExecuteScalar(ByVal sSqlCommand As String) As String

        Dim cmd As New System.Data.OleDb.OleDbCommand(sSqlCommand, m_Connection, m_Connection.BeginTransaction())
        Try
            Dim sResult As String
            Dim oResult As Object = cmd.ExecuteScalar
            ' DBNull leaves sResult as Nothing, and a query with no rows also yields Nothing;
            ' other values convert implicitly, e.g. 5 becomes "5".
            If Not IsDBNull(oResult) Then sResult = oResult
            cmd.Transaction.Commit()
            Return sResult
        Catch sqlEx As System.Data.OleDb.OleDbException
            cmd.Transaction.Rollback()
            ErrorMessage(sqlEx, "数据库", "DBA" & sSqlCommand)
            Return Nothing
        End Try
    End Function

    '****************************************
    '函数名称：GetDateSet
    '功    能：根据传入的sql语句得到DataSet
    '输    入：相应的sql语句,字符串
    '输    出：相应的dataset,数据集
    '****************************************
    Public Function GetDateSet(ByVal sSql As String, ByVal strDataSetName As String) As DataSet
        Dim sDset As New DataSet
        Dim sDadpter As New OleDbDataAdapter

        sDadpter = GetDataAdapter(sSql)
        ' Fill opens the connection itself if it is closed and restores its state afterwards; the
        ' result table is named strDataSetName, and errors reach the caller uncaught.
        sDadpter.Fill(sDset, strDataSetName)
        Return sDset
    End Function

    '****************************************
    '函数名称：GetDateSetNoName
    '功    能：根据传入的sql语句得到DataSet,但不根据表名
    '输    入：相应的sql语句,字符串
    '输    出：相应的dataset,数据集
    '****************************************
    Public Function GetDateSetNoName(ByVal sSql As String) As DataSet
        Dim sDset As New DataSet
        Dim sDadpter As New OleDbDataAdapter

        sDadpter = GetDataAdapter(sSql)
        sDadpter.Fill(sDset)
        Return sDset
    End Function


    '执行sql语句
    Public Function ExecuteCommandEx(ByVal sSql As String, ByVal ParamArray mPars() As OleDb.OleDbParameter) As Boolean
        Dim sqlCmd As New OleDbCommand(sSql, m_Connection, _
                   m_Connection.BeginTransaction())

        Try
            Dim i As Integer

            ' An empty ParamArray has UBound -1, so the loop is skipped; OleDb binds by position,
            ' so mPars must follow the placeholder order in sSql.
            For i = 0 To UBound(mPars)
                sqlCmd.Parameters.Add(mPars(i))
            Next

            sqlCmd.ExecuteNonQuery()
            sqlCmd.Transaction.Commit()
            Return True
        Catch oleEx As OleDbException
            sqlCmd.Transaction.Rollback()
            ErrorMessage(oleEx, "数据库", "DBA")
            Return False
        Catch ex As Exception
            ' Non-database errors still roll the transaction back before being rethrown unchanged.
            sqlCmd.Transaction.Rollback()
            Throw
        End Try
    End Function

    '执行sql语句
    Public Function ExecuteCommandEx_Picture(ByVal sSql As String, ByVal ParamStr As String, ByVal bt As Byte()) As Boolean
        Dim sqlCmd As New OleDbCommand(sSql, m_Connection, _
                   m_Connection.BeginTransaction())
        Try
            Dim i As Integer
            ' Binds the whole byte array as a single binary parameter named ParamStr, matched to
            ' the statement's placeholder by position.
            sqlCmd.Parameters.Add(ParamStr, OleDbType.Binary).Value = bt
            sqlCmd.ExecuteNonQuery()
            sqlCmd.Transaction.Commit()
            Return True
        Catch oleEx As OleDbException
            sqlCmd.Transaction.Rollback()
            ErrorMessage(oleEx, "数据库", "DBA")
            Return False
        End Try
    End Function
End Class
