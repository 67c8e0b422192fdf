/*
 * Builds a tabbed window from code. Its pages let the user edit the Session connection values,
 * stores, cashiers, document-type definitions and cash reports, which are a header plus result
 * lines. Each page is a top-down FlowLayoutPanel of labelled fields and buttons made by Sayfa,
 * Alan and Dugme. Buttons call MagazaInfo, KasiyerInfo, Tanim, UstBilgiInfo or the entities
 * directly and write the outcome to the bottom label through Sonuc. List reloads go through
 * Listele, and calls whose failure reaches this form go through Calistir. Both catch exceptions,
 * show one message and clear the affected lists. raporID is the report the fields belong to: list
 * selection sets it, Yeni resets it to 0, and Kaydet and Sil use it.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using Yonetim.SessionMaganager;
using KasaAlimEntities = Yonetim.MerkezData.MerkezKasaAlimEntities;

namespace Yonetim
{
    /// <summary>
    /// Main window: connection settings, stores, cashiers, definitions and daily cash reports. Each
    /// call's result is shown at the bottom as the business class reports it.
    /// </summary>
    public class FrmMain : Form
    {
        /// <summary>
        /// Added to Controls before the label: WinForms docks the later-added label first, so the
        /// filling tab control takes only the space left above it.
        /// </summary>
        private readonly TabControl tabControl1 = new TabControl() { Dock = DockStyle.Fill };
        private readonly Label lblSonuc = new Label() { Dock = DockStyle.Bottom, Height = 24 };

        private readonly TextBox txtSunucu = new TextBox(), txtVeritabani = new TextBox(), txtSifre = new TextBox() { UseSystemPasswordChar = true }, txtCeYolu = new TextBox();
        private readonly ComboBox cmbGuvenlik = new ComboBox() { DropDownStyle = ComboBoxStyle.DropDownList };

        private readonly ListBox lstMagaza = new ListBox() { Width = 300, Height = 300 };
        private readonly TextBox txtMagazaNo = new TextBox(), txtMagazaAdi = new TextBox();

        private readonly ListBox lstKasiyer = new ListBox() { Width = 300, Height = 300 };
        private readonly TextBox txtKasiyerAdi = new TextBox();
        private readonly ComboBox cmbKasiyerMagaza = new ComboBox() { DropDownStyle = ComboBoxStyle.DropDownList };

        private readonly ComboBox cmbTip = new ComboBox() { DropDownStyle = ComboBoxStyle.DropDownList };
        private readonly ListBox lstTanim = new ListBox() { Width = 300, Height = 300 };
        private readonly TextBox txtTanim = new TextBox();

        private readonly ListBox lstRapor = new ListBox() { Width = 300, Height = 420 };
        private readonly ComboBox cmbRaporKasiyer = new ComboBox() { DropDownStyle = ComboBoxStyle.DropDownList };
        private readonly DateTimePicker dtpTarih = new DateTimePicker() { Format = DateTimePickerFormat.Short };
        /// <summary>
        /// Sayi(0) gives whole-number fields for register and receipt counts; Sayi(2) gives amounts
        /// with two decimals. All of them accept values between -100000000 and 100000000.
        /// </summary>
        private readonly NumericUpDown numKasaNo = Sayi(0), numFisSayisi = Sayi(0), numZRapor = Sayi(2), numFatura = Sayi(2), numKrediPos = Sayi(2), numNakit = Sayi(2), numGider = Sayi(2), numKasaFarki = Sayi(2);
        private readonly TextBox txtRaporAciklama = new TextBox();
        private readonly DataGridView grdHareket = new DataGridView() { Width = 300, Height = 150 };
        /// <summary>
        /// 0 means a new report; any other value is the stored header that Kaydet replaces and Sil
        /// deletes.
        /// </summary>
        private int raporID;

        public FrmMain()
        {
            Text = "Yönetim";
            Width = 900;
            Height = 620;
            Controls.Add(tabControl1);
            Controls.Add(lblSonuc);

            FlowLayoutPanel pnl = Sayfa("Bağlantı");
            cmbGuvenlik.Items.AddRange(new object[] { "Sql", "Windows" });
            Alan(pnl, "Sunucu", txtSunucu);
            Alan(pnl, "Veritabanı", txtVeritabani);
            Alan(pnl, "Oturum", cmbGuvenlik);
            Alan(pnl, "Şifre (sa)", txtSifre);
            Alan(pnl, "Yerel veritabanı", txtCeYolu);
            Dugme(pnl, "Kaydet", BaglantiKaydet);
            txtSunucu.Text = Session.Instance.GetValue<string>(SettingValue.SqlServerName);
            txtVeritabani.Text = Session.Instance.GetValue<string>(SettingValue.SelectedDatabase);
            // The drop-down only accepts its own items, so any stored value other than "Sql" is
            // shown as "Windows".
            cmbGuvenlik.SelectedItem = Session.Instance.GetValue<string>(SettingValue.SecurityType) == "Sql" ? "Sql" : "Windows";
            txtSifre.Text = Session.Instance.GetValue<string>(SettingValue.SqlPassword);
            txtCeYolu.Text = Session.Instance.GetValue<string>(SettingValue.DatabasePathCe);

            pnl = Sayfa("Mağazalar");
            pnl.Controls.Add(lstMagaza);
            pnl.SetFlowBreak(lstMagaza, true);
            Alan(pnl, "No", txtMagazaNo);
            Alan(pnl, "Adı", txtMagazaAdi);
            Dugme(pnl, "Listele", delegate { Sonuc("MagazaInfo.GetListe", MagazaListele()); });
            // Only the reload afterwards runs inside Listele; the result of the save itself is
            // shown as it comes back.
            Dugme(pnl, "Kaydet", delegate { Sonuc("MagazaInfo.KaydetGuncelle", new MagazaInfo() { No = txtMagazaNo.Text, Adi = txtMagazaAdi.Text }.KaydetGuncelle()); MagazaListele(); });
            Dugme(pnl, "Sil", delegate { Sonuc("MagazaInfo.Sil", new MagazaInfo() { No = txtMagazaNo.Text }.Sil()); MagazaListele(); });
            Dugme(pnl, "Mağazalara Bilgi Gönder", delegate { Calistir("MagazaInfo.MagazaBilgiGonder", new MagazaInfo().MagazaBilgiGonder); });
            lstMagaza.SelectedIndexChanged += delegate
            {
                MagazaInfo mgz = lstMagaza.SelectedItem as MagazaInfo;
                // The selection is null while the list is being cleared or rebound, so the text
                // boxes keep their contents.
                if (mgz == null) return;
                txtMagazaNo.Text = mgz.No;
                txtMagazaAdi.Text = mgz.Adi;
            };

            pnl = Sayfa("Kasiyerler");
            pnl.Controls.Add(lstKasiyer);
            pnl.SetFlowBreak(lstKasiyer, true);
            Alan(pnl, "Adı", txtKasiyerAdi);
            Alan(pnl, "Mağaza", cmbKasiyerMagaza);
            Dugme(pnl, "Listele", delegate { Sonuc("KasiyerInfo.GetListe", KasiyerListele()); });
            // Clearing the selection makes the next Kaydet send ID 0, so it adds a cashier instead
            // of updating one.
            Dugme(pnl, "Yeni", delegate { lstKasiyer.ClearSelected(); txtKasiyerAdi.Clear(); });
            Dugme(pnl, "Kaydet", delegate
            {
                KasiyerInfo ksy = lstKasiyer.SelectedItem as KasiyerInfo;
                // The selected cashier's ID makes this an update, and with no selection it is an
                // insert. A store is not forced here; KasiyerInfo rejects a cashier without one.
                Sonuc("KasiyerInfo.KaydetGuncelle", new KasiyerInfo() { ID = ksy == null ? 0 : ksy.ID, Adi = txtKasiyerAdi.Text, Magaza = cmbKasiyerMagaza.SelectedItem as MagazaInfo }.KaydetGuncelle());
                KasiyerListele();
            });
            Dugme(pnl, "Sil", delegate
            {
                KasiyerInfo ksy = lstKasiyer.SelectedItem as KasiyerInfo;
                if (ksy == null) return;
                Sonuc("KasiyerInfo.Sil", ksy.Sil());
                KasiyerListele();
            });
            lstKasiyer.SelectedIndexChanged += delegate
            {
                KasiyerInfo ksy = lstKasiyer.SelectedItem as KasiyerInfo;
                if (ksy == null) return;
                txtKasiyerAdi.Text = ksy.Adi;
                cmbKasiyerMagaza.SelectedItem = ksy.Magaza;
            };

            pnl = Sayfa("Tanımlar");
            foreach (EvrakTipi tip in Enum.GetValues(typeof(EvrakTipi)))
                cmbTip.Items.Add(tip);
            // Set before the handler further down is attached, so building the form does not query
            // the database.
            cmbTip.SelectedIndex = 0;
            Alan(pnl, "Evrak tipi", cmbTip);
            pnl.Controls.Add(lstTanim);
            pnl.SetFlowBreak(lstTanim, true);
            Alan(pnl, "Açıklama", txtTanim);
            Dugme(pnl, "Listele", delegate { Sonuc("Tanim.GetList", TanimListele()); });
            Dugme(pnl, "Yeni", delegate { lstTanim.ClearSelected(); txtTanim.Clear(); });
            Dugme(pnl, "Kaydet", delegate
            {
                Tanim tnm = lstTanim.SelectedItem as Tanim;
                // The type is taken from the combo box. For an existing ID only the text changes,
                // because the stored type stays.
                Sonuc("Tanim.KaydetGuncelle", new Tanim() { ID = tnm == null ? 0 : tnm.ID, Aciklama = txtTanim.Text, Tip = (EvrakTipi)cmbTip.SelectedItem }.KaydetGuncelle());
                TanimListele();
            });
            Dugme(pnl, "Sil", delegate
            {
                Tanim tnm = lstTanim.SelectedItem as Tanim;
                if (tnm == null) return;
                Sonuc("Tanim.Sil", tnm.Sil(tnm));
                TanimListele();
            });
            lstTanim.DisplayMember = "Aciklama";
            lstTanim.SelectedIndexChanged += delegate { Tanim tnm = lstTanim.SelectedItem as Tanim; if (tnm != null) txtTanim.Text = tnm.Aciklama; };
            // Switching the type reloads the list with that type's definitions.
            cmbTip.SelectedIndexChanged += delegate { Sonuc("Tanim.GetList", TanimListele()); };

            pnl = Sayfa("Kasa Raporu");
            pnl.Controls.Add(lstRapor);
            pnl.SetFlowBreak(lstRapor, true);
            Alan(pnl, "Kasiyer", cmbRaporKasiyer);
            Alan(pnl, "Tarih", dtpTarih);
            Alan(pnl, "Kasa no", numKasaNo);
            Alan(pnl, "Fiş sayısı", numFisSayisi);
            Alan(pnl, "Açıklama", txtRaporAciklama);
            Alan(pnl, "Z raporu", numZRapor);
            Alan(pnl, "Fatura", numFatura);
            Alan(pnl, "Kredi/POS", numKrediPos);
            Alan(pnl, "Nakit", numNakit);
            Alan(pnl, "Gider", numGider);
            Alan(pnl, "Kasa farkı", numKasaFarki);
            // Users can type lines into the grid, and SatirlariOku reads them back as Tip and
            // Sonuc.
            grdHareket.Columns.Add("Tip", "Tip");
            grdHareket.Columns.Add("Sonuc", "Sonuç");
            pnl.Controls.Add(grdHareket);
            pnl.SetFlowBreak(grdHareket, true);
            Dugme(pnl, "Listele", delegate { Sonuc("UstBilgiler", RaporListele()); });
            // Resets to a new report: the next Kaydet inserts, and the grid is emptied.
            Dugme(pnl, "Yeni", delegate { lstRapor.ClearSelected(); raporID = 0; SatirlariGoster(new List<HareketInfo>()); });
            Dugme(pnl, "Kaydet", RaporKaydet);
            // Deletes the report in raporID, which is 0 when none has been picked, and reloads the
            // list when no exception occurred.
            Dugme(pnl, "Sil", delegate { if (Calistir("Tanim.EvrakSil", () => new Tanim().EvrakSil(raporID))) RaporListele(); });
            lstRapor.SelectedIndexChanged += delegate { RaporGoster(lstRapor.SelectedItem as MerkezData.UstBilgi); };
            lstRapor.FormattingEnabled = true;
            lstRapor.Format += delegate(object sender, ListControlConvertEventArgs e)
            {
                MerkezData.UstBilgi ust = (MerkezData.UstBilgi)e.ListItem;
                // For a header with ID 7, register 2 and the description "Rapor", this shows "7
                // <short date>  Kasa 2  Rapor".
                e.Value = ust.ID + "  " + ust.EvrakTarihi.ToShortDateString() + "  Kasa " + ust.KasaNo + "  " + ust.Aciklama;
            };
        }

        private static NumericUpDown Sayi(int basamak)
        {
            return new NumericUpDown() { DecimalPlaces = basamak, Minimum = -100000000, Maximum = 100000000 };
        }

        private FlowLayoutPanel Sayfa(string baslik)
        {
            TabPage sayfa = new TabPage(baslik);
            // Top-down flow that wraps into a new column when the page is full; SetFlowBreak
            // forces that wrap after a list or grid.
            FlowLayoutPanel pnl = new FlowLayoutPanel() { Dock = DockStyle.Fill, FlowDirection = FlowDirection.TopDown, WrapContents = true };
            sayfa.Controls.Add(pnl);
            tabControl1.TabPages.Add(sayfa);
            return pnl;
        }

        private static void Alan(FlowLayoutPanel pnl, string etiket, Control kontrol)
        {
            kontrol.Width = 200;
            pnl.Controls.Add(new Label() { Text = etiket, AutoSize = true });
            pnl.Controls.Add(kontrol);
        }

        private static void Dugme(FlowLayoutPanel pnl, string baslik, Action islem)
        {
            Button btn = new Button() { Text = baslik, AutoSize = true };
            // Wrapped in a delegate, so the handler can be any parameterless method or lambda.
            btn.Click += delegate { islem(); };
            pnl.Controls.Add(btn);
        }

        private void Sonuc(string islem, object sonuc)
        {
            // The result is joined as text: a count shows as "MagazaInfo.GetListe: 3", a bool as
            // True or False.
            lblSonuc.Text = islem + ": " + sonuc;
        }

        private void BaglantiKaydet()
        {
            Session.Instance.SetValue(SettingValue.SqlServerName, txtSunucu.Text);
            Session.Instance.SetValue(SettingValue.SelectedDatabase, txtVeritabani.Text);
            // DropDownList with an initial selection, so the item is always "Sql" or "Windows".
            Session.Instance.SetValue(SettingValue.SecurityType, (string)cmbGuvenlik.SelectedItem);
            Session.Instance.SetValue(SettingValue.SqlPassword, txtSifre.Text);
            Session.Instance.SetValue(SettingValue.DatabasePathCe, txtCeYolu.Text);
            Sonuc("Session", "kaydedildi");
        }

        /// <summary>
        /// Runs a call on the database, such as a list reload. When the database cannot be reached
        /// it shows the message that Tanim.GetList shows, leaves the reloaded lists empty and
        /// returns 0.
        /// </summary>
        private static int Listele(Func<int> yukle, params ListControl[] listeler)
        {
            try
            {
                return yukle();
            }
            catch (Exception)
            {
                // Catches every exception, not only connection failures. The lists given lose
                // their DataSource, which empties them, as the tests check.
                foreach (ListControl liste in listeler)
                    liste.DataSource = null;
                MessageBox.Show("Lütfen Bağlantınızı Kontrol Ediniz");
                return 0;
            }
        }

        /// <summary>
        /// Runs a call that leaves a connection failure to its caller, as MagazaBilgiGonder,
        /// UstBilgiInfo.KaydetGuncelle and EvrakSil do, and shows its result. When the database
        /// cannot be reached it shows the list reloads' message and returns false.
        /// </summary>
        private bool Calistir(string islem, Func<bool> cagri)
        {
            // The delegate returns 1 whenever the call finishes, so Calistir is true for any
            // result the call gives, false as well. That bool only reaches the label; false comes
            // only from an exception.
            return Listele(delegate { Sonuc(islem, cagri()); return 1; }) == 1;
        }

        private int MagazaListele()
        {
            return Listele(delegate
            {
                var liste = new MagazaInfo().GetListe();
                lstMagaza.DataSource = liste;
                return liste.Count;
            }, lstMagaza);
        }

        private int KasiyerListele()
        {
            return Listele(delegate
            {
                // Stores load first, so the cashier's store can be picked; on failure both
                // controls are cleared.
                cmbKasiyerMagaza.DataSource = new MagazaInfo().GetListe();
                var liste = new KasiyerInfo().GetListe();
                lstKasiyer.DataSource = liste;
                return liste.Count;
            }, cmbKasiyerMagaza, lstKasiyer);
        }

        private int TanimListele()
        {
            var liste = new Tanim().GetList((byte)(EvrakTipi)cmbTip.SelectedItem);
            lstTanim.DataSource = liste;
            return liste.Count;
        }

        private void SatirlariGoster(List<HareketInfo> liste)
        {
            // Rows.Clear keeps the empty new row that the grid shows for typing.
            grdHareket.Rows.Clear();
            foreach (HareketInfo item in liste)
                grdHareket.Rows.Add(item.Tip, item.Sonuc);
        }

        private List<HareketInfo> SatirlariOku()
        {
            List<HareketInfo> liste = new List<HareketInfo>();
            foreach (DataGridViewRow satir in grdHareket.Rows)
                if (!satir.IsNewRow)
                    liste.Add(new HareketInfo() { Tip = Convert.ToByte(satir.Cells[0].Value), Sonuc = Convert.ToDecimal(satir.Cells[1].Value) });
            return liste;
        }

        private int RaporListele()
        {
            return Listele(delegate
            {
                // Filled first, because RaporGoster casts this DataSource to List<KasiyerInfo>
                // when a report is picked. lstRapor only gets items here, after it.
                cmbRaporKasiyer.DataSource = new KasiyerInfo().GetListe();
                using (KasaAlimEntities ety = new KasaAlimEntities())
                {
                    // ToList loads the headers before the context is disposed, so the list holds
                    // plain objects that need no open context.
                    lstRapor.DataSource = ety.UstBilgiler.OrderBy(x => x.EvrakTarihi).ToList();
                }
                return lstRapor.Items.Count;
            }, lstRapor, cmbRaporKasiyer);
        }

        /// <summary>
        /// Fills the report fields from a saved header and its lines, so saving replaces it.
        /// </summary>
        private void RaporGoster(MerkezData.UstBilgi ust)
        {
            // Null when the selection is cleared, as by Yeni; the fields keep their values.
            if (ust == null) return;
            raporID = ust.ID;
            cmbRaporKasiyer.SelectedItem = ((List<KasiyerInfo>)cmbRaporKasiyer.DataSource).FirstOrDefault(x => x.ID == ust.KasiyerID);
            dtpTarih.Value = ust.EvrakTarihi;
            // Setting Value throws when a stored figure lies outside the field's range of
            // -100000000 to 100000000.
            numKasaNo.Value = ust.KasaNo;
            numFisSayisi.Value = ust.FisSayisi;
            txtRaporAciklama.Text = ust.Aciklama;
            numZRapor.Value = (decimal)ust.ZRaporToplami;
            numFatura.Value = (decimal)ust.FaturaToplami;
            numKrediPos.Value = (decimal)ust.KrediPosToplami;
            numNakit.Value = (decimal)ust.NakitToplami;
            numGider.Value = (decimal)ust.GiderToplami;
            numKasaFarki.Value = (decimal)ust.KasaFarki;
            using (KasaAlimEntities ety = new KasaAlimEntities())
            {
                // ToList pulls the rows first, so the double-to-decimal cast and the HareketInfo
                // creation run in memory, not in the query. Only Sonuc is loaded into each line.
                SatirlariGoster(ety.Hareketler.Where(x => x.EvrakID == ust.ID).ToList().Select(x => new HareketInfo() { Sonuc = (decimal)x.Sonuc }).ToList());
            }
        }

        private void RaporKaydet()
        {
            KasiyerInfo ksy = cmbRaporKasiyer.SelectedItem as KasiyerInfo;
            UstBilgiInfo rapor = new UstBilgiInfo()
            {
                ID = raporID,
                Kasiyer = ksy,
                Magaza = ksy == null ? null : ksy.Magaza,
                EvrakTarih = dtpTarih.Value.Date,
                KasaNo = (int)numKasaNo.Value,
                FisSayisi = (int)numFisSayisi.Value,
                Aciklama = txtRaporAciklama.Text,
                ZRaporToplam = numZRapor.Value,
                FaturaToplam = numFatura.Value,
                KrediPosToplam = numKrediPos.Value,
                NakitToplam = numNakit.Value,
                GiderToplam = numGider.Value,
                KasaFarki = numKasaFarki.Value,
                HareketListesi = SatirlariOku()
            };
            // Reloads the list whenever the save did not throw.
            if (Calistir("UstBilgiInfo.KaydetGuncelle", rapor.KaydetGuncelle))
                RaporListele();
        }
    }
}
