/*
 * Represents a named definition of one EvrakTipi and stores it in Tanimlar, with each method
 * opening its own context. EvrakSil is separate: it removes an UstBilgiler header and its
 * Hareketler lines inside one database transaction, so either both go or neither does.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using Yonetim.MerkezData;
using KasaAlimEntities = Yonetim.MerkezData.MerkezKasaAlimEntities;

namespace Yonetim
{
    public class Tanim : ITanim
    {
        private EvrakTipi _Tip;

        public EvrakTipi Tip
        {
          get { return _Tip; }
          set { _Tip = value; }
        }

        private int _ID;

        public int ID
        {
          get { return _ID; }
          set { _ID = value; }
        }

        private string _Aciklama;

        public string Aciklama
        {
          get { return _Aciklama; }
          set { _Aciklama = value; }
        }

        public bool KaydetGuncelle()
        {
            bool sonuc = true;
            using(KasaAlimEntities ety = new KasaAlimEntities())
            {
                try
                {
                    // An ID not found in the table inserts a new row with this Tip; an existing
                    // row only gets its Aciklama updated, so changing Tip on a saved definition
                    // has no effect.
                    Yonetim.MerkezData.Tanim temp = ety.Tanimlar.Where(x => x.ID == ID).FirstOrDefault();
                    if (temp != null)
                    {
                        temp.Aciklama = Aciklama;
                    }
                    else 
                        ety.AddToTanimlar(new MerkezData.Tanim() { Aciklama = Aciklama ,Tip = (byte)Tip});
                    ety.SaveChanges();
                }
                catch {
                    sonuc = false;
                }
            }
            return sonuc;
        }

        public bool EvrakSil(int evrakID)
        {
            bool sonuc = true;
            using (var dbContext = new KasaAlimEntities())
            {
                // BeginTransaction below needs an open connection, so a closed one is opened
                // first.
                if (dbContext.Connection.State == System.Data.ConnectionState.Closed)
                    dbContext.Connection.Open();                

                var transaction = dbContext.Connection.BeginTransaction();
                try
                {
                    var evrak = dbContext.UstBilgiler.Where(x => x.ID == evrakID).FirstOrDefault();

                    // When no header has evrakID, nothing is deleted, nothing is committed, and
                    // the method still returns true.
                    if (evrak != null)
                    {
                        // The lines are marked before the header so that the single SaveChanges
                        // removes them together.
                        var hareketler = dbContext.Hareketler.Where(x => x.EvrakID == evrakID).ToList();                        

                        foreach (var item in hareketler)
                        {
                            dbContext.DeleteObject(item);
                        }

                        dbContext.DeleteObject(evrak);
                        dbContext.SaveChanges();
                        transaction.Commit();
                    }
                }
                catch 
                {
                    // Any failure rolls back the deletions, leaving the header and its lines as
                    // they were, and returns false.
                    transaction.Rollback();
                    sonuc = false;
                }
                
            }

            return sonuc;
        }


        public List<Tanim> GetList(int tip)
        {
            List<Tanim> list = new List<Tanim>();
            try 
            {
                using (KasaAlimEntities ety = new KasaAlimEntities())
                {
                    // tip is compared with the stored type and cast through byte into EvrakTipi;
                    // for example, tip 2 returns definitions whose Tip is 2, each tagged with
                    // EvrakTipi value 2.
                    foreach (var item in ety.Tanimlar.Where(x => x.Tip == tip).ToList())
                    {
                        list.Add(new Tanim() { Aciklama = item.Aciklama, Tip = (EvrakTipi)(byte)tip, ID = item.ID });
                    }
                }
            }
            catch (Exception)
            {
                // On failure the message is shown and the list is returned with whatever was added
                // so far, often empty.
                MessageBox.Show("Lütfen Bağlantınızı Kontrol Ediniz");
            }
            return list;
        }

        public bool Sil(Tanim tnm)
        {
            bool sonuc = true;
            using (KasaAlimEntities ety = new KasaAlimEntities())
            {
                try
                {
                    // Uses the ID of the given tnm, not this instance's ID; a missing row still
                    // returns true.
                    Yonetim.MerkezData.Tanim temp = ety.Tanimlar.Where(x => x.ID == tnm.ID).FirstOrDefault();
                    if (temp != null)
                    {
                        ety.DeleteObject(temp);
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
    }
}
