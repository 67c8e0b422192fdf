-- The store's local database DATA\SmartOffice.mdb: its tables and saved queries, in Jet SQL.
-- The file is made from this script on its first open. Prices are in the currency their
-- fiyatN_doviz_cinsi names (0 = TL); the saved queries that feed the registers and scales turn
-- them into TL at the rates in TBL_DOVIZKURLARI (types 1-5).

CREATE TABLE TBL_STOK (
  stokid INT PRIMARY KEY, tarih DATETIME, stokkod TEXT(50), stokad TEXT(255),
  anagrupkod TEXT(50), anagrupad TEXT(255), altgrupad TEXT(255), altgrupkod TEXT(50),
  reyonkod TEXT(50), reyonad TEXT(255),
  genelfiyat1 CURRENCY, genelfiyat2 CURRENCY, genelfiyat3 CURRENCY, genelfiyat4 CURRENCY, genelfiyat5 CURRENCY,
  birim1ad TEXT(20), birim1agirlik DOUBLE, birim1katsayi DOUBLE,
  birim2ad TEXT(20), birim2agirlik DOUBLE, birim2katsayi DOUBLE,
  birim3ad TEXT(20), birim3agirlik DOUBLE, birim3katsayi DOUBLE,
  toptankdv INT, perakendekdv INT, etiket_bas INT, kasaya_gonder INT, temincikodu TEXT(50),
  fiyat1_doviz_cinsi INT, fiyat2_doviz_cinsi INT, fiyat3_doviz_cinsi INT, fiyat4_doviz_cinsi INT, fiyat5_doviz_cinsi INT,
  SatisDursun YESNO, muhteviyati TEXT(255), raf_omru INT);

CREATE TABLE TBL_BARKOD (
  stokid INT, barkod TEXT(50) PRIMARY KEY, barkodtipi INT, barkodbirimno INT, barkodicerik INT);

CREATE TABLE TBL_STOKDEPO (
  stokid INT, depoid INT,
  depofiyat1 CURRENCY, depofiyat2 CURRENCY, depofiyat3 CURRENCY, depofiyat4 CURRENCY, depofiyat5 CURRENCY,
  tarih DATETIME,
  fiyat1_doviz_cinsi INT, fiyat2_doviz_cinsi INT, fiyat3_doviz_cinsi INT, fiyat4_doviz_cinsi INT, fiyat5_doviz_cinsi INT);

CREATE TABLE TBL_HISTORY (
  Tarih DATETIME, stokid INT, Fiyat CURRENCY, yazdirildi YESNO DEFAULT 0);

CREATE TABLE TBL_DOVIZKURLARI (
  doviz_tipi INT, doviz_kuru CURRENCY);

CREATE TABLE CARI (
  ID INT PRIMARY KEY, kod TEXT(50), adi TEXT(255), grupkodu TEXT(50), adres TEXT(255),
  vergidairesi TEXT(50), verginumarasi TEXT(50), indirimorani INT, fiyatno INT);

-- Frm_Update's price history check: by position 0 name, 1 price 1 in TL, 2 depot, 3 depot price 1,
-- 4 price 2, 5 depot price 2 (the prices it compares, as the head office sends them).
CREATE PROCEDURE Q_StokBilgi (@stok INT) AS
SELECT TBL_STOK.stokad AS stokad,
  Round(TBL_STOK.genelfiyat1 * Nz((SELECT doviz_kuru FROM TBL_DOVIZKURLARI WHERE doviz_tipi = TBL_STOK.fiyat1_doviz_cinsi), 1), 4) AS genelfiyat1,
  TBL_STOKDEPO.depoid AS depoid, TBL_STOKDEPO.depofiyat1 AS depofiyat1,
  TBL_STOK.genelfiyat2 AS genelfiyat2, TBL_STOKDEPO.depofiyat2 AS depofiyat2
FROM TBL_STOK LEFT JOIN TBL_STOKDEPO ON TBL_STOK.stokid = TBL_STOKDEPO.stokid
WHERE TBL_STOK.stokid = @stok;

-- One row per barcode for the registers, prices in TL; changed on or after @tarih.
CREATE PROCEDURE Q_KasaAktarim (@depoid TEXT, @tarih DATETIME) AS
SELECT TBL_BARKOD.barkod AS barkod, TBL_STOK.stokad AS stokad,
  Round(TBL_STOK.genelfiyat1 * Nz((SELECT doviz_kuru FROM TBL_DOVIZKURLARI WHERE doviz_tipi = TBL_STOK.fiyat1_doviz_cinsi), 1), 4) AS genelfiyat1,
  Round(D.depofiyat1 * Nz((SELECT doviz_kuru FROM TBL_DOVIZKURLARI WHERE doviz_tipi = D.fiyat1_doviz_cinsi), 1), 4) AS depofiyat1,
  Round(TBL_STOK.genelfiyat2 * Nz((SELECT doviz_kuru FROM TBL_DOVIZKURLARI WHERE doviz_tipi = TBL_STOK.fiyat2_doviz_cinsi), 1), 4) AS genelfiyat2,
  Round(D.depofiyat2 * Nz((SELECT doviz_kuru FROM TBL_DOVIZKURLARI WHERE doviz_tipi = D.fiyat2_doviz_cinsi), 1), 4) AS depofiyat2,
  TBL_BARKOD.barkodicerik AS barkodicerik, TBL_STOK.birim1katsayi AS birim1katsayi, TBL_STOK.birim1ad AS birim1ad,
  TBL_STOK.anagrupkod AS anagrupkod, TBL_STOK.perakendekdv AS perakendekdv, TBL_STOK.stokid AS stokid, TBL_STOK.stokkod AS stokkod
FROM (TBL_STOK INNER JOIN TBL_BARKOD ON TBL_STOK.stokid = TBL_BARKOD.stokid)
  LEFT JOIN (SELECT * FROM TBL_STOKDEPO WHERE depoid = @depoid) AS D ON TBL_STOK.stokid = D.stokid
WHERE TBL_STOK.tarih >= @tarih OR D.tarih >= @tarih;

-- The same rows for the stocks whose kasaya_gonder flag is @kasa (1: not yet sent to the registers).
CREATE PROCEDURE Q_KasaAktarim2 (@depoid TEXT, @kasa INT) AS
SELECT TBL_BARKOD.barkod AS barkod, TBL_STOK.stokad AS stokad,
  Round(TBL_STOK.genelfiyat1 * Nz((SELECT doviz_kuru FROM TBL_DOVIZKURLARI WHERE doviz_tipi = TBL_STOK.fiyat1_doviz_cinsi), 1), 4) AS genelfiyat1,
  Round(D.depofiyat1 * Nz((SELECT doviz_kuru FROM TBL_DOVIZKURLARI WHERE doviz_tipi = D.fiyat1_doviz_cinsi), 1), 4) AS depofiyat1,
  Round(TBL_STOK.genelfiyat2 * Nz((SELECT doviz_kuru FROM TBL_DOVIZKURLARI WHERE doviz_tipi = TBL_STOK.fiyat2_doviz_cinsi), 1), 4) AS genelfiyat2,
  Round(D.depofiyat2 * Nz((SELECT doviz_kuru FROM TBL_DOVIZKURLARI WHERE doviz_tipi = D.fiyat2_doviz_cinsi), 1), 4) AS depofiyat2,
  TBL_BARKOD.barkodicerik AS barkodicerik, TBL_STOK.birim1katsayi AS birim1katsayi, TBL_STOK.birim1ad AS birim1ad,
  TBL_STOK.anagrupkod AS anagrupkod, TBL_STOK.perakendekdv AS perakendekdv, TBL_STOK.stokid AS stokid, TBL_STOK.stokkod AS stokkod
FROM (TBL_STOK INNER JOIN TBL_BARKOD ON TBL_STOK.stokid = TBL_BARKOD.stokid)
  LEFT JOIN (SELECT * FROM TBL_STOKDEPO WHERE depoid = @depoid) AS D ON TBL_STOK.stokid = D.stokid
WHERE TBL_STOK.kasaya_gonder = @kasa;

-- The scale items: barcodes beginning with one of the three masks (e.g. "27"), prices in TL.
-- By position: 0 stokid, 1 barkod, 2 stokad, 3 genelfiyat1, 4 depofiyat1, 5 birim1ad, 6 raf_omru.
CREATE PROCEDURE Q_Terazi (@depoid TEXT, @maske1 TEXT, @maske2 TEXT, @maske3 TEXT) AS
SELECT TBL_STOK.stokid AS stokid, TBL_BARKOD.barkod AS barkod, TBL_STOK.stokad AS stokad,
  Round(TBL_STOK.genelfiyat1 * Nz((SELECT doviz_kuru FROM TBL_DOVIZKURLARI WHERE doviz_tipi = TBL_STOK.fiyat1_doviz_cinsi), 1), 4) AS genelfiyat1,
  Round(D.depofiyat1 * Nz((SELECT doviz_kuru FROM TBL_DOVIZKURLARI WHERE doviz_tipi = D.fiyat1_doviz_cinsi), 1), 4) AS depofiyat1,
  TBL_STOK.birim1ad AS birim1ad, TBL_STOK.raf_omru AS raf_omru, TBL_STOK.muhteviyati AS muhteviyati, TBL_STOK.SatisDursun AS SatisDursun
FROM (TBL_STOK INNER JOIN TBL_BARKOD ON TBL_STOK.stokid = TBL_BARKOD.stokid)
  LEFT JOIN (SELECT * FROM TBL_STOKDEPO WHERE depoid = @depoid) AS D ON TBL_STOK.stokid = D.stokid
WHERE Mid(TBL_BARKOD.barkod, 1, Len(@maske1)) = @maske1 OR Mid(TBL_BARKOD.barkod, 1, Len(@maske2)) = @maske2
  OR Mid(TBL_BARKOD.barkod, 1, Len(@maske3)) = @maske3;

-- Q_Terazi's rows changed on or after @tarih.
CREATE PROCEDURE Q_Terazi2 (@depoid TEXT, @tarih DATETIME, @maske1 TEXT, @maske2 TEXT, @maske3 TEXT) AS
SELECT TBL_STOK.stokid AS stokid, TBL_BARKOD.barkod AS barkod, TBL_STOK.stokad AS stokad,
  Round(TBL_STOK.genelfiyat1 * Nz((SELECT doviz_kuru FROM TBL_DOVIZKURLARI WHERE doviz_tipi = TBL_STOK.fiyat1_doviz_cinsi), 1), 4) AS genelfiyat1,
  Round(D.depofiyat1 * Nz((SELECT doviz_kuru FROM TBL_DOVIZKURLARI WHERE doviz_tipi = D.fiyat1_doviz_cinsi), 1), 4) AS depofiyat1,
  TBL_STOK.birim1ad AS birim1ad, TBL_STOK.raf_omru AS raf_omru, TBL_STOK.muhteviyati AS muhteviyati, TBL_STOK.SatisDursun AS SatisDursun
FROM (TBL_STOK INNER JOIN TBL_BARKOD ON TBL_STOK.stokid = TBL_BARKOD.stokid)
  LEFT JOIN (SELECT * FROM TBL_STOKDEPO WHERE depoid = @depoid) AS D ON TBL_STOK.stokid = D.stokid
WHERE (TBL_STOK.tarih >= @tarih OR D.tarih >= @tarih)
  AND (Mid(TBL_BARKOD.barkod, 1, Len(@maske1)) = @maske1 OR Mid(TBL_BARKOD.barkod, 1, Len(@maske2)) = @maske2
  OR Mid(TBL_BARKOD.barkod, 1, Len(@maske3)) = @maske3);

-- The number of scale items changed on or after @tarih (1900/01/01 for all of them).
CREATE PROCEDURE Q_Terazi_toplam_kayit (@depoid TEXT, @maske1 TEXT, @maske2 TEXT, @maske3 TEXT, @tarih DATETIME) AS
SELECT Count(*) AS toplam
FROM (TBL_STOK INNER JOIN TBL_BARKOD ON TBL_STOK.stokid = TBL_BARKOD.stokid)
  LEFT JOIN (SELECT * FROM TBL_STOKDEPO WHERE depoid = @depoid) AS D ON TBL_STOK.stokid = D.stokid
WHERE (Mid(TBL_BARKOD.barkod, 1, Len(@maske1)) = @maske1 OR Mid(TBL_BARKOD.barkod, 1, Len(@maske2)) = @maske2
  OR Mid(TBL_BARKOD.barkod, 1, Len(@maske3)) = @maske3)
  AND (TBL_STOK.tarih >= @tarih OR D.tarih >= @tarih);

-- The depot price of each barcode (TBL_STOKDEPO holds this store's depot).
CREATE VIEW Q_DepoFiyat_Kasa AS
SELECT TBL_BARKOD.barkod AS barkod, TBL_STOKDEPO.depofiyat1 AS depofiyat1
FROM TBL_BARKOD INNER JOIN TBL_STOKDEPO ON TBL_BARKOD.stokid = TBL_STOKDEPO.stokid;
