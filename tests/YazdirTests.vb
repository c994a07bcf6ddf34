''' <summary>
''' The three print jobs on a few rows at two configured locations and one that is not, and a
''' print that fails. Printers are the FastReport stand-in's spool files.
''' </summary>
Public Class YazdirTests
    ''' <summary>
    ''' The query goes unescaped into a quoted SQL literal and an XML attribute, so it must contain
    ''' no quote characters. Each design gets the name "D" &amp; id and one data source Q plus a
    ''' FISID parameter.
    ''' </summary>
    Private Shared Function Dizayn(id As Integer, form As String, sorgu As String) As String
        Return "INSERT INTO RAPOR_BELGE (ID, FORM, DIZAYN_AD, DOSYA) VALUES (" & id & ", '" & form & "', 'D" & id & "', " &
            "'<Report><Dictionary><MsSqlDataConnection Name=""C""><TableDataSource Name=""Q"" SelectCommand=""" & sorgu & """/></MsSqlDataConnection><Parameter Name=""FISID""/></Dictionary></Report>')"
    End Function

    ''' <summary>
    ''' Labels at PC_ID 1 use design 1 by default, label 2 carries its own design 3, label 3 is at
    ''' location 2, and label 5 is at location 3, which has no MOBIL_YAZDIR row.
    ''' </summary>
    <Fact>
    Sub Etiket_YapilandirilmisLokasyonlarinEtiketleriDizaynlariylaBasilirVeSilinir()
        Hazirla(Lokasyonlar,
                Dizayn(1, "KT_HIZLI_FIYAT_VE_ETIKETLEME", "SELECT E.IND, E.KOD FROM ETIKET E WHERE E.PC_ID=@PCID").Replace("Name=""Q""", "Name=""QETIKET"""),
                Dizayn(3, "KT_HIZLI_FIYAT_VE_ETIKETLEME", "SELECT E.IND, E.BARKOD FROM ETIKET E WHERE E.RAPOR_BELGE=@DIZAYNID"),
                "INSERT INTO MOBIL_YAZDIR (LOKASYON, RAPOR_BELGE, YAZICI) VALUES (1, 1, 'A'), (2, 1, 'B')",
                "INSERT INTO ETIKET (IND, KOD, BARKOD, PC_ID, MOBIL_MI, RAPOR_BELGE) VALUES (1, 'K1', 'B1', 1, 1, NULL), (2, 'K2', 'B2', 1, 1, 3), " &
                "(3, 'K3', 'B3', 2, 1, NULL), (4, 'K4', 'B4', 1, 1, NULL), (5, 'K5', 'B5', 3, 1, NULL)")
        Dim ini As New IniFiles(IniYolu)
        Dim liste As New ListBox

        ini.YazSayi("AYARLAR", "LOKASYONBAZLI", 1)
        ini.YazSayi("AYARLAR", "LOKASYON", 2)
        ' With location mode on for location 2, only label 3 prints, on B, location 2's printer.
        YazdirClass.GetInstance.YazdirEtiket(liste)
        Assert.Equal({"3" & vbTab & "K3"}, Spool("B"))
        Assert.Empty(Spool("A"))

        ini.YazSayi("AYARLAR", "LOKASYONBAZLI", 0)
        ' Location mode off: location 1 prints K1 and K4 through design 1 and B2 through design 3,
        ' all on printer A.
        YazdirClass.GetInstance.YazdirEtiket(liste)
        Assert.Equal({"1" & vbTab & "K1", "4" & vbTab & "K4"}, Spool("A").Where(Function(s) s.Contains("K")))
        Assert.Contains("2" & vbTab & "B2", Spool("A"))
        ' One list entry per print. The second call adds Merkez twice, once for each design used
        ' at location 1.
        Assert.Equal({"Şube", "Merkez", "Merkez"}, liste.Items.Cast(Of String))
        ' Printed labels are deleted, and label 5, at an unconfigured location, stays.
        Assert.Equal({"5"}, Satirlar("SELECT IND FROM ETIKET"))
    End Sub

    <Theory>
    <InlineData("SIPARIS", "SIPARIS_TURU", 2, "ALINAN_SIPARIS")>
    <InlineData("FIS", "FIS_TURU", 20, "SATIS_FISI")>
    Sub SiparisVeFis_BugununYazilmamislariHerBiriBasilirVeYazildiOlur(tablo As String, turKolonu As String, tur As Integer, form As String)
        ' Only rows 1 to 3 qualify. Row 4 is from yesterday, 5 is already written, 6 has the wrong
        ' type, 7 is not mobile, and 8 is at location 3, which has no printer.
        Hazirla(Lokasyonlar, Dizayn(7, form, "SELECT T.ID, T.LOKASYON FROM " & tablo & " T WHERE T.ID=@FISID"),
                "INSERT INTO MOBIL_YAZDIR (LOKASYON, RAPOR_BELGE, YAZICI) VALUES (1, 7, 'A'), (2, 7, 'B')",
                "INSERT INTO " & tablo & " (ID, MOBIL_MI, YAZILDI, " & turKolonu & ", ISLEM_TARIHI, LOKASYON) VALUES " &
                "(1, 1, 0, " & tur & ", NOW(), 1), (2, 1, 0, " & tur & ", NOW(), 2), (3, 1, 0, " & tur & ", NOW(), 1), " &
                "(4, 1, 0, " & tur & ", NOW() - INTERVAL 1 DAY, 1), (5, 1, 1, " & tur & ", NOW(), 1), (6, 1, 0, 1, NOW(), 1), " &
                "(7, 0, 0, " & tur & ", NOW(), 1), (8, 1, 0, " & tur & ", NOW(), 3)")
        Dim liste As New ListBox
        If tablo = "SIPARIS" Then YazdirClass.GetInstance.YazdirSiparis(liste) Else YazdirClass.GetInstance.YazdirFis(liste)
        ' Each document prints on its own through FISID, giving one "ID tab LOKASYON" line on its
        ' location's printer.
        Assert.Equal({"1" & vbTab & "1", "3" & vbTab & "1"}, Spool("A"))
        Assert.Equal({"2" & vbTab & "2"}, Spool("B"))
        Assert.Equal({"1", "2", "3", "5"}, Satirlar("SELECT ID FROM " & tablo & " WHERE YAZILDI = 1 ORDER BY ID"))
    End Sub

    ''' <summary>
    ''' A design with an empty dictionary fails to print. That leaves a single message in the list,
    ''' nothing spooled, and the label kept for a later try.
    ''' </summary>
    <Fact>
    Sub BasilamayanDizayn_MesajiListeyeYazar_EtiketlerKalir()
        Hazirla(Lokasyonlar, "INSERT INTO RAPOR_BELGE (ID, FORM, DIZAYN_AD, DOSYA) VALUES (1, 'KT_HIZLI_FIYAT_VE_ETIKETLEME', 'D1', '<Report><Dictionary/></Report>')",
                "INSERT INTO MOBIL_YAZDIR (LOKASYON, RAPOR_BELGE, YAZICI) VALUES (1, 1, 'A')",
                "INSERT INTO ETIKET (IND, KOD, PC_ID, MOBIL_MI) VALUES (1, 'K1', 1, 1)")
        Dim liste As New ListBox
        YazdirClass.GetInstance.YazdirEtiket(liste)
        Assert.Single(liste.Items)
        Assert.Empty(Spool("A"))
        Assert.Equal({"1"}, Satirlar("SELECT IND FROM ETIKET"))
    End Sub
End Class
