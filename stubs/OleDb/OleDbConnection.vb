' Stand-in for the Access engine (ACE/Jet through System.Data.OleDb), which Mono does not
' implement. The Access file is an SQLite database; the work is handed on to Mono.Data.Sqlite.
' Only what the program calls: a connection opened from its connection string, its transaction,
' and the error that ClassData catches.
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Public Property ConnectionString As String
        Friend Sqlite As SqliteConnection
        Private Pending As OleDbTransaction

        Public Sub New()
        End Sub

        Public Sub New(ByVal connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        Public ReadOnly Property State As ConnectionState
            Get
                If Sqlite Is Nothing Then Return ConnectionState.Closed
                Return Sqlite.State
            End Get
        End Property

        ' Opens the file named by "data source=" (a Windows path: "\" is turned to "/"), as ACE
        ' does only for an Access provider and only when the file is there.
        Public Sub Open()
            If State = ConnectionState.Open Then Throw New InvalidOperationException("The connection was not closed. The connection's current state is open.")
            Dim Settings As New Common.DbConnectionStringBuilder With {.ConnectionString = ConnectionString}
            Dim Provider As Object = "", Path As Object = ""
            Settings.TryGetValue("provider", Provider)
            Settings.TryGetValue("data source", Path)
            If Not Text.RegularExpressions.Regex.IsMatch(CStr(Provider), "^microsoft\.(ace|jet)\.oledb", Text.RegularExpressions.RegexOptions.IgnoreCase) Then
                Throw New InvalidOperationException("The '" & CStr(Provider) & "' provider is not registered on the local machine.")
            End If
            Dim FilePath As String = CStr(Path).Trim().Replace("\", "/")
            If Not IO.File.Exists(FilePath) Then Throw New OleDbException("Could not find file '" & CStr(Path).Trim() & "'.")
            Sqlite = New SqliteConnection("Data Source=" & FilePath)
            OleDbException.Wrap(Sub() Sqlite.Open())
        End Sub

        Public Sub Close()
            If Sqlite IsNot Nothing Then Sqlite.Close()
        End Sub

        ' A transaction the code left open after a failed command is dropped when a new one
        ' begins, as the provider drops one whose object is gone; SQLite would nest it instead.
        Public Function BeginTransaction() As OleDbTransaction
            If State <> ConnectionState.Open Then Throw New InvalidOperationException("BeginTransaction requires an open and available Connection. The connection's current state is closed.")
            If Pending IsNot Nothing AndAlso Pending.Sqlite.Connection IsNot Nothing Then Pending.Sqlite.Rollback()
            Pending = New OleDbTransaction(Sqlite.BeginTransaction())
            Return Pending
        End Function
    End Class

    Public Class OleDbTransaction
        Friend ReadOnly Sqlite As SqliteTransaction

        Friend Sub New(ByVal transaction As SqliteTransaction)
            Sqlite = transaction
        End Sub

        Public Sub Commit()
            OleDbException.Wrap(Sub() Sqlite.Commit())
        End Sub

        Public Sub Rollback()
            OleDbException.Wrap(Sub() Sqlite.Rollback())
        End Sub
    End Class

    ' SQLite's errors reach the callers as the OLE DB error they catch.
    Public Class OleDbException
        Inherits Common.DbException

        Friend Sub New(ByVal message As String, Optional ByVal inner As Exception = Nothing)
            MyBase.New(message, inner)
            Source = "Microsoft Access Database Engine"
        End Sub

        Friend Shared Function Wrap(Of T)(ByVal work As Func(Of T)) As T
            Try
                Return work()
            Catch ex As SqliteException
                Throw New OleDbException(ex.Message, ex)
            End Try
        End Function

        Friend Shared Sub Wrap(ByVal work As Action)
            Wrap(Function()
                     work()
                     Return True
                 End Function)
        End Sub
    End Class

End Namespace
