' Stand-in for FastReport (Report, its Dictionary and print settings, Config, and the data
' classes YazdirClass uses), which no registry here serves. LoadFromString reads the Dictionary of a
' stored .frx layout. Print stands in for the renderer and the printer: it runs each table data
' source's SelectCommand through its connection, with @NAME bound to the report parameter NAME (the
' first of that name, as a lookup by name finds it), and appends the rows, one line each, to
' spool\<printer>.txt beside the program.
Imports System.IO
Imports System.Xml.Linq
Imports FastReport.Data
Imports SqlServerStandIn

Namespace FastReport

    Public Class Report
        Implements IDisposable

        Public ReadOnly Property Dictionary As New Dictionary()
        Public ReadOnly Property PrintSettings As New PrintSettings()

        ''' <summary>
        ''' Replaces the connections, their table data sources and the parameters with those of
        ''' the layout text. Empty text leaves none.
        ''' </summary>
        Public Sub LoadFromString(metin As String)
            Dictionary.Connections.Clear()
            Dictionary.Parameters.Clear()
            If metin = "" Then Return
            Dim sozluk As XElement = XDocument.Parse(metin).Root.Element("Dictionary")
            If sozluk Is Nothing Then Return
            For Each b As XElement In sozluk.Elements("MsSqlDataConnection")
                Dim baglanti As New MsSqlDataConnection With {.Name = b.@Name, .ConnectionString = b.@ConnectionString}
                For Each t As XElement In b.Elements("TableDataSource")
                    baglanti.Tables.Add(New TableDataSource With {.Name = t.@Name, .SelectCommand = t.@SelectCommand})
                Next
                Dictionary.Connections.Add(baglanti)
            Next
            For Each p As XElement In sozluk.Elements("Parameter")
                Dictionary.Parameters.Add(New Parameter With {.Name = p.@Name, .Expression = p.@Expression})
            Next
        End Sub

        Public Function GetDataSource(ad As String) As TableDataSource
            Return Dictionary.Connections.SelectMany(Function(b) b.Tables).FirstOrDefault(Function(t) t.Name = ad)
        End Function

        Public Sub Print()
            Dim satirlar As New List(Of String)
            For Each baglanti As MsSqlDataConnection In Dictionary.Connections
                For Each tablo As TableDataSource In baglanti.Tables
                    For Each satir As DataRow In baglanti.Calistir(tablo.SelectCommand, Dictionary.Parameters).Rows
                        satirlar.Add(String.Join(vbTab, satir.ItemArray))
                    Next
                Next
            Next
            Dim klasor As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "spool")
            Directory.CreateDirectory(klasor)
            File.AppendAllLines(Path.Combine(klasor, PrintSettings.Printer & ".txt"), satirlar)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class Dictionary
        Public ReadOnly Property Connections As New List(Of MsSqlDataConnection)
        Public ReadOnly Property Parameters As New ParameterCollection()
    End Class

    Public Class ParameterCollection
        Inherits List(Of Parameter)

        Public Function FindByName(ad As String) As Parameter
            Return Find(Function(p) p.Name = ad)
        End Function
    End Class

    Public Class PrintSettings
        Public Property Printer As String = ""
        Public Property ShowDialog As Boolean = True
    End Class

End Namespace

Namespace FastReport.Utils
    Public Class Config
        Public Shared ReadOnly Property ReportSettings As New ReportSettings()
    End Class

    Public Class ReportSettings
        Public Property ShowProgress As Boolean = True
    End Class
End Namespace

Namespace FastReport.Data

    Public Class MsSqlDataConnection
        Public Property Name As String
        Public Property ConnectionString As String
        Public Property LoginPrompt As Boolean
        Public Property CommandTimeout As Integer = 30
        Friend ReadOnly Tables As New List(Of TableDataSource)

        ''' <summary>
        ''' Runs a query on the database this connection names, through the SQL Server stand-in.
        ''' </summary>
        Friend Function Calistir(sql As String, parametreler As List(Of Parameter)) As DataTable
            Using con As Common.DbConnection = StandInFactory.Instance.CreateConnection(), cmd As Common.DbCommand = con.CreateCommand()
                con.ConnectionString = ConnectionString
                cmd.CommandText = sql
                cmd.CommandTimeout = CommandTimeout
                For Each p As Parameter In parametreler.GroupBy(Function(x) x.Name).Select(Function(g) g.First())
                    Dim dp As Common.DbParameter = cmd.CreateParameter()
                    dp.ParameterName = "@" & p.Name
                    dp.Value = p.Expression
                    cmd.Parameters.Add(dp)
                Next
                Dim adaptor As Common.DbDataAdapter = StandInFactory.Instance.CreateDataAdapter()
                adaptor.SelectCommand = cmd
                Dim dt As New DataTable
                adaptor.Fill(dt)
                Return dt
            End Using
        End Function
    End Class

    Public Class TableDataSource
        Public Property Name As String
        Public Property SelectCommand As String
    End Class

    Public Class Parameter
        Public Property Name As String
        Public Property Expression As String
    End Class

End Namespace
