' Stand-in for the Access engine's commands (System.Data.OleDb), which Mono does not implement:
' each statement is turned from Access SQL into SQLite (AccessSql) and run by Mono.Data.Sqlite.
' Only what the program calls: a command with its transaction and parameters, the reader it
' gives, and the adapter that fills a DataSet.
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbCommand
        Private ReadOnly CommandText As String
        Private ReadOnly Connection As OleDbConnection
        Public ReadOnly Property Transaction As OleDbTransaction
        Public ReadOnly Property Parameters As New OleDbParameterCollection

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection, Optional ByVal transaction As OleDbTransaction = Nothing)
            CommandText = cmdText
            Me.Connection = connection
            Me.Transaction = transaction
        End Sub

        Friend Function ToSqlite() As SqliteCommand
            Dim Command As New SqliteCommand(AccessSql.ToSqlite(CommandText), Connection.Sqlite)
            If Transaction IsNot Nothing Then Command.Transaction = Transaction.Sqlite
            For Each Parameter As OleDbParameter In Parameters
                Command.Parameters.Add(New SqliteParameter(Parameter.ParameterName, Parameter.Value))
            Next
            Return Command
        End Function

        Public Function ExecuteReader(ByVal behavior As CommandBehavior) As OleDbDataReader
            Return New OleDbDataReader(OleDbException.Wrap(Function() ToSqlite().ExecuteReader(behavior)))
        End Function

        Public Function ExecuteNonQuery() As Integer
            Return OleDbException.Wrap(Function() ToSqlite().ExecuteNonQuery())
        End Function

        Public Function ExecuteScalar() As Object
            Return OleDbException.Wrap(Function() ToSqlite().ExecuteScalar())
        End Function
    End Class

    Public Enum OleDbType
        Binary = 128
    End Enum

    Public Class OleDbParameter
        Friend ParameterName As String
        Public Property Value As Object
    End Class

    Public Class OleDbParameterCollection
        Inherits List(Of OleDbParameter)

        ''' <summary>
        ''' The type argument is ignored in this stub and the parameter keeps only its name.
        ''' System.Data.OleDb instead sets the new parameter's OleDbType from this argument.
        ''' </summary>
        Public Overloads Function Add(ByVal parameterName As String, ByVal oleDbType As OleDbType) As OleDbParameter
            Add(New OleDbParameter With {.ParameterName = parameterName})
            Return Item(Count - 1)
        End Function
    End Class

    Public Class OleDbDataReader
        Private ReadOnly Reader As SqliteDataReader

        Friend Sub New(ByVal reader As SqliteDataReader)
            Me.Reader = reader
        End Sub

        Public Function Read() As Boolean
            Return OleDbException.Wrap(Function() Reader.Read())
        End Function

        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return Reader(name)
            End Get
        End Property

        Public Sub Close()
            Reader.Close()
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Public Property SelectCommand As OleDbCommand

        Public Function Fill(ByVal dataSet As DataSet, Optional ByVal srcTable As String = "Table") As Integer
            Return OleDbException.Wrap(Function() New SqliteDataAdapter(SelectCommand.ToSqlite()).Fill(dataSet, srcTable))
        End Function
    End Class

End Namespace
