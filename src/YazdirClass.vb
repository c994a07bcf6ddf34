Imports FastReport
Imports FastReport.Data
Imports FastReport.Utils

''' <summary>
''' Singleton holding the three unattended print jobs for labels, orders and receipts. Each job
''' reads the same ini settings, loads a stored layout per location and prints it to that location's
''' printer.
''' </summary>
Public Class YazdirClass
    ''' <summary>
    ''' Created eagerly on the first access to the class. The private constructor blocks any other
    ''' instance.
    ''' </summary>
    Private Shared Instance As YazdirClass = New YazdirClass()
    Public Shared Function GetInstance() As YazdirClass
        ' Turns off the FastReport progress window on every call, so printing shows no progress
        ' UI.
        Config.ReportSettings.ShowProgress = False
        Return Instance
    End Function
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Prints all pending mobile labels for each location and layout, then deletes the printed
    ''' rows. Any exception stops the remaining locations and is only reported as a line in
    ''' LISTDURUM.
    ''' </summary>
    Public Sub YazdirEtiket(ByRef LISTDURUM As ListBox)
        Try

            Dim Ini As New IniFiles(Application.StartupPath & "\MobilEtiketBas.ini")

            ' Any nonzero LOKASYONBAZLI limits the run to the location in LOKASYON, which is
            ' converted with CLng only in that case.
            Dim LOKASYONBAZLI As Integer = Ini.Getir("AYARLAR", "LOKASYONBAZLI", "0")
            Dim LOKASYONID As String = Ini.Getir("AYARLAR", "LOKASYON", "0")


            ' Stamps labels that have no layout with their location's configured layout, so the
            ' filters below include them. This runs for every configured location, even when the
            ' run is limited to one.
            Datalayer.GetInstance().SaveRow("UPDATE E SET E.RAPOR_BELGE=R.RAPOR_BELGE FROM LOKASYON L INNER JOIN MOBIL_YAZDIR R ON L.ID=R.LOKASYON INNER JOIN ETIKET E ON E.PC_ID=L.ID WHERE LEN(R.YAZICI)>0 AND R.RAPOR_BELGE>0 AND ISNULL(E.RAPOR_BELGE, 0)=0")


            Dim Sorgu As String
            ' DISTINCT on location and label layout means a location whose labels carry two
            ' layouts gives two rows, each printed with its own layout.
            Sorgu = "SELECT DISTINCT L.ID, L.AD AS LOKASYON, ISNULL(R.YAZICI,'') AS YAZICI, E.RAPOR_BELGE FROM LOKASYON L INNER JOIN MOBIL_YAZDIR R ON L.ID=R.LOKASYON INNER JOIN ETIKET E ON E.PC_ID=L.ID WHERE LEN(R.YAZICI)>0 AND R.RAPOR_BELGE>0"

            If LOKASYONBAZLI <> 0 Then
                Sorgu &= " AND L.ID=" & CLng(LOKASYONID)
            End If
            Dim lokasyonlar As DataTable = Datalayer.GetInstance.GetDataTable(Sorgu)
            For j As Integer = 0 To lokasyonlar.Rows.Count - 1

                ' Picks the location's mobile labels whose layout matches this row or is unset.
                ' BIRIM_FIYAT divides the new price by CARPAN, with 0 treated as 1: price 12.50
                ' with CARPAN 5 gives 2.5, and with CARPAN 0 gives 12.50.
                Dim Sorgu2 As String =
                    "SELECT E.ID, E.KOD, E.KT_STOK_GRUP, E.AD, E.STOK_BIRIM, E.BARKOD, E.SON_ALIS_FIYAT, E.STOK_FIYAT_AD, E.DOVIZ_AD,E.FIYAT, E.KARMARJI, F.FIYAT YENI_FIYAT
                                                , E.INSERT_DONUS_FIYATI, E.ETIKET_ADET, E.STOK_INSERT_ID, E.STOK_STOK_BIRIM_FIYAT_ID, E.PC_ID, E.IND ,E.CARPAN
                                                , CAST(F.FIYAT/IIF(E.CARPAN=0,1,E.CARPAN) AS decimal(18,8)) BIRIM_FIYAT,ISNULL(E.RAPOR_BELGE,'') AS RAPOR_BELGE 
                                            FROM ETIKET E 
                                            LEFT JOIN STOK S ON S.ID=E.ID 
                                            LEFT JOIN STOK_STOK_BIRIM_FIYAT F ON F.ID=E.STOK_STOK_BIRIM_FIYAT_ID 
                                            WHERE E.MOBIL_MI=1 AND E.PC_ID=" & lokasyonlar.Rows(j)("ID") &
                                            " 
                                            AND (ISNULL(RAPOR_BELGE,0)=" & lokasyonlar.Rows(j)("RAPOR_BELGE") &
                                            " OR ISNULL(RAPOR_BELGE,0)=0)"


                Dim dt As DataTable = Datalayer.GetInstance.GetDataTable(Sorgu2)
                If dt.Rows.Count > 0 Then
                    ' DOSYA holds the layout text itself, since it is passed to LoadFromString.
                    Dim Dizayn As String = Datalayer.GetInstance.Degerver("SELECT DOSYA FROM RAPOR_BELGE WHERE ID=" & lokasyonlar.Rows(j)("RAPOR_BELGE"))

                    ' Comma list of the fetched IND values, such as "4,7,9". It both filters the
                    ' report data and limits the delete, so labels added after this query are
                    ' neither printed nor deleted.
                    Dim IndListesi As String = String.Join(",", dt.AsEnumerable().Select(Function(row) row("IND")))
                    Using Etiketrapor As New Report
                        Etiketrapor.LoadFromString(Dizayn)

                        Dim ERP12ConStr As FastReport.Data.MsSqlDataConnection
                        ' A stored layout must define at least one connection, because
                        ' Connections(0) is repointed to the current database. Otherwise the
                        ' Connections(0) call throws. With no layout, a fresh connection is added
                        ' with a 30 second timeout and no login prompt.
                        If Dizayn <> "" Then
                            Etiketrapor.LoadFromString(Dizayn)
                            Etiketrapor.Dictionary.Connections(0).ConnectionString = Datalayer.GetInstance.GetConnectionString
                        Else
                            ERP12ConStr = New FastReport.Data.MsSqlDataConnection
                            ERP12ConStr.Name = "ERP12ConStr"
                            ERP12ConStr.LoginPrompt = False
                            ERP12ConStr.CommandTimeout = 30
                            ERP12ConStr.ConnectionString = Datalayer.GetInstance.GetConnectionString
                            Etiketrapor.Dictionary.Connections.Add(ERP12ConStr)
                        End If

                        ' When the layout has no QETIKET source, its query runs as designed,
                        ' without the IND filter.
                        Dim EtiketKaynagi As TableDataSource = CType(Etiketrapor.GetDataSource("QETIKET"), TableDataSource)

                        If Not IsNothing(EtiketKaynagi) Then
                            ' Wraps the layout query so that only the fetched labels print,
                            ' ordered by IND. The first "SELECT " gains TOP 100 PERCENT because
                            ' SQL Server allows ORDER BY in a derived table only with TOP. The
                            ' match is case-sensitive, and the inner query must expose IND.
                            EtiketKaynagi.SelectCommand = "SELECT EE.* FROM (" & Replace(EtiketKaynagi.SelectCommand, "SELECT ", "SELECT TOP 100 PERCENT ", 1, 1) & ") AS EE WHERE EE.IND IN (" & IndListesi & ") ORDER BY EE.IND"
                        End If
                        ' The layout's own parameters are dropped. PCID and FISID both receive the
                        ' location ID, and DIZAYNID receives the layout ID.
                        Etiketrapor.Dictionary.Parameters.Clear()
                        Dim PcIdParam As FastReport.Data.Parameter = New FastReport.Data.Parameter With {
                                                        .Name = "PCID",
                                                        .Expression = lokasyonlar.Rows(j)("ID")
                                                    }

                        Etiketrapor.Dictionary.Parameters.Add(PcIdParam)
                        Dim DizaynIdParam As FastReport.Data.Parameter = New FastReport.Data.Parameter With {
                                                        .Name = "DIZAYNID",
                                                        .Expression = lokasyonlar.Rows(j)("RAPOR_BELGE")
                                                    }
                        Etiketrapor.Dictionary.Parameters.Add(DizaynIdParam)

                        Dim FISID As FastReport.Data.Parameter = New FastReport.Data.Parameter With {
                                                        .Name = "FISID",
                                                        .Expression = lokasyonlar.Rows(j)("ID")
                                                    }
                        Etiketrapor.Dictionary.Parameters.Add(FISID)

                        ' Printer name comes from MOBIL_YAZDIR, and the print runs without a
                        ' dialog.
                        Etiketrapor.PrintSettings.Printer = lokasyonlar.Rows(j)("YAZICI")


                        ' The location name is logged before printing, so a failed print still
                        ' shows which location was attempted.
                        LISTDURUM.Items.Add(lokasyonlar.Rows(j)("LOKASYON"))

                        Etiketrapor.PrintSettings.ShowDialog = False
                        Etiketrapor.Print()
                    End Using
                    ' Mirrors the label query's layout filter and adds the IND list. If Print
                    ' throws, this is skipped and the labels stay for the next call.
                    Dim SilSorgu As String = "DELETE FROM ETIKET WHERE (RAPOR_BELGE=" & lokasyonlar.Rows(j)("RAPOR_BELGE") & " OR ISNULL(RAPOR_BELGE,0)=0) AND IND IN (" & IndListesi & ")"

                    Datalayer.GetInstance().SaveRow(SilSorgu)
                End If

            Next
        Catch ex As Exception
            ' Reports only the message, with no stack trace or location detail.
            LISTDURUM.Items.Add(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' For each configured location, prints each of today's unprinted mobile orders of type 2 as
    ''' its own report, then marks it printed.
    ''' </summary>
    Public Sub YazdirSiparis(ByRef LISTDURUM As ListBox)
        Try
            Dim Ini As New IniFiles(Application.StartupPath & "\MobilEtiketBas.ini")

            Dim LOKASYONBAZLI As Integer = Ini.Getir("AYARLAR", "LOKASYONBAZLI", "0")
            Dim LOKASYONID As String = Ini.Getir("AYARLAR", "LOKASYON", "0")
            Dim dt As DataTable
            Dim Sorgu As String
            If LOKASYONBAZLI = 0 Then
                ' The WHERE on R's columns removes locations without a MOBIL_YAZDIR row, so only
                ' configured locations appear. The two branches differ only in the L.ID filter.
                Sorgu = "SELECT L.ID,L.AD AS LOKASYON ,ISNULL(R.RAPOR_BELGE,'0') AS RAPOR_BELGE,ISNULL(R.YAZICI,'') AS YAZICI FROM LOKASYON L LEFT  JOIN MOBIL_YAZDIR R ON L.ID=R.LOKASYON WHERE LEN(R.YAZICI)>0 AND R.RAPOR_BELGE>0"
                dt = Datalayer.GetInstance.GetDataTable(Sorgu)
            Else
                Sorgu = "SELECT L.ID,L.AD AS LOKASYON ,ISNULL(R.RAPOR_BELGE,'0') AS RAPOR_BELGE,ISNULL(R.YAZICI,'') AS YAZICI FROM LOKASYON L LEFT  JOIN MOBIL_YAZDIR R ON L.ID=R.LOKASYON WHERE LEN(R.YAZICI)>0 AND R.RAPOR_BELGE>0 AND L.ID=" & CLng(LOKASYONID)
                dt = Datalayer.GetInstance.GetDataTable(Sorgu)
            End If

            For j As Integer = 0 To dt.Rows.Count - 1
                'SIPARISLER
                Sorgu = "SELECT ID FROM SIPARIS WHERE MOBIL_MI=1 AND YAZILDI=0 AND SIPARIS_TURU=2 AND CONVERT(DATE, ISLEM_TARIHI)=CONVERT(DATE,GETDATE()) AND LOKASYON=" & dt.Rows(j)("ID")
                Dim SIPARISLER As DataTable = Datalayer.GetInstance.GetDataTable(Sorgu)
                If SIPARISLER.Rows.Count > 0 Then
                    For i As Integer = 0 To SIPARISLER.Rows.Count - 1


                        ' The layout is fetched again for every order, though it is the same for
                        ' all orders of a location.
                        Dim Dizayn As String = Datalayer.GetInstance.Degerver("SELECT DOSYA FROM RAPOR_BELGE  WHERE ID=" & dt.Rows(j)("RAPOR_BELGE"))

                        Using Siparisrapor As New Report
                            Siparisrapor.LoadFromString(Dizayn)

                            Dim ERP12ConStr As FastReport.Data.MsSqlDataConnection
                            If Dizayn <> "" Then
                                Siparisrapor.LoadFromString(Dizayn)
                                Siparisrapor.Dictionary.Connections(0).ConnectionString = Datalayer.GetInstance.GetConnectionString
                            Else
                                ERP12ConStr = New FastReport.Data.MsSqlDataConnection
                                ERP12ConStr.Name = "ERP12ConStr"
                                ERP12ConStr.LoginPrompt = False
                                ERP12ConStr.CommandTimeout = 30
                                ERP12ConStr.ConnectionString = Datalayer.GetInstance.GetConnectionString
                                Siparisrapor.Dictionary.Connections.Add(ERP12ConStr)
                            End If

                            ' Unlike the label job, the layout's other parameters are kept; its own
                            ' PCID and FISID give way to these. PCID carries the order ID, not the
                            ' location ID.
                            For Each ad As String In {"PCID", "FISID"}
                                If Siparisrapor.Dictionary.Parameters.FindByName(ad) IsNot Nothing Then Siparisrapor.Dictionary.Parameters.Remove(Siparisrapor.Dictionary.Parameters.FindByName(ad))
                            Next
                            Dim PcIdParam As FastReport.Data.Parameter = New FastReport.Data.Parameter With {
                                                        .Name = "PCID",
                                                        .Expression = SIPARISLER.Rows(i)("ID")
                                                    }
                            Siparisrapor.Dictionary.Parameters.Add(PcIdParam)


                            Dim FISID As FastReport.Data.Parameter = New FastReport.Data.Parameter With {
                                                        .Name = "FISID",
                                                        .Expression = SIPARISLER.Rows(i)("ID")
                                                    }
                            Siparisrapor.Dictionary.Parameters.Add(FISID)


                            Siparisrapor.PrintSettings.Printer = dt.Rows(j)("YAZICI")

                            LISTDURUM.Items.Add(dt.Rows(j)("LOKASYON"))

                            Siparisrapor.PrintSettings.ShowDialog = False
                            Siparisrapor.Print()

                        End Using
                        ' Set only after Print returns. A failed print leaves the order at
                        ' YAZILDI=0 for the next call, but skips the remaining orders and
                        ' locations.
                        Datalayer.GetInstance.SaveRow("UPDATE SIPARIS SET YAZILDI=1 WHERE ID=" & SIPARISLER.Rows(i)("ID"))

                    Next
                End If

            Next
        Catch ex As Exception
            ' Only the message reaches the list.
            LISTDURUM.Items.Add(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Same flow as YazdirSiparis, for today's unprinted mobile FIS rows of type 20. Each receipt
    ''' prints separately and is then marked printed.
    ''' </summary>
    Public Sub YazdirFis(ByRef LISTDURUM As ListBox)
        Try
            Dim Ini As New IniFiles(Application.StartupPath & "\MobilEtiketBas.ini")
            Dim LOKASYONBAZLI As Integer = Ini.Getir("AYARLAR", "LOKASYONBAZLI", "0")
            Dim LOKASYONID As String = Ini.Getir("AYARLAR", "LOKASYON", "0")
            Dim lokasyonlar As DataTable
            Dim Sorgu As String
            If LOKASYONBAZLI = 0 Then
                Sorgu = "SELECT L.ID,L.AD AS LOKASYON ,ISNULL(R.RAPOR_BELGE,'0') AS RAPOR_BELGE,ISNULL(R.YAZICI,'') AS YAZICI FROM LOKASYON L LEFT  JOIN MOBIL_YAZDIR R ON L.ID=R.LOKASYON WHERE LEN(R.YAZICI)>0 AND R.RAPOR_BELGE>0"
                lokasyonlar = Datalayer.GetInstance.GetDataTable(Sorgu)
            Else
                Sorgu = "SELECT L.ID,L.AD AS LOKASYON ,ISNULL(R.RAPOR_BELGE,'0') AS RAPOR_BELGE,ISNULL(R.YAZICI,'') AS YAZICI FROM LOKASYON L LEFT  JOIN MOBIL_YAZDIR R ON L.ID=R.LOKASYON WHERE LEN(R.YAZICI)>0 AND R.RAPOR_BELGE>0 AND L.ID=" & CLng(LOKASYONID)
                lokasyonlar = Datalayer.GetInstance.GetDataTable(Sorgu)
            End If

            For j As Integer = 0 To lokasyonlar.Rows.Count - 1

                Sorgu = "SELECT ID FROM FIS WHERE MOBIL_MI=1 AND YAZILDI=0 AND FIS_TURU=20 AND CONVERT(DATE, ISLEM_TARIHI)=CONVERT(DATE,GETDATE()) AND LOKASYON=" & lokasyonlar.Rows(j)("ID")
                Dim FISLER As DataTable = Datalayer.GetInstance.GetDataTable(Sorgu)

                If FISLER.Rows.Count > 0 Then
                    For i As Integer = 0 To FISLER.Rows.Count - 1
                        Dim Dizayn As String = Datalayer.GetInstance.Degerver("SELECT DOSYA FROM RAPOR_BELGE WHERE ID=" & lokasyonlar.Rows(j)("RAPOR_BELGE"))
                        Using Fisrapor As New Report
                            Fisrapor.LoadFromString(Dizayn)

                            Dim ERP12ConStr As FastReport.Data.MsSqlDataConnection
                            If Dizayn <> "" Then
                                Fisrapor.LoadFromString(Dizayn)
                                Fisrapor.Dictionary.Connections(0).ConnectionString = Datalayer.GetInstance.GetConnectionString
                            Else
                                ERP12ConStr = New FastReport.Data.MsSqlDataConnection
                                ERP12ConStr.Name = "ERP12ConStr"
                                ERP12ConStr.LoginPrompt = False
                                ERP12ConStr.CommandTimeout = 30
                                ERP12ConStr.ConnectionString = Datalayer.GetInstance.GetConnectionString
                                Fisrapor.Dictionary.Connections.Add(ERP12ConStr)
                            End If

                            ' PCID and FISID both carry the receipt ID, in place of the layout's own.
                            For Each ad As String In {"PCID", "FISID"}
                                If Fisrapor.Dictionary.Parameters.FindByName(ad) IsNot Nothing Then Fisrapor.Dictionary.Parameters.Remove(Fisrapor.Dictionary.Parameters.FindByName(ad))
                            Next
                            Dim PcIdParam As FastReport.Data.Parameter = New FastReport.Data.Parameter With {
                                                        .Name = "PCID",
                                                        .Expression = FISLER.Rows(i)("ID")
                                                    }
                            Fisrapor.Dictionary.Parameters.Add(PcIdParam)


                            Dim FISID As FastReport.Data.Parameter = New FastReport.Data.Parameter With {
                                                        .Name = "FISID",
                                                        .Expression = FISLER.Rows(i)("ID")
                                                    }
                            Fisrapor.Dictionary.Parameters.Add(FISID)


                            Fisrapor.PrintSettings.Printer = lokasyonlar.Rows(j)("YAZICI")

                            LISTDURUM.Items.Add(lokasyonlar.Rows(j)("LOKASYON"))

                            Fisrapor.PrintSettings.ShowDialog = False
                            Fisrapor.Print()
                        End Using
                        ' Marked only after a successful print, so a failed receipt is retried on
                        ' the next call.
                        Datalayer.GetInstance.SaveRow("UPDATE FIS SET YAZILDI=1 WHERE ID=" & FISLER.Rows(i)("ID"))

                    Next
                End If

            Next
        Catch ex As Exception
            LISTDURUM.Items.Add(ex.Message)
        End Try

    End Sub

End Class
