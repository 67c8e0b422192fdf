/*
 * Exercises Yonetim's business classes and its main window against the central database. Helpers
 * create uniquely named stores, cashiers and reports, so tests never collide with existing rows or
 * with each other. Results are checked both through the classes' own GetListe and GetList and
 * directly through MerkezKasaAlimEntities. The window tests click buttons through PerformClick
 * while the server name in Session points at an unreachable server. A timer closes each message
 * box the click opens and records its text, and the saved server name is restored afterwards.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Xunit;
using Yonetim;
using Yonetim.MerkezData;
using Yonetim.SessionMaganager;

namespace Yonetim.Tests
{
    /// <summary>
    /// What Yonetim does on the central database "Yonetim" of the SQL Server stand-in at 127.0.0.1,1433
    /// (Session.ini shipped with the program, copied beside the tests).
    /// </summary>
    public class YonetimTests
    {
        /// <summary>
        /// xUnit builds a new instance for each test, so Session is pointed at the test folder
        /// before any test reads Session.ini.
        /// </summary>
        public YonetimTests()
        {
            Session.ApplicationStartupPath = AppDomain.CurrentDomain.BaseDirectory;
        }

        private static string Yeni()
        {
            // The first 8 of the 32 hex digits of a new Guid: short, and unlikely to repeat
            // between runs.
            return Guid.NewGuid().ToString("N").Substring(0, 8);
        }

        /// <summary>
        /// Saves a store, then reads it back from the list, because only the stored record carries
        /// the ID that later tests compare against.
        /// </summary>
        private static MagazaInfo MagazaEkle()
        {
            string no = Yeni();
            Assert.True(new MagazaInfo() { No = no, Adi = "Mağaza " + no }.KaydetGuncelle());
            return new MagazaInfo().GetListe().Single(x => x.No == no);
        }

        private static UstBilgiInfo Rapor(int id, KasiyerInfo ksy, string aciklama, params decimal[] sonuclar)
        {
            // Every decimal given becomes one Gider line with that result, so Rapor(0, ksy, a,
            // 100m, 25.75m) has two lines. An ID of 0 makes a new report, and an existing ID makes
            // a save replace that report.
            return new UstBilgiInfo()
            {
                ID = id, Kasiyer = ksy, Magaza = ksy.Magaza, EvrakTarih = new DateTime(2024, 3, 12), KasaNo = 2, FisSayisi = 41,
                Aciklama = aciklama, ZRaporToplam = 1250.50m, NakitToplam = 800m, KrediPosToplam = 450.50m, KasaFarki = -1.25m,
                HareketListesi = sonuclar.Select(x => new HareketInfo() { Tip = (byte)EvrakTipi.Gider, Sonuc = x }).ToList()
            };
        }

        [Fact]
        public void Magaza_KaydedilirYenidenAdlandirilirSilinir()
        {
            MagazaInfo mgz = MagazaEkle();
            // Saving again under the same No renames the store instead of adding a second one;
            // Single below would throw on a duplicate.
            Assert.True(new MagazaInfo() { No = mgz.No, Adi = "Yeni ad" }.KaydetGuncelle());
            Assert.Equal("Yeni ad", new MagazaInfo().GetListe().Single(x => x.No == mgz.No).Adi);
            // Only No is set, so deletion finds the store by its number.
            Assert.True(new MagazaInfo() { No = mgz.No }.Sil());
            Assert.DoesNotContain(new MagazaInfo().GetListe(), x => x.No == mgz.No);
        }

        private static FlowLayoutPanel Sayfa(FrmMain f, string baslik)
        {
            // FrmMain holds a single TabControl, and each of its pages holds one FlowLayoutPanel
            // as its first control.
            TabControl sekmeler = f.Controls.OfType<TabControl>().Single();
            TabPage sayfa = sekmeler.TabPages.Cast<TabPage>().Single(x => x.Text == baslik);
            sekmeler.SelectedTab = sayfa;
            return (FlowLayoutPanel)sayfa.Controls[0];
        }

        private static Button Dugme(FlowLayoutPanel pnl, string baslik)
        {
            return pnl.Controls.OfType<Button>().Single(x => x.Text == baslik);
        }

        /// <summary>
        /// Clicks a button with the server set to one that cannot be reached, closing each message box
        /// that opens, and returns their texts. The saved server is put back afterwards.
        /// </summary>
        private static List<string> YanlisSunucudaTikla(FrmMain f, Button dugme)
        {
            string sunucu = Session.Instance.GetValue<string>(SettingValue.SqlServerName);
            Session.Instance.SetValue(SettingValue.SqlServerName, "127.0.0.1,1");
            List<string> mesajlar = new List<string>();
            try
            {
                // PerformClick runs the handler at once, and a MessageBox runs its own message
                // loop. This WinForms timer therefore keeps ticking while the box is open and can
                // close it; without it the click would never return.
                using (Timer t = new Timer() { Interval = 300 })
                {
                    t.Tick += delegate
                    {
                        // Every open form other than the main window counts as a message box.
                        // ToList copies the collection first, because closing a form changes
                        // OpenForms.
                        foreach (Form m in Application.OpenForms.Cast<Form>().Where(x => x != f).ToList())
                        {
                            // Mono's message box keeps its text in this field.
                            mesajlar.Add((string)m.GetType().GetField("msgbox_text", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(m));
                            m.Close();
                        }
                    };
                    t.Start();
                    dugme.PerformClick();
                }
            }
            finally
            {
                // Runs even when the click throws, so later tests get the real server back.
                Session.Instance.SetValue(SettingValue.SqlServerName, sunucu);
            }
            return mesajlar;
        }

        [Fact]
        public void MagazaListesi_YanlisSunucudaMesajGosterirDuzelinceListeler()
        {
            MagazaInfo mgz = MagazaEkle();
            using (FrmMain f = new FrmMain())
            {
                f.Show();
                FlowLayoutPanel pnl = Sayfa(f, "Mağazalar");
                ListBox lst = pnl.Controls.OfType<ListBox>().Single();
                Dugme(pnl, "Listele").PerformClick();
                Assert.Contains(lst.Items.Cast<MagazaInfo>(), x => x.No == mgz.No);

                // Kaydet reloads the list from a server that cannot be reached: the user is told, the list empties.
                Assert.Equal(new[] { "Lütfen Bağlantınızı Kontrol Ediniz" }, YanlisSunucudaTikla(f, Dugme(pnl, "Kaydet")));
                Assert.Empty(lst.Items);

                // Once the server is restored, the same button loads the stored store again, so
                // the failure left no lasting effect.
                Dugme(pnl, "Listele").PerformClick();
                Assert.Contains(lst.Items.Cast<MagazaInfo>(), x => x.No == mgz.No);
            }
        }

        [Fact]
        public void BilgiGonderRaporKaydetSil_YanlisSunucudaMesajGosterir()
        {
            using (FrmMain f = new FrmMain())
            {
                f.Show();
                string[] mesaj = { "Lütfen Bağlantınızı Kontrol Ediniz" };
                // Each of these buttons runs through Calistir, so each must show the connection
                // message exactly once.
                Assert.Equal(mesaj, YanlisSunucudaTikla(f, Dugme(Sayfa(f, "Mağazalar"), "Mağazalara Bilgi Gönder")));
                FlowLayoutPanel rapor = Sayfa(f, "Kasa Raporu");
                Assert.Equal(mesaj, YanlisSunucudaTikla(f, Dugme(rapor, "Kaydet")));
                Assert.Equal(mesaj, YanlisSunucudaTikla(f, Dugme(rapor, "Sil")));
            }
        }

        [Fact]
        public void Magaza_KaydedilemeyinceFalseDoner()
        {
            string no = Yeni();
            // A store without a name cannot be saved: the call returns false and no row with that
            // number appears.
            Assert.False(new MagazaInfo() { No = no, Adi = null }.KaydetGuncelle());
            Assert.DoesNotContain(new MagazaInfo().GetListe(), x => x.No == no);
        }

        [Fact]
        public void MagazaBilgiGonder_HerMagazayiIsaretler()
        {
            MagazaInfo mgz = MagazaEkle();
            Assert.True(new MagazaInfo().MagazaBilgiGonder());
            using (var ety = new MerkezKasaAlimEntities())
            {
                List<int> magazalar = ety.Magazalar.Select(x => x.ID).ToList();
                Assert.Contains(mgz.ID, magazalar);
                // Single demands exactly one BilgiAlimlari row per store, and each must have
                // BilgiGonderilsinmi set, including for stores created by other tests.
                Assert.All(magazalar, id => Assert.True(ety.BilgiAlimlari.Single(x => x.MagazaID == id).BilgiGonderilsinmi));
            }
        }

        [Fact]
        public void Kasiyer_MagazasiylaKaydedilirTasinirSilinir()
        {
            MagazaInfo mgz1 = MagazaEkle(), mgz2 = MagazaEkle();
            string adi = "Kasiyer " + Yeni();
            Assert.True(new KasiyerInfo() { Adi = adi, Magaza = mgz1 }.KaydetGuncelle());
            KasiyerInfo ksy = new KasiyerInfo().GetListe().Single(x => x.Adi == adi);
            // The listed cashier carries its store's ID and name, not only a key.
            Assert.Equal(mgz1.ID, ksy.Magaza.ID);
            Assert.Equal(mgz1.Adi, ksy.Magaza.Adi);

            ksy.Magaza = mgz2;
            // Saving a cashier that already has an ID moves it to the new store instead of adding
            // a copy.
            Assert.True(ksy.KaydetGuncelle());
            Assert.Equal(mgz2.ID, new KasiyerInfo().GetListe().Single(x => x.ID == ksy.ID).Magaza.ID);
            // The list joins cashiers to stores: once its store is gone the cashier is not listed.
            Assert.True(mgz2.Sil());
            Assert.DoesNotContain(new KasiyerInfo().GetListe(), x => x.ID == ksy.ID);

            // Deletion still works after the store is gone; the table is queried directly because
            // GetListe no longer shows the cashier.
            Assert.True(ksy.Sil());
            using (var ety = new MerkezKasaAlimEntities())
                Assert.False(ety.Kasiyerler.Any(x => x.ID == ksy.ID));
        }

        [Fact]
        public void Kasiyer_MagazasizKaydedilmez()
        {
            string adi = "Kasiyer " + Yeni();
            // A cashier with no store returns false. The check looks in Aciklama, the column where
            // the cashier's name is stored.
            Assert.False(new KasiyerInfo() { Adi = adi }.KaydetGuncelle());
            using (var ety = new MerkezKasaAlimEntities())
                Assert.False(ety.Kasiyerler.Any(x => x.Aciklama == adi));
        }

        [Fact]
        public void Tanim_EvrakTipineGoreKaydedilirListelenirSilinir()
        {
            string aciklama = "Kira " + Yeni();
            Assert.True(new Tanim() { Aciklama = aciklama, Tip = EvrakTipi.Banka }.KaydetGuncelle());
            // Listing by another document type leaves the new definition out.
            Assert.DoesNotContain(new Tanim().GetList((byte)EvrakTipi.Gider), x => x.Aciklama == aciklama);
            Tanim tnm = new Tanim().GetList((byte)EvrakTipi.Banka).Single(x => x.Aciklama == aciklama);
            Assert.Equal(EvrakTipi.Banka, tnm.Tip);

            // An update by ID changes the text only; the stored type stays.
            Assert.True(new Tanim() { ID = tnm.ID, Aciklama = aciklama + " 2", Tip = EvrakTipi.Fatura }.KaydetGuncelle());
            Assert.Equal(aciklama + " 2", new Tanim().GetList((byte)EvrakTipi.Banka).Single(x => x.ID == tnm.ID).Aciklama);

            // Sil takes the definition to delete as its argument.
            Assert.True(tnm.Sil(tnm));
            Assert.DoesNotContain(new Tanim().GetList((byte)EvrakTipi.Banka), x => x.ID == tnm.ID);
        }

        [Fact]
        public void KasaRaporu_KaydedilirYenidenKaydedilirSilinir()
        {
            MagazaInfo mgz = MagazaEkle();
            string adi = "Kasiyer " + Yeni();
            Assert.True(new KasiyerInfo() { Adi = adi, Magaza = mgz }.KaydetGuncelle());
            KasiyerInfo ksy = new KasiyerInfo().GetListe().Single(x => x.Adi == adi);
            string aciklama = "Rapor " + Yeni();

            Assert.True(Rapor(0, ksy, aciklama, 100m, 25.75m).KaydetGuncelle());
            int id;
            using (var ety = new MerkezKasaAlimEntities())
            {
                UstBilgi ust = ety.UstBilgiler.Single(x => x.Aciklama == aciklama);
                id = ust.ID;
                Assert.Equal(mgz.ID, ust.MagazaID);
                Assert.Equal(ksy.ID, ust.KasiyerID);
                // Amounts arrive as double; 1250.5 and -1.25 are exact in binary, so comparing for
                // equality is reliable here.
                Assert.Equal(1250.50, ust.ZRaporToplami);
                Assert.Equal(-1.25, ust.KasaFarki);
                // Sorted, because the order in which the lines are stored is not checked.
                Assert.Equal(new[] { 25.75, 100 }, ety.Hareketler.Where(x => x.EvrakID == id).Select(x => x.Sonuc).OrderBy(x => x).ToArray());
            }

            // Saving again replaces the header and its lines.
            Assert.True(Rapor(id, ksy, aciklama, 60m).KaydetGuncelle());
            int yeniID;
            using (var ety = new MerkezKasaAlimEntities())
            {
                // Single on the description proves that one header remains, under a new ID.
                yeniID = ety.UstBilgiler.Single(x => x.Aciklama == aciklama).ID;
                Assert.False(ety.Hareketler.Any(x => x.EvrakID == id));
                Assert.Equal(new[] { 60.0 }, ety.Hareketler.Where(x => x.EvrakID == yeniID).Select(x => x.Sonuc).ToArray());
            }

            // EvrakSil removes the header together with its lines.
            Assert.True(new Tanim().EvrakSil(yeniID));
            using (var ety = new MerkezKasaAlimEntities())
            {
                Assert.False(ety.UstBilgiler.Any(x => x.ID == yeniID));
                Assert.False(ety.Hareketler.Any(x => x.EvrakID == yeniID));
            }
        }

        [Fact]
        public void EvrakSil_RaporYokkenSonrakiKayitlariEngellemez()
        {
            // Deleting a report that does not exist still returns true. The MagazaEkle call after
            // it asserts that a later save still succeeds.
            Assert.True(new Tanim().EvrakSil(-1));
            MagazaEkle();
        }

        [Fact]
        public void KasaRaporu_SatirlarsizKaydedilemezVeGeriAlinir()
        {
            MagazaInfo mgz = MagazaEkle();
            string adi = "Kasiyer " + Yeni();
            Assert.True(new KasiyerInfo() { Adi = adi, Magaza = mgz }.KaydetGuncelle());
            KasiyerInfo ksy = new KasiyerInfo().GetListe().Single(x => x.Adi == adi);
            string aciklama = "Rapor " + Yeni();

            UstBilgiInfo rapor = Rapor(0, ksy, aciklama);
            // Null, not an empty list, is what makes saving the lines fail.
            rapor.HareketListesi = null;
            // The header is saved before the lines fail, so only the rollback takes it away.
            Assert.False(rapor.KaydetGuncelle());
            // No header with this description may remain after the failed save.
            using (var ety = new MerkezKasaAlimEntities())
                Assert.False(ety.UstBilgiler.Any(x => x.Aciklama == aciklama));
        }
    }
}
