/*
 * Reads stock, price, exchange-rate and customer data from the database and reshapes it into typed
 * DataTables, a fixed-width customer text file and a row in the AKTARIM table. DovizListe is the
 * only shared state. DovizKuru fills it through DovizYukle on first use and reads from it
 * afterwards. musteribilgi_alma supplies the rows that GetGeniusCariLines pads or cuts into two
 * fixed-width lines per customer. The read methods go through DataLayer.GetLayer.ReadData, while
 * GeniusOpa_Run opens its own connection from Settings.Instance.GetKasaSqlCon().
 */
using System;
using System.Collections.Generic;
using System.Text;
using System.IO;
using System.Data;
using System.Data.SqlClient;

namespace SmartOfficeMerkez
{
    /// <summary>
    /// Holds a per-instance currency rate cache, so a new instance reloads the rates on its first
    /// DovizKuru call; every other method is independent of instance state.
    /// </summary>
    public class KasaBilgiGonder
    {
        /// <summary>
        /// Maps the integer code from the first column of DovizYukle's query (1 to 5) to its rate.
        /// It stays empty until the first DovizKuru call and is never cleared, so rates loaded once
        /// stay in use for the life of the object.
        /// </summary>
        private Dictionary<int, decimal> DovizListe = new Dictionary<int, decimal>();

        /// <summary>
        /// Weights each digit by its index from the left (even index ×1, odd index ×3), sums them,
        /// and appends the digit that lifts the sum to a multiple of 10. For a 12-digit input the
        /// weights run 1,3,1,3,... from the left. Example "12345": 5 + 3×4 + 3 + 3×2 + 1 = 27,
        /// check digit 10 − 7 = 3, result "123453". Any non-digit character makes int.Parse throw.
        /// An empty string gives sum 0 and returns "0".
        /// </summary>
        public string CreateChecksum(string EAN)
        {
            int sum = 0;
            // The loop runs right to left, but each weight comes from the absolute index, so the
            // weights depend on whether the input length is odd or even, not on the direction of
            // the loop.
            for (int i = EAN.Length - 1; i >= 0; i--)
            {
                if (i % 2 == 0)
                {
                    sum += (int.Parse(EAN.Substring(i, 1)));
                }
                else
                {
                    sum += 3 * (int.Parse(EAN.Substring(i, 1)));
                }
            }

            //Sayının Birler Basamağını Bulalım
            int checkDigit = 10 - sum % 10;
            // When the sum is already a multiple of 10, the line above yields 10, and this modulo
            // turns it into 0 so the result stays a single digit.
            checkDigit %= 10;

            return EAN + checkDigit.ToString();
        }
        /// <summary>
        /// Returns Fiyat multiplied by the cached rate for DovizCinsi, or Fiyat unchanged when the
        /// code has no rate. Example: if code 2 had rate 30.5, DovizKuru(2, 10) would return 305.0,
        /// and a code such as 9 would return 10 as given.
        /// </summary>
        public decimal DovizKuru(int DovizCinsi, decimal Fiyat)
        {
            // A non-empty cache means rates were loaded earlier, so no query is run.
            if (DovizListe.Count > 0)
            {
                if (DovizListe.ContainsKey(DovizCinsi))
                {
                    return DovizListe[DovizCinsi] * Fiyat;
                }
                else
                {
                    return Fiyat;
                }
            }
            else
            {
                // Loads the rates on first use. If the query yields no usable rows, the cache
                // stays empty and every later call runs the query again.
                DovizYukle();
                if (DovizListe.Count > 0)
                {
                    if (DovizListe.ContainsKey(DovizCinsi))
                    {
                        return DovizListe[DovizCinsi] * Fiyat;
                    }
                    else
                    {
                        return Fiyat;
                    }
                }
                else
                {
                    // With no rates at all, the price passes through unconverted rather than
                    // failing.
                    return Fiyat;
                }

            }
        }
        /// <summary>
        /// Runs one five-row UNION query that calls dbo.fn_KurBul with today's date, each code 1 to
        /// 5 and a fixed 2, and stores each returned code and rate in DovizListe. It is called only
        /// while the cache is empty, so Dictionary.Add never meets a duplicate key here.
        /// </summary>
        private void DovizYukle()
        {
            string Tarih;
            SqlDataReader dbr;
            // Builds today's date at midnight and formats it into text that is inserted into the
            // query below in place of {0}.
            Tarih = new DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day, 0, 0, 0).ToString("yyy-MM-dd 00:00:00");
            dbr = DataLayer.GetLayer.ReadData(string.Format("select '1',dbo.fn_KurBul('{0}',1,2) " +
                                       "union all " +
                                       "select '2',dbo.fn_KurBul('{0}',2,2) " +
                                        "union all " +
                                       "select '3',dbo.fn_KurBul('{0}',3,2) " +
                                        "union all " +
                                       "select '4',dbo.fn_KurBul('{0}',4,2) " +
                                        "union all " +
                                       "select '5',dbo.fn_KurBul('{0}',5,2)"
                                      , Tarih));


            // The first column comes back as the text '1' to '5', and Convert.ToInt32 parses it
            // into the dictionary key.
            while (dbr.Read())
            {
                // A NULL rate leaves that code out of the cache, so DovizKuru returns prices in
                // that currency unconverted.
                if (!(dbr[0] is DBNull) && !(dbr[1] is DBNull))
                    DovizListe.Add(Convert.ToInt32(dbr[0]), Convert.ToDecimal(dbr[1]));
            }
            dbr.Close();
        }
        /// <summary>
        /// Returns one row per stock/barcode pair whose stock was updated on or after tarih. NULLs
        /// are replaced by defaults, two code columns are remapped, and each price is chosen
        /// between a warehouse value and a general value and formatted as text.
        /// </summary>
        private DataTable StokBilgi(string tarih)
        {
            DataTable dt = new DataTable();

            // The columns must stay in this order, because dt.Rows.Add at the end of the loop
            // fills them by position.
            dt.Columns.Add("Alis Kdv", typeof(int));
            dt.Columns.Add("Satis Kdv", typeof(int));
            dt.Columns.Add("Urun Tipi", typeof(int));
            dt.Columns.Add("Ana Grup", typeof(string));
            dt.Columns.Add("Alt Grup", typeof(string));
            dt.Columns.Add("Puan", typeof(decimal));
            dt.Columns.Add("Barkod", typeof(string));
            dt.Columns.Add("Icerik", typeof(int));
            dt.Columns.Add("Barkod Tipi", typeof(string));
            dt.Columns.Add("Stok Kodu", typeof(string));
            dt.Columns.Add("Stok Adi", typeof(string));
            dt.Columns.Add("Fiyat", typeof(string));
            dt.Columns.Add("Birim", typeof(string));
            dt.Columns.Add("Birim Miktar", typeof(int));
            dt.Columns.Add("Fiyat2", typeof(string));
            dt.Columns.Add("Fiyat3", typeof(string));
            dt.Columns.Add("Fiyat4", typeof(string));
            dt.Columns.Add("Fiyat5", typeof(string));
            dt.Columns.Add("teminci", typeof(string));
            dt.Columns.Add("SatisDursun", typeof(string));

            // The loop reads every column by position: 0–1 the same tax field twice, 2 the
            // constant 2, 3 main group, 4 shelf code, 5 the constant 0, 6 barcode, 7 content, 8
            // barcode type, 9 stock code, 10 name, 11/12 warehouse/general price 1, 13 unit name,
            // 14 unit factor, 15 update date, 16 supplier code, then general/warehouse pairs for
            // prices 2–5 in 17–24, and 25 SatisDursun. Reordering the select list silently shifts
            // these mappings. Because of the inner join, stock without a barcode is omitted and
            // stock with several barcodes yields several rows.
            SqlDataReader dbr = DataLayer.GetLayer.ReadData(string.Format("SELECT  STOKLAR.sto_perakende_vergi AS alis_kdv, STOKLAR.sto_perakende_vergi AS satis_kdv, 2 AS urun_tipi,  STOKLAR.sto_anagrup_kod, STOKLAR.sto_reyon_kodu,0 AS puan,  BARKOD_TANIMLARI.bar_kodu as barkod,  CASE WHEN sto_yer_kod = 'PARALI' THEN - 1 WHEN (SELECT  bar_icerigi FROM         BARKOD_TANIMLARI WHERE     (bar_master = 1) AND (bar_stokkodu = STOKLAR.sto_kod)) is not null THEN (SELECT  TOP 1 bar_icerigi FROM         BARKOD_TANIMLARI WHERE     (bar_master = 1) AND (bar_stokkodu = STOKLAR.sto_kod)) ELSE bar_icerigi END as [icerik],BARKOD_TANIMLARI.bar_barkodtipi as [tip_id], STOKLAR.sto_kod as [stok_code], STOKLAR.sto_isim as [stok_adi], CAST(dbo.fn_SmartOfficeFiyat((SELECT ISNULL(sdp_depo_kod, '') AS EXPR1 FROM STOK_DEPO_DETAYLARI AS STOK_DEPO_DETAYLARI_3 WHERE (sdp_depo_kod = STOKLAR.sto_kod) AND (sdp_depo_no = 1)), 2, 1) AS decimal(16 , 2)) as [depofiyat1],CAST(dbo.fn_SmartOfficeFiyat(STOKLAR.sto_kod, 1, 0) AS decimal(16 , 2)) as [genelfiyat1],CASE WHEN BARKOD_TANIMLARI.bar_birimpntr = 1 THEN STOKLAR.sto_birim1_ad WHEN BARKOD_TANIMLARI.bar_birimpntr = 2 THEN STOKLAR.sto_birim2_ad WHEN BARKOD_TANIMLARI.bar_birimpntr = 3 THEN STOKLAR.sto_birim3_ad WHEN BARKOD_TANIMLARI.bar_birimpntr = 4 THEN STOKLAR.sto_birim4_ad END as [birim_kod],CASE WHEN BARKOD_TANIMLARI.bar_birimpntr = 1 THEN STOKLAR.sto_birim1_katsayi WHEN BARKOD_TANIMLARI.bar_birimpntr = 2 THEN STOKLAR.sto_birim2_katsayi WHEN BARKOD_TANIMLARI.bar_birimpntr = 3 THEN STOKLAR.sto_birim3_katsayi WHEN BARKOD_TANIMLARI.bar_birimpntr = 4 THEN STOKLAR.sto_birim4_katsayi END as [katsayi],STOKLAR.sto_lastup_date as [tarih],STOKLAR.sto_sat_cari_kod as temincikodu ,CAST(dbo.fn_SmartOfficeFiyat(STOKLAR.sto_kod, 2, 0) AS decimal(16 , 2)) as [genelfiyat2],CAST(dbo.fn_SmartOfficeFiyat((SELECT ISNULL(sdp_depo_kod, '') FROM STOK_DEPO_DETAYLARI AS STOK_DEPO_DETAYLARI_3 WHERE (sdp_depo_kod = STOKLAR.sto_kod) AND (sdp_depo_no = 1)), 2, 1) AS decimal(16 , 2)) as [depofiyat2],CAST(dbo.fn_SmartOfficeFiyat(STOKLAR.sto_kod, 3, 0) AS decimal(16 , 2)) as [genelfiyat3],CAST(dbo.fn_SmartOfficeFiyat((SELECT ISNULL(sdp_depo_kod, '') FROM STOK_DEPO_DETAYLARI AS STOK_DEPO_DETAYLARI_3 WHERE (sdp_depo_kod = STOKLAR.sto_kod) AND (sdp_depo_no = 1)), 3, 1) AS decimal(16 , 2)) as [depofiyat3],CAST(dbo.fn_SmartOfficeFiyat(STOKLAR.sto_kod, 4, 0) AS decimal(16 , 2)) as [genelfiyat4],CAST(dbo.fn_SmartOfficeFiyat((SELECT ISNULL(sdp_depo_kod, '') FROM STOK_DEPO_DETAYLARI AS STOK_DEPO_DETAYLARI_3 WHERE (sdp_depo_kod = STOKLAR.sto_kod) AND (sdp_depo_no = 1)), 4, 1) AS decimal(16 , 2)) as [depofiyat4],CAST(dbo.fn_SmartOfficeFiyat(STOKLAR.sto_kod, 5, 0) AS decimal(16 , 2)) as [genelfiyat5],CAST(dbo.fn_SmartOfficeFiyat((SELECT ISNULL(sdp_depo_kod, '') FROM STOK_DEPO_DETAYLARI AS STOK_DEPO_DETAYLARI_3 WHERE (sdp_depo_kod = STOKLAR.sto_kod) AND (sdp_depo_no = 1)), 5, 1) AS decimal(16 , 2)) as [depofiyat5],STOKLAR.sto_satis_dursun AS SatisDursun FROM         STOKLAR INNER JOIN BARKOD_TANIMLARI ON STOKLAR.sto_kod = BARKOD_TANIMLARI.bar_stokkodu WHERE sto_lastup_date>='{0}'", tarih));
            // Disposes the reader once the loop ends or an exception leaves it.
            using (dbr)
            while (dbr.Read())
            {
                int KDV1 = 0;
                // A NULL or missing value becomes 0. Each field below follows the same pattern,
                // with 0 or a single space as its default.
                if (object.ReferenceEquals(dbr[0], DBNull.Value) || dbr[0] == null || object.ReferenceEquals(dbr[0], string.Empty))
                {
                    KDV1 = 0;
                }
                else
                {
                    KDV1 = Convert.ToInt32(dbr[0]);
                }

                int AlisKdvNo;
                // Remaps the value of column 0: 0→1, 1→2, 8→3, 18→4, 26→5, and any other value →0.
                // For example, a stored 18 is written to "Alis Kdv" as 4.
                if (KDV1 == 0)
                {
                    AlisKdvNo = 1;
                }
                else if (KDV1 == 1)
                {
                    AlisKdvNo = 2;
                }
                else if (KDV1 == 8)
                {
                    AlisKdvNo = 3;
                }
                else if (KDV1 == 18)
                {
                    AlisKdvNo = 4;
                }
                else if (KDV1 == 26)
                {
                    AlisKdvNo = 5;
                }
                else
                {
                    AlisKdvNo = 0;
                }


                // Column 1 is stored as read, without the remapping applied to column 0, although
                // the query fills both from sto_perakende_vergi.
                int KDV2 = 0;
                if (object.ReferenceEquals(dbr[1], DBNull.Value) || dbr[1] == null || object.ReferenceEquals(dbr[1], string.Empty))
                {
                    KDV2 = 0;
                }
                else
                {
                    KDV2 = Convert.ToInt32(dbr[1]);
                }

                // The query always returns 2 here, so the default branch applies only if the query
                // changes.
                int UrunTipi = 0;
                if (object.ReferenceEquals(dbr[2], DBNull.Value) || dbr[2] == null || object.ReferenceEquals(dbr[2], string.Empty))
                {
                    UrunTipi = 0;
                }
                else
                {
                    UrunTipi = Convert.ToInt32(dbr[2]);
                }

                string Anagrup = null;
                if (object.ReferenceEquals(dbr[3], DBNull.Value) || dbr[3] == null || object.ReferenceEquals(dbr[3], string.Empty))
                {
                    // Text fields default to a single space rather than an empty string.
                    Anagrup = " ";
                }
                else
                {
                    Anagrup = Convert.ToString(dbr[3]);
                }

                string Altgrup = null;
                if (object.ReferenceEquals(dbr[4], DBNull.Value) || dbr[4] == null || object.ReferenceEquals(dbr[4], string.Empty))
                {
                    Altgrup = " ";
                }
                else
                {
                    Altgrup = Convert.ToString(dbr[4]);
                }

                // The query returns the constant 0 for this column.
                decimal Puan;
                if (object.ReferenceEquals(dbr[5], DBNull.Value) || dbr[5] == null || object.ReferenceEquals(dbr[5], string.Empty))
                {
                    Puan = 0.0m;
                }
                else
                {
                    Puan = Convert.ToDecimal(dbr[5]);
                }

                string Barkod = null;
                if (object.ReferenceEquals(dbr[6], DBNull.Value) || dbr[6] == null || object.ReferenceEquals(dbr[6], string.Empty))
                {
                    Barkod = " ";
                }
                else
                {
                    Barkod = Convert.ToString(dbr[6]);
                }

                // The query's CASE returns −1 when sto_yer_kod is 'PARALI', otherwise the master
                // barcode's content for the stock if one exists, else this barcode's own content.
                int Icerik;
                if (object.ReferenceEquals(dbr[7], DBNull.Value) || dbr[7] == null || object.ReferenceEquals(dbr[7], string.Empty))
                {
                    Icerik = 0;
                }
                else
                {
                    Icerik = Convert.ToInt32(dbr[7]);
                }

                int BarkodTipi;
                if (object.ReferenceEquals(dbr[8], DBNull.Value) || dbr[8] == null || object.ReferenceEquals(dbr[8], string.Empty))
                {
                    BarkodTipi = 0;
                }
                else
                {
                    BarkodTipi = Convert.ToInt32(dbr[8]);
                }

                // Remaps the barcode type: 0 and 2 both →1, 1→2, 3→3, 4→5, 5→6, anything else →0.
                // No input produces 4. For example, type 4 is stored as 5.
                int KasaBarkodTipi;
                if (BarkodTipi == 0)
                {
                    KasaBarkodTipi = 1;
                }
                else if (BarkodTipi == 1)
                {
                    KasaBarkodTipi = 2;
                }
                else if (BarkodTipi == 2)
                {
                    KasaBarkodTipi = 1;
                }
                else if (BarkodTipi == 3)
                {
                    KasaBarkodTipi = 3;
                }
                else if (BarkodTipi == 4)
                {
                    KasaBarkodTipi = 5;
                }
                else if (BarkodTipi == 5)
                {
                    KasaBarkodTipi = 6;
                }
                else
                {
                    KasaBarkodTipi = 0;
                }

                string SatisDurdur = null;
                // Read by name rather than position. NULL or false becomes "0" and true becomes
                // "1".
                if (object.ReferenceEquals(dbr["SatisDursun"], DBNull.Value))
                {
                    SatisDurdur = "0";
                }
                else
                {
                    if (Convert.ToBoolean(dbr["SatisDursun"]))
                    {
                        SatisDurdur = "1";
                    }
                    else
                    {
                        SatisDurdur = "0";
                    }
                }

                string StokKodu = null;
                if (object.ReferenceEquals(dbr[9], DBNull.Value) || dbr[9] == null || object.ReferenceEquals(dbr[9], string.Empty))
                {
                    StokKodu = " ";
                }
                else
                {
                    StokKodu = Convert.ToString(dbr[9]);
                }

                string StokAdi = null;
                if (object.ReferenceEquals(dbr[10], DBNull.Value) || dbr[10] == null || object.ReferenceEquals(dbr[10], string.Empty))
                {
                    StokAdi = " ";
                }
                else
                {
                    StokAdi = Convert.ToString(dbr[10]);
                }

                // A present value is formatted with six integer digits and two decimals, e.g. 12.5
                // → "000012.50", using the current culture's decimal separator. A NULL becomes the
                // shorter literal "0.0".
                string DepoFiyat1 = "0";
                if (object.ReferenceEquals(dbr[11], DBNull.Value) || dbr[11] == null || object.ReferenceEquals(dbr[11], string.Empty))
                {
                    DepoFiyat1 = "0.0";
                }
                else
                {
                    DepoFiyat1 = Convert.ToDecimal(dbr[11]).ToString("000000.00");
                }

                string GenelFiyat1 = "0";
                if (object.ReferenceEquals(dbr[12], DBNull.Value) || dbr[12] == null || object.ReferenceEquals(dbr[12], string.Empty))
                {
                    GenelFiyat1 = "0.0";
                }
                else
                {
                    GenelFiyat1 = Convert.ToDecimal(dbr[12]).ToString("000000.00");
                }
                // Price 1 takes the warehouse price when it parses to more than zero, otherwise
                // the general price text as it stands. Example: warehouse "000000.00" and general
                // "000015.90" give "000015.90".
                string Fiyat = "0";
                if (Convert.ToDecimal(DepoFiyat1) > 0)
                {
                    Fiyat = DepoFiyat1;
                }
                else
                {
                    Fiyat = GenelFiyat1;
                }

                string Birim = null;
                if (object.ReferenceEquals(dbr[13], DBNull.Value) || dbr[13] == null || object.ReferenceEquals(dbr[13], string.Empty))
                {
                    Birim = " ";
                }
                else
                {
                    Birim = Convert.ToString(dbr[13]);
                }

                // Convert.ToInt32 rounds a fractional unit factor to the nearest whole number,
                // with halves going to the even neighbour (2.5 → 2).
                int BirimMiktar;
                if (object.ReferenceEquals(dbr[14], DBNull.Value) || dbr[14] == null || object.ReferenceEquals(dbr[14], string.Empty))
                {
                    BirimMiktar = 0;
                }
                else
                {
                    BirimMiktar = Convert.ToInt32(dbr[14]);
                }

                // Price 2 is read as decimals first, with NULL treated as 0, so that the > 0 test
                // below can compare them.
                decimal GenelFiyat2;
                decimal DepoFiyat2;
                if (!object.ReferenceEquals(dbr[18], DBNull.Value) && dbr[18] != null && !object.ReferenceEquals(dbr[18], string.Empty))
                {
                    DepoFiyat2 = Convert.ToDecimal(dbr[18]);
                }
                else
                {
                    DepoFiyat2 = 0;
                }

                if (!object.ReferenceEquals(dbr[17], DBNull.Value) && dbr[17] != null && !object.ReferenceEquals(dbr[17], string.Empty))
                {
                    GenelFiyat2 = Convert.ToDecimal(dbr[17]);
                }
                else
                {
                    GenelFiyat2 = 0;
                }


                string Fiyat2 = "0";

                // For price 2 too, the warehouse price (column 18) wins when it is positive, and the
                // general price (column 17) is the fallback.
                if (DepoFiyat2 > 0)
                {
                    // Both branches format with "000000.00", so when both source values are NULL
                    // the result is "000000.00".
                    Fiyat2 = DepoFiyat2.ToString("000000.00");
                }
                else
                {
                    Fiyat2 = GenelFiyat2.ToString("000000.00");
                }

                string Fiyat3 = "0";
                // For prices 3 to 5, the warehouse price is used whenever it is not NULL, even when
                // it is zero. The general price is used only when the warehouse price is NULL, and
                // "000000.00" only when both are.
                if (!object.ReferenceEquals(dbr[20], DBNull.Value) && dbr[20] != null && !object.ReferenceEquals(dbr[20], string.Empty))
                {
                    Fiyat3 = Convert.ToDecimal(dbr[20]).ToString("000000.00");
                }
                else
                {
                    if (!object.ReferenceEquals(dbr[19], DBNull.Value) && dbr[19] != null && !object.ReferenceEquals(dbr[19], string.Empty))
                    {
                        Fiyat3 = Convert.ToDecimal(dbr[19]).ToString("000000.00");
                    }
                    else
                    {
                        Fiyat3 = "000000.00";
                    }
                }

                // Column 22 is the warehouse value and column 21 the general value of price 4.
                string Fiyat4 = "0";
                if (!object.ReferenceEquals(dbr[22], DBNull.Value) && dbr[22] != null && !object.ReferenceEquals(dbr[22], string.Empty))
                {
                    Fiyat4 = Convert.ToDecimal(dbr[22]).ToString("000000.00");
                }
                else
                {
                    if (!object.ReferenceEquals(dbr[21], DBNull.Value) && dbr[21] != null && !object.ReferenceEquals(dbr[21], string.Empty))
                    {
                        Fiyat4 = Convert.ToDecimal(dbr[21]).ToString("000000.00");
                    }
                    else
                    {
                        Fiyat4 = "000000.00";
                    }
                }

                // Column 24 is the warehouse value and column 23 the general value of price 5.
                string Fiyat5 = "0";
                if (!object.ReferenceEquals(dbr[24], DBNull.Value) && dbr[24] != null && !object.ReferenceEquals(dbr[24], string.Empty))
                {
                    Fiyat5 = Convert.ToDecimal(dbr[24]).ToString("000000.00");
                }
                else
                {
                    if (!object.ReferenceEquals(dbr[23], DBNull.Value) && dbr[23] != null && !object.ReferenceEquals(dbr[23], string.Empty))
                    {
                        Fiyat5 = Convert.ToDecimal(dbr[23]).ToString("000000.00");
                    }
                    else
                    {
                        Fiyat5 = "000000.00";
                    }
                }

                // Column 16 holds sto_sat_cari_kod. It stays a single space when that value is
                // NULL or empty.
                string temincikodu = " ";
                if (!object.ReferenceEquals(dbr[16], DBNull.Value) && dbr[16] != null && !object.ReferenceEquals(dbr[16], string.Empty))
                {
                    temincikodu = Convert.ToString(dbr[16]);
                }

                // The argument order mirrors the column order declared at the start of the method.
                // KasaBarkodTipi is an int going into the string column "Barkod Tipi".
                dt.Rows.Add(AlisKdvNo, KDV2, UrunTipi, Anagrup, Altgrup, Puan, Barkod, Icerik, KasaBarkodTipi, StokKodu, StokAdi, Fiyat, Birim, BirimMiktar, Fiyat2, Fiyat3, Fiyat4, Fiyat5, temincikodu, SatisDurdur);
            }
            return dt;
        }

        /// <summary>
        /// Marks store depono in the AKTARIM table of the connection from
        /// Settings.Instance.GetKasaSqlCon(). It updates the row if one exists, otherwise inserts
        /// one. Either way KasaBilgiGonder, TeraziyeBilgiGonder and EtiketBasildi are set to 0, and
        /// TumBilgi and Tarih take the arguments. Any exception is caught and discarded, so the
        /// caller cannot tell whether the row was written.
        /// </summary>
        public void GeniusOpa_Run(string depono, byte tumBilgi, DateTime tarih)
        {
            try
            {

                using (var con = new SqlConnection(Settings.Instance.GetKasaSqlCon()))
                {
                    con.Open();
                    var cmd = new SqlCommand();
                    cmd.Connection = con;
                    // ISNULL around COUNT(*) still yields a single integer, which decides between
                    // UPDATE and INSERT below.
                    cmd.CommandText = "SELECT ISNULL(COUNT(*),0) FROM AKTARIM WHERE (MagazaNo = @magaza)";
                    cmd.Parameters.Add("@magaza", SqlDbType.NVarChar).Value = depono;

                    int kayitSayisi = Convert.ToInt32(cmd.ExecuteScalar());
                    // Clearing the parameters lets each branch declare @magaza again, this time
                    // with a size of 10, together with the other parameters.
                    cmd.Parameters.Clear();

                    if (kayitSayisi > 0)
                    {
                        // Every row with this MagazaNo is updated, so duplicates, if present, all
                        // receive the same values.
                        cmd.CommandText = @"UPDATE    AKTARIM SET  KasaBilgiGonder =0,TumBilgi=@tumbilgi,TeraziyeBilgiGonder=0,EtiketBasildi=0,Tarih=@tarih  WHERE   (MagazaNo = @magaza)";
                        cmd.Parameters.Add("@tumbilgi", SqlDbType.Bit);
                        cmd.Parameters.Add("@tarih", SqlDbType.DateTime);
                        cmd.Parameters.Add("@magaza", SqlDbType.NVarChar, 10);

                        // tumBilgi is a byte passed into a Bit parameter.
                        cmd.Parameters["@tumbilgi"].Value = tumBilgi;
                        cmd.Parameters["@tarih"].Value = tarih;
                        cmd.Parameters["@magaza"].Value = depono;

                        cmd.ExecuteNonQuery();
                    }
                    else
                    {
                        // The inserted row starts with the same zeroed flags as the update branch.
                        cmd.CommandText = @"INSERT INTO AKTARIM ( MagazaNo,KasaBilgiGonder, TeraziyeBilgiGonder,TumBilgi,EtiketBasildi,Tarih) VALUES     (@magaza,0,0,@tumbilgi,0,@tarih)";
                        cmd.Parameters.Add("@tumbilgi", SqlDbType.Bit);
                        cmd.Parameters.Add("@tarih", SqlDbType.DateTime);
                        cmd.Parameters.Add("@magaza", SqlDbType.NVarChar, 10);
                        cmd.Parameters["@tumbilgi"].Value = tumBilgi;
                        cmd.Parameters["@tarih"].Value = tarih;
                        cmd.Parameters["@magaza"].Value = depono;
                        cmd.ExecuteNonQuery();
                    }
                }
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Returns one row per customer with 17 columns. The LEFT JOIN on the invoice address
        /// number keeps customers that have no matching address, and their address fields become
        /// single spaces. Columns 15 and 16 are constant zeros from the query, so credit limit and
        /// discount rate always take the parse path with "0".
        /// </summary>
        public DataTable musteribilgi_alma()
        {
            DataTable dt = new DataTable();
            dt.Columns.Add("Musteri Kodu", typeof(string));
            dt.Columns.Add("Musteri Adi", typeof(string));
            dt.Columns.Add("Musteri Tipi", typeof(short));
            dt.Columns.Add("Musteri Grup Kodu", typeof(string));
            dt.Columns.Add("Musteri Vergi Daire", typeof(string));
            dt.Columns.Add("Musteri Eposta", typeof(string));
            dt.Columns.Add("Musteri Web", typeof(string));
            dt.Columns.Add("Musteri Vergi No", typeof(string));
            dt.Columns.Add("Musteri Sozlesme Tarihi", typeof(DateTime));
            dt.Columns.Add("Musteri Adres", typeof(string));
            dt.Columns.Add("Musteri Il", typeof(string));
            dt.Columns.Add("Musteri Tel1", typeof(string));
            dt.Columns.Add("Musteri Tel2", typeof(string));
            dt.Columns.Add("Musteri Fax", typeof(string));
            dt.Columns.Add("Musteri Sicil No", typeof(string));
            dt.Columns.Add("Musteri Kredi Limit", typeof(decimal));
            dt.Columns.Add("Musteri Indirim Orani", typeof(int));

            SqlDataReader dbr = DataLayer.GetLayer.ReadData("SELECT     CARI_HESAPLAR.cari_kod, CARI_HESAPLAR.cari_unvan1, CARI_HESAPLAR.cari_tipi, CARI_HESAPLAR.cari_grup_kodu, CARI_HESAPLAR.cari_vdaire_adi, CARI_HESAPLAR.cari_EMail, CARI_HESAPLAR.cari_wwwadresi, CARI_HESAPLAR.cari_vdaire_no, CARI_HESAPLAR.cari_create_date, CARI_HESAP_ADRESLERI.adr_sokak + ' ' + CARI_HESAP_ADRESLERI.adr_cadde AS Adres, CARI_HESAP_ADRESLERI.adr_il, CARI_HESAP_ADRESLERI.adr_tel_no1, CARI_HESAP_ADRESLERI.adr_tel_no2, CARI_HESAP_ADRESLERI.adr_tel_faxno, CARI_HESAPLAR.cari_sicil_no, 0 AS [Kredi Limiti], 0 AS IndirimOrani FROM CARI_HESAPLAR LEFT OUTER JOIN CARI_HESAP_ADRESLERI ON CARI_HESAPLAR.cari_kod = CARI_HESAP_ADRESLERI.adr_cari_kod AND CARI_HESAPLAR.cari_fatura_adres_no = CARI_HESAP_ADRESLERI.adr_adres_no");
            using (dbr)
            while (dbr.Read())
            {
                string MKodu;
                // Unlike StokBilgi, this test compares the value's text with string.Empty, so
                // empty strings also take the default.
                if ((dbr[0] == DBNull.Value || dbr[0] == null || dbr[0].ToString() == string.Empty))
                {
                    MKodu = " ";
                }
                else
                {
                    MKodu = dbr[0].ToString();
                }
                string MAdi;
                if ((dbr[1] == DBNull.Value || dbr[1] == null || dbr[1].ToString() == string.Empty))
                {
                    MAdi = " ";
                }
                else
                {
                    MAdi = (dbr[1].ToString());
                }
                int MTip;
                if ((dbr[2] == DBNull.Value || dbr[2] == null || dbr[2].ToString() == string.Empty))
                {
                    MTip = 0;
                }
                else
                {
                    // Parses the text of cari_tipi, so a non-integer value throws and aborts the
                    // whole method.
                    MTip = int.Parse(dbr[2].ToString());
                }
                string Mgrup;
                if ((dbr[3] == DBNull.Value || dbr[3] == null || dbr[3].ToString() == string.Empty))
                {
                    Mgrup = " ";
                }
                else
                {
                    Mgrup = (dbr[3].ToString());
                }
                string MVergiDai;
                if ((dbr[4] == DBNull.Value || dbr[4] == null || dbr[4].ToString() == string.Empty))
                {
                    MVergiDai = " ";
                }
                else
                {
                    MVergiDai = (dbr[4].ToString());
                }
                string MEposta;
                if ((dbr[5] == DBNull.Value || dbr[5] == null || dbr[5].ToString() == string.Empty))
                {
                    MEposta = " ";
                }
                else
                {
                    MEposta = (dbr[5].ToString());
                }
                string MWeb;
                if ((dbr[6] == DBNull.Value || dbr[6] == null || dbr[6].ToString() == string.Empty))
                {
                    MWeb = " ";
                }
                else
                {
                    MWeb = (dbr[6].ToString());
                }
                string Vergino;
                if ((dbr[7] == DBNull.Value || dbr[7] == null || dbr[7].ToString() == string.Empty))
                {
                    Vergino = " ";
                }
                else
                {
                    Vergino = (dbr[7].ToString());
                }
                // Declared as object so the DateTime column can receive DBNull.Value when the date
                // is missing.
                object EKSozlesme;
                if ((dbr[8] == DBNull.Value || dbr[8] == null || dbr[8].ToString() == string.Empty))
                {
                    EKSozlesme = DBNull.Value;
                }
                else
                {
                    // Parsing, printing as a short date and parsing again drops the time of day,
                    // so the value becomes midnight of the same day. Both steps use the current
                    // culture.
                    EKSozlesme = DateTime.Parse(DateTime.Parse(dbr[8].ToString()).ToShortDateString());
                }
                string Adres;
                if ((dbr[9] == DBNull.Value || dbr[9] == null || dbr[9].ToString() == string.Empty))
                {
                    Adres = " ";
                }
                else
                {
                    Adres = (dbr[9].ToString());
                }
                string MIL;
                if ((dbr[10] == DBNull.Value || dbr[10] == null || dbr[10].ToString() == string.Empty))
                {
                    MIL = " ";
                }
                else
                {
                    MIL = (dbr[10].ToString());
                }
                string MTel1;
                if ((dbr[11] == DBNull.Value || dbr[11] == null || dbr[11].ToString() == string.Empty))
                {
                    MTel1 = " ";
                }
                else
                {
                    MTel1 = (dbr[11].ToString());
                }
                string MTel2;
                if ((dbr[12] == DBNull.Value || dbr[12] == null || dbr[12].ToString() == string.Empty))
                {
                    MTel2 = " ";
                }
                else
                {
                    MTel2 = (dbr[12].ToString());
                }
                string MFax;
                if ((dbr[13] == DBNull.Value || dbr[13] == null || dbr[13].ToString() == string.Empty))
                {
                    MFax = " ";
                }
                else
                {
                    MFax = (dbr[13].ToString());
                }
                string MSicilNo;
                if ((dbr[14] == DBNull.Value || dbr[14] == null || dbr[14].ToString() == string.Empty))
                {
                    MSicilNo = " ";
                }
                else
                {
                    MSicilNo = (dbr[14].ToString());
                }
                decimal MSLimit;
                if ((dbr[15] == DBNull.Value || dbr[15] == null || dbr[15].ToString() == string.Empty))
                {
                    MSLimit = 0;
                }
                else
                {
                    MSLimit = decimal.Parse(dbr[15].ToString());
                }
                int MIOranl;
                if ((dbr[16] == DBNull.Value || dbr[16] == null || dbr[16].ToString() == string.Empty))
                {
                    MIOranl = 0;
                }
                else
                {
                    MIOranl = int.Parse(dbr[16].ToString());
                }


                dt.Rows.Add(MKodu, MAdi, MTip, Mgrup,
                    MVergiDai, MEposta, MWeb, Vergino, EKSozlesme, Adres, MIL, MTel1, MTel2,
                    MFax, MSicilNo, MSLimit, MIOranl);

            }
            return dt;
        }




        /// <summary>
        /// Writes GNDCSTMERS.GTF into the folder FPath, replacing any existing file. It writes a
        /// header line and then, for each row from musteribilgi_alma, a line starting "01  0" and a
        /// line starting "02  0", built from fields trimmed and cut or right-padded to fixed
        /// widths. Returns true after closing the file, or false if any step throws, including the
        /// database read.
        /// </summary>
        public bool GetGeniusCariLines(string FPath)
        {
            try
            {
                string M1 = "01  0";
                string M2 = "02  0";
                DataTable dt = musteribilgi_alma();
                // Each array holds one formatted field per customer row. Entry i is set and used
                // within iteration i only.
                string[] MKodu = new string[dt.Rows.Count];
                string[] m_htdivno = new string[dt.Rows.Count];
                string[] MAdi = new string[dt.Rows.Count];
                // Fields that are the same for every customer are padded once, here: MTipi to 8,
                // MSeviye to 8, M_AgentName to 6, m__Password to 10 and M_BankAuthorizationNumber
                // to 14 characters. The Length > 0 checks hold for every one of these literals.
                string MTipi = " ";
                if ((MTipi.Length > 0))
                {
                    MTipi = MTipi.PadRight(8);
                }

                string MSeviye = "1";
                if ((MSeviye.Length > 0))
                {
                    MSeviye = MSeviye.PadRight(8);
                }

                string M_AgentName = " ";
                if ((M_AgentName.Length > 0))
                {
                    M_AgentName = M_AgentName.PadRight(6);
                }

                string M_CreditOrPrepaid = "0";
                string M_MaximumPoint = "000";
                string[] M_ParentInstitutionCode = new string[dt.Rows.Count];
                string[] MVergilink = new string[dt.Rows.Count];
                string[] MIllerLink = new string[dt.Rows.Count];
                string[] m_Adres = new string[dt.Rows.Count];
                string[] M_CompanyCity = new string[dt.Rows.Count];
                string m__Password = " ";
                if ((m__Password.Length > 0))
                {
                    m__Password = m__Password.PadRight(10);
                }

                string[] MTel1 = new string[dt.Rows.Count];
                string[] MTel2 = new string[dt.Rows.Count];
                string[] MFax = new string[dt.Rows.Count];
                string[] M_CompanyEmail = new string[dt.Rows.Count];
                string[] MWeb = new string[dt.Rows.Count];
                string[] MVergiDairesi = new string[dt.Rows.Count];
                string[] MVergiNo = new string[dt.Rows.Count];
                string[] MSicilNo = new string[dt.Rows.Count];
                string[] M_CreditLimit = new string[dt.Rows.Count];
                string[] M_DiscountRate = new string[dt.Rows.Count];
                string M_MaximumCommunicationTime = "1";
                string M_MinimumCommunicationTime = "0";
                string M_MaximumDiscountPoint = "0";
                string[] m_Garanti = new string[dt.Rows.Count];
                string[] MGrup = new string[dt.Rows.Count];
                string[] MVergiDai = new string[dt.Rows.Count];
                string[] M_CompanyName = new string[dt.Rows.Count];
                string M_Status = "0";
                string M_BankAuthorizationNumber = " ";
                if ((M_BankAuthorizationNumber.Length > 0))
                {
                    M_BankAuthorizationNumber = M_BankAuthorizationNumber.PadRight(14);
                }

                string[] MSozlesmeTarihi = new string[dt.Rows.Count];
                string M_MaximumNightTime = "2";
                string dosyaYolu = FPath + "\\GNDCSTMERS.GTF";
                // Encoding.Default uses the machine's default encoding, so how non-ASCII
                // characters in names and addresses are written depends on that setting. Widths in
                // this method count characters, not bytes.
                StreamWriter outfile = new StreamWriter(dosyaYolu, false, Encoding.Default);
                outfile.WriteLine("<SIGNATURE=GNDCSTMERS.GDF><VERSION=220001>");

                // Every text field is trimmed, then either cut to its width or padded with spaces
                // up to it, so each field occupies exactly its width. For example, a 35-character
                // name becomes its first 30 characters, and "ABC" becomes "ABC" plus 27 spaces.
                for (var i = 0; i <= dt.Rows.Count - 1; i++)
                {
                    // m_htdivno and MKodu both come from the customer code (column 0), each 24
                    // characters wide.
                    m_htdivno[i] = dt.Rows[i][0].ToString();
                    m_htdivno[i] = m_htdivno[i].Trim();
                    if (m_htdivno[i].Length > 24)
                    {
                        m_htdivno[i] = m_htdivno[i].Substring(0, 24);
                    }
                    else
                    {
                        m_htdivno[i] = m_htdivno[i].PadRight(24);
                    }
                    MKodu[i] = dt.Rows[i][0].ToString();
                    MKodu[i] = MKodu[i].Trim();
                    if (MKodu[i].Length > 24)
                    {
                        MKodu[i] = MKodu[i].Substring(0, 24);
                    }
                    else
                    {
                        MKodu[i] = MKodu[i].PadRight(24);
                    }
                    MAdi[i] = dt.Rows[i][1].ToString();
                    MAdi[i] = MAdi[i].Trim();
                    if (MAdi[i].Length > 30)
                    {
                        MAdi[i] = MAdi[i].Substring(0, 30);
                    }
                    else
                    {
                        MAdi[i] = MAdi[i].PadRight(30);
                    }
                    // M_ParentInstitutionCode is taken from column 8, the contract date, as the
                    // DateTime's default culture-dependent text cut or padded to 14 characters. A
                    // missing date gives 14 spaces.
                    M_ParentInstitutionCode[i] = dt.Rows[i][8].ToString();
                    M_ParentInstitutionCode[i] = M_ParentInstitutionCode[i].Trim();
                    if (M_ParentInstitutionCode[i].Length > 14)
                    {
                        M_ParentInstitutionCode[i] = M_ParentInstitutionCode[i].Substring(0, 14);
                    }
                    else
                    {
                        M_ParentInstitutionCode[i] = M_ParentInstitutionCode[i].PadRight(14);
                    }
                    // MVergilink, MIllerLink and m_Adres all come from column 9, the address, each
                    // 30 characters wide. Only "\r\n" pairs are removed, so a lone line feed would
                    // remain and split the record across lines.
                    MVergilink[i] = dt.Rows[i][9].ToString();
                    MVergilink[i] = MVergilink[i].Trim();
                    MVergilink[i] = MVergilink[i].Replace("\r\n", "");
                    if (MVergilink[i].Length > 30)
                    {
                        MVergilink[i] = MVergilink[i].Substring(0, 30);
                    }
                    else
                    {
                        MVergilink[i] = MVergilink[i].PadRight(30);
                    }
                    MIllerLink[i] = dt.Rows[i][9].ToString();
                    MIllerLink[i] = MIllerLink[i].Trim();
                    MIllerLink[i] = MIllerLink[i].Replace("\r\n", "");
                    if (MIllerLink[i].Length > 30)
                    {
                        MIllerLink[i] = MIllerLink[i].Substring(0, 30);
                    }
                    else
                    {
                        MIllerLink[i] = MIllerLink[i].PadRight(30);
                    }
                    m_Adres[i] = dt.Rows[i][9].ToString();
                    m_Adres[i] = m_Adres[i].Trim();
                    m_Adres[i] = m_Adres[i].Replace("\r\n", "");
                    if (m_Adres[i].Length > 30)
                    {
                        m_Adres[i] = m_Adres[i].Substring(0, 30);
                    }
                    else
                    {
                        m_Adres[i] = m_Adres[i].PadRight(30);
                    }
                    MTel1[i] = dt.Rows[i][11].ToString();
                    MTel1[i] = MTel1[i].Trim();
                    if (MTel1[i].Length > 25)
                    {
                        MTel1[i] = MTel1[i].Substring(0, 25);
                    }
                    else
                    {
                        MTel1[i] = MTel1[i].PadRight(25);
                    }
                    // The city comes from column 10 and is 20 characters wide. The phone, second
                    // phone and fax fields that follow come from columns 11–13 and are 25
                    // characters wide.
                    M_CompanyCity[i] = dt.Rows[i][10].ToString();
                    M_CompanyCity[i] = M_CompanyCity[i].Trim();
                    if (M_CompanyCity[i].Length > 20)
                    {
                        M_CompanyCity[i] = M_CompanyCity[i].Substring(0, 20);
                    }
                    else
                    {
                        M_CompanyCity[i] = M_CompanyCity[i].PadRight(20);
                    }
                    MTel2[i] = dt.Rows[i][12].ToString();
                    MTel2[i] = MTel2[i].Trim();
                    if (MTel2[i].Length > 25)
                    {
                        MTel2[i] = MTel2[i].Substring(0, 25);
                    }
                    else
                    {
                        MTel2[i] = MTel2[i].PadRight(25);
                    }
                    MFax[i] = dt.Rows[i][13].ToString();
                    MFax[i] = MFax[i].Trim();
                    if (MFax[i].Length > 25)
                    {
                        MFax[i] = MFax[i].Substring(0, 25);
                    }
                    else
                    {
                        MFax[i] = MFax[i].PadRight(25);
                    }
                    // Email (column 5) is 25 characters wide, web (column 6) 50, tax office
                    // (column 4) 20, tax number (column 7) 12 and registry number (column 14) 20.
                    M_CompanyEmail[i] = dt.Rows[i][5].ToString();
                    M_CompanyEmail[i] = M_CompanyEmail[i].Trim();
                    if (M_CompanyEmail[i].Length > 25)
                    {
                        M_CompanyEmail[i] = M_CompanyEmail[i].Substring(0, 25);
                    }
                    else
                    {
                        M_CompanyEmail[i] = M_CompanyEmail[i].PadRight(25);
                    }
                    MWeb[i] = dt.Rows[i][6].ToString();
                    MWeb[i] = MWeb[i].Trim();
                    if (MWeb[i].Length > 50)
                    {
                        MWeb[i] = MWeb[i].Substring(0, 50);
                    }
                    else
                    {
                        MWeb[i] = MWeb[i].PadRight(50);
                    }
                    MVergiDairesi[i] = dt.Rows[i][4].ToString();
                    MVergiDairesi[i] = MVergiDairesi[i].Trim();
                    if (MVergiDairesi[i].Length > 20)
                    {
                        MVergiDairesi[i] = MVergiDairesi[i].Substring(0, 20);
                    }
                    else
                    {
                        MVergiDairesi[i] = MVergiDairesi[i].PadRight(20);
                    }
                    MVergiNo[i] = dt.Rows[i][7].ToString();
                    MVergiNo[i] = MVergiNo[i].Trim();
                    if (MVergiNo[i].Length > 12)
                    {
                        MVergiNo[i] = MVergiNo[i].Substring(0, 12);
                    }
                    else
                    {
                        MVergiNo[i] = MVergiNo[i].PadRight(12);
                    }
                    MSicilNo[i] = dt.Rows[i][14].ToString();
                    MSicilNo[i] = MSicilNo[i].Trim();
                    if (MSicilNo[i].Length > 20)
                    {
                        MSicilNo[i] = MSicilNo[i].Substring(0, 20);
                    }
                    else
                    {
                        MSicilNo[i] = MSicilNo[i].PadRight(20);
                    }
                    M_CreditLimit[i] = dt.Rows[i][15].ToString();
                    M_CreditLimit[i] = M_CreditLimit[i].Trim();
                    // The value is left-padded by prefixing 15 zeros and then keeping the last 15
                    // characters. Example: "1250" becomes 19 characters, and the last 15 are
                    // "000000000001250". The value "0" from the query gives fifteen zeros.
                    M_CreditLimit[i] = "000000000000000" + M_CreditLimit[i];
                    if (!(M_CreditLimit[i].Length == 15))
                    {
                        M_CreditLimit[i] = M_CreditLimit[i].Substring(M_CreditLimit[i].Length - 15);
                    }
                    M_DiscountRate[i] = dt.Rows[i][16].ToString();
                    M_DiscountRate[i] = M_DiscountRate[i].Trim();
                    if (M_DiscountRate[i].Length > 6)
                    {
                        M_DiscountRate[i] = M_DiscountRate[i].Substring(0, 6);
                    }
                    else
                    {
                        M_DiscountRate[i] = M_DiscountRate[i].PadRight(6);
                    }
                    // The 6-character padded text parses because Convert.ToInt32 accepts trailing
                    // spaces. Format "0,0.00" then writes at least two integer digits with
                    // grouping and the culture's separators, so 0 becomes "00.00" (5 characters)
                    // and 5 becomes "05.00". This field's width therefore varies with the value
                    // and the culture.
                    M_DiscountRate[i] = Convert.ToInt32(M_DiscountRate[i]).ToString("0,0.00");
                    // m_Garanti, MGrup and MVergiDai are each taken from column 0, the customer
                    // code, padded or cut to 24 characters.
                    m_Garanti[i] = dt.Rows[i][0].ToString();
                    m_Garanti[i] = m_Garanti[i].Trim();
                    if (m_Garanti[i].Length > 24)
                    {
                        m_Garanti[i] = m_Garanti[i].Substring(0, 24);
                    }
                    else
                    {
                        m_Garanti[i] = m_Garanti[i].PadRight(24);
                    }
                    MGrup[i] = dt.Rows[i][0].ToString();
                    MGrup[i] = MGrup[i].Trim();
                    if (MGrup[i].Length > 24)
                    {
                        MGrup[i] = MGrup[i].Substring(0, 24);
                    }
                    else
                    {
                        MGrup[i] = MGrup[i].PadRight(24);
                    }
                    MVergiDai[i] = dt.Rows[i][0].ToString();
                    MVergiDai[i] = MVergiDai[i].Trim();
                    if (MVergiDai[i].Length > 24)
                    {
                        MVergiDai[i] = MVergiDai[i].Substring(0, 24);
                    }
                    else
                    {
                        MVergiDai[i] = MVergiDai[i].PadRight(24);
                    }
                    // M_CompanyName repeats the customer name from column 1 at 30 characters.
                    M_CompanyName[i] = dt.Rows[i][1].ToString();
                    M_CompanyName[i] = M_CompanyName[i].Trim();
                    if (M_CompanyName[i].Length > 30)
                    {
                        M_CompanyName[i] = M_CompanyName[i].Substring(0, 30);
                    }
                    else
                    {
                        M_CompanyName[i] = M_CompanyName[i].PadRight(30);
                    }
                    // Like M_ParentInstitutionCode, this field is the contract date's
                    // culture-dependent text cut or padded to 14 characters.
                    MSozlesmeTarihi[i] = dt.Rows[i][8].ToString();
                    MSozlesmeTarihi[i] = MSozlesmeTarihi[i].Trim();
                    if (MSozlesmeTarihi[i].Length > 14)
                    {
                        MSozlesmeTarihi[i] = MSozlesmeTarihi[i].Substring(0, 14);
                    }
                    else
                    {
                        MSozlesmeTarihi[i] = MSozlesmeTarihi[i].PadRight(14);
                    }

                    // The concatenation order defines the layout of the "01" line. Moving or
                    // resizing any field shifts every field after it.
                    var M3 = M1 + m_htdivno[i] + MKodu[i] + MAdi[i] + MTipi + MSeviye + M_AgentName +
                            M_CreditOrPrepaid + M_MaximumPoint + M_ParentInstitutionCode[i] +
                            MVergilink[i] + MIllerLink[i] + m_Adres[i] + M_CompanyCity[i] + m__Password +
                            MTel1[i] + MTel2[i] + MFax[i] +
                            M_CompanyEmail[i] + MWeb[i] + MVergiDairesi[i] +
                            MVergiNo[i] + MSicilNo[i] + M_CreditLimit[i] + M_DiscountRate[i] +
                            M_MaximumCommunicationTime + M_MinimumCommunicationTime + M_MaximumDiscountPoint;

                    // The "02" line carries the 24-character copies of the customer code, the
                    // name, the constant status, the bank field, the 14-character date and the
                    // constant "2".
                    var M4 = M2 + m_Garanti[i] + MGrup[i] + MVergiDai[i] + M_CompanyName[i] + M_Status +
                        M_BankAuthorizationNumber + MSozlesmeTarihi[i] + M_MaximumNightTime;

                    // Each customer adds exactly two lines, so the file has 1 + 2 × row count
                    // lines.
                    outfile.WriteLine(M3);
                    outfile.WriteLine(M4);
                }
                // Closing flushes the buffered text to disk. The true result is returned only
                // after this point.
                outfile.Close();
            }
            catch
            {
                // Any exception, from the query, from parsing or from file access, ends the method
                // here with false.
                return false;
            }
            return true;
        }

    }
}
