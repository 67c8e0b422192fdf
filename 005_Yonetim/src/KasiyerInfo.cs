/*
 * Represents a cashier tied to a store and reads and writes it through a MerkezKasaAlimEntities
 * context that each method opens and disposes itself. GetListe builds a new list from the database
 * and ignores this instance's values. KaydetGuncelle and Sil act on the row whose key equals ID.
 * Both write methods report failure by returning false instead of throwing.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Yonetim.MerkezData;
using KasaAlimEntities = Yonetim.MerkezData.MerkezKasaAlimEntities;

namespace Yonetim
{
    public class KasiyerInfo
    {
        private int _ID;

        public int ID
        {
            get { return _ID; }
            set { _ID = value; }
        }

        private string _Adi;

        public string Adi
        {
            get { return _Adi; }
            set { _Adi = value; }
        }

        private MagazaInfo _Magaza;

        public MagazaInfo Magaza
        {
            get { return _Magaza; }
            set { _Magaza = value; }
        }

        public override string  ToString()
        {
            return Adi;
        }

        public List<KasiyerInfo> GetListe()
        {
            List<KasiyerInfo> retVal = new List<KasiyerInfo>();
            using (KasaAlimEntities ety = new KasaAlimEntities())
            {
                // This is an inner join, so a cashier whose MagazaID matches no store is left out;
                // the list is sorted by store description, not by cashier name.
                var list = ety.Kasiyerler.Join(ety.Magazalar,ks => ks.MagazaID , mgz => mgz.ID,(ks,mgz) => new{ks ,mgz}).OrderBy(x => x.mgz.Aciklama).ToList();
                foreach (var item in list)
                {
                    // The nested MagazaInfo gets only ID and Adi; its No stays null.
                    retVal.Add(new KasiyerInfo() { Magaza = new MagazaInfo()
                                                            { ID = item.mgz.ID,
                                                                Adi = item.mgz.Aciklama },                                              
                                                    Adi = item.ks.Aciklama ,ID = item.ks.ID });
                }
            }
            return retVal;
        }

        public bool KaydetGuncelle()
        {
            bool sonuc = true;
            using (KasaAlimEntities ety = new KasaAlimEntities())
            {
                try
                {
                    // An ID of 0, or any ID not in the table, leads to an insert; the key given to
                    // the new row is not copied back into ID.
                    Kasiyer ksy = ety.Kasiyerler.Where(x => x.ID == ID).FirstOrDefault();
                    if (ksy == null)
                    {
                        // Magaza must be set; a null Magaza throws here, and the catch turns that
                        // into false.
                        ety.AddToKasiyerler(new MerkezData.Kasiyer()
                        {
                            Aciklama = Adi,
                            MagazaID = Magaza.ID
                        });
                    }
                    else
                    {
                        ksy.Aciklama = Adi;
                        ksy.MagazaID = Magaza.ID;
                    }
                    ety.SaveChanges();
                }
                catch
                {
                    sonuc = false;
                }
            }
            return sonuc;
        }

        public bool Sil()
        {
            bool sonuc = true;
            using (KasaAlimEntities ety = new KasaAlimEntities())
            {
                try
                {
                    Kasiyer ksy = ety.Kasiyerler.Where(x => x.ID == ID).FirstOrDefault();
                    // A missing row is not an error, and the method still returns true.
                    if (ksy != null)
                    {
                        ety.DeleteObject(ksy);
                        ety.SaveChanges();
                    }
                }
                catch (Exception)
                {
                    sonuc = false;
                }
            }
            return sonuc;

        }

    }
}
