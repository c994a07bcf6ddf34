Imports System.Configuration
Imports System.Data.Common

''' <summary>
''' Database access for the whole program, made once on first use. The connection string
''' ERP12ConStr and its ADO.NET provider come from App.config.
''' </summary>
Public Class Datalayer
    Private Shared Instance As Datalayer = New Datalayer()
    Public Shared Function GetInstance() As Datalayer
        Return Instance
    End Function

    Private ReadOnly Baglanti As ConnectionStringSettings = ConfigurationManager.ConnectionStrings("ERP12ConStr")
    Private ReadOnly Saglayici As DbProviderFactory = DbProviderFactories.GetFactory(Baglanti.ProviderName)
    Private SonHata As String = ""

    Private Sub New()
    End Sub

    Public Function GetConnectionString() As String
        Return Baglanti.ConnectionString
    End Function

    ''' <summary>
    ''' Message of the last failed Save.
    ''' </summary>
    Public Function getErrorMessage() As String
        Return SonHata
    End Function

    Private Function Ac() As DbConnection
        Dim con As DbConnection = Saglayici.CreateConnection()
        con.ConnectionString = Baglanti.ConnectionString
        con.Open()
        Return con
    End Function

    Public Function GetDataTable(sql As String) As DataTable
        Using con As DbConnection = Ac(), cmd As DbCommand = con.CreateCommand()
            cmd.CommandText = sql
            Dim adaptor As DbDataAdapter = Saglayici.CreateDataAdapter()
            adaptor.SelectCommand = cmd
            Dim dt As New DataTable
            adaptor.Fill(dt)
            Return dt
        End Using
    End Function

    ''' <summary>
    ''' First column of the first row as text; "" when there is no row or it is NULL.
    ''' </summary>
    Public Function Degerver(sql As String) As String
        Using con As DbConnection = Ac(), cmd As DbCommand = con.CreateCommand()
            cmd.CommandText = sql
            Return Convert.ToString(cmd.ExecuteScalar())
        End Using
    End Function

    ''' <summary>
    ''' A transaction on a connection of its own, for SaveRow and Save to share. Save ends it.
    ''' </summary>
    Public Function BeginTransaction() As DbTransaction
        Return Ac().BeginTransaction()
    End Function

    Public Sub SaveRow(sql As String, Optional islem As DbTransaction = Nothing)
        Using con As DbConnection = If(islem Is Nothing, Ac(), Nothing), cmd As DbCommand = If(con, islem.Connection).CreateCommand()
            cmd.Transaction = islem
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Inserts each Hashtable as a row of the table its TABLO names (tablo when it names none).
    ''' Only keys that are columns of that table are written, as parameters; ID "0" is left to the
    ''' database. All rows go in one transaction, islem when given, else one of its own; it is
    ''' committed here and its connection closed. On an error it is rolled back and "E" is returned.
    ''' </summary>
    Public Function Save(satirlar As ArrayList, tablo As String, islem As DbTransaction) As String
        Dim con As DbConnection = If(islem Is Nothing, Ac(), islem.Connection)
        Dim trn As DbTransaction = If(islem, con.BeginTransaction())
        Try
            For Each satir As Hashtable In satirlar
                Dim ad As String = If(satir("TABLO"), tablo)
                If Not SchemaList.ContainsKey(ad) Then
                    SchemaList(ad) = GetDataTable("SELECT * FROM " & ad & " WHERE 1=0")
                End If
                Dim kolonlar As List(Of String) = satir.Keys.Cast(Of String).Where(Function(k) SchemaList(ad).Columns.Contains(k) AndAlso Not (k = "ID" AndAlso satir(k) = "0")).ToList()
                Using cmd As DbCommand = con.CreateCommand()
                    cmd.Transaction = trn
                    cmd.CommandText = "INSERT INTO " & ad & " (" & String.Join(",", kolonlar) & ") VALUES (" & String.Join(",", kolonlar.Select(Function(k) "@" & k)) & ")"
                    For Each k As String In kolonlar
                        Dim p As DbParameter = cmd.CreateParameter()
                        p.ParameterName = "@" & k
                        p.Value = satir(k)
                        cmd.Parameters.Add(p)
                    Next
                    cmd.ExecuteNonQuery()
                End Using
            Next
            trn.Commit()
            Return "S"
        Catch ex As Exception
            trn.Rollback()
            SonHata = ex.Message
            Return "E"
        Finally
            con.Dispose()
        End Try
    End Function
End Class
