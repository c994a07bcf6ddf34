-- A little data to try the program with: three locations, a design for each kind of document
-- (its DOSYA is the layout the FastReport stand-in reads), pending labels, and orders and
-- receipts of today and yesterday.
INSERT INTO LOKASYON (ID, AD) VALUES (1, 'Merkez'), (2, 'Şube Kadıköy'), (3, 'Depo');
INSERT INTO RAPOR_BELGE (ID, FORM, DIZAYN_AD, DOSYA) VALUES
(1, 'KT_HIZLI_FIYAT_VE_ETIKETLEME', 'Raf etiketi', '<Report><Dictionary><MsSqlDataConnection Name="ERP12ConStr"><TableDataSource Name="QETIKET" SelectCommand="SELECT E.IND, E.KOD, E.AD, E.BARKOD, E.FIYAT FROM ETIKET E WHERE E.PC_ID=@PCID"/></MsSqlDataConnection><Parameter Name="PCID"/></Dictionary></Report>'),
(2, 'ALINAN_SIPARIS', 'Sipariş fişi', '<Report><Dictionary><MsSqlDataConnection Name="ERP12ConStr"><TableDataSource Name="QSIPARIS" SelectCommand="SELECT S.ID, S.LOKASYON, S.ISLEM_TARIHI FROM SIPARIS S WHERE S.ID=@FISID"/></MsSqlDataConnection><Parameter Name="FISID"/></Dictionary></Report>'),
(3, 'SATIS_FISI', 'Satış fişi', '<Report><Dictionary><MsSqlDataConnection Name="ERP12ConStr"><TableDataSource Name="QFIS" SelectCommand="SELECT F.ID, F.LOKASYON, F.ISLEM_TARIHI FROM FIS F WHERE F.ID=@FISID"/></MsSqlDataConnection><Parameter Name="FISID"/></Dictionary></Report>'),
(4, 'KT_HIZLI_FIYAT_VE_ETIKETLEME', 'Bağlantısız etiket', '<Report><Dictionary/></Report>');
INSERT INTO STOK_STOK_BIRIM_FIYAT (ID, FIYAT) VALUES (1, 12.50), (2, 40.00);
INSERT INTO ETIKET (ID, KOD, AD, BARKOD, FIYAT, STOK_STOK_BIRIM_FIYAT_ID, CARPAN, PC_ID, MOBIL_MI) VALUES
(1, 'STK001', 'Çay 500 g', '8690000000011', 12.50, 1, 5, 1, 1),
(2, 'STK002', 'Kahve 250 g', '8690000000028', 40.00, 2, 0, 1, 1),
(1, 'STK001', 'Çay 500 g', '8690000000011', 12.50, 1, 5, 2, 1);
INSERT INTO SIPARIS (MOBIL_MI, YAZILDI, SIPARIS_TURU, ISLEM_TARIHI, LOKASYON) VALUES
(1, 0, 2, NOW(), 1), (1, 0, 2, NOW(), 2), (1, 0, 2, NOW() - INTERVAL 1 DAY, 1);
INSERT INTO FIS (MOBIL_MI, YAZILDI, FIS_TURU, ISLEM_TARIHI, LOKASYON) VALUES
(1, 0, 20, NOW(), 1), (1, 0, 20, NOW(), 2), (1, 1, 20, NOW(), 1);
