/*
 * Represents a store and maps it to the Magazalar table through a MerkezKasaAlimEntities context
 * opened per call. Equality and hashing use only ID, while saving and deleting find the row by No,
 * so the two keys must both be filled for an object to behave consistently. GetListe fills all
 * three fields from the table. MagazaBilgiGonder works on every store rather than on this
 * instance.
 */
using System.Collections.Generic;
using System.Linq;
using Yonetim.MerkezData;
using KasaAlimEntities = Yonetim.MerkezData.MerkezKasaAlimEntities;
using System.Windows.Forms;


namespace Yonetim
{
    public class MagazaInfo
    {
        private int _ID;

        public int ID
        {
            get { return _ID; }
            set { _ID = value; }
        }

        private string _No;

        public string No
        {
            get { return _No; }
            set { _No = value; }
        }

        private string _Adi;

        public string Adi
        {
            get { return _Adi; }
            set { _Adi = value; }
        }

        public override string ToString()
        {
            return Adi;
        }

        /// <summary>
        /// Two MagazaInfo objects with the same ID are equal even if No or Adi differ; GetHashCode
        /// uses the same ID, so hashed collections agree with Equals.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (obj == null)
            {
                return false;
            }

            MagazaInfo temp = obj as MagazaInfo;
            if ((object)temp == null)
            {
                return false;
            }

            if (temp.ID == this.ID)
                return true;

            return false;
            
        }

        public override int GetHashCode()
        {
            return ID.GetHashCode();
        }

        public bool KaydetGuncelle()
        {
            bool sonuc = true;
            using (KasaAlimEntities ety = new KasaAlimEntities())
            {
                try
                {
                    // The row is matched by store number, not ID, and on an existing row only the
                    // description changes.
                    Magaza mgz = ety.Magazalar.Where(x => x.No == No).FirstOrDefault();
                    if (mgz == null)
                    {
                        ety.AddToMagazalar(new MerkezData.Magaza() { Aciklama = Adi, No = No });
                    }
                    else
                    {
                        mgz.Aciklama = Adi;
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

        public List<MagazaInfo> GetListe()
        {
            List<MagazaInfo> retVal = new List<MagazaInfo>();
            using (KasaAlimEntities ety = new KasaAlimEntities())
            {
                foreach (Magaza item in ety.Magazalar.ToList())
                {
                    // No ordering is applied, so the list follows the order the query returns.
                    retVal.Add(new MagazaInfo() { No = item.No, Adi = item.Aciklama, ID = item.ID });
                }
            }
            return retVal;
        }

        public bool Sil()
        {
            bool sonuc = true;
            using (KasaAlimEntities ety = new KasaAlimEntities())
            {
                try
                {
                    // Deletion also finds the row by No; when none matches, nothing is deleted and
                    // true is returned.
                    Magaza mgz = ety.Magazalar.Where(x => x.No == No).FirstOrDefault();
                    if (mgz != null)
                    {
                        ety.DeleteObject(mgz);
                        ety.SaveChanges();
                    }
                }
                catch
                {
                    sonuc = false;
                }
            }
            return sonuc;
        }

        /// <summary>
        /// For every store, sets BilgiGonderilsinmi to true on its BilgiAlimi row and creates that
        /// row when the store has none.
        /// </summary>
        public bool MagazaBilgiGonder()
        {
            bool sonuc = true;
            using (KasaAlimEntities ety = new KasaAlimEntities())
            {
                foreach (var item in ety.Magazalar.Select(x => x.ID).ToList())
                {
                    BilgiAlimi mag = ety.BilgiAlimlari.Where(x => x.MagazaID == item).FirstOrDefault();

                    if (mag == null)
                    {
                        ety.AddToBilgiAlimlari(new BilgiAlimi() { MagazaID = item, BilgiGonderilsinmi = true });
                    }
                    else
                    {
                        mag.BilgiGonderilsinmi = true;
                    }
                    // Changes are saved once per store, so stores handled before a failure keep
                    // their change; exceptions are not caught and reach the caller, and otherwise
                    // the result is true.
                    ety.SaveChanges();
                }
            }
            return sonuc;
        }

    }
}
