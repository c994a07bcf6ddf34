Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid

''' <summary>
''' The settings screen: what it shows at start, KAYDET in each mode, the ini it keeps, and what
''' DURDUR, BASLAT and Küçült lock and do.
''' </summary>
Public Class AyarEkraniTests
    ''' <summary>
    ''' Dizaynlar seeds the three locations from Ortam plus three designs: IDs 1 and 3 belong to
    ''' form KT_HIZLI_FIYAT_VE_ETIKETLEME and ID 2 to ALINAN_SIPARIS, so the tests expect the grid's
    ''' design list to hold only "Raf etiketi" and "Barkod etiketi".
    ''' </summary>
    Private Const Dizaynlar As String = Lokasyonlar & ";" &
        "INSERT INTO RAPOR_BELGE (ID, FORM, DIZAYN_AD, DOSYA) VALUES (1, 'KT_HIZLI_FIYAT_VE_ETIKETLEME', 'Raf etiketi', ''), " &
        "(2, 'ALINAN_SIPARIS', 'Sipariş fişi', ''), (3, 'KT_HIZLI_FIYAT_VE_ETIKETLEME', 'Barkod etiketi', '')"

    ''' <summary>
    ''' Bul searches nested controls and takes the first match, so a missing grid fails with an
    ''' index error rather than returning Nothing.
    ''' </summary>
    Private Shared Function Izgara(form As Form) As GridControl
        Return Bul(Of GridControl)(form, "YAZICILOKASYON")
    End Function

    ''' <summary>
    ''' Reads LOKASYON from each row of the main view in row order, so the tests check both which
    ''' locations are shown and their order.
    ''' </summary>
    Private Shared Function IzgaradakiLokasyonlar(form As Form) As String()
        Dim gorunum = Izgara(form).MainView
        Return Enumerable.Range(0, gorunum.RowCount).Select(Function(i) CStr(gorunum.GetDataRow(i)("LOKASYON"))).ToArray()
    End Function

    ''' <summary>
    ''' At start, the grid lists every location in ID order, the timer runs every 30000 ms, and the
    ''' grid, KAYDET and BASLAT stay locked until DURDUR is clicked.
    ''' </summary>
    <Fact>
    Sub Acilis_TumLokasyonlariVeModunDizaynlariniGosterir_ZamanlayiciCalisir_AyarlarKilitli()
        Hazirla(Dizaynlar)
        Dim form = Ac()
        Assert.Equal({"Merkez", "Şube", "Depo"}, IzgaradakiLokasyonlar(form))
        Dim dizaynKolonu = CType(Izgara(form).Columns("RAPOR_BELGE"), DataGridViewComboBoxColumn)
        Assert.Equal({"Raf etiketi", "Barkod etiketi"}, dizaynKolonu.Items.Cast(Of String))
        Assert.True(form.Timer1.Enabled)
        Assert.Equal(30000, form.Timer1.Interval)
        Assert.False(Izgara(form).Enabled)
        Assert.False(Bul(Of Button)(form, "KAYDET").Enabled)
        Assert.False(Bul(Of Button)(form, "BASLAT").Enabled)
    End Sub

    <Fact>
    Sub Kaydet_LokasyonBazliDegilken_TumSatirlariIzgaraylaDegistirir()
        ' Location 1 already has design 3 and printer Eski, and there is a row for location 9,
        ' which has no LOKASYON entry.
        Hazirla(Dizaynlar, "INSERT INTO MOBIL_YAZDIR (LOKASYON, RAPOR_BELGE, YAZICI) VALUES (1, 3, 'Eski'), (9, 1, 'Yok')")
        Dim form = Ac()
        Tikla(form, "DURDUR")
        Assert.Equal({"İşlem başarıyla tamamlandı."}, Tikla(form, "KAYDET"))
        ' A full save leaves exactly one row per grid location. Location 1 keeps what was loaded
        ' into the grid, locations 2 and 3 get design 0 and no printer, and the location 9 row is
        ' gone.
        Assert.Equal({"1:3:Eski", "2:0:", "3:0:"}, Satirlar("SELECT LOKASYON, RAPOR_BELGE, YAZICI FROM MOBIL_YAZDIR ORDER BY LOKASYON"))
        Dim ini As New IniFiles(IniYolu)
        ' The "x" default proves that both keys were written, as 0, in this mode.
        Assert.Equal("0", ini.Getir("AYARLAR", "LOKASYONBAZLI", "x"))
        Assert.Equal("0", ini.Getir("AYARLAR", "LOKASYON", "x"))
    End Sub

    <Fact>
    Sub Kaydet_LokasyonBazli_YalnizSecileniDegistirir_SonrakiAcilisGeriGetirir()
        Hazirla(Dizaynlar, "INSERT INTO MOBIL_YAZDIR (ID, LOKASYON, RAPOR_BELGE, YAZICI) VALUES (10, 1, 1, 'A'), (20, 2, 3, 'B')")
        Dim form = Ac()
        Tikla(form, "DURDUR")
        Bul(Of CheckBox)(form, "chkLokasyonBazli").Checked = True
        Bul(Of SearchLookUpEdit)(form, "cmbLokasyon").EditValue = 2
        Assert.Equal({"İşlem başarıyla tamamlandı."}, Tikla(form, "KAYDET"))
        ' ID 10 for location 1 is untouched, while the location 2 row comes back as ID 21 with the
        ' same values, so the selected location's rows are deleted and inserted again rather than
        ' updated.
        Assert.Equal({"10:1:1:A", "21:2:3:B"}, Satirlar("SELECT ID, LOKASYON, RAPOR_BELGE, YAZICI FROM MOBIL_YAZDIR ORDER BY ID"))
        Dim ini As New IniFiles(IniYolu)
        Assert.Equal("1", ini.Getir("AYARLAR", "LOKASYONBAZLI", "x"))
        Assert.Equal("2", ini.Getir("AYARLAR", "LOKASYON", "x"))
        ' Ac only hides the earlier form, so the new form's restored checkbox, location and
        ' filtered grid can come only from the ini written by KAYDET.
        form = Ac()
        Assert.True(Bul(Of CheckBox)(form, "chkLokasyonBazli").Checked)
        Assert.Equal("2", CStr(Bul(Of SearchLookUpEdit)(form, "cmbLokasyon").EditValue))
        Assert.Equal({"Şube"}, IzgaradakiLokasyonlar(form))
    End Sub

    ''' <summary>
    ''' In location mode with no location chosen, KAYDET stops at a warning before touching
    ''' MOBIL_YAZDIR.
    ''' </summary>
    <Fact>
    Sub Kaydet_LokasyonBazliLokasyonsuz_UyarirVeSilmez()
        Hazirla(Dizaynlar, "INSERT INTO MOBIL_YAZDIR (LOKASYON, RAPOR_BELGE, YAZICI) VALUES (1, 1, 'A')")
        Dim form = Ac()
        Tikla(form, "DURDUR")
        Bul(Of CheckBox)(form, "chkLokasyonBazli").Checked = True
        Assert.Equal({"Lokasyon Seçmediniz!"}, Tikla(form, "KAYDET"))
        Assert.Equal({"1:1:A"}, Satirlar("SELECT LOKASYON, RAPOR_BELGE, YAZICI FROM MOBIL_YAZDIR"))
    End Sub

    <Fact>
    Sub Kaydet_SaveHatasinda_MesajiGosterirListeyeYazar_EskiSatirlarKalir()
        ' The check constraint makes the insert of the Depo row fail partway through a full save.
        Hazirla(Dizaynlar, "INSERT INTO MOBIL_YAZDIR (LOKASYON, RAPOR_BELGE, YAZICI) VALUES (1, 1, 'A')",
                "ALTER TABLE MOBIL_YAZDIR ADD CONSTRAINT DEPO_YOK CHECK (LOKASYON <> 3)")
        Dim form = Ac()
        Tikla(form, "DURDUR")
        Dim mesaj As String = Tikla(form, "KAYDET").Single()
        ' The database error text, which names the constraint, is both shown in a box and added as
        ' the only LISTDURUM item.
        Assert.Contains("DEPO_YOK", mesaj)
        Assert.Equal({mesaj}, form.LISTDURUM.Items.Cast(Of String))
        ' The old row survives the failed save, so the earlier delete does not persist on its own.
        Assert.Equal({"1:1:A"}, Satirlar("SELECT LOKASYON, RAPOR_BELGE, YAZICI FROM MOBIL_YAZDIR"))
    End Sub

    ''' <summary>
    ''' A missing file gives the default, writing a key again replaces its value in place, section
    ''' and key lookup ignore case, and the file ends up as one section with the keys in
    ''' first-written order.
    ''' </summary>
    <Fact>
    Sub Ini_EksikteVarsayilaniVerir_YazilaniGeriOkur()
        Dim yol As String = Path.Combine(Path.GetTempPath(), "MobilEtiketBasTest.ini")
        File.Delete(yol)
        Dim ini As New IniFiles(yol)
        Assert.Equal("0", ini.Getir("AYARLAR", "LOKASYON", "0"))
        ini.YazSayi("AYARLAR", "LOKASYON", 5)
        ini.YazSayi("AYARLAR", "LOKASYONBAZLI", 1)
        ini.YazSayi("AYARLAR", "LOKASYON", 7)
        Assert.Equal("7", ini.Getir("AYARLAR", "LOKASYON", "0"))
        Assert.Equal("1", ini.Getir("ayarlar", "lokasyonbazli", "0"))
        Assert.Equal("0", ini.Getir("DIGER", "LOKASYON", "0"))
        Assert.Equal({"[AYARLAR]", "LOKASYON=7", "LOKASYONBAZLI=1"}, File.ReadAllLines(yol))
    End Sub

    ''' <summary>
    ''' The checkbox and location box filter the grid as soon as they change, and unchecking shows
    ''' every location again.
    ''' </summary>
    <Fact>
    Sub LokasyonFiltresi_OnayKutusuVeLokasyonKutusuIle()
        Hazirla(Dizaynlar)
        Dim form = Ac()
        Tikla(form, "DURDUR")
        Bul(Of CheckBox)(form, "chkLokasyonBazli").Checked = True
        Bul(Of SearchLookUpEdit)(form, "cmbLokasyon").EditValue = 3
        Assert.Equal({"Depo"}, IzgaradakiLokasyonlar(form))
        Bul(Of CheckBox)(form, "chkLokasyonBazli").Checked = False
        Assert.Equal({"Merkez", "Şube", "Depo"}, IzgaradakiLokasyonlar(form))
    End Sub

    <Fact>
    Sub DurdurBaslatKucult_KilitleriVeKucultmeyiDegistirir()
        Hazirla(Dizaynlar)
        Dim form = Ac()
        Dim ayarlar As Control() = {Bul(Of Control)(form, "chkLokasyonBazli"), Bul(Of Control)(form, "cmbLokasyon"), Izgara(form), Bul(Of Control)(form, "KAYDET"), Bul(Of Control)(form, "BASLAT")}
        ' GOSTER restores the window and disables MENU until KUCULT minimizes again.
        form.GOSTERToolStripMenuItem.PerformClick()
        Assert.Equal(FormWindowState.Normal, form.WindowState)
        Assert.False(form.MENU.Enabled)

        Tikla(form, "DURDUR")
        Assert.All(ayarlar, Sub(k) Assert.True(k.Enabled))
        Assert.False(form.Timer1.Enabled)
        ' While stopped, KUCULT refuses with a message in LISTDURUM and leaves the window as it
        ' is.
        Tikla(form, "KUCULT")
        Assert.Equal({"Önce start etmelisiniz"}, form.LISTDURUM.Items.Cast(Of String))
        Assert.Equal(FormWindowState.Normal, form.WindowState)

        ' BASLAT locks all five settings controls again, clears LISTDURUM and restarts the timer.
        Tikla(form, "BASLAT")
        Assert.All(ayarlar, Sub(k) Assert.False(k.Enabled))
        Assert.Empty(form.LISTDURUM.Items)
        Assert.True(form.Timer1.Enabled)
        Tikla(form, "KUCULT")
        Assert.Equal(FormWindowState.Minimized, form.WindowState)
        Assert.False(form.ShowInTaskbar)
        Assert.True(form.MENU.Enabled)
    End Sub

    ''' <summary>
    ''' Design cells hold the design name while the table stores its ID: "Barkod etiketi" is saved
    ''' as 3, and after the save the grid shows the name again.
    ''' </summary>
    <Fact>
    Sub IzgaradaSecilenYaziciVeDizayn_KaydetIleSaklanir_AdiylaGorunur()
        Hazirla(Dizaynlar)
        Dim form = Ac()
        Tikla(form, "DURDUR")
        Izgara(form).Rows(0).Cells("YAZICI").Value = "Etiket_Yazicisi"
        Izgara(form).Rows(0).Cells("RAPOR_BELGE").Value = "Barkod etiketi"
        Tikla(form, "KAYDET")
        Assert.Equal({"1:3:Etiket_Yazicisi"}, Satirlar("SELECT LOKASYON, RAPOR_BELGE, YAZICI FROM MOBIL_YAZDIR WHERE LOKASYON = 1"))
        Assert.Equal("Etiket_Yazicisi", Izgara(form).Rows(0).Cells("YAZICI").Value)
        Assert.Equal("Barkod etiketi", Izgara(form).Rows(0).Cells("RAPOR_BELGE").Value)
    End Sub
End Class
