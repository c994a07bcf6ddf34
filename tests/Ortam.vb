Imports System.Configuration
Imports System.Reflection
Imports MySqlConnector

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the tests share: a fresh test database, the form as the program starts it, and its
''' message boxes answered.
''' </summary>
Module Ortam
    Public ReadOnly IniYolu As String = Path.Combine(Application.StartupPath, "MobilEtiketBas.ini")
    Private ReadOnly SpoolKlasoru As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "spool")

    Public Const Lokasyonlar As String = "INSERT INTO LOKASYON (ID, AD) VALUES (1, 'Merkez'), (2, 'Şube'), (3, 'Depo')"

    ''' <summary>
    ''' Recreates the tables, runs the statements, and removes the ini and the spool files.
    ''' </summary>
    Sub Hazirla(ParamArray komutlar As String())
        Calistir(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "schema.sql")) & String.Join(";", komutlar))
        File.Delete(IniYolu)
        If Directory.Exists(SpoolKlasoru) Then Directory.Delete(SpoolKlasoru, True)
    End Sub

    Private Sub Calistir(sql As String)
        Using con As New MySqlConnection(ConfigurationManager.ConnectionStrings("ERP12ConStr").ConnectionString), cmd As New MySqlCommand(sql, con)
            con.Open()
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Each row of the query as its values joined by ":".
    ''' </summary>
    Function Satirlar(sql As String) As String()
        Using con As New MySqlConnection(ConfigurationManager.ConnectionStrings("ERP12ConStr").ConnectionString)
            Dim dt As New DataTable
            Call New MySqlDataAdapter(sql, con).Fill(dt)
            Return dt.Rows.Cast(Of DataRow).Select(Function(r) String.Join(":", r.ItemArray)).ToArray()
        End Using
    End Function

    Function Spool(yazici As String) As String()
        Dim dosya As String = Path.Combine(SpoolKlasoru, yazici & ".txt")
        Return If(File.Exists(dosya), File.ReadAllLines(dosya), New String() {})
    End Function

    Private Acik As MobilEtiketMain

    ''' <summary>
    ''' Shows a new form as the program does. The one before is hidden and its timer stopped, not
    ''' disposed: under Mono a disposed form of this kind still gets window messages.
    ''' </summary>
    Function Ac() As MobilEtiketMain
        If Acik IsNot Nothing Then
            Acik.Timer1.Stop()
            Acik.Hide()
        End If
        Acik = New MobilEtiketMain()
        Acik.Show()
        Application.DoEvents()
        Return Acik
    End Function

    Function Bul(Of T As Control)(form As Form, ad As String) As T
        Return CType(form.Controls.Find(ad, True)(0), T)
    End Function

    ''' <summary>
    ''' Clicks the button, closes each message box it opens and gives their texts.
    ''' </summary>
    Function Tikla(form As Form, dugme As String) As String()
        Dim mesajlar As New List(Of String)
        Using zamanlayici As New Timer With {.Interval = 50}
            AddHandler zamanlayici.Tick,
                Sub()
                    For Each kutu As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType().Name = "MessageBoxForm").ToList()
                        mesajlar.Add(CStr(kutu.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(kutu)))
                        kutu.Close()
                    Next
                End Sub
            zamanlayici.Start()
            Bul(Of Button)(form, dugme).PerformClick()
        End Using
        Return mesajlar.ToArray()
    End Function
End Module
