/*
 * Holds a document header for one store, cashier and till: date, receipt count, totals and a list
 * of lines. KaydetGuncelle is the only database method. It writes the header to UstBilgiler and
 * each HareketInfo to Hareketler inside one transaction on the context's connection. Magaza,
 * Kasiyer and HareketListesi must be set before saving, because the save reads Magaza.ID and
 * Kasiyer.ID and iterates the list.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Yonetim.MerkezData;
using KasaAlimEntities = Yonetim.MerkezData.MerkezKasaAlimEntities;

namespace Yonetim
{
    public class UstBilgiInfo
    {
        private int _ID;

        public int ID
        {
          get { return _ID; }
          set { _ID = value; }
        }

        private MagazaInfo _Magaza;

        public MagazaInfo Magaza
        {
          get { return _Magaza; }
          set { _Magaza = value; }
        }

        private KasiyerInfo _Kasiyer;

        public KasiyerInfo Kasiyer
        {
            get { return _Kasiyer; }
            set { _Kasiyer = value; }
        }

        private DateTime _EvrakTarih;

        public DateTime EvrakTarih
        {
            get { return _EvrakTarih; }
            set { _EvrakTarih = value; }
        }

        private int _KasaNo;

        public int KasaNo
        {
            get { return _KasaNo; }
            set { _KasaNo = value; }
        }

        private int _FisSayisi;

        public int FisSayisi
        {
            get { return _FisSayisi; }
            set { _FisSayisi = value; }
        }

        private string _Aciklama;

        public string Aciklama
        {
            get { return _Aciklama; }
            set { _Aciklama = value; }
        }

        private decimal _ZRaporToplam;

        public decimal ZRaporToplam
        {
            get { return _ZRaporToplam; }
            set { _ZRaporToplam = value; }
        }

        private decimal _FaturaToplam;

        public decimal FaturaToplam
        {
            get { return _FaturaToplam; }
            set { _FaturaToplam = value; }
        }

        private decimal _KrediPosToplam;

        public decimal KrediPosToplam
        {
            get { return _KrediPosToplam; }
            set { _KrediPosToplam = value; }
        }

        private decimal _NakitToplam;

        public decimal NakitToplam
        {
            get { return _NakitToplam; }
            set { _NakitToplam = value; }
        }

        private decimal _GiderToplam;

        public decimal GiderToplam
        {
            get { return _GiderToplam; }
            set { _GiderToplam = value; }
        }

        private decimal _KasaFarki;

        public decimal KasaFarki
        {
            get { return _KasaFarki; }
            set { _KasaFarki = value; }
        }

        /// <summary>
        /// Each line is saved with this header's date and its own Sonuc; HareketInfo.Tip is not
        /// stored.
        /// </summary>
        private List<HareketInfo> _HareketListesi;

        public List<HareketInfo> HareketListesi
        {
            get { return _HareketListesi; }
            set { _HareketListesi = value; }
        }

        /// <summary>
        /// Saving replaces the header rather than updating it. A header with the same ID is deleted
        /// with its lines and a new one inserted, so the stored header gets a new ID. This object's
        /// ID is not changed.
        /// </summary>
        public bool KaydetGuncelle()
        {
            bool sonuc = true;
            using (KasaAlimEntities ety = new KasaAlimEntities())
            {
                // The connection is opened by hand so BeginTransaction can start on it; the
                // deletes, the header insert and the line inserts all run before one Commit.
                if (ety.Connection.State == System.Data.ConnectionState.Closed)
                    ety.Connection.Open();
                var tra = ety.Connection.BeginTransaction();
                try
                {
                    var temp = ety.UstBilgiler.Where(x => x.ID == ID).FirstOrDefault();
                    if (temp != null)
                    {
                        ety.DeleteObject(temp);
                        // Old lines are found by this object's ID, the same key used to find the
                        // old header.
                        foreach (var eski in ety.Hareketler.Where(x => x.EvrakID == ID).ToList())
                            ety.DeleteObject(eski);
                    }
                    UstBilgi ustBilgi = new UstBilgi()
                    {
                        Aciklama = Aciklama,
                        EvrakTarihi = this.EvrakTarih,
                        FisSayisi = this.FisSayisi,
                        FaturaToplami = Converter.Conversion.Parse<double>(FaturaToplam),
                        GiderToplami = Converter.Conversion.Parse<double>(GiderToplam),
                        KasaFarki = Converter.Conversion.Parse<double>(KasaFarki),
                        KasaNo = this.KasaNo,
                        KasiyerID = Kasiyer.ID,
                        KrediPosToplami = Converter.Conversion.Parse<double>(KrediPosToplam),
                        MagazaID = Magaza.ID,
                        NakitToplami = Converter.Conversion.Parse<double>(NakitToplam),
                        ZRaporToplami = Converter.Conversion.Parse<double>(ZRaporToplam),
                    };
                    ety.AddToUstBilgiler(ustBilgi);
                    // This first SaveChanges inserts the header so that ustBilgi.ID holds the key
                    // the database assigned before the lines reference it; if the new ID is 42,
                    // every line gets EvrakID 42.
                    ety.SaveChanges();
                    foreach (HareketInfo item in HareketListesi)
                    {
                        // Each line copies the header's EvrakTarihi, so the lines carry the same
                        // date as their document.
                        ety.AddToHareketler( new Hareket() { EvrakID = ustBilgi.ID, EvrakTarihi = ustBilgi.EvrakTarihi, Sonuc = Converter.Conversion.Parse<double>(item.Sonuc) });
                    }
                    ety.SaveChanges();
                    tra.Commit();
                }
                catch
                {
                    // Rollback also undoes the earlier SaveChanges, so a failure while adding
                    // lines leaves the old header and lines in place; a null Magaza, Kasiyer or
                    // HareketListesi also ends up here.
                    tra.Rollback();
                    sonuc = false;
                }
            }
            return sonuc;
        }


    }
}
