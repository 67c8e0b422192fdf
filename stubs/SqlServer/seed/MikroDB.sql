-- Stand-in for the ERP host's database (the ERP's own tables, sample rows and functions) that the SQL
-- Server stand-in creates as MikroDB. Only the columns this product reads or writes; plain sample data.

-- Stock cards, their groups and shelves
CREATE TABLE STOKLAR (
    sto_RECno int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    sto_RECid_DBCno smallint NOT NULL DEFAULT 0,
    sto_RECid_RECno int NOT NULL DEFAULT 0,
    sto_kod nvarchar(25) NOT NULL,
    sto_isim nvarchar(50) NULL,
    sto_yabanci_isim nvarchar(50) NULL,
    sto_anagrup_kod nvarchar(25) NULL,
    sto_altgrup_kod nvarchar(25) NULL,
    sto_reyon_kodu nvarchar(25) NULL,
    sto_yer_kod nvarchar(25) NULL,
    sto_sat_cari_kod nvarchar(25) NULL,
    sto_birim1_ad nvarchar(10) NULL, sto_birim1_katsayi float NOT NULL DEFAULT 1, sto_birim1_agirlik float NOT NULL DEFAULT 0,
    sto_birim2_ad nvarchar(10) NULL, sto_birim2_katsayi float NOT NULL DEFAULT 0, sto_birim2_agirlik float NOT NULL DEFAULT 0,
    sto_birim3_ad nvarchar(10) NULL, sto_birim3_katsayi float NOT NULL DEFAULT 0, sto_birim3_agirlik float NOT NULL DEFAULT 0,
    sto_birim4_ad nvarchar(10) NULL, sto_birim4_katsayi float NOT NULL DEFAULT 0,
    sto_toptan_vergi tinyint NOT NULL DEFAULT 0,
    sto_perakende_vergi tinyint NOT NULL DEFAULT 0,
    sto_pasif_fl bit NOT NULL DEFAULT 0,
    sto_satis_dursun bit NOT NULL DEFAULT 0,
    sto_garanti_sure int NOT NULL DEFAULT 0,
    sto_lastup_date datetime NULL
)
GO
CREATE TABLE STOK_ANA_GRUPLARI (san_kod nvarchar(25) NOT NULL PRIMARY KEY, san_isim nvarchar(40) NULL)
GO
CREATE TABLE STOK_ALT_GRUPLARI (sta_ana_grup_kod nvarchar(25) NOT NULL, sta_kod nvarchar(25) NOT NULL, sta_isim nvarchar(40) NULL)
GO
CREATE TABLE STOK_REYONLARI (ryn_kod nvarchar(25) NOT NULL PRIMARY KEY, ryn_ismi nvarchar(40) NULL)
GO
-- Barcodes: bar_birimpntr = unit 1..4 of the stock card; bar_master = the stock's main barcode
CREATE TABLE BARKOD_TANIMLARI (
    bar_RECno int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    bar_RECid_DBCno smallint NOT NULL DEFAULT 0,
    bar_RECid_RECno int NOT NULL DEFAULT 0,
    bar_kodu nvarchar(50) NOT NULL,
    bar_stokkodu nvarchar(25) NOT NULL,
    bar_barkodtipi tinyint NOT NULL DEFAULT 0,
    bar_birimpntr tinyint NOT NULL DEFAULT 1,
    bar_icerigi tinyint NOT NULL DEFAULT 0,
    bar_master bit NOT NULL DEFAULT 0
)
GO
-- Depots and the stock's per-depot detail rows (sdp_depo_kod holds the stock code)
CREATE TABLE DEPOLAR (dep_no int NOT NULL PRIMARY KEY, dep_adi nvarchar(50) NULL)
GO
CREATE TABLE STOK_DEPO_DETAYLARI (
    sdp_RECno int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    sdp_RECid_DBCno smallint NOT NULL DEFAULT 0,
    sdp_RECid_RECno int NOT NULL DEFAULT 0,
    sdp_depo_kod nvarchar(25) NOT NULL,
    sdp_depo_no int NOT NULL,
    sdp_lastup_date datetime NULL
)
GO
-- Sales price lists: list 1..10, per depot (0 = every depot), price and its currency
CREATE TABLE STOK_SATIS_FIYAT_LISTELERI (
    sfiyat_stokkod nvarchar(25) NOT NULL,
    sfiyat_listesirano int NOT NULL,
    sfiyat_deposirano int NOT NULL DEFAULT 0,
    sfiyat_fiyati float NOT NULL,
    sfiyat_doviz tinyint NOT NULL DEFAULT 0
)
GO
-- Exchange rates by date: dov_no 1..5, dov_fiyat1..4 = the rate kinds
CREATE TABLE DOVIZ_KURLARI (
    dov_tarih datetime NOT NULL,
    dov_no int NOT NULL,
    dov_fiyat1 float NOT NULL DEFAULT 0,
    dov_fiyat2 float NOT NULL DEFAULT 0,
    dov_fiyat3 float NOT NULL DEFAULT 0,
    dov_fiyat4 float NOT NULL DEFAULT 0
)
GO
-- Customers and suppliers, and their addresses
CREATE TABLE CARI_HESAPLAR (
    cari_RECno int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    cari_kod nvarchar(25) NOT NULL,
    cari_unvan1 nvarchar(50) NULL,
    cari_unvan2 nvarchar(50) NULL,
    cari_tipi tinyint NOT NULL DEFAULT 0,
    cari_grup_kodu nvarchar(25) NULL,
    cari_vdaire_adi nvarchar(50) NULL,
    cari_vdaire_no nvarchar(15) NULL,
    cari_EMail nvarchar(50) NULL,
    cari_wwwadresi nvarchar(50) NULL,
    cari_sicil_no nvarchar(15) NULL,
    cari_fatura_adres_no int NOT NULL DEFAULT 1,
    cari_POS_ongIskOran float NOT NULL DEFAULT 0,
    cari_satis_fk int NOT NULL DEFAULT 1,
    cari_create_date datetime NULL,
    cari_lastup_date datetime NULL
)
GO
CREATE TABLE CARI_HESAP_ADRESLERI (
    adr_cari_kod nvarchar(25) NOT NULL,
    adr_adres_no int NOT NULL,
    adr_il nvarchar(50) NULL,
    adr_ilce nvarchar(50) NULL,
    adr_cadde nvarchar(50) NULL,
    adr_sokak nvarchar(50) NULL,
    adr_tel_no1 nvarchar(15) NULL,
    adr_tel_no2 nvarchar(15) NULL,
    adr_tel_faxno nvarchar(15) NULL
)
GO
-- Stock movements. sth_tip 0 = in, 1 = out, 2 = depot transfer; sth_evraktip 1/4 = sales, 3 = purchase,
-- 13 = sales return (sth_normal_iade 1), 2 = transfer document (branch return)
CREATE TABLE STOK_HAREKETLERI (
    sth_RECno int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    sth_tip tinyint NOT NULL,
    sth_cins tinyint NOT NULL DEFAULT 0,
    sth_normal_iade tinyint NOT NULL DEFAULT 0,
    sth_evraktip tinyint NOT NULL,
    sth_evrakno_seri nvarchar(20) NOT NULL DEFAULT '',
    sth_evrakno_sira int NOT NULL DEFAULT 0,
    sth_satirno int NOT NULL DEFAULT 0,
    sth_belge_no nvarchar(50) NULL,
    sth_belge_tarih datetime NOT NULL,
    sth_tarih datetime NULL,
    sth_stok_kod nvarchar(25) NOT NULL,
    sth_cari_kodu nvarchar(25) NULL,
    sth_cari_srm_merkezi nvarchar(25) NULL,
    sth_miktar float NOT NULL DEFAULT 0,
    sth_birim_pntr tinyint NOT NULL DEFAULT 1,
    sth_tutar float NOT NULL DEFAULT 0,
    sth_vergi float NOT NULL DEFAULT 0,
    sth_giris_depo_no int NOT NULL DEFAULT 0,
    sth_cikis_depo_no int NOT NULL DEFAULT 0,
    sth_aciklama nvarchar(50) NULL
)
GO
-- Orders between depots (branch orders)
CREATE TABLE DEPOLAR_ARASI_SIPARISLER (
    ssip_RECno int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    ssip_tarih datetime NULL,
    ssip_belge_tarih datetime NULL,
    ssip_evrakno_seri nvarchar(20) NOT NULL DEFAULT '',
    ssip_evrakno_sira int NOT NULL DEFAULT 0,
    ssip_satirno int NOT NULL DEFAULT 0,
    ssip_belgeno nvarchar(50) NULL,
    ssip_stok_kod nvarchar(25) NOT NULL,
    ssip_miktar float NOT NULL DEFAULT 0,
    ssip_birim_pntr tinyint NOT NULL DEFAULT 1,
    ssip_sormerkezi nvarchar(25) NULL,
    ssip_girdepo int NOT NULL DEFAULT 0,
    ssip_cikdepo int NOT NULL DEFAULT 0,
    ssip_aciklama nvarchar(50) NULL
)
GO
-- Customer and supplier orders
CREATE TABLE SIPARISLER (
    sip_RECno int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    sip_tarih datetime NULL,
    sip_belge_tarih datetime NULL,
    sip_tip tinyint NOT NULL DEFAULT 0,
    sip_cins tinyint NOT NULL DEFAULT 0,
    sip_evrakno_seri nvarchar(20) NOT NULL DEFAULT '',
    sip_evrakno_sira int NOT NULL DEFAULT 0,
    sip_satirno int NOT NULL DEFAULT 0,
    sip_belgeno nvarchar(50) NULL,
    sip_musteri_kod nvarchar(25) NULL,
    sip_stok_kod nvarchar(25) NOT NULL,
    sip_miktar float NOT NULL DEFAULT 0,
    sip_birim_pntr tinyint NOT NULL DEFAULT 1,
    sip_b_fiyat float NOT NULL DEFAULT 0,
    sip_tutar float NOT NULL DEFAULT 0,
    sip_depono int NOT NULL DEFAULT 0,
    sip_stok_sormerk nvarchar(25) NULL,
    sip_aciklama nvarchar(50) NULL
)
GO

-- Sample data
INSERT INTO DEPOLAR (dep_no, dep_adi) VALUES (1, N'MERKEZ MAĞAZA'), (2, N'ŞUBE 2'), (100, N'ANA DEPO')
GO
-- Responsibility centres (the order form's picker, list type 2)
CREATE TABLE SORUMLULUK_MERKEZLERI (som_kod nvarchar(25) NOT NULL PRIMARY KEY, som_isim nvarchar(40) NULL)
GO
INSERT INTO SORUMLULUK_MERKEZLERI (som_kod, som_isim) VALUES (N'M01', N'MERKEZ'), (N'S02', N'ŞUBE 2')
GO
INSERT INTO STOK_ANA_GRUPLARI (san_kod, san_isim) VALUES (N'GIDA', N'GIDA'), (N'MANAV', N'MANAV'), (N'ICECEK', N'İÇECEK')
GO
INSERT INTO STOK_ALT_GRUPLARI (sta_ana_grup_kod, sta_kod, sta_isim) VALUES (N'GIDA', N'FIRIN', N'FIRIN'), (N'GIDA', N'SUT', N'SÜT ÜRÜNLERİ'), (N'MANAV', N'SEBZE', N'SEBZE'), (N'ICECEK', N'SICAK', N'SICAK İÇECEK')
GO
INSERT INTO STOK_REYONLARI (ryn_kod, ryn_ismi) VALUES (N'R1', N'REYON 1'), (N'R2', N'REYON 2')
GO
INSERT INTO STOKLAR (sto_RECid_RECno, sto_kod, sto_isim, sto_yabanci_isim, sto_anagrup_kod, sto_altgrup_kod, sto_reyon_kodu, sto_yer_kod, sto_sat_cari_kod,
    sto_birim1_ad, sto_birim1_katsayi, sto_birim1_agirlik, sto_birim2_ad, sto_birim2_katsayi, sto_toptan_vergi, sto_perakende_vergi, sto_garanti_sure, sto_lastup_date) VALUES
    (1, N'S001', N'EKMEK 250 GR', N'Un, su, tuz', N'GIDA', N'FIRIN', N'R1', N'', N'C001', N'ADET', 1, 0.25, NULL, 0, 1, 1, 2, '2026-01-01 00:00:00'),
    (2, N'S002', N'SÜT 1 LT', N'Süt', N'GIDA', N'SUT', N'R1', N'', N'C001', N'ADET', 1, 1, N'KOLI', 12, 1, 1, 5, '2026-01-01 00:00:00'),
    (3, N'S003', N'DOMATES', N'', N'MANAV', N'SEBZE', N'R2', N'PARALI', N'C002', N'KG', 1, 1, NULL, 0, 1, 1, 7, '2026-01-01 00:00:00'),
    (4, N'S004', N'ÇAY 500 GR', N'Siyah çay', N'ICECEK', N'SICAK', N'R2', N'', N'C002', N'ADET', 1, 0.5, N'KOLI', 24, 3, 3, 365, '2026-01-01 00:00:00')
GO
INSERT INTO BARKOD_TANIMLARI (bar_RECid_RECno, bar_kodu, bar_stokkodu, bar_barkodtipi, bar_birimpntr, bar_icerigi, bar_master) VALUES
    (1, N'8690000000011', N'S001', 0, 1, 0, 1),
    (2, N'8690000000028', N'S002', 0, 1, 0, 1),
    (3, N'8690000000035', N'S002', 0, 2, 0, 0),
    (4, N'27003', N'S003', 1, 1, 1, 1),
    (5, N'8690000000042', N'S004', 0, 1, 0, 1)
GO
INSERT INTO STOK_DEPO_DETAYLARI (sdp_RECid_RECno, sdp_depo_kod, sdp_depo_no, sdp_lastup_date) VALUES
    (1, N'S001', 1, '2026-01-01 00:00:00'), (2, N'S002', 1, '2026-01-01 00:00:00'), (3, N'S003', 1, '2026-01-01 00:00:00'),
    (4, N'S004', 1, '2026-01-01 00:00:00'), (5, N'S001', 2, '2026-01-01 00:00:00'), (6, N'S002', 2, '2026-01-01 00:00:00')
GO
INSERT INTO STOK_SATIS_FIYAT_LISTELERI (sfiyat_stokkod, sfiyat_listesirano, sfiyat_deposirano, sfiyat_fiyati, sfiyat_doviz) VALUES
    (N'S001', 1, 0, 10, 0), (N'S001', 1, 1, 9.5, 0), (N'S001', 2, 0, 9, 0),
    (N'S002', 1, 0, 32.5, 0), (N'S002', 2, 0, 30, 0),
    (N'S003', 1, 0, 24.75, 0), (N'S003', 1, 1, 22.9, 0),
    (N'S004', 1, 0, 2.5, 1), (N'S004', 2, 0, 2.25, 1)
GO
INSERT INTO DOVIZ_KURLARI (dov_tarih, dov_no, dov_fiyat1, dov_fiyat2, dov_fiyat3, dov_fiyat4) VALUES
    ('2026-01-01', 1, 41.5, 41.7, 41.4, 41.8), ('2026-01-01', 2, 48.2, 48.4, 48.1, 48.5), ('2026-01-01', 3, 55.6, 55.9, 55.5, 56),
    ('2026-01-01', 4, 11.1, 11.2, 11, 11.3), ('2026-01-01', 5, 5.7, 5.8, 5.6, 5.9),
    ('2026-12-01', 1, 42.3, 42.5, 42.2, 42.6), ('2026-12-01', 2, 49.1, 49.3, 49, 49.4)
GO
INSERT INTO CARI_HESAPLAR (cari_kod, cari_unvan1, cari_unvan2, cari_tipi, cari_grup_kodu, cari_vdaire_adi, cari_vdaire_no, cari_EMail, cari_wwwadresi, cari_sicil_no,
    cari_fatura_adres_no, cari_POS_ongIskOran, cari_satis_fk, cari_create_date, cari_lastup_date) VALUES
    (N'C001', N'ANADOLU GIDA', N'A.Ş.', 1, N'TEDARIKCI', N'KADIKÖY', N'1234567890', N'info@example.com', N'', N'111', 1, 0, 1, '2025-05-01', '2026-01-01'),
    (N'C002', N'YEŞİL MANAV', N'LTD.', 1, N'TEDARIKCI', N'ÜSKÜDAR', N'2345678901', N'', N'', N'222', 1, 0, 1, '2025-06-01', '2026-01-01'),
    (N'M001', N'AYŞE YILMAZ', N'', 0, N'MUSTERI', N'BEŞİKTAŞ', N'3456789012', N'', N'', N'', 1, 5, 2, NULL, '2026-01-01')
GO
INSERT INTO CARI_HESAP_ADRESLERI (adr_cari_kod, adr_adres_no, adr_il, adr_ilce, adr_cadde, adr_sokak, adr_tel_no1, adr_tel_no2, adr_tel_faxno) VALUES
    (N'C001', 1, N'İSTANBUL', N'KADIKÖY', N'BAĞDAT CAD.', N'ÇINAR SK.', N'2165550001', N'', N''),
    (N'C002', 1, N'İSTANBUL', N'ÜSKÜDAR', N'HALK CAD.', N'GÜL SK.', N'2165550002', N'', N''),
    (N'M001', 1, N'İSTANBUL', N'BEŞİKTAŞ', N'BARBAROS BUL.', N'LALE SK.', N'2125550003', N'', N'')
GO
-- Purchases into depot 1, sales and one return from depot 1, a transfer 1 -> 100 (branch return T-1)
INSERT INTO STOK_HAREKETLERI (sth_tip, sth_cins, sth_normal_iade, sth_evraktip, sth_evrakno_seri, sth_evrakno_sira, sth_satirno, sth_belge_tarih, sth_tarih, sth_stok_kod,
    sth_cari_kodu, sth_miktar, sth_tutar, sth_vergi, sth_giris_depo_no, sth_cikis_depo_no) VALUES
    (0, 0, 0, 3, N'A', 1, 0, '2026-12-01', '2026-12-01', N'S001', N'C001', 100, 800, 8, 1, 0),
    (0, 0, 0, 3, N'A', 1, 1, '2026-12-01', '2026-12-01', N'S002', N'C001', 60, 1500, 15, 1, 0),
    (0, 0, 0, 3, N'A', 2, 0, '2026-12-01', '2026-12-01', N'S003', N'C002', 40.5, 700, 7, 1, 0),
    (0, 0, 0, 3, N'A', 3, 0, '2026-12-01', '2026-12-01', N'S004', N'C002', 30, 600, 120, 1, 0),
    (1, 0, 0, 4, N'S', 1, 0, '2026-12-10', '2026-12-10', N'S001', NULL, 12, 120, 1.2, 0, 1),
    (1, 0, 0, 4, N'S', 1, 1, '2026-12-10', '2026-12-10', N'S002', NULL, 5, 162.5, 1.63, 0, 1),
    (1, 0, 0, 1, N'S', 2, 0, '2026-12-11', '2026-12-11', N'S003', NULL, 7.25, 179.44, 1.79, 0, 1),
    (0, 0, 1, 13, N'S', 3, 0, '2026-12-12', '2026-12-12', N'S002', NULL, 1, 32.5, 0.33, 1, 0),
    (2, 6, 0, 2, N'T', 1, 0, '2026-12-05', '2026-12-05', N'S004', NULL, 10, 0, 0, 100, 1)
GO
INSERT INTO DEPOLAR_ARASI_SIPARISLER (ssip_tarih, ssip_belge_tarih, ssip_evrakno_seri, ssip_evrakno_sira, ssip_satirno, ssip_belgeno, ssip_stok_kod, ssip_miktar,
    ssip_birim_pntr, ssip_sormerkezi, ssip_girdepo, ssip_cikdepo, ssip_aciklama) VALUES
    ('2026-12-14', '2026-12-14', N'SP', 1, 0, N'B1', N'S002', 2, 2, N'', 1, 100, N''),
    ('2026-12-14', '2026-12-14', N'SP', 1, 1, N'B1', N'S004', 6, 1, N'', 1, 100, N'')
GO
INSERT INTO SMARTOFFICE_URUNLER (stokkod, stokadi, veren) VALUES (N'S001', N'EKMEK 250 GR', 1), (N'S002', N'SÜT 1 LT', 1), (N'S003', N'DOMATES', 0)
GO

-- Functions. Quantities per depot count movements in (sth_tip 0 and transfers) and out (1 and transfers).
CREATE FUNCTION dbo.fn_DepodakiMiktar (@stok nvarchar(25), @depo int, @tarih datetime) RETURNS decimal(18,3) AS
BEGIN
    RETURN (SELECT ISNULL(SUM(CASE WHEN sth_giris_depo_no = @depo AND sth_tip IN (0, 2) THEN sth_miktar
                                   WHEN sth_cikis_depo_no = @depo AND sth_tip IN (1, 2) THEN -sth_miktar ELSE 0 END), 0)
            FROM STOK_HAREKETLERI WHERE sth_stok_kod = @stok AND (ISNULL(@tarih, '') <= '1900-01-01 00:00:00.000' OR sth_belge_tarih <= @tarih))
END
GO
CREATE FUNCTION dbo.fn_DepolardakiMiktar (@stok nvarchar(25), @depo int, @tarih datetime) RETURNS decimal(18,3) AS
BEGIN
    RETURN (SELECT dbo.fn_DepodakiMiktar(@stok, @depo, @tarih))
END
GO
CREATE FUNCTION dbo.fn_DepodakiMiktar2 (@stok nvarchar(25), @depo int, @tarih datetime) RETURNS decimal(18,3) AS
BEGIN
    RETURN (SELECT dbo.fn_DepodakiMiktar(@stok, @depo, @tarih))
END
GO
-- Sales (less returns) of a stock from a depot between two dates
CREATE FUNCTION dbo.DepoPosSatis (@stok nvarchar(25), @depo int, @ilk datetime, @son datetime) RETURNS decimal(18,3) AS
BEGIN
    RETURN (SELECT ISNULL(SUM(CASE WHEN sth_tip = 1 AND sth_normal_iade = 0 AND sth_evraktip IN (1, 4) AND sth_cikis_depo_no = @depo THEN sth_miktar
                                   WHEN sth_tip = 0 AND sth_normal_iade = 1 AND sth_evraktip IN (3, 13) AND sth_giris_depo_no = @depo THEN -sth_miktar ELSE 0 END), 0)
            FROM STOK_HAREKETLERI WHERE sth_stok_kod = @stok AND sth_belge_tarih BETWEEN @ilk AND @son)
END
GO
-- Price of list @liste for depot @depo; the list's all-depot price (depot 0) when the depot has none
CREATE FUNCTION dbo.fn_SmartOfficeFiyat (@stok nvarchar(25), @liste int, @depo int) RETURNS float AS
BEGIN
    RETURN (SELECT ISNULL((SELECT TOP 1 sfiyat_fiyati FROM STOK_SATIS_FIYAT_LISTELERI
                           WHERE sfiyat_stokkod = @stok AND sfiyat_listesirano = @liste AND sfiyat_deposirano IN (0, @depo)
                           ORDER BY sfiyat_deposirano DESC), 0))
END
GO
CREATE FUNCTION dbo.fn_StokSatisFiyati (@stok nvarchar(25), @liste int, @depo int) RETURNS float AS
BEGIN
    RETURN (SELECT dbo.fn_SmartOfficeFiyat(@stok, @liste, @depo))
END
GO
-- Currency of that price (0 = local currency)
CREATE FUNCTION dbo.fn_StokFiyatDovizCinsi (@stok nvarchar(25), @liste int, @depo int) RETURNS tinyint AS
BEGIN
    RETURN (SELECT ISNULL((SELECT TOP 1 sfiyat_doviz FROM STOK_SATIS_FIYAT_LISTELERI
                           WHERE sfiyat_stokkod = @stok AND sfiyat_listesirano = @liste AND sfiyat_deposirano IN (0, @depo)
                           ORDER BY sfiyat_deposirano DESC), 0))
END
GO
-- Rate of currency @doviz on @tarih (the latest one up to that day); @tip picks the rate kind 1..4
CREATE FUNCTION dbo.fn_KurBul (@tarih datetime, @doviz int, @tip int) RETURNS float AS
BEGIN
    RETURN (SELECT ISNULL((SELECT TOP 1 CASE @tip WHEN 1 THEN dov_fiyat1 WHEN 2 THEN dov_fiyat2 WHEN 3 THEN dov_fiyat3 ELSE dov_fiyat4 END
                           FROM DOVIZ_KURLARI WHERE dov_no = @doviz AND dov_tarih <= @tarih ORDER BY dov_tarih DESC), CASE WHEN @doviz = 0 THEN 1 ELSE 0 END))
END
GO
-- Name of unit 1..4 of a stock card
CREATE FUNCTION dbo.fn_StokBirimi (@stok nvarchar(25), @birim int) RETURNS nvarchar(10) AS
BEGIN
    RETURN (SELECT CASE @birim WHEN 1 THEN sto_birim1_ad WHEN 2 THEN sto_birim2_ad WHEN 3 THEN sto_birim3_ad ELSE sto_birim4_ad END
            FROM STOKLAR WHERE sto_kod = @stok)
END
GO
-- A supplier's stocks with their sales in a period, the stock in the store and in the central depot
CREATE PROCEDURE dbo.fn_Teminci_Son_SAS_Urunleri @temincikodu nvarchar(25), @baslangic datetime, @bitis datetime, @depo int, @merkezdepo int AS
SELECT sto_kod AS [Stok Kodu], sto_isim AS [Stok Adı], dbo.DepoPosSatis(sto_kod, @depo, @baslangic, @bitis) AS [Satış Miktarı],
       dbo.fn_DepodakiMiktar(sto_kod, @depo, '') AS [Eldeki Miktar], dbo.fn_DepodakiMiktar(sto_kod, @merkezdepo, '') AS [Merkez Depo Miktar]
FROM STOKLAR WHERE sto_sat_cari_kod = @temincikodu ORDER BY sto_kod
GO
