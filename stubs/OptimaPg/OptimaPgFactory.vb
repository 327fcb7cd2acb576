' STAND-IN. This provider stands in for System.Data.SqlClient with Optima's SQL Server: it opens
' the PostgreSQL database of stubs/baza through Npgsql. App.config registers it in
' system.data/DbProviderFactories. It passes every statement unchanged but one T-SQL form that
' PostgreSQL rejects:
'   UPDATE T SET .. FROM T INNER JOIN U ON c WHERE w   ->   UPDATE T SET .. FROM U WHERE c AND (w)
Imports System.Text.RegularExpressions
Imports Npgsql

Public NotInheritable Class OptimaPgFactory
    Inherits DbProviderFactory

    Public Shared ReadOnly Instance As New OptimaPgFactory

    ''' <summary>
    ''' Only connections come from this factory; CreateCommand and CreateParameter keep the base
    ''' DbProviderFactory behaviour of returning Nothing, unlike SqlClientFactory.
    ''' </summary>
    Public Overrides Function CreateConnection() As DbConnection
        Return New OptimaPgConnection
    End Function

End Class

Public NotInheritable Class OptimaPgConnection
    Inherits DbConnection

    Private ReadOnly _Npgsql As New NpgsqlConnection

    Public Overrides Property ConnectionString As String
        Get
            Return _Npgsql.ConnectionString
        End Get
        Set(value As String)
            _Npgsql.ConnectionString = value
        End Set
    End Property

    Public Overrides ReadOnly Property Database As String
        Get
            Return _Npgsql.Database
        End Get
    End Property

    Public Overrides ReadOnly Property DataSource As String
        Get
            Return _Npgsql.DataSource
        End Get
    End Property

    Public Overrides ReadOnly Property ServerVersion As String
        Get
            Return _Npgsql.ServerVersion
        End Get
    End Property

    Public Overrides ReadOnly Property State As ConnectionState
        Get
            Return _Npgsql.State
        End Get
    End Property

    Public Overrides Sub ChangeDatabase(databaseName As String)
        _Npgsql.ChangeDatabase(databaseName)
    End Sub

    Public Overrides Sub Open()
        _Npgsql.Open()
    End Sub

    Public Overrides Sub Close()
        _Npgsql.Close()
    End Sub

    Protected Overrides Function BeginDbTransaction(isolationLevel As IsolationLevel) As DbTransaction
        Return _Npgsql.BeginTransaction(isolationLevel)
    End Function

    Protected Overrides Function CreateDbCommand() As DbCommand
        Return New OptimaPgCommand(_Npgsql.CreateCommand())
    End Function

    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing Then _Npgsql.Dispose()
        MyBase.Dispose(disposing)
    End Sub

End Class

Public NotInheritable Class OptimaPgCommand
    Inherits DbCommand

    Private Shared ReadOnly Update_Z_Join As New Regex("^\s*UPDATE\s+(?<t>\S+)\s+SET\s+(?<set>.+?)\s+FROM\s+\k<t>\s+INNER\s+JOIN\s+(?<u>\S+)\s+ON\s+(?<on>.+?)\s+WHERE\s+(?<w>.+)$",
                                                        RegexOptions.IgnoreCase Or RegexOptions.Singleline)

    Private ReadOnly _Npgsql As NpgsqlCommand

    Friend Sub New(_Polecenie As NpgsqlCommand)
        _Npgsql = _Polecenie
    End Sub

    ''' <summary>
    ''' The statement that PostgreSQL runs for the T-SQL one.
    ''' </summary>
    Public Shared Function Przepisz(_Sql As String) As String
        Return Update_Z_Join.Replace(_Sql, "UPDATE ${t} SET ${set} FROM ${u} WHERE ${on} AND (${w})")
    End Function

    ''' <summary>
    ''' The getter gives back the rewritten statement rather than the text that was set, unlike
    ''' SqlCommand, which returns what it was given.
    ''' </summary>
    Public Overrides Property CommandText As String
        Get
            Return _Npgsql.CommandText
        End Get
        Set(value As String)
            _Npgsql.CommandText = Przepisz(value)
        End Set
    End Property

    Public Overrides Property CommandTimeout As Integer
        Get
            Return _Npgsql.CommandTimeout
        End Get
        Set(value As Integer)
            _Npgsql.CommandTimeout = value
        End Set
    End Property

    Public Overrides Property CommandType As CommandType
        Get
            Return _Npgsql.CommandType
        End Get
        Set(value As CommandType)
            _Npgsql.CommandType = value
        End Set
    End Property

    Public Overrides Property DesignTimeVisible As Boolean
        Get
            Return False
        End Get
        Set(value As Boolean)
        End Set
    End Property

    Public Overrides Property UpdatedRowSource As UpdateRowSource
        Get
            Return _Npgsql.UpdatedRowSource
        End Get
        Set(value As UpdateRowSource)
            _Npgsql.UpdatedRowSource = value
        End Set
    End Property

    Protected Overrides Property DbConnection As DbConnection
        Get
            Return _Npgsql.Connection
        End Get
        Set(value As DbConnection)
            ' Assigning a connection throws here, unlike SqlCommand, which accepts one, so a
            ' command only runs on the connection that created it.
            Throw New NotSupportedException("The stand-in's command stays on its connection.")
        End Set
    End Property

    Protected Overrides ReadOnly Property DbParameterCollection As DbParameterCollection
        Get
            Return _Npgsql.Parameters
        End Get
    End Property

    Protected Overrides Property DbTransaction As DbTransaction
        Get
            Return _Npgsql.Transaction
        End Get
        Set(value As DbTransaction)
            _Npgsql.Transaction = value
        End Set
    End Property

    Public Overrides Sub Cancel()
        _Npgsql.Cancel()
    End Sub

    Public Overrides Sub Prepare()
        _Npgsql.Prepare()
    End Sub

    Protected Overrides Function CreateDbParameter() As DbParameter
        Return _Npgsql.CreateParameter()
    End Function

    Public Overrides Function ExecuteNonQuery() As Integer
        Return _Npgsql.ExecuteNonQuery()
    End Function

    Public Overrides Function ExecuteScalar() As Object
        Return _Npgsql.ExecuteScalar()
    End Function

    Protected Overrides Function ExecuteDbDataReader(behavior As CommandBehavior) As DbDataReader
        Return _Npgsql.ExecuteReader(behavior)
    End Function

    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing Then _Npgsql.Dispose()
        MyBase.Dispose(disposing)
    End Sub

End Class
