' Stand-in for SQL Server and its ADO.NET provider (System.Data.SqlClient), which this machine
' can't have. A DbProviderFactory that App.config registers under the invariant name
' SqlServerStandIn: each statement goes to MariaDB through MySqlConnector, after the T-SQL forms
' the program uses are rewritten into MariaDB's by the general rules in TSql.Rewrite.
Imports System.Data.Common
Imports System.Text.RegularExpressions
Imports MySqlConnector

Namespace SqlServerStandIn

    ''' <summary>
    ''' Only connections and data adapters are made here; CreateCommand, CreateParameter and the
    ''' other factory methods keep DbProviderFactory's defaults and return Nothing, where
    ''' SqlClientFactory builds SQL Server objects.
    ''' </summary>
    Public NotInheritable Class StandInFactory
        Inherits DbProviderFactory
        Public Shared ReadOnly Instance As New StandInFactory()

        Public Overrides Function CreateConnection() As DbConnection
            Return New StandInConnection()
        End Function

        Public Overrides Function CreateDataAdapter() As DbDataAdapter
            Return New StandInDataAdapter()
        End Function
    End Class

    Public Class StandInDataAdapter
        Inherits DbDataAdapter
    End Class

    Public Class StandInConnection
        Inherits DbConnection
        Friend ReadOnly Inner As New MySqlConnection()

        Public Overrides Property ConnectionString As String
            Get
                Return Inner.ConnectionString
            End Get
            Set(value As String)
                ' The text goes unchanged to MySqlConnection, so only keywords MySqlConnector
                ' accepts are valid, not the full SqlConnection set.
                Inner.ConnectionString = value
            End Set
        End Property

        Public Overrides ReadOnly Property Database As String
            Get
                Return Inner.Database
            End Get
        End Property

        Public Overrides ReadOnly Property DataSource As String
            Get
                Return Inner.DataSource
            End Get
        End Property

        Public Overrides ReadOnly Property ServerVersion As String
            Get
                Return Inner.ServerVersion
            End Get
        End Property

        Public Overrides ReadOnly Property State As ConnectionState
            Get
                Return Inner.State
            End Get
        End Property

        Public Overrides Sub ChangeDatabase(databaseName As String)
            Inner.ChangeDatabase(databaseName)
        End Sub

        Public Overrides Sub Close()
            Inner.Close()
        End Sub

        Public Overrides Sub Open()
            Inner.Open()
        End Sub

        Protected Overrides Function BeginDbTransaction(isolationLevel As IsolationLevel) As DbTransaction
            Return New StandInTransaction(Me, Inner.BeginTransaction(isolationLevel))
        End Function

        Protected Overrides Function CreateDbCommand() As DbCommand
            Return New StandInCommand() With {.Connection = Me}
        End Function

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then Inner.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

    ''' <summary>
    ''' A MariaDB transaction that gives back the stand-in connection it was begun on.
    ''' </summary>
    Public Class StandInTransaction
        Inherits DbTransaction
        Friend ReadOnly Inner As MySqlTransaction
        Private ReadOnly Baglanti As StandInConnection

        Friend Sub New(baglanti As StandInConnection, inner As MySqlTransaction)
            Me.Baglanti = baglanti
            Me.Inner = inner
        End Sub

        Protected Overrides ReadOnly Property DbConnection As DbConnection
            Get
                Return Baglanti
            End Get
        End Property

        Public Overrides ReadOnly Property IsolationLevel As IsolationLevel
            Get
                Return Inner.IsolationLevel
            End Get
        End Property

        Public Overrides Sub Commit()
            Inner.Commit()
        End Sub

        Public Overrides Sub Rollback()
            Inner.Rollback()
        End Sub
    End Class

    Public Class StandInCommand
        Inherits DbCommand
        Private ReadOnly Inner As New MySqlCommand()
        Private Baglanti As StandInConnection
        Private Islem As StandInTransaction

        ''' <summary>
        ''' T-SQL as the program writes it; it is held in MariaDB's form.
        ''' </summary>
        Public Overrides Property CommandText As String
            Get
                Return Inner.CommandText
            End Get
            Set(value As String)
                ' Unlike SqlCommand, reading CommandText back gives the rewritten MariaDB text
                ' rather than the string that was set.
                Inner.CommandText = TSql.Rewrite(value)
            End Set
        End Property

        Public Overrides Property CommandTimeout As Integer
            Get
                Return Inner.CommandTimeout
            End Get
            Set(value As Integer)
                Inner.CommandTimeout = value
            End Set
        End Property

        Public Overrides Property CommandType As CommandType
            Get
                Return Inner.CommandType
            End Get
            Set(value As CommandType)
                Inner.CommandType = value
            End Set
        End Property

        Public Overrides Property DesignTimeVisible As Boolean

        Public Overrides Property UpdatedRowSource As UpdateRowSource
            Get
                Return Inner.UpdatedRowSource
            End Get
            Set(value As UpdateRowSource)
                Inner.UpdatedRowSource = value
            End Set
        End Property

        Protected Overrides Property DbConnection As DbConnection
            Get
                Return Baglanti
            End Get
            Set(value As DbConnection)
                Baglanti = CType(value, StandInConnection)
                Inner.Connection = Baglanti?.Inner
            End Set
        End Property

        Protected Overrides ReadOnly Property DbParameterCollection As DbParameterCollection
            Get
                Return Inner.Parameters
            End Get
        End Property

        Protected Overrides Property DbTransaction As DbTransaction
            Get
                Return Islem
            End Get
            Set(value As DbTransaction)
                Islem = CType(value, StandInTransaction)
                Inner.Transaction = Islem?.Inner
            End Set
        End Property

        Public Overrides Sub Cancel()
            Inner.Cancel()
        End Sub

        Public Overrides Sub Prepare()
            Inner.Prepare()
        End Sub

        Protected Overrides Function CreateDbParameter() As DbParameter
            Return Inner.CreateParameter()
        End Function

        Protected Overrides Function ExecuteDbDataReader(behavior As CommandBehavior) As DbDataReader
            Return Inner.ExecuteReader(behavior)
        End Function

        Public Overrides Function ExecuteNonQuery() As Integer
            Return Inner.ExecuteNonQuery()
        End Function

        Public Overrides Function ExecuteScalar() As Object
            Return Inner.ExecuteScalar()
        End Function
    End Class

    Public Module TSql
        Private Const Harf As RegexOptions = RegexOptions.IgnoreCase Or RegexOptions.Singleline

        ''' <summary>
        ''' Rewrites T-SQL into MariaDB's SQL: UPDATE alias SET ... FROM joins WHERE ... becomes
        ''' UPDATE joins SET ... WHERE ...; TOP 100 PERCENT is dropped; ISNULL, IIF, LEN and GETDATE
        ''' become IFNULL, IF, CHAR_LENGTH and NOW; CONVERT(type, x) becomes CAST(x AS type).
        ''' </summary>
        Public Function Rewrite(sql As String) As String
            ' SQL Server would run the T-SQL as written; here each statement first passes these
            ' text rules, and T-SQL forms they don't cover reach MariaDB unchanged.
            Dim m As Match = Regex.Match(sql, "^\s*UPDATE\s+\w+\s+SET\s+(?<set>.+?)\s+FROM\s+(?<from>.+?)(?<where>\s+WHERE\s+.*)?$", Harf)
            If m.Success Then
                sql = "UPDATE " & m.Groups("from").Value & " SET " & m.Groups("set").Value & m.Groups("where").Value
            End If
            sql = Regex.Replace(sql, "\bTOP\s+100\s+PERCENT\s+", "", Harf)
            sql = Regex.Replace(sql, "\bISNULL\s*\(", "IFNULL(", Harf)
            sql = Regex.Replace(sql, "\bIIF\s*\(", "IF(", Harf)
            sql = Regex.Replace(sql, "\bLEN\s*\(", "CHAR_LENGTH(", Harf)
            sql = Regex.Replace(sql, "\bGETDATE\s*\(\s*\)", "NOW()", Harf)

            Dim c As Match = Regex.Match(sql, "\bCONVERT\s*\(\s*(\w+)\s*,", Harf)
            Do While c.Success
                ' The argument runs to the parenthesis that closes CONVERT's own.
                Dim derinlik As Integer = 1
                Dim son As Integer = c.Index + c.Length
                Do While derinlik > 0
                    If sql(son) = "("c Then derinlik += 1
                    If sql(son) = ")"c Then derinlik -= 1
                    son += 1
                Loop
                Dim ifade As String = sql.Substring(c.Index + c.Length, son - 1 - c.Index - c.Length).Trim()
                sql = sql.Substring(0, c.Index) & "CAST(" & ifade & " AS " & c.Groups(1).Value & ")" & sql.Substring(son)
                c = Regex.Match(sql, "\bCONVERT\s*\(\s*(\w+)\s*,", Harf)
            Loop
            Return sql
        End Function
    End Module

End Namespace
