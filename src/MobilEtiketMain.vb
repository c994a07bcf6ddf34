Imports System.Configuration
Imports System.Globalization
Imports System.Threading
Imports Microsoft.Win32
Public Class MobilEtiketMain

    ''' <summary>
    ''' True while the print timer is running: set on load and by BASLAT, cleared by DURDUR.
    ''' KUCULT only sends the form to the tray while it is True.
    ''' </summary>
    Dim durum As Boolean = True
    ''' <summary>
    ''' When False, CmbLokasyon_ChangeText skips its work. Code sets this around its own changes to
    ''' cmbLokasyon.EditValue so those changes neither overwrite secilenLokasyon nor reload the grid
    ''' a second time.
    ''' </summary>
    Private isHandle As Boolean = True
    ''' <summary>
    ''' Location ID that limits the grid and the save. 0 means every location.
    ''' </summary>
    Dim secilenLokasyon As Long

    Private Sub MobilEtiketMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' SIPARISYAZDIR takes precedence over FIS_YAZDIR. DizaynlariGetir and Timer1_Tick test
        ' them in the same order, so the designs offered in the grid always match the kind of
        ' document being printed.
        SIPARIS_YAZDIR = ConfigurationManager.AppSettings.Item("SIPARISYAZDIR").Trim
        FIS_YAZDIR = ConfigurationManager.AppSettings.Item("FIS_YAZDIR").Trim

        GenelAyarlar()
        IniAyarlariniGetir()
        LokasyonlariGetir()

        YazicilariGetir()
        DizaynlariGetir()
        GridDoldur()

        ' The timer starts on load, before BASLAT is ever pressed, and ticks every 30000 ms (30
        ' s). The controls below are locked to match this running state, and only DURDUR unlocks
        ' them.
        Timer1.Enabled = True
        Timer1.Interval = 30000
        Timer1.Start()

        YAZICILOKASYONGRID.Enabled = False
        KAYDET.Enabled = False
        BASLAT.Enabled = False
        durum = True
    End Sub

    Private Uygulama As Mutex

    Private Sub GenelAyarlar()

        ' Held as long as the program runs, so a second copy finds it taken and ends.
        Uygulama = New Mutex(False, "SINGLE_INSTANCE_APP_MUTEX")
        If Not Uygulama.WaitOne(0, False) Then
            Uygulama.Close()
            End
        End If

        ' Starts from tr-TR but sets "." as the decimal separator and "," as the group separator
        ' for numbers and currency. Yardimci.DecimalSeparator therefore receives ".".
        Dim newCulture As CultureInfo = CultureInfo.CreateSpecificCulture("tr-TR")
        newCulture.NumberFormat.NumberDecimalSeparator = "."
        newCulture.NumberFormat.NumberGroupSeparator = ","
        newCulture.NumberFormat.CurrencyDecimalSeparator = "."
        newCulture.NumberFormat.CurrencyGroupSeparator = ","
        Thread.CurrentThread.CurrentCulture = newCulture
        Yardimci.DecimalSeparator = CultureInfo.CurrentCulture.NumberFormat.CurrencyDecimalSeparator
        ' Writes ProductName = ExecutablePath under the current user's Run key on every launch, so
        ' Windows starts the program at logon and follows the exe if it moves.
        Dim RunAnahtari As RegistryKey = Registry.CurrentUser.CreateSubKey("SOFTWARE\MICROSOFT\WINDOWS\CURRENTVERSION\RUN")
        RunAnahtari.SetValue(Application.ProductName, Application.ExecutablePath)
        RunAnahtari.Close()

        ' Starts hidden in the tray. MENU is enabled only while hidden; GOSTER disables it again
        ' when the window is shown.
        Me.ShowInTaskbar = False
        Me.WindowState = FormWindowState.Minimized
        MENU.Enabled = True
        Application.DoEvents()

    End Sub

    Private Sub IniAyarlariniGetir()

        Dim ini As New IniFiles(Application.StartupPath & "\MobilEtiketBas.ini")
        ' A missing key gives "0", which means all locations. Only LOKASYONBAZLI = 1 ticks the
        ' checkbox; any other value, or text CInt_ cannot read, leaves it unticked.
        secilenLokasyon = ini.Getir("AYARLAR", "LOKASYON", "0")
        cmbLokasyon.EditValue = secilenLokasyon
        Dim lokasyonBazli = CInt_(ini.Getir("AYARLAR", "LOKASYONBAZLI", "0"), 0)

        If lokasyonBazli = 1 Then
            chkLokasyonBazli.Checked = True
        Else
            chkLokasyonBazli.Checked = False
        End If

    End Sub

    Private Sub LokasyonlariGetir()

        cmbLokasyon.Properties.DataSource = Datalayer.GetInstance.GetDataTable("SELECT ID, AD FROM LOKASYON")
        ' EditValue is assigned again after the DataSource is bound, so the lookup can resolve the
        ' ID loaded from the ini into a location name.
        cmbLokasyon.EditValue = secilenLokasyon

    End Sub

    Private Sub YazicilariGetir()

        Dim TblYazicilar As New DataTable
        TblYazicilar.Columns.Add("YAZICI", GetType(String))
        TblYazicilar.Columns.Add("YAZICIAD", GetType(String))

        For i As Integer = 0 To System.Drawing.Printing.PrinterSettings.InstalledPrinters.Count - 1
            Dim sPrint As String = System.Drawing.Printing.PrinterSettings.InstalledPrinters(i)

            ' The same printer name goes into both columns. RP_YAZICILAR shows YAZICIAD and stores
            ' YAZICI, so the grid's YAZICI cell holds the plain printer name.
            Dim dr1 As DataRow = TblYazicilar.NewRow
            dr1("YAZICI") = sPrint
            dr1("YAZICIAD") = sPrint
            TblYazicilar.Rows.Add(dr1)
        Next

        RP_YAZICILAR.DataSource = TblYazicilar

    End Sub

    Private Sub DizaynlariGetir()

        ' RP_DIZAYNLAR stores a design ID and shows DIZAYN_AD. A grid row with no assignment
        ' carries RAPOR_BELGE '0' from GridDoldur.
        If SIPARIS_YAZDIR = 1 Then
            RP_DIZAYNLAR.DataSource = Datalayer.GetInstance.GetDataTable("SELECT ID,DIZAYN_AD,DOSYA FROM RAPOR_BELGE where FORM = 'ALINAN_SIPARIS'")
        Else
            If FIS_YAZDIR = 1 Then
                RP_DIZAYNLAR.DataSource = Datalayer.GetInstance.GetDataTable("SELECT ID,DIZAYN_AD,DOSYA FROM RAPOR_BELGE where FORM = 'SATIS_FISI'")
            Else
                RP_DIZAYNLAR.DataSource = Datalayer.GetInstance.GetDataTable("SELECT ID,DIZAYN_AD,DOSYA FROM RAPOR_BELGE where FORM = 'KT_HIZLI_FIYAT_VE_ETIKETLEME'")
            End If

        End If

    End Sub

    Private Sub GridDoldur()

        ' The LEFT JOIN lists every location even when it has no MOBIL_YAZDIR row. Such rows show
        ' YAZICI '' and RAPOR_BELGE '0'. With a selected location, for example 5, only L.ID=5 is
        ' returned.
        If secilenLokasyon = 0 Then
            YAZICILOKASYONGRID.DataSource = Datalayer.GetInstance.GetDataTable("SELECT L.ID, L.AD AS LOKASYON, ISNULL(R.RAPOR_BELGE,'0') AS RAPOR_BELGE, ISNULL(R.YAZICI,'') AS YAZICI " & _
                                                                               "FROM LOKASYON L LEFT JOIN MOBIL_YAZDIR R ON L.ID=R.LOKASYON")
        Else
            YAZICILOKASYONGRID.DataSource = Datalayer.GetInstance.GetDataTable("SELECT L.ID, L.AD AS LOKASYON, ISNULL(R.RAPOR_BELGE,'0') AS RAPOR_BELGE, ISNULL(R.YAZICI,'') AS YAZICI " & _
                                                                               "FROM LOKASYON L LEFT JOIN MOBIL_YAZDIR R ON L.ID=R.LOKASYON " & _
                                                                               "WHERE L.ID=" & secilenLokasyon)
        End If


    End Sub

    Private Sub KAYDET_Click(sender As Object, e As EventArgs) Handles KAYDET.Click

        Dim Ini As New IniFiles(Application.StartupPath & "\MobilEtiketBas.ini")
        Ini.YazSayi("AYARLAR", "LOKASYONBAZLI", 1)

        Dim TableParameter As New ArrayList
        Dim islem As Common.DbTransaction = Nothing

        If chkLokasyonBazli.Checked = True Then

            ' Location mode: only the selected location's MOBIL_YAZDIR rows are deleted, then grid
            ' rows whose ID matches it are queued. The grid is already filtered to that location,
            ' so this is normally one row.
            secilenLokasyon = Clng_(cmbLokasyon.EditValue, 0L)
            If secilenLokasyon = 0 Then
                MsgBox("Lokasyon Seçmediniz!")
                Return
            End If
            Ini.YazSayi("AYARLAR", "LOKASYONBAZLI", 1)
            Ini.YazSayi("AYARLAR", "LOKASYON", secilenLokasyon)

            islem = Datalayer.GetInstance.BeginTransaction()
            Datalayer.GetInstance.SaveRow("DELETE FROM MOBIL_YAZDIR WHERE LOKASYON=" & secilenLokasyon, islem)

            For i As Integer = 0 To YAZICILOKASYONGRD.RowCount - 1
                Dim Id As String = YAZICILOKASYONGRD.GetDataRow(i).Item("ID")
                If Id = secilenLokasyon Then
                    Dim Yazici As String = YAZICILOKASYONGRD.GetDataRow(i).Item("YAZICI")
                    Dim dizayn As String = YAZICILOKASYONGRD.GetDataRow(i).Item("RAPOR_BELGE")
                    Dim Tablo As New Hashtable From {{"ID", "0"}, {"LOKASYON", Id}, {"RAPOR_BELGE", dizayn}, {"YAZICI", Yazici}, {"IS", "S"}, {"TABLO", "MOBIL_YAZDIR"}}
                    TableParameter.Add(Tablo)
                End If

            Next
        Else

            ' isHandle is off while EditValue is reset to 0, so the change does not run
            ' CmbLokasyon_ChangeText. All MOBIL_YAZDIR rows are then replaced by every grid row.
            isHandle = False

            secilenLokasyon = 0
            cmbLokasyon.EditValue = secilenLokasyon

            isHandle = True

            Ini.YazSayi("AYARLAR", "LOKASYONBAZLI", 0)
            Ini.YazSayi("AYARLAR", "LOKASYON", 0)

            islem = Datalayer.GetInstance.BeginTransaction()
            Datalayer.GetInstance.SaveRow("DELETE FROM MOBIL_YAZDIR", islem)

            For i As Integer = 0 To YAZICILOKASYONGRD.RowCount - 1
                Dim Id As String = YAZICILOKASYONGRD.GetDataRow(i).Item("ID")
                Dim Yazici As String = YAZICILOKASYONGRD.GetDataRow(i).Item("YAZICI")
                Dim dizayn As String = YAZICILOKASYONGRD.GetDataRow(i).Item("RAPOR_BELGE")
                Dim Tablo As New Hashtable From {{"ID", "0"}, {"LOKASYON", Id}, {"RAPOR_BELGE", dizayn}, {"YAZICI", Yazici}, {"IS", "S"}, {"TABLO", "MOBIL_YAZDIR"}}
                TableParameter.Add(Tablo)

            Next

        End If

        Dim LastError As String = ""

        If TableParameter.Count > 0 Then
            ' A result of "E" from Save is treated as failure: the message comes from
            ' getErrorMessage and is also logged to LISTDURUM. Any other result counts as success.
            If Not Datalayer.GetInstance.Save(TableParameter, "MOBIL_YAZDIR", islem).Equals("E") Then
                MsgBox("İşlem başarıyla tamamlandı.")
            Else
                LastError = Datalayer.GetInstance.getErrorMessage
                MsgBox(LastError)
            End If
        Else
            islem.Connection.Dispose()
            MsgBox("İşlem başarısız")
        End If

        If Not LastError.Equals("") Then
            LISTDURUM.Items.Add(LastError)
        End If

        ' Reloads the grid so it shows the rows as stored, including the ISNULL defaults.
        GridDoldur()

    End Sub

    Private Sub BASLAT_Click(sender As Object, e As EventArgs) Handles BASLAT.Click

        ' Re-reads the ini so secilenLokasyon and the checkbox match the last save before printing
        ' resumes.
        IniAyarlariniGetir()

        LISTDURUM.Items.Clear()
        YAZICILOKASYONGRID.Enabled = False
        chkLokasyonBazli.Enabled = False
        cmbLokasyon.Enabled = False
        KAYDET.Enabled = False
        BASLAT.Enabled = False
        DURDUR.Enabled = True
        Timer1.Enabled = True
        Timer1.Interval = 30000
        Timer1.Start()
        durum = True

    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick

        ' The branch order here must stay the same as in DizaynlariGetir. The print call receives
        ' only LISTDURUM, which it uses for status messages.
        If SIPARIS_YAZDIR = 1 Then
            YazdirClass.GetInstance.YazdirSiparis(LISTDURUM)
        Else
            If FIS_YAZDIR = 1 Then
                YazdirClass.GetInstance.YazdirFis(LISTDURUM)
            Else
                YazdirClass.GetInstance.YazdirEtiket(LISTDURUM)
            End If
        End If

    End Sub

    Private Sub GOSTERToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GOSTERToolStripMenuItem.Click
        Me.WindowState = FormWindowState.Normal
        Me.ShowInTaskbar = True
        MENU.Enabled = False
    End Sub

    ''' <summary>
    ''' End stops the process at once, without the form's normal closing.
    ''' </summary>
    Private Sub CIKISToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CIKISToolStripMenuItem.Click
        End
    End Sub

    Private Sub DURDUR_Click(sender As Object, e As EventArgs) Handles DURDUR.Click

        ' Stopping the timer unlocks the settings controls for editing. durum = False then makes
        ' KUCULT refuse to hide the window until BASLAT is pressed.
        Timer1.Enabled = False
        Timer1.Interval = 30000
        Timer1.Stop()

        chkLokasyonBazli.Enabled = True
        cmbLokasyon.Enabled = True
        YAZICILOKASYONGRID.Enabled = True
        KAYDET.Enabled = True
        DURDUR.Enabled = False
        BASLAT.Enabled = True

        durum = False

    End Sub

    Private Sub KUCULT_Click(sender As Object, e As EventArgs) Handles KUCULT.Click
        If durum = True Then
            Me.ShowInTaskbar = False
            Me.WindowState = FormWindowState.Minimized
            MENU.Enabled = True
        Else
            LISTDURUM.Items.Clear()
            LISTDURUM.Items.Add("Önce start etmelisiniz")
        End If

    End Sub

    Private Sub ChkLokasyonBazli_CheckedChanged(sender As Object, e As EventArgs) Handles chkLokasyonBazli.CheckedChanged

        ' Clearing the checkbox resets the combo to 0. isHandle stays False so that reset does not
        ' trigger a second GridDoldur on top of the one below.
        isHandle = False
        If chkLokasyonBazli.Checked Then
            secilenLokasyon = Clng_(cmbLokasyon.EditValue, 0L)
        Else
            secilenLokasyon = 0
            cmbLokasyon.EditValue = 0
        End If

        GridDoldur()
        isHandle = True

    End Sub

    Private Sub CmbLokasyon_ChangeText(sender As Object, e As EventArgs) Handles cmbLokasyon.TextChanged

        ' Runs only for user edits. Outside location mode any choice is ignored and the grid shows
        ' all locations.
        If isHandle = True Then
            If chkLokasyonBazli.Checked Then
                secilenLokasyon = Clng_(cmbLokasyon.EditValue, 0L)
            Else
                secilenLokasyon = 0
            End If
            GridDoldur()
        End If
    End Sub

End Class
