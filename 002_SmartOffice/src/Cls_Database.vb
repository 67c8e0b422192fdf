Imports System.IO
Imports SmartOffice.Mdl_Main
Imports System.IO.Compression
Imports System.Text

''' <summary>
''' Holds no connection or result; every call builds its text from the three fields below and from
''' outside settings, so one instance can be reused by changing the properties between calls.
''' </summary>
Public Class Cls_Database

#Region "* Enumaralar *"

    ''' <summary>
    ''' GetSql has branches only for MikroV10 and MikroV12; with MikroV11 or WorkGroup it returns an
    ''' empty string.
    ''' </summary>
    Public Enum Program
        MikroV10 = 0
        MikroV11 = 1
        MikroV12 = 2
        WorkGroup = 3
    End Enum

    ''' <summary>
    ''' Not every kind exists for every program. MikroV10 handles StokBilgisi, StokDepo, Barkod,
    ''' SiparisListe and Kurlar; MikroV12 handles all of them except Kurlar's V10 form, plus
    ''' History, DepoListe, SiparisHareket and Cari. Any other pairing makes GetSql return an empty
    ''' string.
    ''' </summary>
    Public Enum Tip
        StokBilgisi = 0
        StokDepo = 1
        Barkod = 2
        SiparisListe = 3
        DepoListe = 4
        SiparisHareket = 5
        History = 6
        Kurlar = 7
        Cari = 8
    End Enum

#End Region

#Region "* Değişkenler *"

    Private _uygulama_tipi As Program
    Private _islem_tipi As Tip
    ''' <summary>
    ''' Filled only by the Zaman setter. Until Zaman is assigned, this and _date are Nothing, so the
    ''' date filters in GetSql get no date text.
    ''' </summary>
    Private _time As String
    ''' <summary>
    ''' Holds year-month-day text built from _tarih. GetSql puts it directly into CONVERT(DATETIME,
    ''' ..., 102) calls.
    ''' </summary>
    Private _date As String
    Private _tarih As Date

#End Region

#Region "* Property *"

    Public Property _ProgramID() As Program
        Get
            Return _uygulama_tipi
        End Get
        Set(ByVal value As Program)
            _uygulama_tipi = value
        End Set
    End Property

    Public Property _Bilgi() As Tip
        Get
            Return _islem_tipi
        End Get
        Set(ByVal value As Tip)
            _islem_tipi = value
        End Set
    End Property

    ''' <summary>
    ''' Setting this is the only way the string fields used by GetSql are refreshed; assigning
    ''' _tarih any other way would leave _date and _time stale.
    ''' </summary>
    Public Property Zaman() As Date
        Get
            Return _tarih
        End Get
        Set(ByVal value As Date)
            _tarih = value
            ' No zero padding is added: month 3, day 7 give "-3-7", not "-03-07". SQL Server still
            ' reads the text as a date inside CONVERT.
            _date = _tarih.Year & "-" & _tarih.Month & "-" & _tarih.Day
            ' Hour is 0 to 23, so the text is a 24-hour time without padding; 9 hours, 5 minutes,
            ' 7 seconds gives "9:5:7".
            _time = _tarih.Hour & ":" & _tarih.Minute & ":" & _tarih.Second
        End Set
    End Property

#End Region

#Region "* Metodlar *"

    ''' <summary>
    ''' Picks the query with two nested Select Case blocks, first on the program, then on the data
    ''' kind. Unmatched pairs fall through and return "". Most queries are wrapped in exec
    ''' sp_executesql N'...', so every quote inside them is doubled (''); the SiparisListe,
    ''' DepoListe, SiparisHareket and Kurlar texts are plain SQL and use single quotes. The method
    ''' only reads fields and settings, so calling it twice gives the same text, and GetData relies
    ''' on that.
    ''' </summary>
    Public Function GetSql() As String

        Dim sorgu As String = ""

        ' Used only by the MikroV12 History branch.
        Dim tarih_gun As Integer
        Select Case _uygulama_tipi
            ' This schema uses the tables STOK, STKANAGR, STKALTGR, REYON, STOKDEPO and BARKOD,
            ' and reads with nolock hints.
            Case Program.MikroV10
                Select Case _islem_tipi
                    Case Tip.StokBilgisi
                        '' # Stok Bilgileri
                        If Pasif_Stok_Aktarilsin = True Then
                            ' Date and time are separate columns in this schema. A later day
                            ' passes whatever its time; on the day of _date the time must reach
                            ' base day 1899-12-30 plus _time. This branch and the next differ only
                            ' in the sto_pasif_fl = 0 filter; keep their column lists identical.
                            sorgu = "exec sp_executesql N'SELECT  STOK.sto_RECno, STOK.sto_kod, STOK.sto_isim, STKANAGR.san_kod, STKANAGR.san_isim, STKALTGR.sta_kod, STKALTGR.sta_isim, " & _
                                    " REYON.ryn_kod, REYON.ryn_ismi, CAST(STOK.sto_fiat1_tutar AS decimal(16, 2)) AS f1, CAST(STOK.sto_fiat2_tutar AS decimal(16, 2)) AS f2, " & _
                                    " CAST(STOK.sto_fiat3_tutar AS decimal(16, 2)) AS f3, CAST(STOK.sto_fiat4_tutar AS decimal(16, 2)) AS f4, CAST(STOK.sto_fiat5_tutar AS decimal(16, 2))  AS f5, " & _
                                    "CAST(STOK.sto_fiat6_tutar AS decimal(16, 2)) AS f6, CAST(STOK.sto_fiat7_tutar AS decimal(16, 2)) AS f7, " & _
                                    " CAST(STOK.sto_fiat8_tutar AS decimal(16, 2)) AS f8, CAST(STOK.sto_fiat9_tutar AS decimal(16, 2)) AS f9, CAST(STOK.sto_fiat10_tutar AS decimal(16, 2))  " & _
                                    " AS f10, STOK.sto_birim1_ad, CAST(STOK.sto_birim1_katsayi AS decimal(16,2)) AS b1k, CAST(STOK.sto_birim1_agirlik AS decimal(16, 2)) AS b1a, " & _
                                    " STOK.sto_birim2_ad, CAST(STOK.sto_birim2_katsayi AS decimal(16,2)) AS b2k, CAST(STOK.sto_birim2_agirlik AS decimal(16, 2)) AS b2a, " & _
                                    " STOK.sto_birim3_ad, CAST(STOK.sto_birim3_katsayi AS decimal(16,2)) AS b3k, CAST(STOK.sto_birim3_agirlik AS decimal(16, 2)) AS b3a,STOK.sto_toptan_vergi,STOK.sto_perakende_vergi,STOK.sto_RECid_RECno,STOK.sto_RECid_DBCno,STOK.sto_lastup_date,STOK.sto_lastup_time,sto_sat_cari_kod " & _
                                    " FROM         STOK  with (nolock) LEFT OUTER JOIN " & _
                                    " STKALTGR with (nolock) ON STOK.sto_anagrup_kod = STKALTGR.sta_ana_grup_kod AND STOK.sto_altgrup_kod = STKALTGR.sta_kod LEFT OUTER JOIN " & _
                                    "REYON with (nolock) ON STOK.sto_reyon_kodu = REYON.ryn_kod LEFT OUTER JOIN       STKANAGR with (nolock) ON STOK.sto_anagrup_kod = STKANAGR.san_kod " & _
                                    "WHERE     ((STOK.sto_lastup_date > CONVERT(DATETIME, ''" & _date & " 00:00:00'', 102)) OR (STOK.sto_lastup_date >= CONVERT(DATETIME, ''" & _date & " 00:00:00'', 102) AND STOK.sto_lastup_time >= CONVERT(DATETIME, ''1899-12-30 " & _time & "'', 102)))'"

                        Else
                            ' The same query with one extra condition: STOK.sto_pasif_fl = 0. Rows
                            ' flagged as passive are left out when Pasif_Stok_Aktarilsin is not
                            ' True.
                            sorgu = "exec sp_executesql N'SELECT  STOK.sto_RECno, STOK.sto_kod, STOK.sto_isim, STKANAGR.san_kod, STKANAGR.san_isim, STKALTGR.sta_kod, STKALTGR.sta_isim, " & _
                                    " REYON.ryn_kod, REYON.ryn_ismi, CAST(STOK.sto_fiat1_tutar AS decimal(16, 2)) AS f1, CAST(STOK.sto_fiat2_tutar AS decimal(16, 2)) AS f2, " & _
                                    " CAST(STOK.sto_fiat3_tutar AS decimal(16, 2)) AS f3, CAST(STOK.sto_fiat4_tutar AS decimal(16, 2)) AS f4, CAST(STOK.sto_fiat5_tutar AS decimal(16, 2))  AS f5, " & _
                                    "CAST(STOK.sto_fiat6_tutar AS decimal(16, 2)) AS f6, CAST(STOK.sto_fiat7_tutar AS decimal(16, 2)) AS f7, " & _
                                    " CAST(STOK.sto_fiat8_tutar AS decimal(16, 2)) AS f8, CAST(STOK.sto_fiat9_tutar AS decimal(16, 2)) AS f9, CAST(STOK.sto_fiat10_tutar AS decimal(16, 2))  " & _
                                    " AS f10, STOK.sto_birim1_ad, CAST(STOK.sto_birim1_katsayi AS decimal(16,2)) AS b1k, CAST(STOK.sto_birim1_agirlik AS decimal(16, 2)) AS b1a, " & _
                                    " STOK.sto_birim2_ad, CAST(STOK.sto_birim2_katsayi AS decimal(16,2)) AS b2k, CAST(STOK.sto_birim2_agirlik AS decimal(16, 2)) AS b2a, " & _
                                    " STOK.sto_birim3_ad, CAST(STOK.sto_birim3_katsayi AS decimal(16,2)) AS b3k, CAST(STOK.sto_birim3_agirlik AS decimal(16, 2)) AS b3a,STOK.sto_toptan_vergi,STOK.sto_perakende_vergi,STOK.sto_RECid_RECno,STOK.sto_RECid_DBCno,STOK.sto_lastup_date,STOK.sto_lastup_time,sto_sat_cari_kod " & _
                                    " FROM         STOK  with (nolock) LEFT OUTER JOIN " & _
                                    " STKALTGR with (nolock) ON STOK.sto_anagrup_kod = STKALTGR.sta_ana_grup_kod AND STOK.sto_altgrup_kod = STKALTGR.sta_kod LEFT OUTER JOIN " & _
                                    "REYON with (nolock) ON STOK.sto_reyon_kodu = REYON.ryn_kod LEFT OUTER JOIN       STKANAGR with (nolock) ON STOK.sto_anagrup_kod = STKANAGR.san_kod " & _
                                    "WHERE     ((STOK.sto_lastup_date > CONVERT(DATETIME, ''" & _date & " 00:00:00'', 102)) OR (STOK.sto_lastup_date >= CONVERT(DATETIME, ''" & _date & " 00:00:00'', 102) AND STOK.sto_lastup_time >= CONVERT(DATETIME, ''1899-12-30 " & _time & "'', 102))) AND (STOK.sto_pasif_fl = 0)'"
                        End If

                    ' Has no date filter: every stock row of warehouse Depo_Kod is returned on
                    ' each call. The join matches STOKDEPO.sdp_depo_kod against the stock code.
                    ' Prices are cast to decimal(16,2).
                    Case Tip.StokDepo
                        '' # Stok Depo Detayları
                        sorgu = "exec sp_executesql N'SELECT     STOK.sto_RECno, STOK.sto_kod, STOKDEPO.sdp_depo_no, CAST(STOKDEPO.sdp_fiat1_tutari AS decimal(16, 2)) AS f1," & _
                                "CAST(STOKDEPO.sdp_fiat2_tutari AS decimal(16, 2)) AS f2, CAST(STOKDEPO.sdp_fiat3_tutari AS decimal(16, 2)) AS f3, CAST(STOKDEPO.sdp_fiat4_tutari AS decimal(16,2)) AS f4, " & _
                                "CAST(STOKDEPO.sdp_fiat5_tutari AS decimal(16, 2)) AS f5, CAST(STOKDEPO.sdp_fiat6_tutari AS decimal(16, 2)) AS f6,CAST(STOKDEPO.sdp_fiat7_tutari AS decimal(16, 2)) AS f7, " & _
                                "CAST(STOKDEPO.sdp_fiat8_tutari AS decimal(16, 2)) AS f8, CAST(STOKDEPO.sdp_fiat9_tutari AS decimal(16,2)) AS f9, CAST(STOKDEPO.sdp_fiat10_tutari AS decimal(16, 2)) AS f10, STOKDEPO.sdp_RECid_RECno, STOKDEPO.sdp_RECid_DBCno,STOKDEPO.sdp_lastup_date,STOKDEPO.sdp_lastup_time " & _
                                " FROM         STOKDEPO WITH (nolock) INNER JOIN STOK WITH (nolock) ON STOKDEPO.sdp_depo_kod = STOK.sto_kod WHERE (STOKDEPO.sdp_depo_no = " & Depo_Kod & ")'"
                    ' Filters on the stock's update date and time, not the barcode's, so every
                    ' barcode of a changed stock item is sent again.
                    Case Tip.Barkod
                        '' # Barkodlar
                        sorgu = "exec sp_executesql N'SELECT   BARKOD.bar_kodu, STOK.sto_RECno,BARKOD.bar_barkodtipi,BARKOD.bar_birimpntr,BARKOD.bar_RECid_RECno,BARKOD.bar_RECid_DBCno,BARKOD.bar_icerigi " & _
                                "FROM  BARKOD  with (nolock) inner JOIN      STOK with(nolock) ON BARKOD.bar_stokkodu = STOK.sto_kod where ((STOK.sto_lastup_date > CONVERT(DATETIME, ''" & _date & " 00:00:00'', 102)) OR (STOK.sto_lastup_date >= CONVERT(DATETIME, ''" & _date & " 00:00:00'', 102) AND STOK.sto_lastup_time >= CONVERT(DATETIME, ''1899-12-30 " & _time & "'', 102)))'"
                    ' A plain query on SMARTOFFICE_URUNLER that returns all of its columns, with
                    ' no sp_executesql wrapper and no filter.
                    Case Tip.SiparisListe
                        '' # Sipariş Listesi 
                        sorgu = "SELECT * FROM SMARTOFFICE_URUNLER"


                    ' Returns five unnamed rows, '1' to '5', each with dbo.fn_KurBul for that
                    ' number on the Zaman date. The V12 branch uses today's date and names its
                    ' columns adi and kur.
                    Case Tip.Kurlar
                        '' # Kurlar Tablosu
                        sorgu = String.Format("select '1',dbo.fn_KurBul('{0}',1,2) union all select '2',dbo.fn_KurBul('{0}',2,2) union all select '3',dbo.fn_KurBul('{0}',3,2) union all select '4',dbo.fn_KurBul('{0}',4,2) union all select '5',dbo.fn_KurBul('{0}',5,2)", _date)


                End Select

            ' This schema has a single sto_lastup_date value, so the filter compares it with _date
            ' and _time joined into one datetime, instead of using the V10 two-column test.
            Case Program.MikroV12
                Select Case _islem_tipi
                    Case Tip.StokBilgisi
                        '' Stok Bilgileri
                        If Pasif_Stok_Aktarilsin = True Then
                            ' All ten prices come from dbo.fn_SmartOfficeFiyat(code, n, 0) for n =
                            ' 1 to 10, and five currency columns come from
                            ' dbo.fn_StokFiyatDovizCinsi for n = 1 to 5. The third argument is 0
                            ' here, while the warehouse queries pass sdp_depo_no in that place.
                            ' The last three columns, SatisDursun, muhteviyat and rafOmru, are
                            ' aliases that callers read by name.
                            sorgu = "exec sp_executesql N'SELECT     STOKLAR.sto_RECno, STOKLAR.sto_kod, STOKLAR.sto_isim, STOK_ANA_GRUPLARI.san_kod, STOK_ANA_GRUPLARI.san_isim, " & _
                                    " STOK_ALT_GRUPLARI.sta_kod, STOK_ALT_GRUPLARI.sta_isim, STOK_REYONLARI.ryn_kod, STOK_REYONLARI.ryn_ismi, " & _
                                    "  CAST(dbo.fn_SmartOfficeFiyat(STOKLAR.sto_kod, 1, 0) AS decimal(16, 2)) AS f1, CAST(dbo.fn_SmartOfficeFiyat(STOKLAR.sto_kod, 2, 0)  " & _
                                    " AS decimal(16, 2)) AS f2, CAST(dbo.fn_SmartOfficeFiyat(STOKLAR.sto_kod, 3, 0) AS decimal(16, 2)) AS f3, " & _
                                    " CAST(dbo.fn_SmartOfficeFiyat(STOKLAR.sto_kod, 4, 0) AS decimal(16, 2)) AS f4, CAST(dbo.fn_SmartOfficeFiyat(STOKLAR.sto_kod, 5, 0)  " & _
                                    " AS decimal(16, 2)) AS f5, CAST(dbo.fn_SmartOfficeFiyat(STOKLAR.sto_kod, 6, 0) AS decimal(16, 2)) AS f6,  " & _
                                    " CAST(dbo.fn_SmartOfficeFiyat(STOKLAR.sto_kod, 7, 0) AS decimal(16, 2)) AS f7, CAST(dbo.fn_SmartOfficeFiyat(STOKLAR.sto_kod, 8, 0)  " & _
                                    " AS decimal(16, 2)) AS f8, CAST(dbo.fn_SmartOfficeFiyat(STOKLAR.sto_kod, 9, 0) AS decimal(16, 2)) AS f9,  " & _
                                    " CAST(dbo.fn_SmartOfficeFiyat(STOKLAR.sto_kod, 10, 0) AS decimal(16, 2)) AS f10, STOKLAR.sto_birim1_ad,  " & _
                                    "CAST(STOKLAR.sto_birim1_katsayi AS decimal(16, 2)) AS b1k, CAST(STOKLAR.sto_birim1_agirlik AS decimal(16, 2)) AS b1a, STOKLAR.sto_birim2_ad,  " & _
                                    "CAST(STOKLAR.sto_birim2_katsayi AS decimal(16, 2)) AS b2k, CAST(STOKLAR.sto_birim2_agirlik AS decimal(16, 2)) AS b2a, STOKLAR.sto_birim3_ad,  " & _
                                    "CAST(STOKLAR.sto_birim3_katsayi AS decimal(16, 2)) AS b3k, CAST(STOKLAR.sto_birim3_agirlik AS decimal(16, 2)) AS b3a,STOKLAR.sto_toptan_vergi,STOKLAR.sto_perakende_vergi,STOKLAR.sto_RECid_RECno,STOKLAR.sto_RECid_DBCno,STOKLAR.sto_lastup_date,STOKLAR.sto_sat_cari_kod," & _
                                    "dbo.fn_StokFiyatDovizCinsi(STOKLAR.sto_kod,1,0) f1doviz,dbo.fn_StokFiyatDovizCinsi(STOKLAR.sto_kod,2,0) f2doviz,dbo.fn_StokFiyatDovizCinsi(STOKLAR.sto_kod,3,0) f3doviz,dbo.fn_StokFiyatDovizCinsi(STOKLAR.sto_kod,4,0) f4doviz,dbo.fn_StokFiyatDovizCinsi(STOKLAR.sto_kod,5,0) f5doviz,STOKLAR.sto_satis_dursun AS SatisDursun,sto_yabanci_isim as muhteviyat,sto_garanti_sure as rafOmru " & _
                                    " FROM         STOKLAR LEFT OUTER JOIN   " & _
                                    " STOK_ALT_GRUPLARI ON STOKLAR.sto_anagrup_kod = STOK_ALT_GRUPLARI.sta_ana_grup_kod AND " & _
                                    " STOKLAR.sto_altgrup_kod = STOK_ALT_GRUPLARI.sta_kod LEFT OUTER JOIN  " & _
                                    " STOK_REYONLARI ON STOKLAR.sto_reyon_kodu = STOK_REYONLARI.ryn_kod LEFT OUTER JOIN " & _
                                    " STOK_ANA_GRUPLARI ON STOKLAR.sto_anagrup_kod = STOK_ANA_GRUPLARI.san_kod WHERE     (STOKLAR.sto_lastup_date >= CONVERT(DATETIME, ''" & _date & " " & _time & "'', 102))'"

                        Else
                            ' The same query with STOKLAR.sto_pasif_fl = 0 added; keep its column
                            ' list identical to the branch above, since the callers read both by
                            ' position and by alias.
                            sorgu = "exec sp_executesql N'SELECT     STOKLAR.sto_RECno, STOKLAR.sto_kod, STOKLAR.sto_isim, STOK_ANA_GRUPLARI.san_kod, STOK_ANA_GRUPLARI.san_isim, " & _
                                   " STOK_ALT_GRUPLARI.sta_kod, STOK_ALT_GRUPLARI.sta_isim, STOK_REYONLARI.ryn_kod, STOK_REYONLARI.ryn_ismi, " & _
                                   "  CAST(dbo.fn_SmartOfficeFiyat(STOKLAR.sto_kod, 1, 0) AS decimal(16, 2)) AS f1, CAST(dbo.fn_SmartOfficeFiyat(STOKLAR.sto_kod, 2, 0)  " & _
                                   " AS decimal(16, 2)) AS f2, CAST(dbo.fn_SmartOfficeFiyat(STOKLAR.sto_kod, 3,0) AS decimal(16, 2)) AS f3, " & _
                                   " CAST(dbo.fn_SmartOfficeFiyat(STOKLAR.sto_kod, 4, 0) AS decimal(16, 2)) AS f4, CAST(dbo.fn_SmartOfficeFiyat(STOKLAR.sto_kod, 5, 0)  " & _
                                   " AS decimal(16, 2)) AS f5, CAST(dbo.fn_SmartOfficeFiyat(STOKLAR.sto_kod, 6, 0) AS decimal(16, 2)) AS f6,  " & _
                                   " CAST(dbo.fn_SmartOfficeFiyat(STOKLAR.sto_kod, 7, 0) AS decimal(16, 2)) AS f7, CAST(dbo.fn_SmartOfficeFiyat(STOKLAR.sto_kod, 8, 0)  " & _
                                   " AS decimal(16, 2)) AS f8, CAST(dbo.fn_SmartOfficeFiyat(STOKLAR.sto_kod, 9, 0) AS decimal(16, 2)) AS f9,  " & _
                                   " CAST(dbo.fn_SmartOfficeFiyat(STOKLAR.sto_kod, 10, 0) AS decimal(16, 2)) AS f10, STOKLAR.sto_birim1_ad,  " & _
                                   "CAST(STOKLAR.sto_birim1_katsayi AS decimal(16, 2)) AS b1k, CAST(STOKLAR.sto_birim1_agirlik AS decimal(16, 2)) AS b1a, STOKLAR.sto_birim2_ad,  " & _
                                   "CAST(STOKLAR.sto_birim2_katsayi AS decimal(16, 2)) AS b2k, CAST(STOKLAR.sto_birim2_agirlik AS decimal(16, 2)) AS b2a, STOKLAR.sto_birim3_ad,  " & _
                                   "CAST(STOKLAR.sto_birim3_katsayi AS decimal(16, 2)) AS b3k, CAST(STOKLAR.sto_birim3_agirlik AS decimal(16, 2)) AS b3a,STOKLAR.sto_toptan_vergi,STOKLAR.sto_perakende_vergi,STOKLAR.sto_RECid_RECno,STOKLAR.sto_RECid_DBCno,STOKLAR.sto_lastup_date,STOKLAR.sto_sat_cari_kod," & _
                                   "dbo.fn_StokFiyatDovizCinsi(STOKLAR.sto_kod,1,0) f1doviz,dbo.fn_StokFiyatDovizCinsi(STOKLAR.sto_kod,2,0) f2doviz,dbo.fn_StokFiyatDovizCinsi(STOKLAR.sto_kod,3,0) f3doviz,dbo.fn_StokFiyatDovizCinsi(STOKLAR.sto_kod,4,0) f4doviz,dbo.fn_StokFiyatDovizCinsi(STOKLAR.sto_kod,5,0) f5doviz,STOKLAR.sto_satis_dursun AS SatisDursun,sto_yabanci_isim as muhteviyat,sto_garanti_sure as rafOmru " & _
                                   " FROM         STOKLAR LEFT OUTER JOIN   " & _
                                   " STOK_ALT_GRUPLARI ON STOKLAR.sto_anagrup_kod = STOK_ALT_GRUPLARI.sta_ana_grup_kod AND " & _
                                   " STOKLAR.sto_altgrup_kod = STOK_ALT_GRUPLARI.sta_kod LEFT OUTER JOIN  " & _
                                   " STOK_REYONLARI ON STOKLAR.sto_reyon_kodu = STOK_REYONLARI.ryn_kod LEFT OUTER JOIN " & _
                                   " STOK_ANA_GRUPLARI ON STOKLAR.sto_anagrup_kod = STOK_ANA_GRUPLARI.san_kod WHERE     (STOKLAR.sto_lastup_date >= CONVERT(DATETIME, ''" & _date & " " & _time & "'', 102)) AND (STOKLAR.sto_pasif_fl = 0)'"
                        End If


                    ' Returns five price columns with a different meaning from StokBilgisi. f1 is
                    ' list 1 with third argument 0, f2 is list 1 with Depo_Kod, f3 is list 1 with
                    ' tarih_gun, f4 is list 2 with 0, and f5 is list 2 with Depo_Kod. f1doviz to
                    ' f3doviz follow f1 to f3; f4doviz and f5doviz use lists 4 and 5 with 0.
                    Case Tip.History
                        ' GunKontrol's integer result is placed in the third argument of the
                        ' lookup functions, where the other columns pass 0 or Depo_Kod.
                        tarih_gun = GunKontrol()
                        '' STOKlAR History
                        If Pasif_Stok_Aktarilsin = True Then
                            sorgu = "exec sp_executesql N'SELECT     STOKLAR.sto_RECno, STOKLAR.sto_kod, STOKLAR.sto_isim, " & _
                                    " CAST(dbo.fn_SmartOfficeFiyat(STOKLAR.sto_kod, 1, 0) AS decimal(16, 2)) AS f1, CAST(dbo.fn_SmartOfficeFiyat(STOKLAR.sto_kod, 1, " & Depo_Kod & ") " & _
                                    "AS decimal(16, 2)) AS f2, CAST(dbo.fn_SmartOfficeFiyat(STOKLAR.sto_kod, 1, " & tarih_gun & ") AS decimal(16, 2)) AS f3," & _
                                    "CAST(dbo.fn_SmartOfficeFiyat(STOKLAR.sto_kod, 2, 0) AS decimal(16, 2)) AS f4,CAST(dbo.fn_SmartOfficeFiyat(STOKLAR.sto_kod, 2, " & Depo_Kod & ")" & _
                                    " AS decimal(16, 2)) AS f5,STOKLAR.sto_lastup_date,dbo.fn_StokFiyatDovizCinsi(STOKLAR.sto_kod,1,0) f1doviz,dbo.fn_StokFiyatDovizCinsi(STOKLAR.sto_kod,1," & Depo_Kod & ") f2doviz,dbo.fn_StokFiyatDovizCinsi(STOKLAR.sto_kod,1," & tarih_gun & ") f3doviz,dbo.fn_StokFiyatDovizCinsi(STOKLAR.sto_kod,4,0) f4doviz,dbo.fn_StokFiyatDovizCinsi(STOKLAR.sto_kod,5,0) f5doviz " & _
                                    " FROM         STOKLAR WHERE     (STOKLAR.sto_lastup_date >= CONVERT(DATETIME, ''" & _date & " " & _time & "'', 102))'"
                        Else
                            sorgu = "exec sp_executesql N'SELECT     STOKLAR.sto_RECno, STOKLAR.sto_kod, STOKLAR.sto_isim, " & _
                                    " CAST(dbo.fn_SmartOfficeFiyat(STOKLAR.sto_kod, 1, 0) AS decimal(16, 2)) AS f1, CAST(dbo.fn_SmartOfficeFiyat(STOKLAR.sto_kod, 1, " & Depo_Kod & ") " & _
                                    "AS decimal(16, 2)) AS f2, CAST(dbo.fn_SmartOfficeFiyat(STOKLAR.sto_kod, 1, " & tarih_gun & ") AS decimal(16, 2)) AS f3," & _
                                    "CAST(dbo.fn_SmartOfficeFiyat(STOKLAR.sto_kod, 2, 0) AS decimal(16, 2)) AS f4,CAST(dbo.fn_SmartOfficeFiyat(STOKLAR.sto_kod, 2, " & Depo_Kod & ")" & _
                                    " AS decimal(16, 2)) AS f5,STOKLAR.sto_lastup_date,dbo.fn_StokFiyatDovizCinsi(STOKLAR.sto_kod,1,0) f1doviz,dbo.fn_StokFiyatDovizCinsi(STOKLAR.sto_kod,1," & Depo_Kod & ") f2doviz,dbo.fn_StokFiyatDovizCinsi(STOKLAR.sto_kod,1," & tarih_gun & ") f3doviz,dbo.fn_StokFiyatDovizCinsi(STOKLAR.sto_kod,4,0) f4doviz,dbo.fn_StokFiyatDovizCinsi(STOKLAR.sto_kod,5,0) f5doviz  " & _
                                    " FROM         STOKLAR WHERE     (STOKLAR.sto_lastup_date >= CONVERT(DATETIME, ''" & _date & " " & _time & "'', 102)) AND (STOKLAR.sto_pasif_fl = 0) '"
                        End If

                    ' Sends the rows of warehouse Depo_Kod. When GunKontrol gives a different
                    ' warehouse, it also adds that warehouse's rows, relabelled as Depo_Kod. For
                    ' example, with Depo_Kod 1 and depo 5, the second half returns warehouse 5's
                    ' rows with sdp_depo_no shown as 1, but their prices are looked up with 5. A
                    ' stock item can then appear twice under the same warehouse number.
                    Case Tip.StokDepo
                        '' Stok Depo Detayları
                        Dim depo As Integer
                        depo = GunKontrol()
                        ' When both numbers are equal, the single query below is used, so the rows
                        ' are not returned twice.
                        If depo <> Depo_Kod Then
                            Dim sb As New StringBuilder

                            ' This builder text opens the N'...' literal; it stays open through
                            ' the UNION ALL and is closed only by the final append.
                            sb.Append("exec sp_executesql N'SELECT STOKLAR.sto_RECno, STOKLAR.sto_kod, STOK_DEPO_DETAYLARI.sdp_depo_no,cast( dbo.fn_SmartOfficeFiyat(STOK_DEPO_DETAYLARI.sdp_depo_kod, 1, STOK_DEPO_DETAYLARI.sdp_depo_no) as decimal (16,2)) as f1, ")
                            sb.Append(" cast(dbo.fn_SmartOfficeFiyat(STOK_DEPO_DETAYLARI.sdp_depo_kod,2, STOK_DEPO_DETAYLARI.sdp_depo_no) as decimal (16,2)) as f2, cast(dbo.fn_SmartOfficeFiyat(STOK_DEPO_DETAYLARI.sdp_depo_kod, 3, STOK_DEPO_DETAYLARI.sdp_depo_no)  as decimal (16,2)) as f3, cast(dbo.fn_SmartOfficeFiyat(STOK_DEPO_DETAYLARI.sdp_depo_kod, 4, STOK_DEPO_DETAYLARI.sdp_depo_no)  as decimal (16,2)) as f4,cast(dbo.fn_SmartOfficeFiyat(STOK_DEPO_DETAYLARI.sdp_depo_kod, 5, STOK_DEPO_DETAYLARI.sdp_depo_no)  as decimal (16,2)) as f5,cast(dbo.fn_SmartOfficeFiyat(STOK_DEPO_DETAYLARI.sdp_depo_kod, 6, STOK_DEPO_DETAYLARI.sdp_depo_no)  as decimal (16,2)) as f6, ")
                            sb.Append(" cast(dbo.fn_SmartOfficeFiyat(STOK_DEPO_DETAYLARI.sdp_depo_kod, 7, STOK_DEPO_DETAYLARI.sdp_depo_no)  as decimal (16,2)) as f7, cast(dbo.fn_SmartOfficeFiyat(STOK_DEPO_DETAYLARI.sdp_depo_kod, 8, STOK_DEPO_DETAYLARI.sdp_depo_no) as decimal (16,2)) as f8, cast(dbo.fn_SmartOfficeFiyat(STOK_DEPO_DETAYLARI.sdp_depo_kod, 9, STOK_DEPO_DETAYLARI.sdp_depo_no)  as decimal (16,2)) as f9, cast(dbo.fn_SmartOfficeFiyat(STOK_DEPO_DETAYLARI.sdp_depo_kod, 10, STOK_DEPO_DETAYLARI.sdp_depo_no) as decimal (16,2)) as f10,STOK_DEPO_DETAYLARI.sdp_RECid_RECno,STOK_DEPO_DETAYLARI.sdp_RECid_DBCno,STOK_DEPO_DETAYLARI.sdp_lastup_date,dbo.fn_StokFiyatDovizCinsi(STOKLAR.sto_kod,1,STOK_DEPO_DETAYLARI.sdp_depo_no) f1doviz,dbo.fn_StokFiyatDovizCinsi(STOKLAR.sto_kod,2,STOK_DEPO_DETAYLARI.sdp_depo_no) f2doviz,dbo.fn_StokFiyatDovizCinsi(STOKLAR.sto_kod,3,STOK_DEPO_DETAYLARI.sdp_depo_no) f3doviz,dbo.fn_StokFiyatDovizCinsi(STOKLAR.sto_kod,4,STOK_DEPO_DETAYLARI.sdp_depo_no) f4doviz,dbo.fn_StokFiyatDovizCinsi(STOKLAR.sto_kod,5,STOK_DEPO_DETAYLARI.sdp_depo_no) f5doviz FROM STOK_DEPO_DETAYLARI INNER JOIN  ")
                            sb.Append(" DEPOLAR ON STOK_DEPO_DETAYLARI.sdp_depo_no = DEPOLAR.dep_no INNER JOIN  STOKLAR ON STOK_DEPO_DETAYLARI.sdp_depo_kod = STOKLAR.sto_kod  WHERE  (STOK_DEPO_DETAYLARI.sdp_depo_no =" & Depo_Kod & ") ")
                            ' UNION ALL needs the same number and order of columns in both halves,
                            ' so the appends above and below must be changed together.
                            sb.Append(" union all ")
                            ' Depo_Kod is written as a literal into the sdp_depo_no column, while
                            ' the price functions still receive the row's real sdp_depo_no.
                            sb.Append(" SELECT STOKLAR.sto_RECno, STOKLAR.sto_kod," & Depo_Kod & " as sdp_depo_no ,cast( dbo.fn_SmartOfficeFiyat(STOK_DEPO_DETAYLARI.sdp_depo_kod, 1, STOK_DEPO_DETAYLARI.sdp_depo_no) as decimal (16,2)) as f1, ")
                            sb.Append(" cast(dbo.fn_SmartOfficeFiyat(STOK_DEPO_DETAYLARI.sdp_depo_kod,2, STOK_DEPO_DETAYLARI.sdp_depo_no) as decimal (16,2)) as f2, cast(dbo.fn_SmartOfficeFiyat(STOK_DEPO_DETAYLARI.sdp_depo_kod, 3, STOK_DEPO_DETAYLARI.sdp_depo_no)  as decimal (16,2)) as f3, cast(dbo.fn_SmartOfficeFiyat(STOK_DEPO_DETAYLARI.sdp_depo_kod, 4, STOK_DEPO_DETAYLARI.sdp_depo_no)  as decimal (16,2)) as f4,cast(dbo.fn_SmartOfficeFiyat(STOK_DEPO_DETAYLARI.sdp_depo_kod, 5, STOK_DEPO_DETAYLARI.sdp_depo_no)  as decimal (16,2)) as f5,cast(dbo.fn_SmartOfficeFiyat(STOK_DEPO_DETAYLARI.sdp_depo_kod, 6, STOK_DEPO_DETAYLARI.sdp_depo_no)  as decimal (16,2)) as f6, ")
                            sb.Append(" cast(dbo.fn_SmartOfficeFiyat(STOK_DEPO_DETAYLARI.sdp_depo_kod, 7, STOK_DEPO_DETAYLARI.sdp_depo_no)  as decimal (16,2)) as f7, cast(dbo.fn_SmartOfficeFiyat(STOK_DEPO_DETAYLARI.sdp_depo_kod, 8, STOK_DEPO_DETAYLARI.sdp_depo_no) as decimal (16,2)) as f8, cast(dbo.fn_SmartOfficeFiyat(STOK_DEPO_DETAYLARI.sdp_depo_kod, 9, STOK_DEPO_DETAYLARI.sdp_depo_no)  as decimal (16,2)) as f9, cast(dbo.fn_SmartOfficeFiyat(STOK_DEPO_DETAYLARI.sdp_depo_kod, 10, STOK_DEPO_DETAYLARI.sdp_depo_no) as decimal (16,2)) as f10,STOK_DEPO_DETAYLARI.sdp_RECid_RECno,STOK_DEPO_DETAYLARI.sdp_RECid_DBCno,STOK_DEPO_DETAYLARI.sdp_lastup_date,dbo.fn_StokFiyatDovizCinsi(STOKLAR.sto_kod,1,STOK_DEPO_DETAYLARI.sdp_depo_no) f1doviz,dbo.fn_StokFiyatDovizCinsi(STOKLAR.sto_kod,2,STOK_DEPO_DETAYLARI.sdp_depo_no) f2doviz,dbo.fn_StokFiyatDovizCinsi(STOKLAR.sto_kod,3,STOK_DEPO_DETAYLARI.sdp_depo_no) f3doviz,dbo.fn_StokFiyatDovizCinsi(STOKLAR.sto_kod,4,STOK_DEPO_DETAYLARI.sdp_depo_no) f4doviz,dbo.fn_StokFiyatDovizCinsi(STOKLAR.sto_kod,5,STOK_DEPO_DETAYLARI.sdp_depo_no) f5doviz FROM STOK_DEPO_DETAYLARI INNER JOIN  ")
                            ' The closing quote after the last parenthesis ends the sp_executesql
                            ' literal that was opened at the start of the builder.
                            sb.Append(" DEPOLAR ON STOK_DEPO_DETAYLARI.sdp_depo_no = DEPOLAR.dep_no INNER JOIN  STOKLAR ON STOK_DEPO_DETAYLARI.sdp_depo_kod = STOKLAR.sto_kod  WHERE  (STOK_DEPO_DETAYLARI.sdp_depo_no = " & CStr(depo) & ")'")
                            sorgu = sb.ToString
                        Else
                            sorgu = "exec sp_executesql N'SELECT STOKLAR.sto_RECno, STOKLAR.sto_kod, STOK_DEPO_DETAYLARI.sdp_depo_no,cast( dbo.fn_SmartOfficeFiyat(STOK_DEPO_DETAYLARI.sdp_depo_kod, 1, STOK_DEPO_DETAYLARI.sdp_depo_no) as decimal (16,2)) as f1, " & _
                                    " cast(dbo.fn_SmartOfficeFiyat(STOK_DEPO_DETAYLARI.sdp_depo_kod,2, STOK_DEPO_DETAYLARI.sdp_depo_no) as decimal (16,2)) as f2, cast(dbo.fn_SmartOfficeFiyat(STOK_DEPO_DETAYLARI.sdp_depo_kod, 3, STOK_DEPO_DETAYLARI.sdp_depo_no)  as decimal (16,2)) as f3, cast(dbo.fn_SmartOfficeFiyat(STOK_DEPO_DETAYLARI.sdp_depo_kod, 4, STOK_DEPO_DETAYLARI.sdp_depo_no)  as decimal (16,2)) as f4,cast(dbo.fn_SmartOfficeFiyat(STOK_DEPO_DETAYLARI.sdp_depo_kod, 5, STOK_DEPO_DETAYLARI.sdp_depo_no)  as decimal (16,2)) as f5,cast(dbo.fn_SmartOfficeFiyat(STOK_DEPO_DETAYLARI.sdp_depo_kod, 6, STOK_DEPO_DETAYLARI.sdp_depo_no)  as decimal (16,2)) as f6, " & _
                                    " cast(dbo.fn_SmartOfficeFiyat(STOK_DEPO_DETAYLARI.sdp_depo_kod, 7, STOK_DEPO_DETAYLARI.sdp_depo_no)  as decimal (16,2)) as f7, cast(dbo.fn_SmartOfficeFiyat(STOK_DEPO_DETAYLARI.sdp_depo_kod, 8, STOK_DEPO_DETAYLARI.sdp_depo_no) as decimal (16,2)) as f8, cast(dbo.fn_SmartOfficeFiyat(STOK_DEPO_DETAYLARI.sdp_depo_kod, 9, STOK_DEPO_DETAYLARI.sdp_depo_no)  as decimal (16,2)) as f9, cast(dbo.fn_SmartOfficeFiyat(STOK_DEPO_DETAYLARI.sdp_depo_kod, 10, STOK_DEPO_DETAYLARI.sdp_depo_no) as decimal (16,2)) as f10,STOK_DEPO_DETAYLARI.sdp_RECid_RECno,STOK_DEPO_DETAYLARI.sdp_RECid_DBCno,STOK_DEPO_DETAYLARI.sdp_lastup_date,dbo.fn_StokFiyatDovizCinsi(STOKLAR.sto_kod,1,STOK_DEPO_DETAYLARI.sdp_depo_no) f1doviz,dbo.fn_StokFiyatDovizCinsi(STOKLAR.sto_kod,2,STOK_DEPO_DETAYLARI.sdp_depo_no) f2doviz,dbo.fn_StokFiyatDovizCinsi(STOKLAR.sto_kod,3,STOK_DEPO_DETAYLARI.sdp_depo_no) f3doviz,dbo.fn_StokFiyatDovizCinsi(STOKLAR.sto_kod,4,STOK_DEPO_DETAYLARI.sdp_depo_no) f4doviz,dbo.fn_StokFiyatDovizCinsi(STOKLAR.sto_kod,5,STOK_DEPO_DETAYLARI.sdp_depo_no) f5doviz" & _
                                    " FROM STOK_DEPO_DETAYLARI INNER JOIN  " & _
                            " DEPOLAR ON STOK_DEPO_DETAYLARI.sdp_depo_no = DEPOLAR.dep_no INNER JOIN  STOKLAR ON STOK_DEPO_DETAYLARI.sdp_depo_kod = STOKLAR.sto_kod  WHERE  (STOK_DEPO_DETAYLARI.sdp_depo_no =" & Depo_Kod & ")'"
                        End If
                    ' For stock whose sto_yer_kod is 'PARALI', the CASE returns -1 as bar_icerigi
                    ' instead of the stored value. The date filter uses the stock's update time,
                    ' as in V10.
                    Case Tip.Barkod
                        '' Barkodlar
                        sorgu = "exec sp_executesql N'SELECT     brkd.bar_kodu, stk.sto_RECno, brkd.bar_barkodtipi, brkd.bar_birimpntr,brkd.bar_RECid_RECno, brkd.bar_RECid_DBCno,CASE WHEN sto_yer_kod = ''PARALI'' THEN - 1 ELSE bar_icerigi END AS bar_icerigi " & _
                                       "FROM BARKOD_TANIMLARI as brkd INNER JOIN STOKLAR as stk ON brkd.bar_stokkodu = stk.sto_kod where (stk.sto_lastup_date >= CONVERT(DATETIME, ''" & _date & " " & _time & "'', 102))'"

                    Case Tip.SiparisListe
                        '' # Sipariş Listesi
                        sorgu = "SELECT * FROM SMARTOFFICE_URUNLER"
                    ' Returns every warehouse number and name, with no filter.
                    Case Tip.DepoListe
                        '' Depolar
                        sorgu = "SELECT     dep_no, dep_adi  FROM         DEPOLAR"

                    ' Returns the rows of SMARTOFFICE_SIPARIS whose tarih equals midnight of the
                    ' Zaman day exactly. The inner joins drop any row whose warehouse or stock
                    ' code has no match in DEPOLAR or STOKLAR.
                    Case Tip.SiparisHareket
                        '' Sipariş Txt dosyalarından gelen kayıtların işlem yapılması
                        sorgu = "SELECT     DEPOLAR.dep_no, DEPOLAR.dep_adi, STOKLAR.sto_kod, STOKLAR.sto_isim, SMARTOFFICE_SIPARIS.miktar, SMARTOFFICE_SIPARIS.envanter " & _
                                " FROM         SMARTOFFICE_SIPARIS INNER JOIN  DEPOLAR ON SMARTOFFICE_SIPARIS.depo = DEPOLAR.dep_no INNER JOIN STOKLAR ON SMARTOFFICE_SIPARIS.stokkod = STOKLAR.sto_kod " & _
                                " WHERE     (SMARTOFFICE_SIPARIS.tarih = CONVERT(DATETIME, '" & _date & " 00:00:00', 102))"

                    ' Ignores Zaman and uses the machine's current date. Each of the five rows
                    ' carries its number in adi and the fn_KurBul result in kur.
                    Case Tip.Kurlar
                        '' # Kurlar Tablosu
                        Dim kurlar As String = "select '1' as adi,dbo.fn_KurBul('{0}',1,2) as kur union all select '2' as adi,dbo.fn_KurBul('{0}',2,2) as kur union all select '3' as adi,dbo.fn_KurBul('{0}',3,2) as kur union all select '4' as adi,dbo.fn_KurBul('{0}',4,2) as kur union all select '5' as adi,dbo.fn_KurBul('{0}',5,2) as kur"
                        ' Like _date, this has no zero padding, so it gives year-month-day text
                        ' such as "-3-7" for month 3, day 7.
                        Dim tarih1 As String = "{0}-{1}-{2}"
                        sorgu = String.Format(kurlar, String.Format(tarih1, Now.Year, Now.Month, Now.Day))

                    ' Returns customers updated since the Zaman moment. The address is il, ilce,
                    ' cadde and sokak joined by spaces from the invoice address row. With +
                    ' concatenation in SQL Server, a missing address row or any NULL part makes
                    ' the whole adres NULL.
                    Case Tip.Cari
                        sorgu = "exec sp_executesql N'SELECT  CARI_HESAPLAR.cari_RECno as id, CARI_HESAPLAR.cari_kod as kod, CARI_HESAPLAR.cari_unvan1 as adi, CARI_HESAPLAR.cari_grup_kodu as grup, " & _
                                "CARI_HESAP_ADRESLERI.adr_il + '' '' + CARI_HESAP_ADRESLERI.adr_ilce + '' '' + CARI_HESAP_ADRESLERI.adr_cadde + '' '' + CARI_HESAP_ADRESLERI.adr_sokak AS adres, CARI_HESAPLAR.cari_vdaire_adi as vergidairesi, CARI_HESAPLAR.cari_vdaire_no as vergino," & _
                                "CARI_HESAPLAR.cari_POS_ongIskOran as [indirim],CARI_HESAPLAR.cari_satis_fk as [fiyatno] FROM CARI_HESAPLAR LEFT OUTER JOIN CARI_HESAP_ADRESLERI ON CARI_HESAPLAR.cari_kod = CARI_HESAP_ADRESLERI.adr_cari_kod AND CARI_HESAPLAR.cari_fatura_adres_no = CARI_HESAP_ADRESLERI.adr_adres_no " & _
                                "WHERE (CARI_HESAPLAR.cari_lastup_date >= CONVERT(DATETIME, ''" & _date & " " & _time & "'', 102))'"

                End Select

        End Select
        ' Empty when no program/kind branch matched; GetData still sends it.
        Return sorgu
    End Function

    ''' <summary>
    ''' Sends the query, decompresses the reply, writes it to temp.txt and reads it back. Each line
    ''' with '?' is read as "name?type" and adds a column; each line with ';' is read as a row of
    ''' values. Lines with neither character are skipped. Column lines must come before row lines,
    ''' because Rows.Add maps values by position onto the columns already present. An empty reply
    ''' gives a table with no columns.
    ''' </summary>
    Public Function GetData() As DataTable
        '' İşleme Servisten Gelen Bilgi Tablo Haline Çevriliyor
        UzakServis.Timeout = 99999
        UzakServis.Url = Servis_Url

        Dim ayirac() As String
        Dim dept() As Byte
        Dim unc() As Byte
        Dim fstr As FileStream
        Dim oku_deger As String
        Dim dt As New DataTable
        Dim RowData() As Object
        Dim sr As StreamReader

        Try
            ' GetSql is evaluated here and again in the handler; because it only reads fields,
            ' both give the same text.
            dept = UzakServis.StringCevir(Sql_Server, Database_Name, GetSql)
        Catch ex As Exception
            ' The new exception keeps only the message text of the original, with the failing SQL
            ' added after a line break.
            Throw New Exception(ex.Message & vbNewLine & GetSql)
        End Try
        ' The bytes that come back already have Turkish letters replaced by Cevir.
        unc = DeCompress(dept)

        ' FileMode.Create overwrites the file, and the relative path is resolved against the
        ' current working directory on each call.
        fstr = New FileStream("temp.txt", FileMode.Create, FileAccess.ReadWrite, FileShare.ReadWrite)
        fstr.Write(unc, 0, unc.Length)
        fstr.Close()

        oku_deger = ""
        ' Read back with Encoding.Default, the same encoding DeCompress used to produce the bytes,
        ' so the text is decoded the same way.
        sr = New StreamReader("temp.txt", System.Text.Encoding.Default)
        Do While sr.Peek > -1
            oku_deger = sr.ReadLine
            oku_deger = Trim(oku_deger)
            ' A line such as "sto_kod?varchar" adds a String column, and "12;ABC" adds a row. A
            ' line with both characters is treated as a column line, because '?' is tested first.
            If oku_deger.IndexOf("?") > -1 Or oku_deger.IndexOf(";") > -1 Then
                If oku_deger.IndexOf("?") > -1 Then
                    ayirac = oku_deger.Split("?"c)
                    ' DataType turns the type text into a .NET type; unknown names give Object.
                    dt.Columns.Add(ayirac(0), DataType(ayirac(1)))
                ElseIf oku_deger.IndexOf(";") > -1 Then
                    RowData = oku_deger.Split(";"c)
                    ' The String() from Split passes as the Object() parameter array, so each
                    ' field becomes one value. The DataTable then converts each value to its
                    ' column type.
                    dt.Rows.Add(RowData)
                End If
            End If
        Loop
        sr.Close()

        Return dt
    End Function

    ''' <summary>
    ''' Matches the type name exactly and with case, so "INT" or "nvarchar" fall to Object.
    ''' smallint, tinyint and binary all become Integer, and float becomes Decimal.
    ''' </summary>
    Private Function DataType(ByVal ad As String) As Type
        '' Dönen data type değerine göre Type'ın karşılığı döndürülür
        Select Case ad
            Case "int"
                Return GetType(Integer)
            Case "smallint"
                Return GetType(Integer)
            Case "bit"
                Return GetType(Boolean)
            Case "varchar"
                Return GetType(String)
            Case "datetime"
                Return GetType(Date)
            Case "binary"
                Return GetType(Integer)
            Case "float"
                Return GetType(Decimal)
            Case "tinyint"
                Return GetType(Integer)
            Case "decimal"
                Return GetType(Decimal)
            Case Else
                Return GetType(Object)
        End Select
    End Function

    Private Function DeSerializeObject(ByVal dt As Object) As SerializeClass
        '' Data objesi Serialize Class'a cast yapılarak geri döndürülür.
        Dim b As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
        Dim m As New MemoryStream
        Return DirectCast(b.Deserialize(m), SerializeClass)
    End Function

    ''' <summary>
    ''' Reads in 4097-byte chunks, because unzipBuf(4096) declares the upper bound, not the length.
    ''' The chunks go through one Encoding.Default decoder, so a character split between two
    ''' chunks stays whole, and the text is folded by Cevir before it
    ''' becomes bytes again. The returned bytes are therefore not the raw decompressed data.
    ''' </summary>
    Public Function DeCompress(ByVal bytInput() As Byte) As Byte()
        '' Gelen data açılıyor (Decompress)
        Dim unc As String = ""
        Dim uncLen As Integer = 0
        Dim unzipBuf(4096) As Byte
        Dim unzipChars(4096) As Char
        Dim decoder As System.Text.Decoder = System.Text.Encoding.Default.GetDecoder()
        ' Reads the input as gzip; bytes that are not gzip data make the first Read throw.
        Dim unzipStream As IO.Stream = New GZipStream(New MemoryStream(bytInput), CompressionMode.Decompress)
        Do
            ' Read returns 0 only at the end of the compressed stream, and that ends the loop.
            Dim uncRead As Integer = unzipStream.Read(unzipBuf, 0, unzipBuf.Length)
            If uncRead > 0 Then
                uncLen += uncRead
                ' GetChars returns how many characters it decoded, so only that many are taken
                ' from the shared char buffer.
                unc &= New String(unzipChars, 0, decoder.GetChars(unzipBuf, 0, uncRead, unzipChars, 0))
            Else
                Exit Do
            End If
        Loop While True
        ' Closing the GZipStream also closes the MemoryStream under it.
        unzipStream.Close()
        ' The whole text is passed through Cevir, then encoded again with Encoding.Default.
        Return System.Text.Encoding.Default.GetBytes(Cevir(unc))
    End Function

    ''' <summary>
    ''' Replaces Ü, İ, Ö, Ş, Ç, Ğ and ü, ö, ş, ç, ğ with their plain Latin letters; "Şeker Çay"
    ''' becomes "Seker Cay". Lowercase ı is not in the list and passes through unchanged. Because it
    ''' runs on the full reply, column names and codes change too.
    ''' </summary>
    Private Function Cevir(ByVal deger As String) As String
        Return deger.Replace("Ü", "U").Replace("İ", "I").Replace("Ö", "O").Replace("Ş", "S").Replace("Ç", "C").Replace("Ğ", "G").Replace("ü", "u").Replace("ö", "o").Replace("ş", "s").Replace("ç", "c").Replace("ğ", "g")
    End Function

    ''' <summary>
    ''' Asks for one stock code and gets a single text with 23 fields joined by ';'. The fields are,
    ''' in order: 0 RECno, 1 name, 2 to 7 main group, sub group and shelf codes and names, 8 to 16
    ''' the three units as name, factor and weight, 17 wholesale VAT, 18 retail VAT, 19 RECid_RECno,
    ''' 20 RECid_DBCno, 21 update date, 22 customer code. GeniusRead reads these positions, so the
    ''' order must not change.
    ''' </summary>
    Private Function StokDetayBilgi(ByVal stokkod As String) As String()
        '' Stok detay bilgisini veren metod
        Dim sb As New System.Text.StringBuilder

        ' The vbNewLine pieces are only whitespace inside the SQL text.
        sb.Append("exec sp_executesql N' SELECT " & vbNewLine)
        ' sto_RECno and sto_isim are not wrapped in ISNULL. If either is NULL, + concatenation
        ' makes the whole result NULL.
        sb.Append(" CAST(STOKLAR.sto_RECno as varchar(50)) + '';'' +  " & vbNewLine)
        sb.Append(" CAST(STOKLAR.sto_isim as varchar(50)) + '';'' +  " & vbNewLine)
        sb.Append(" CAST(ISNULL(STOK_ANA_GRUPLARI.san_kod,'''') as varchar(50)) + '';'' +  " & vbNewLine)
        sb.Append(" CAST(ISNULL(STOK_ANA_GRUPLARI.san_isim,'''') as varchar(50)) + '';'' + " & vbNewLine)
        sb.Append(" CAST(ISNULL(STOK_ALT_GRUPLARI.sta_kod,'''') as varchar(50)) + '';'' + " & vbNewLine)
        sb.Append(" CAST(ISNULL(STOK_ALT_GRUPLARI.sta_isim,'''') as varchar(50)) + '';'' + " & vbNewLine)
        sb.Append(" CAST(ISNULL(STOK_REYONLARI.ryn_kod,'''') as varchar(50)) + '';'' +  " & vbNewLine)
        sb.Append(" CAST(ISNULL(STOK_REYONLARI.ryn_ismi,'''') as varchar(50)) + '';'' + " & vbNewLine)
        sb.Append(" CAST(ISNULL(STOKLAR.sto_birim1_ad,'''') as varchar(50)) + '';'' + " & vbNewLine)
        sb.Append(" CAST(ISNULL(STOKLAR.sto_birim1_katsayi,'''') as varchar(50)) + '';'' +" & vbNewLine)
        sb.Append(" CAST(ISNULL(CAST(STOKLAR.sto_birim1_agirlik AS decimal(16, 2)),''0'') as varchar(50)) + '';'' + " & vbNewLine)
        sb.Append(" CAST(ISNULL(STOKLAR.sto_birim2_ad,'''') as varchar(50)) + '';'' +" & vbNewLine)
        ' Units 2 and 3 have their factor cast to int, so a factor of 2.5 arrives as "2". Unit 1's
        ' factor is sent without that cast.
        sb.Append(" CAST(ISNULL(CAST(STOKLAR.sto_birim2_katsayi AS int),''0'') as varchar(50)) + '';'' + " & vbNewLine)
        sb.Append(" CAST(ISNULL(CAST(STOKLAR.sto_birim2_agirlik AS decimal(16, 2)),''0'') as varchar(50)) + '';'' + " & vbNewLine)
        sb.Append(" CAST(ISNULL(STOKLAR.sto_birim3_ad,'''') as varchar(50)) + '';'' + " & vbNewLine)
        sb.Append(" CAST(ISNULL(CAST(STOKLAR.sto_birim3_katsayi AS int),''0'') as varchar(50)) + '';'' +  " & vbNewLine)
        sb.Append(" CAST(ISNULL(CAST(STOKLAR.sto_birim3_agirlik AS decimal(16, 2)),''0'') as varchar(50)) + '';'' + " & vbNewLine)
        sb.Append(" CAST(ISNULL(STOKLAR.sto_toptan_vergi,'''') as varchar(50)) + '';'' + " & vbNewLine)
        sb.Append(" CAST(ISNULL(STOKLAR.sto_perakende_vergi,'''') as varchar(50)) + '';'' + " & vbNewLine)
        sb.Append(" CAST(ISNULL(STOKLAR.sto_RECid_RECno,'''') as varchar(50)) + '';'' + " & vbNewLine)
        sb.Append(" CAST(ISNULL(STOKLAR.sto_RECid_DBCno,'''') as varchar(50)) + '';'' + " & vbNewLine)
        ' CAST of a datetime to varchar uses SQL Server's default text style, and GeniusRead later
        ' parses that text with CDate.
        sb.Append(" CAST(ISNULL(STOKLAR.sto_lastup_date,'''') as varchar(50)) + '';'' + " & vbNewLine)
        sb.Append(" CAST(ISNULL(STOKLAR.sto_sat_cari_kod,'''') as varchar(50)) " & vbNewLine)
        sb.Append(" FROM         STOKLAR LEFT OUTER JOIN " & _
                           " STOK_ALT_GRUPLARI ON STOKLAR.sto_anagrup_kod = STOK_ALT_GRUPLARI.sta_ana_grup_kod AND " & _
                           "STOKLAR.sto_altgrup_kod = STOK_ALT_GRUPLARI.sta_kod LEFT OUTER JOIN " & _
                           "STOK_REYONLARI ON STOKLAR.sto_reyon_kodu = " & _
                           "STOK_REYONLARI.ryn_kod LEFT OUTER JOIN " & _
                           "STOK_ANA_GRUPLARI ON STOKLAR.sto_anagrup_kod = STOK_ANA_GRUPLARI.san_kod ")
        ' Each quote in the code becomes four, because the value sits inside a literal that is
        ' itself inside N'...'. For example, O'K becomes O''''K in the sent text, O''K in the
        ' inner SQL, and O'K as the compared value.
        sb.Append(" WHERE     (STOKLAR.sto_kod = ''" & stokkod.Trim.Replace("'", "''''") & "'')'")


        Dim bilgi As String = UzakServis.ExecuteString(Sql_Server, Database_Name, sb.ToString)
        If Not String.IsNullOrEmpty(bilgi) Then
            ' Split keeps empty fields, so a missing value still takes its position.
            Return bilgi.Split(";"c)
        Else
            ' "".Split returns one empty element. Callers therefore see Length 1, fail their
            ' length checks, and skip the line.
            Return "".Split(";"c)
        End If
    End Function

    ''' <summary>
    ''' Returns six fields for one barcode: stock RECno, barcode type, unit pointer, RECid_RECno,
    ''' RECid_DBCno and content value. None of them are wrapped in ISNULL, so one NULL empties the
    ''' whole result.
    ''' </summary>
    Private Function BarkodDetayBilgi(ByVal barkod As String) As String()
        Dim sorgu As String
        sorgu = "exec sp_executesql N'SELECT CAST(STOKLAR.sto_RECno  as varchar(50)) + '';'' + CAST(BARKOD_TANIMLARI.bar_barkodtipi as varchar(50)) + '';'' +  " & _
                "CAST(BARKOD_TANIMLARI.bar_birimpntr as varchar(50)) + '';'' + " & _
                "CAST(BARKOD_TANIMLARI.bar_RECid_RECno as varchar(50)) + '';'' + " & _
                "CAST(BARKOD_TANIMLARI.bar_RECid_DBCno as varchar(50)) + '';'' + " & _
                "CAST(BARKOD_TANIMLARI.bar_icerigi as varchar(50)) " & _
                "FROM   BARKOD_TANIMLARI inner JOIN   " & _
                "STOKLAR ON BARKOD_TANIMLARI.bar_stokkodu = STOKLAR.sto_kod " & _
                "where (BARKOD_TANIMLARI.bar_kodu =''" & barkod.Trim.Replace("'", "''''") & "'')'"
        Dim bilgi As String = UzakServis.ExecuteString(Sql_Server, Database_Name, sorgu)
        If Not String.IsNullOrEmpty(bilgi) Then
            Return bilgi.Split(";"c)
        Else
            ' A one-element array, which makes GeniusRead skip this barcode.
            Return "".Split(";"c)
        End If
    End Function

    ''' <summary>
    ''' Reads ImportsFile as fixed-width lines after a header line. Lines starting with "01" are
    ''' stock records: the code is taken from columns 6 to 29, the five prices from columns 356
    ''' onward, and the rest from StokDetayBilgi. All other lines are barcodes, taken from columns
    ''' 30 to 53 and completed by BarkodDetayBilgi. Lines whose lookup returns too few fields are
    ''' skipped.
    ''' </summary>
    Function GeniusRead() As DataTable()
        '' Bütün yapılar dip dibe yazıldığı için metod içerisine sıkıştı kusura bakmayın


        ' A field that fails to convert, a failed lookup or a failed file move stops the import
        ' with its error, and the file stays for the next run. The array has four slots, 0 to 3;
        ' slot 3 is an empty CARI table, since the file holds no customers. When ImportsFile does
        ' not exist all slots are Nothing.
        Dim return_type(3) As DataTable
        ' Rows are added by position, so the column order here must match the Rows.Add argument
        ' list below.
        Dim dt_stok As New DataTable
        dt_stok.Columns.Add("sto_RECno", GetType(Integer))
        dt_stok.Columns.Add("sto_kod", GetType(String))
        dt_stok.Columns.Add("sto_isim", GetType(String))
        dt_stok.Columns.Add("san_kod", GetType(String))
        dt_stok.Columns.Add("san_isim", GetType(String))
        dt_stok.Columns.Add("sta_kod", GetType(String))
        dt_stok.Columns.Add("sta_isim", GetType(String))
        dt_stok.Columns.Add("ryn_kod", GetType(String))
        dt_stok.Columns.Add("ryn_ismi", GetType(String))
        dt_stok.Columns.Add("f1", GetType(Decimal))
        dt_stok.Columns.Add("f2", GetType(Decimal))
        dt_stok.Columns.Add("f3", GetType(Decimal))
        dt_stok.Columns.Add("f4", GetType(Decimal))
        dt_stok.Columns.Add("f5", GetType(Decimal))
        dt_stok.Columns.Add("f6", GetType(Decimal))
        dt_stok.Columns.Add("f7", GetType(Decimal))
        dt_stok.Columns.Add("f8", GetType(Decimal))
        dt_stok.Columns.Add("f9", GetType(Decimal))
        dt_stok.Columns.Add("f10", GetType(Decimal))
        dt_stok.Columns.Add("sto_birim1_ad", GetType(String))
        dt_stok.Columns.Add("b1k", GetType(Decimal))
        dt_stok.Columns.Add("b1a", GetType(Decimal))
        dt_stok.Columns.Add("sto_birim2_ad", GetType(String))
        dt_stok.Columns.Add("b2k", GetType(Decimal))
        dt_stok.Columns.Add("b2a", GetType(Decimal))
        dt_stok.Columns.Add("sto_birim3_ad", GetType(String))
        dt_stok.Columns.Add("b3k", GetType(Decimal))
        dt_stok.Columns.Add("b3a", GetType(Decimal))
        dt_stok.Columns.Add("sto_toptan_vergi", GetType(Integer))
        dt_stok.Columns.Add("sto_perakende_vergi", GetType(Integer))
        dt_stok.Columns.Add("sto_RECid_RECno", GetType(Integer))
        dt_stok.Columns.Add("sto_RECid_DBCno", GetType(Integer))
        dt_stok.Columns.Add("sto_lastup_date", GetType(Date))
        dt_stok.Columns.Add("sto_sat_cari_kod", GetType(String))
        ' Frm_Update also reads the currency types and the three fields below, which this file
        ' does not hold.
        For Each doviz As String In {"f1doviz", "f2doviz", "f3doviz", "f4doviz", "f5doviz"}
            ' DefaultValue 0 fills these columns for rows whose Rows.Add list stops earlier;
            ' SatisDursun, muhteviyat and rafOmru stay DBNull.
            dt_stok.Columns.Add(doviz, GetType(Integer)).DefaultValue = 0
        Next
        dt_stok.Columns.Add("SatisDursun", GetType(Boolean))
        dt_stok.Columns.Add("muhteviyat", GetType(String))
        dt_stok.Columns.Add("rafOmru", GetType(Integer))

        Dim dt_barkod As New DataTable
        dt_barkod.Columns.Add("bar_kodu", GetType(String))
        dt_barkod.Columns.Add("sto_RECno", GetType(Integer))
        dt_barkod.Columns.Add("bar_barkodtipi", GetType(Integer))
        dt_barkod.Columns.Add("bar_birimpntr", GetType(Integer))
        dt_barkod.Columns.Add("bar_RECid_RECno", GetType(Integer))
        dt_barkod.Columns.Add("bar_RECid_DBCno", GetType(Integer))
        dt_barkod.Columns.Add("bar_icerigi", GetType(Integer))

        If File.Exists(ImportsFile) Then
            Dim sr As New StreamReader(ImportsFile)
            Dim degeri_bul As String = ""
            Dim sto_kod, sto_isim, sto_ana_kod, sto_ana_isim, sto_alt_kod, sto_alt_isim, sto_ryn_kod, sto_ryn_isim As String

            Dim d1, d2, d3, d4, d5 As Decimal
            Dim sto_birim1_ad, sto_birim2_ad, sto_birim3_ad As String
            Dim q21, q22, q23, q31, q32, q33 As Decimal
            Dim nRecID_DBCNO, nRecID_RECNO, nSatisVergi, nAlisVergi As Integer
            Dim cari_kod As String
            Dim nLastUpDate As Date

            Dim tur As Integer
            Dim birim, icerigi As Integer
            Dim brkd As String
            Dim stok_no As Integer

            ' The first line is a header and is dropped without being checked.
            sr.ReadLine()
            Do While sr.Peek > -1
                degeri_bul = sr.ReadLine

                ' Mid is 1-based, so this tests the first two characters of the line.
                If Mid(degeri_bul, 1, 2) = "01" Then
                    ' Keeps any padding of the 24-character field. StokDetayBilgi trims only its
                    ' own copy for the query, while the row stores the padded code.
                    sto_kod = Mid(degeri_bul, 6, 24)

                    Dim stok_detay() As String
                    stok_detay = StokDetayBilgi(sto_kod)

                    If stok_detay.Length > 20 Then
                        ' The text is converted to Integer on assignment; a non-numeric value
                        ' throws and stops the import.
                        stok_no = stok_detay(0)
                        sto_isim = stok_detay(1)
                        sto_ana_kod = stok_detay(2)
                        sto_ana_isim = stok_detay(3)
                        sto_alt_kod = stok_detay(4)
                        sto_alt_isim = stok_detay(5)
                        sto_ryn_kod = stok_detay(6)
                        sto_ryn_isim = stok_detay(7)

                        ' Each price is a 15-character field: 356 to 370, then 371 to 385, and so
                        ' on up to 416 to 430. CDec parses with the current culture, so the
                        ' decimal separator in the file must match it.
                        d1 = CDec(Mid(degeri_bul, 356, 15))
                        d2 = CDec(Mid(degeri_bul, 371, 15))
                        d3 = CDec(Mid(degeri_bul, 386, 15))
                        d4 = CDec(Mid(degeri_bul, 401, 15))
                        d5 = CDec(Mid(degeri_bul, 416, 15))

                        q21 = 0
                        q22 = 0
                        q23 = 0
                        q31 = 0
                        q32 = 0
                        q33 = 0

                        sto_birim1_ad = stok_detay(8)
                        ' The factor and weight of each unit go into b1k/b1a, b2k/b2a and b3k/b3a,
                        ' in that order, in the Rows.Add call.
                        q21 = CDec(stok_detay(9))
                        q31 = CDec(stok_detay(10))
                        sto_birim2_ad = stok_detay(11)
                        q22 = CDec(stok_detay(12))
                        q32 = CDec(stok_detay(13))
                        sto_birim3_ad = stok_detay(14)
                        q23 = CDec(stok_detay(15))
                        q33 = CDec(stok_detay(16))

                        ' Field 17 (wholesale VAT) goes to sto_toptan_vergi and field 18 (retail
                        ' VAT) to sto_perakende_vergi.
                        nAlisVergi = CInt(stok_detay(17))
                        nSatisVergi = CInt(stok_detay(18))
                        nRecID_RECNO = CInt(stok_detay(19))
                        nRecID_DBCNO = CInt(stok_detay(20))
                        nLastUpDate = CDate(stok_detay(21))
                        cari_kod = stok_detay(22)
                        ' f6 to f10 are 0 because the file carries only five prices. The five
                        ' currency columns and the last three take their defaults.
                        dt_stok.Rows.Add(stok_no, sto_kod, sto_isim, sto_ana_kod, sto_ana_isim, sto_alt_kod, sto_alt_isim, sto_ryn_kod, sto_ryn_isim, d1, d2, d3, d4,
                                         d5, 0D, 0D, 0D, 0D, 0D, sto_birim1_ad, q21, q31, sto_birim2_ad, q22, q32, sto_birim3_ad, q23, q33, nAlisVergi, nSatisVergi,
                                         nRecID_RECNO, nRecID_DBCNO, nLastUpDate, cari_kod)
                    End If
                Else
                    ' A blank or short line gives an empty or partial code here, and its lookup
                    ' then usually returns nothing.
                    brkd = Mid(degeri_bul, 30, 24)
                    Dim barkod_detay() As String = BarkodDetayBilgi(brkd)

                    If barkod_detay.Length > 4 Then
                        stok_no = barkod_detay(0)
                        tur = barkod_detay(1)
                        birim = barkod_detay(2)
                        nRecID_RECNO = barkod_detay(3)
                        nRecID_DBCNO = barkod_detay(4)
                        icerigi = barkod_detay(5)
                        ' The barcode is stored with its fixed-width padding, as it was cut from
                        ' the line.
                        dt_barkod.Rows.Add(brkd, stok_no, tur, birim, nRecID_RECNO, nRecID_DBCNO, icerigi)
                    End If
                End If
            Loop
            sr.Close()

            return_type(0) = dt_stok
            ' Copy makes a separate table with the same rows, so slots 0 and 1 can be changed
            ' without affecting each other.
            return_type(1) = dt_stok.Copy
            return_type(2) = dt_barkod
            return_type(3) = New DataTable

            ' txt dosyasının dublicate olmaması için eski dosya temizleme çünkü otomatik txt yazdırıp diğer projeye import ediyor. Bu proje onu okuyup eski dosyayı siliyor. 

            If File.Exists(ImportsFile.Remove(ImportsFile.Length - 3) & "old") = True Then
                ' File.Move throws when the target exists, so an earlier ".old" file is deleted
                ' first. Remove(Length - 3) drops the last three characters: "items.txt" becomes
                ' "items." and then "items.old".
                File.Delete(ImportsFile.Remove(ImportsFile.Length - 3) & "old")
            End If

            ' Renaming only after a full parse means a failed run leaves the file in place for the
            ' next one.
            File.Move(ImportsFile, ImportsFile.Remove(ImportsFile.Length - 3) & "old")
        End If
        Return return_type
    End Function

    ''' <summary>
    ''' KdvSiralamasi is a comma list indexed from zero by the value in the file. With "0,1,8,18"
    ''' and sira "2", the result is 8. An index past the end, or a non-numeric entry, throws.
    ''' </summary>
    Private Function KdvOran(ByVal sira As String) As Integer
        '' Kdv oranından sıra değeri geliyor. Bunu split ederek KDV değerini bulup geri yolluyor
        Dim kdv() As String = KdvSiralamasi.Split(","c)
        Return CInt(kdv(CInt(sira)))
    End Function

    ''' <summary>
    ''' Reads semicolon records whose first field is the record type. "1" starts a product, "2" adds
    ''' its stock row, "3" adds a barcode and fills a unit slot, "4" sets a price, and "5" sets a
    ''' group or shelf field. Types 3, 4 and 5 write into the last stock row, so a "2" line must
    ''' come before them; otherwise Rows(-1) throws. Other types are ignored.
    ''' </summary>
    Function SurePos5000() As DataTable()
        'Textten okuyan kodlar
        Dim dt_stok As New DataTable
        dt_stok.Columns.Add("sto_RECno", GetType(Integer))
        dt_stok.Columns.Add("sto_kod", GetType(String))
        dt_stok.Columns.Add("sto_isim", GetType(String))
        dt_stok.Columns.Add("san_kod", GetType(String))
        dt_stok.Columns.Add("san_isim", GetType(String))
        dt_stok.Columns.Add("sta_kod", GetType(String))
        dt_stok.Columns.Add("sta_isim", GetType(String))
        dt_stok.Columns.Add("ryn_kod", GetType(String))
        dt_stok.Columns.Add("ryn_ismi", GetType(String))
        dt_stok.Columns.Add("f1", GetType(Decimal))
        dt_stok.Columns.Add("f2", GetType(Decimal))
        dt_stok.Columns.Add("f3", GetType(Decimal))
        dt_stok.Columns.Add("f4", GetType(Decimal))
        dt_stok.Columns.Add("f5", GetType(Decimal))
        dt_stok.Columns.Add("f6", GetType(Decimal))
        dt_stok.Columns.Add("f7", GetType(Decimal))
        dt_stok.Columns.Add("f8", GetType(Decimal))
        dt_stok.Columns.Add("f9", GetType(Decimal))
        dt_stok.Columns.Add("f10", GetType(Decimal))
        dt_stok.Columns.Add("sto_birim1_ad", GetType(String))
        dt_stok.Columns.Add("b1k", GetType(Decimal))
        dt_stok.Columns.Add("b1a", GetType(Decimal))
        dt_stok.Columns.Add("sto_birim2_ad", GetType(String))
        dt_stok.Columns.Add("b2k", GetType(Decimal))
        dt_stok.Columns.Add("b2a", GetType(Decimal))
        dt_stok.Columns.Add("sto_birim3_ad", GetType(String))
        dt_stok.Columns.Add("b3k", GetType(Decimal))
        dt_stok.Columns.Add("b3a", GetType(Decimal))
        dt_stok.Columns.Add("sto_toptan_vergi", GetType(Integer))
        dt_stok.Columns.Add("sto_perakende_vergi", GetType(Integer))
        dt_stok.Columns.Add("sto_RECid_RECno", GetType(Integer))
        dt_stok.Columns.Add("sto_RECid_DBCno", GetType(Integer))
        dt_stok.Columns.Add("sto_lastup_date", GetType(Date))
        dt_stok.Columns.Add("sto_sat_cari_kod", GetType(String))
        dt_stok.Columns.Add("f1doviz", GetType(Integer))
        dt_stok.Columns.Add("f2doviz", GetType(Integer))
        dt_stok.Columns.Add("f3doviz", GetType(Integer))
        dt_stok.Columns.Add("f4doviz", GetType(Integer))
        dt_stok.Columns.Add("f5doviz", GetType(Integer))
        ' Frm_Update also reads these three fields, which this file does not hold.
        dt_stok.Columns.Add("SatisDursun", GetType(Boolean))
        dt_stok.Columns.Add("muhteviyat", GetType(String))
        dt_stok.Columns.Add("rafOmru", GetType(Integer))

        ' Filled in the same layout as GeniusRead: stock, a copy of stock, barcodes and an empty
        ' table.
        Dim return_type(3) As DataTable
        Dim dt_barkod As New DataTable
        dt_barkod.Columns.Add("bar_kodu", GetType(String))
        dt_barkod.Columns.Add("sto_RECno", GetType(Integer))
        dt_barkod.Columns.Add("bar_barkodtipi", GetType(Integer))
        dt_barkod.Columns.Add("bar_birimpntr", GetType(Integer))
        dt_barkod.Columns.Add("bar_RECid_RECno", GetType(Integer))
        dt_barkod.Columns.Add("bar_RECid_DBCno", GetType(Integer))
        dt_barkod.Columns.Add("bar_icerigi", GetType(Integer))
        dt_barkod.Columns.Add("bar_fiyatno", GetType(Integer))

        Dim sto_ana_isim As String = String.Empty
        Dim sto_ana_kod As String = String.Empty
        Dim sto_isim As String = String.Empty
        Dim sto_kod As String = String.Empty
        Dim sto_alt_kod As String = String.Empty
        Dim sto_alt_isim As String = String.Empty
        Dim cari_kod As String = String.Empty
        Dim sto_ryn_kod As String = String.Empty
        Dim sto_ryn_isim As String = String.Empty
        Dim sto_birim1_ad As String = String.Empty
        Dim sto_birim2_ad As String = String.Empty
        Dim sto_birim3_ad As String = String.Empty
        Dim nFiyatNo As Integer
        Dim birim1_katsayi, birim1_fiyat, birim2_katsayi, birim2_fiyat, birim3_katsayi, birim3_fiyat As Decimal
        Dim nTopVergi, nPerVergi, nRecID_RECNO, nRecID_DBCNO As Integer
        Dim snowdate As Date
        Dim nTipi, nBirimPntr, nIcerigi As Integer


        Dim nSelectedItem As Integer
        Dim sBarkod As String = String.Empty

        If File.Exists(ImportsFile) = True Then
            ' Encoding.Default must match how the file was written, or non-ASCII names arrive
            ' altered.
            Dim sr As New StreamReader(ImportsFile, System.Text.Encoding.Default)
            Dim oku_deger As String = ""
            Dim Data_Row() As String
            Dim str As String

            Dim x As Integer = 0
            Dim d1 As Decimal = 0
            Dim d2 As Decimal = 0
            Dim d3 As Decimal = 0
            Dim d4 As Decimal = 0
            Dim d5 As Decimal = 0
            Dim d6 As Decimal = 0
            Dim d7 As Decimal = 0
            Dim d8 As Decimal = 0
            Dim d9 As Decimal = 0
            Dim nMiktar As Integer
            Dim nRecNo As Integer
            Dim nStokNo As Integer

            Dim nTur As Integer
            Do While sr.Peek > -1
                oku_deger = sr.ReadLine
                ' The indexes used below, up to 11 on "1" lines, must exist in the split line, or
                ' the read throws.
                Data_Row = oku_deger.Split(";"c)
                If Data_Row(0) = "1" Then
                    ' Resets the barcode counter, so the first barcode of each product fills unit
                    ' slot 1.
                    x = 0
                    sto_kod = Data_Row(1)
                    ' Mid caps the name at 50 characters.
                    sto_isim = Mid(Data_Row(2), 1, 50)
                    ' The price number is kept and written into bar_fiyatno of each barcode of
                    ' this product.
                    nFiyatNo = CInt(Data_Row(10))

                    d1 = 0
                    d2 = 0
                    d3 = 0
                    d4 = 0
                    d5 = 0
                    d6 = 0
                    d7 = 0
                    d8 = 0
                    d9 = 0
                    cari_kod = ""
                    ' The units come from this product's own barcode lines.
                    sto_birim1_ad = String.Empty
                    sto_birim2_ad = String.Empty
                    sto_birim3_ad = String.Empty
                    birim1_katsayi = 0
                    birim1_fiyat = 0
                    birim2_katsayi = 0
                    birim2_fiyat = 0
                    birim3_katsayi = 0
                    birim3_fiyat = 0
                    nTopVergi = KdvOran(Data_Row(11))
                    nPerVergi = KdvOran(Data_Row(11))
                    ' nSelectedItem is read before the "2" line increments it, so this value is
                    ' one less than the row's sto_RECno; for the first product it is 0.
                    nRecID_RECNO = nSelectedItem
                    nRecID_DBCNO = 0
                    ' The import time stands in for sto_lastup_date, so every row is treated as
                    ' updated now.
                    snowdate = Now


                ElseIf Data_Row(0) = "2" Then
                    ' Data Row 2
                    nSelectedItem += 1
                    ' Unit names and factors are empty here; the barcode lines that follow fill them
                    ' in. f10 and the five currency columns are always 0 for this file format.
                    dt_stok.Rows.Add(nSelectedItem, sto_kod, sto_isim, sto_ana_kod, sto_ana_isim, sto_alt_kod, sto_alt_isim, sto_ryn_kod,
                                     sto_ryn_isim, d1, d2, d3, d4, d5, d6, d7, d8, d9, 0D, sto_birim1_ad, birim1_katsayi, birim1_fiyat,
                                     sto_birim2_ad, birim2_katsayi, birim2_fiyat, sto_birim3_ad, birim3_katsayi, birim3_fiyat, nTopVergi, nPerVergi,
                                     nRecID_RECNO, nRecID_DBCNO, snowdate, cari_kod, 0, 0, 0, 0, 0)

                    'Data Row 3
                ElseIf Data_Row(0) = "3" Then
                    ' Barcodes 1 to 3 of a product fill unit slots 1 to 3 with factor and weight
                    ' 1. From the fourth on, x has no branch, so nTur keeps 3 and the barcode
                    ' points to unit 3.
                    Select Case x
                        Case 0
                            sto_birim1_ad = Data_Row(6)
                            birim1_fiyat = 1D
                            birim1_katsayi = 1D
                            nTur = 1
                        Case 1
                            sto_birim2_ad = Data_Row(6)
                            birim2_fiyat = 1D
                            birim2_katsayi = 1D
                            nTur = 2
                        Case 2
                            sto_birim3_ad = Data_Row(6)
                            birim3_fiyat = 1D
                            birim3_katsayi = 1D
                            nTur = 3
                    End Select
                    ' The barcode's unit goes into its slot of the stock row the "2" line added.
                    If x < 3 Then
                        ' The column names are built from nTur; nTur 2 gives "sto_birim2_ad",
                        ' "b2k" and "b2a".
                        dt_stok.Rows(dt_stok.Rows.Count - 1)("sto_birim" & nTur & "_ad") = Data_Row(6)
                        dt_stok.Rows(dt_stok.Rows.Count - 1)("b" & nTur & "k") = 1D
                        dt_stok.Rows(dt_stok.Rows.Count - 1)("b" & nTur & "a") = 1D
                    End If

                    nMiktar = CInt(Data_Row(5))
                    nRecNo = nSelectedItem
                    sBarkod = Data_Row(2)
                    ' Barcodes shorter than 12 characters get type 1 and longer ones type 0;
                    ' "12345678" gives 1 and a 13-digit code gives 0.
                    If sBarkod.Length < 12 Then
                        nTipi = 1
                    Else
                        nTipi = 0
                    End If

                    nBirimPntr = nTur
                    ' Joins the digits of the product number and the barcode index. Product 12
                    ' with x 0 gives 120, and with x 1 gives 121; this is stored as
                    ' bar_RECid_RECno.
                    nStokNo = CInt(nRecNo.ToString & CStr(x))
                    nIcerigi = 0
                    dt_barkod.Rows.Add(sBarkod, nRecNo, nTipi, nBirimPntr, nStokNo, 0, nIcerigi, nFiyatNo)

                    ' Counts barcodes since the last "1" line; the Select and the If above test
                    ' this count.
                    x += 1
                ElseIf Data_Row(0) = "4" Then
                    str = Data_Row(3)
                    ' Only price numbers "1" to "5" are stored; any other number on a "4" line is
                    ' ignored.
                    Select Case str
                        Case "1"
                            ' Turns "12.50" into "12,50" before CDec, which reads it as 12.5 only
                            ' when the current culture uses a comma decimal separator. The value
                            ' is written both to the variable and to the last stock row.
                            d1 = CDec(Data_Row(4).Replace(".", ","))
                            dt_stok.Rows(dt_stok.Rows.Count - 1)("f1") = d1
                        Case "2"
                            d2 = CDec(Data_Row(4).Replace(".", ","))
                            dt_stok.Rows(dt_stok.Rows.Count - 1)("f2") = d2
                        Case "3"
                            d3 = CDec(Data_Row(4).Replace(".", ","))
                            dt_stok.Rows(dt_stok.Rows.Count - 1)("f3") = d3
                        Case "4"
                            d4 = CDec(Data_Row(4).Replace(".", ","))
                            dt_stok.Rows(dt_stok.Rows.Count - 1)("f4") = d4
                        Case "5"
                            d5 = CDec(Data_Row(4).Replace(".", ","))
                            dt_stok.Rows(dt_stok.Rows.Count - 1)("f5") = d5
                    End Select
                ElseIf Data_Row(0) = "5" Then
                    str = Data_Row(3)
                    ' str is a String compared with Integer cases, so VB converts it to a number
                    ' first. "11" matches 11, while a non-numeric value throws.
                    Select Case str
                        Case 1
                            ' Codes 1 to 4 set the main and sub group code and name, 11 the shelf
                            ' code and 16 the shelf name, each from field 5. Other codes are
                            ' ignored.
                            dt_stok.Rows(dt_stok.Rows.Count - 1)("san_kod") = Data_Row(5)
                        Case 2
                            dt_stok.Rows(dt_stok.Rows.Count - 1)("san_isim") = Data_Row(5)
                        Case 3
                            dt_stok.Rows(dt_stok.Rows.Count - 1)("sta_kod") = Data_Row(5)
                        Case 4
                            dt_stok.Rows(dt_stok.Rows.Count - 1)("sta_isim") = Data_Row(5)
                        Case 11
                            dt_stok.Rows(dt_stok.Rows.Count - 1)("ryn_kod") = Data_Row(5)
                        Case 16
                            dt_stok.Rows(dt_stok.Rows.Count - 1)("ryn_ismi") = Data_Row(5)
                    End Select


                End If
            Loop

            sr.Close()

            return_type(0) = dt_stok
            return_type(1) = dt_stok.Copy
            return_type(2) = dt_barkod
            return_type(3) = New DataTable

            ' Same rename sequence as GeniusRead: delete any old ".old" file, then move the source
            ' onto that name, so the file is not read twice.
            If File.Exists(ImportsFile.Remove(ImportsFile.Length - 3) & "old") = True Then
                File.Delete(ImportsFile.Remove(ImportsFile.Length - 3) & "old")
            End If

            File.Move(ImportsFile, ImportsFile.Remove(ImportsFile.Length - 3) & "old")
        End If
        Return return_type
    End Function

#End Region

End Class
