Partial Class Frm_Main
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents XtraTabbedMdiManager1 As DevExpress.XtraTabbedMdi.XtraTabbedMdiManager
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar2 As DevExpress.XtraBars.Bar
    Friend WithEvents BarLargeButtonItem1 As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents Bar3 As DevExpress.XtraBars.Bar
    Friend WithEvents btnGunlukIslemler As DevExpress.XtraBars.BarSubItem
    Friend WithEvents btnMerkezdenBilgiAlimi As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents btnKasalaraBilgiGonderimi As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents btnTeraziyeBilgiGonderimi As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents btnEtiketBasimi As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents BarLargeButtonItem6 As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents btnSatisGonderimi As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents btnAyarlar As DevExpress.XtraBars.BarSubItem
    Friend WithEvents btnGenelTanimlar As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents btnLisansGirisi As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents btnRaporlar As DevExpress.XtraBars.BarSubItem
    Friend WithEvents btnSatisRaporu As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents btnSiparisTahminRaporu As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents BarStaticItem1 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents btnBilgiAl As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents imageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnSatisGonder As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents btnKasayaBilgiGonder As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents btnTeraziyeBilgiGonder As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents btnEtiketBasAnaEkran As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents BarLargeButtonItem17 As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents btnHeaderKasaAlim As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents btnAlisIrsaliyeListesi As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents btnBayiSiparis As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents btnSubeSiparis As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents BarLargeButtonItem22 As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents btnSiparisGirisi As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarLargeButtonItem23 As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents btnIadeIrsaliye As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents btnSayimGirisi As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents btnKasaAlim As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents btnDepoSevkIade As DevExpress.XtraBars.BarLargeButtonItem

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_Main))
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.Bar2 = New DevExpress.XtraBars.Bar()
        Me.Bar3 = New DevExpress.XtraBars.Bar()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.imageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.XtraTabbedMdiManager1 = New DevExpress.XtraTabbedMdi.XtraTabbedMdiManager(Me.components)
        Me.btnGunlukIslemler = New DevExpress.XtraBars.BarSubItem()
        Me.btnMerkezdenBilgiAlimi = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.btnKasalaraBilgiGonderimi = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.btnTeraziyeBilgiGonderimi = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.btnEtiketBasimi = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.btnSatisGonderimi = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.btnCariGonder = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.btnKasiyer = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.btnFiyatDegisiklik = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.btnSayimGirisi = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.btnKasaAlim = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.btnSatisAktarim = New DevExpress.XtraBars.BarButtonItem()
        Me.BarLargeButtonItem6 = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.btnSiparisGirisi = New DevExpress.XtraBars.BarSubItem()
        Me.btnBayiSiparis = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.btnSubeSiparis = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.btnIadeIrsaliye = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.btnDepoSevkIade = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.btnToptanIrsaliye = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.btnAlisIadeIrsaliyesi = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.btnSatisIrsaliyesi = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.BarLargeButtonItem22 = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.BarLargeButtonItem23 = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.btnRaporlar = New DevExpress.XtraBars.BarSubItem()
        Me.btnSatisRaporu = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.btnSiparisTahminRaporu = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.btnAlisIrsaliyeListesi = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.BarLargeButtonItem1 = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.btnAyarlar = New DevExpress.XtraBars.BarSubItem()
        Me.btnGenelTanimlar = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.btnLisansGirisi = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.btnBayiSiparisDizayn = New DevExpress.XtraBars.BarButtonItem()
        Me.btnSubeSiparisDizayn = New DevExpress.XtraBars.BarButtonItem()
        Me.btnBayiIadeSiparis = New DevExpress.XtraBars.BarButtonItem()
        Me.btnDepoSevkIadePrint = New DevExpress.XtraBars.BarButtonItem()
        Me.btnAlisIrsaliyesiPrint = New DevExpress.XtraBars.BarButtonItem()
        Me.btnAlisIadeIrsaliyesiPrint = New DevExpress.XtraBars.BarButtonItem()
        Me.btnSatisIrsaliyesiPrint = New DevExpress.XtraBars.BarButtonItem()
        Me.btnBilgiAl = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.btnSatisGonder = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.btnKasayaBilgiGonder = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.btnTeraziyeBilgiGonder = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.btnEtiketBasAnaEkran = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.BarLargeButtonItem17 = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.btnHeaderKasaAlim = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.btnBayiSiparisHeader = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.btnSubeSiparisHeader = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.btnIadeIrsaliyeHeader = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.btnDepoSevkIadeHeader = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.BarStaticItem1 = New DevExpress.XtraBars.BarStaticItem()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar2, Me.Bar1, Me.Bar3})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Images = Me.imageList1
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.btnGunlukIslemler, Me.btnMerkezdenBilgiAlimi, Me.btnKasalaraBilgiGonderimi, Me.btnTeraziyeBilgiGonderimi, Me.btnEtiketBasimi, Me.btnSatisGonderimi, Me.btnCariGonder, Me.btnKasiyer, Me.btnFiyatDegisiklik, Me.btnSayimGirisi, Me.btnKasaAlim, Me.btnSatisAktarim, Me.BarLargeButtonItem6, Me.btnSiparisGirisi, Me.btnBayiSiparis, Me.btnSubeSiparis, Me.btnIadeIrsaliye, Me.btnDepoSevkIade, Me.btnToptanIrsaliye, Me.btnAlisIadeIrsaliyesi, Me.btnSatisIrsaliyesi, Me.BarLargeButtonItem22, Me.BarLargeButtonItem23, Me.btnRaporlar, Me.btnSatisRaporu, Me.btnSiparisTahminRaporu, Me.btnAlisIrsaliyeListesi, Me.BarLargeButtonItem1, Me.btnAyarlar, Me.btnGenelTanimlar, Me.btnLisansGirisi, Me.btnBayiSiparisDizayn, Me.btnSubeSiparisDizayn, Me.btnBayiIadeSiparis, Me.btnDepoSevkIadePrint, Me.btnAlisIrsaliyesiPrint, Me.btnAlisIadeIrsaliyesiPrint, Me.btnSatisIrsaliyesiPrint, Me.btnBilgiAl, Me.btnSatisGonder, Me.btnKasayaBilgiGonder, Me.btnTeraziyeBilgiGonder, Me.btnEtiketBasAnaEkran, Me.BarLargeButtonItem17, Me.btnHeaderKasaAlim, Me.btnBayiSiparisHeader, Me.btnSubeSiparisHeader, Me.btnIadeIrsaliyeHeader, Me.btnDepoSevkIadeHeader, Me.BarStaticItem1})
        Me.BarManager1.MainMenu = Me.Bar2
        Me.BarManager1.StatusBar = Me.Bar3
        Me.BarManager1.MaxItemId = 50
        '
        'Bar2
        '
        Me.Bar2.BarName = "Ana Menü"
        Me.Bar2.DockCol = 0
        Me.Bar2.DockRow = 0
        Me.Bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btnGunlukIslemler), New DevExpress.XtraBars.LinkPersistInfo(Me.btnSiparisGirisi), New DevExpress.XtraBars.LinkPersistInfo(Me.btnRaporlar), New DevExpress.XtraBars.LinkPersistInfo(Me.btnAyarlar)})
        Me.Bar2.OptionsBar.MultiLine = True
        Me.Bar2.OptionsBar.UseWholeRow = True
        Me.Bar2.Text = "Ana Menü"
        '
        'Bar1
        '
        Me.Bar1.BarName = "Araçlar"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 1
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btnBilgiAl), New DevExpress.XtraBars.LinkPersistInfo(Me.btnSatisGonder), New DevExpress.XtraBars.LinkPersistInfo(Me.btnKasayaBilgiGonder), New DevExpress.XtraBars.LinkPersistInfo(Me.btnTeraziyeBilgiGonder), New DevExpress.XtraBars.LinkPersistInfo(Me.btnEtiketBasAnaEkran), New DevExpress.XtraBars.LinkPersistInfo(Me.BarLargeButtonItem17), New DevExpress.XtraBars.LinkPersistInfo(Me.btnHeaderKasaAlim), New DevExpress.XtraBars.LinkPersistInfo(Me.btnBayiSiparisHeader), New DevExpress.XtraBars.LinkPersistInfo(Me.btnSubeSiparisHeader), New DevExpress.XtraBars.LinkPersistInfo(Me.btnIadeIrsaliyeHeader), New DevExpress.XtraBars.LinkPersistInfo(Me.btnDepoSevkIadeHeader)})
        Me.Bar1.Text = "Araçlar"
        '
        'Bar3
        '
        Me.Bar3.BarName = "Durum"
        Me.Bar3.DockCol = 0
        Me.Bar3.DockRow = 0
        Me.Bar3.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.Bar3.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarStaticItem1)})
        Me.Bar3.OptionsBar.DrawDragBorder = False
        Me.Bar3.OptionsBar.UseWholeRow = True
        Me.Bar3.Text = "Durum"
        '
        'btnGunlukIslemler
        '
        Me.btnGunlukIslemler.Caption = "Günlük İşlemler"
        Me.btnGunlukIslemler.Id = 0
        Me.btnGunlukIslemler.Name = "btnGunlukIslemler"
        Me.btnGunlukIslemler.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btnMerkezdenBilgiAlimi), New DevExpress.XtraBars.LinkPersistInfo(Me.btnKasalaraBilgiGonderimi), New DevExpress.XtraBars.LinkPersistInfo(Me.btnTeraziyeBilgiGonderimi), New DevExpress.XtraBars.LinkPersistInfo(Me.btnEtiketBasimi), New DevExpress.XtraBars.LinkPersistInfo(Me.btnSatisGonderimi), New DevExpress.XtraBars.LinkPersistInfo(Me.btnCariGonder), New DevExpress.XtraBars.LinkPersistInfo(Me.btnKasiyer), New DevExpress.XtraBars.LinkPersistInfo(Me.btnFiyatDegisiklik), New DevExpress.XtraBars.LinkPersistInfo(Me.btnSayimGirisi), New DevExpress.XtraBars.LinkPersistInfo(Me.btnKasaAlim), New DevExpress.XtraBars.LinkPersistInfo(Me.btnSatisAktarim), New DevExpress.XtraBars.LinkPersistInfo(Me.BarLargeButtonItem6)})
        '
        'btnMerkezdenBilgiAlimi
        '
        Me.btnMerkezdenBilgiAlimi.Caption = "Merkezden Bilgi Alımı"
        Me.btnMerkezdenBilgiAlimi.Id = 1
        Me.btnMerkezdenBilgiAlimi.Name = "btnMerkezdenBilgiAlimi"
        '
        'btnKasalaraBilgiGonderimi
        '
        Me.btnKasalaraBilgiGonderimi.Caption = "Kasalara Bilgi Gönderimi"
        Me.btnKasalaraBilgiGonderimi.Id = 2
        Me.btnKasalaraBilgiGonderimi.Name = "btnKasalaraBilgiGonderimi"
        '
        'btnTeraziyeBilgiGonderimi
        '
        Me.btnTeraziyeBilgiGonderimi.Caption = "Teraziye Bilgi Gönderimi"
        Me.btnTeraziyeBilgiGonderimi.Id = 3
        Me.btnTeraziyeBilgiGonderimi.Name = "btnTeraziyeBilgiGonderimi"
        '
        'btnEtiketBasimi
        '
        Me.btnEtiketBasimi.Caption = "Etiket Basımı"
        Me.btnEtiketBasimi.Id = 4
        Me.btnEtiketBasimi.Name = "btnEtiketBasimi"
        '
        'btnSatisGonderimi
        '
        Me.btnSatisGonderimi.Caption = "Satış Gönderimi"
        Me.btnSatisGonderimi.Id = 5
        Me.btnSatisGonderimi.Name = "btnSatisGonderimi"
        '
        'btnCariGonder
        '
        Me.btnCariGonder.Caption = "Kasaya Cari Gönder"
        Me.btnCariGonder.Id = 6
        Me.btnCariGonder.Name = "btnCariGonder"
        '
        'btnKasiyer
        '
        Me.btnKasiyer.Caption = "Kasiyer Tanımları"
        Me.btnKasiyer.Id = 7
        Me.btnKasiyer.Name = "btnKasiyer"
        '
        'btnFiyatDegisiklik
        '
        Me.btnFiyatDegisiklik.Caption = "Fiyat Değişikliği"
        Me.btnFiyatDegisiklik.Id = 8
        Me.btnFiyatDegisiklik.Name = "btnFiyatDegisiklik"
        '
        'btnSayimGirisi
        '
        Me.btnSayimGirisi.Caption = "Sayım Girişi"
        Me.btnSayimGirisi.Id = 9
        Me.btnSayimGirisi.Name = "btnSayimGirisi"
        '
        'btnKasaAlim
        '
        Me.btnKasaAlim.Caption = "Kasa Alım"
        Me.btnKasaAlim.Id = 10
        Me.btnKasaAlim.Name = "btnKasaAlim"
        '
        'btnSatisAktarim
        '
        Me.btnSatisAktarim.Caption = "Satış Aktarım"
        Me.btnSatisAktarim.Id = 11
        Me.btnSatisAktarim.Name = "btnSatisAktarim"
        '
        'BarLargeButtonItem6
        '
        Me.BarLargeButtonItem6.Caption = "BarLargeButtonItem6"
        Me.BarLargeButtonItem6.Id = 12
        Me.BarLargeButtonItem6.Name = "BarLargeButtonItem6"
        Me.BarLargeButtonItem6.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'btnSiparisGirisi
        '
        Me.btnSiparisGirisi.Caption = "Sipariş Girişi"
        Me.btnSiparisGirisi.Id = 13
        Me.btnSiparisGirisi.Name = "btnSiparisGirisi"
        Me.btnSiparisGirisi.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btnBayiSiparis), New DevExpress.XtraBars.LinkPersistInfo(Me.btnSubeSiparis), New DevExpress.XtraBars.LinkPersistInfo(Me.btnIadeIrsaliye), New DevExpress.XtraBars.LinkPersistInfo(Me.btnDepoSevkIade), New DevExpress.XtraBars.LinkPersistInfo(Me.btnToptanIrsaliye), New DevExpress.XtraBars.LinkPersistInfo(Me.btnAlisIadeIrsaliyesi), New DevExpress.XtraBars.LinkPersistInfo(Me.btnSatisIrsaliyesi), New DevExpress.XtraBars.LinkPersistInfo(Me.BarLargeButtonItem22), New DevExpress.XtraBars.LinkPersistInfo(Me.BarLargeButtonItem23)})
        '
        'btnBayiSiparis
        '
        Me.btnBayiSiparis.Caption = "Firma Sipariş"
        Me.btnBayiSiparis.Id = 14
        Me.btnBayiSiparis.Name = "btnBayiSiparis"
        '
        'btnSubeSiparis
        '
        Me.btnSubeSiparis.Caption = "Şube Sipariş"
        Me.btnSubeSiparis.Id = 15
        Me.btnSubeSiparis.Name = "btnSubeSiparis"
        '
        'btnIadeIrsaliye
        '
        Me.btnIadeIrsaliye.Caption = "İade Sipariş"
        Me.btnIadeIrsaliye.Id = 16
        Me.btnIadeIrsaliye.Name = "btnIadeIrsaliye"
        '
        'btnDepoSevkIade
        '
        Me.btnDepoSevkIade.Caption = "Depo Sevk İade"
        Me.btnDepoSevkIade.Id = 17
        Me.btnDepoSevkIade.Name = "btnDepoSevkIade"
        '
        'btnToptanIrsaliye
        '
        Me.btnToptanIrsaliye.Caption = "Alış İrsaliyesi"
        Me.btnToptanIrsaliye.Id = 18
        Me.btnToptanIrsaliye.Name = "btnToptanIrsaliye"
        '
        'btnAlisIadeIrsaliyesi
        '
        Me.btnAlisIadeIrsaliyesi.Caption = "Alış İade İrsaliyesi"
        Me.btnAlisIadeIrsaliyesi.Id = 19
        Me.btnAlisIadeIrsaliyesi.Name = "btnAlisIadeIrsaliyesi"
        '
        'btnSatisIrsaliyesi
        '
        Me.btnSatisIrsaliyesi.Caption = "Satış İrsaliyesi"
        Me.btnSatisIrsaliyesi.Id = 20
        Me.btnSatisIrsaliyesi.Name = "btnSatisIrsaliyesi"
        '
        'BarLargeButtonItem22
        '
        Me.BarLargeButtonItem22.Caption = "Günlük Sipariş Girişi"
        Me.BarLargeButtonItem22.Id = 21
        Me.BarLargeButtonItem22.Name = "BarLargeButtonItem22"
        '
        'BarLargeButtonItem23
        '
        Me.BarLargeButtonItem23.Caption = "BarLargeButtonItem23"
        Me.BarLargeButtonItem23.Id = 22
        Me.BarLargeButtonItem23.Name = "BarLargeButtonItem23"
        Me.BarLargeButtonItem23.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'btnRaporlar
        '
        Me.btnRaporlar.Caption = "Raporlar"
        Me.btnRaporlar.Id = 23
        Me.btnRaporlar.Name = "btnRaporlar"
        Me.btnRaporlar.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btnSatisRaporu), New DevExpress.XtraBars.LinkPersistInfo(Me.btnSiparisTahminRaporu), New DevExpress.XtraBars.LinkPersistInfo(Me.btnAlisIrsaliyeListesi), New DevExpress.XtraBars.LinkPersistInfo(Me.BarLargeButtonItem1)})
        '
        'btnSatisRaporu
        '
        Me.btnSatisRaporu.Caption = "Satış Raporu"
        Me.btnSatisRaporu.Id = 24
        Me.btnSatisRaporu.Name = "btnSatisRaporu"
        '
        'btnSiparisTahminRaporu
        '
        Me.btnSiparisTahminRaporu.Caption = "Sipariş Tahmin Raporu"
        Me.btnSiparisTahminRaporu.Id = 25
        Me.btnSiparisTahminRaporu.Name = "btnSiparisTahminRaporu"
        '
        'btnAlisIrsaliyeListesi
        '
        Me.btnAlisIrsaliyeListesi.Caption = "Alış İrsaliye Listesi"
        Me.btnAlisIrsaliyeListesi.Id = 26
        Me.btnAlisIrsaliyeListesi.Name = "btnAlisIrsaliyeListesi"
        '
        'BarLargeButtonItem1
        '
        Me.BarLargeButtonItem1.Caption = "BarLargeButtonItem1"
        Me.BarLargeButtonItem1.Id = 27
        Me.BarLargeButtonItem1.Name = "BarLargeButtonItem1"
        Me.BarLargeButtonItem1.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'btnAyarlar
        '
        Me.btnAyarlar.Caption = "Ayarlar"
        Me.btnAyarlar.Id = 28
        Me.btnAyarlar.Name = "btnAyarlar"
        Me.btnAyarlar.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btnGenelTanimlar), New DevExpress.XtraBars.LinkPersistInfo(Me.btnLisansGirisi), New DevExpress.XtraBars.LinkPersistInfo(Me.btnBayiSiparisDizayn), New DevExpress.XtraBars.LinkPersistInfo(Me.btnSubeSiparisDizayn), New DevExpress.XtraBars.LinkPersistInfo(Me.btnBayiIadeSiparis), New DevExpress.XtraBars.LinkPersistInfo(Me.btnDepoSevkIadePrint), New DevExpress.XtraBars.LinkPersistInfo(Me.btnAlisIrsaliyesiPrint), New DevExpress.XtraBars.LinkPersistInfo(Me.btnAlisIadeIrsaliyesiPrint), New DevExpress.XtraBars.LinkPersistInfo(Me.btnSatisIrsaliyesiPrint)})
        '
        'btnGenelTanimlar
        '
        Me.btnGenelTanimlar.Caption = "Genel Tanımlar"
        Me.btnGenelTanimlar.Id = 29
        Me.btnGenelTanimlar.Name = "btnGenelTanimlar"
        '
        'btnLisansGirisi
        '
        Me.btnLisansGirisi.Caption = "Lisans Girişi"
        Me.btnLisansGirisi.Id = 30
        Me.btnLisansGirisi.Name = "btnLisansGirisi"
        '
        'btnBayiSiparisDizayn
        '
        Me.btnBayiSiparisDizayn.Caption = "Firma Sipariş Dizaynı"
        Me.btnBayiSiparisDizayn.Id = 31
        Me.btnBayiSiparisDizayn.Name = "btnBayiSiparisDizayn"
        Me.btnBayiSiparisDizayn.Tag = CInt(EvrakTipi.BayiSiparis)
        '
        'btnSubeSiparisDizayn
        '
        Me.btnSubeSiparisDizayn.Caption = "Şube Sipariş Dizaynı"
        Me.btnSubeSiparisDizayn.Id = 32
        Me.btnSubeSiparisDizayn.Name = "btnSubeSiparisDizayn"
        Me.btnSubeSiparisDizayn.Tag = CInt(EvrakTipi.SubeSiparis)
        '
        'btnBayiIadeSiparis
        '
        Me.btnBayiIadeSiparis.Caption = "İade Sipariş Dizaynı"
        Me.btnBayiIadeSiparis.Id = 33
        Me.btnBayiIadeSiparis.Name = "btnBayiIadeSiparis"
        Me.btnBayiIadeSiparis.Tag = CInt(EvrakTipi.BayiIadeSiparis)
        '
        'btnDepoSevkIadePrint
        '
        Me.btnDepoSevkIadePrint.Caption = "Depo Sevk İade Dizaynı"
        Me.btnDepoSevkIadePrint.Id = 34
        Me.btnDepoSevkIadePrint.Name = "btnDepoSevkIadePrint"
        Me.btnDepoSevkIadePrint.Tag = CInt(EvrakTipi.DepoSevkIade)
        '
        'btnAlisIrsaliyesiPrint
        '
        Me.btnAlisIrsaliyesiPrint.Caption = "Alış İrsaliyesi Dizaynı"
        Me.btnAlisIrsaliyesiPrint.Id = 35
        Me.btnAlisIrsaliyesiPrint.Name = "btnAlisIrsaliyesiPrint"
        Me.btnAlisIrsaliyesiPrint.Tag = CInt(EvrakTipi.AlisIrsaliyesi)
        '
        'btnAlisIadeIrsaliyesiPrint
        '
        Me.btnAlisIadeIrsaliyesiPrint.Caption = "Alış İade İrsaliyesi Dizaynı"
        Me.btnAlisIadeIrsaliyesiPrint.Id = 36
        Me.btnAlisIadeIrsaliyesiPrint.Name = "btnAlisIadeIrsaliyesiPrint"
        Me.btnAlisIadeIrsaliyesiPrint.Tag = CInt(EvrakTipi.AlisIadeIrsaliyesi)
        '
        'btnSatisIrsaliyesiPrint
        '
        Me.btnSatisIrsaliyesiPrint.Caption = "Satış İrsaliyesi Dizaynı"
        Me.btnSatisIrsaliyesiPrint.Id = 37
        Me.btnSatisIrsaliyesiPrint.Name = "btnSatisIrsaliyesiPrint"
        Me.btnSatisIrsaliyesiPrint.Tag = CInt(EvrakTipi.SatisIrsaliyesi)
        '
        'btnBilgiAl
        '
        Me.btnBilgiAl.Caption = "Bilgi Al"
        Me.btnBilgiAl.Id = 38
        Me.btnBilgiAl.Name = "btnBilgiAl"
        '
        'btnSatisGonder
        '
        Me.btnSatisGonder.Caption = "Satış Gönder"
        Me.btnSatisGonder.Id = 39
        Me.btnSatisGonder.Name = "btnSatisGonder"
        '
        'btnKasayaBilgiGonder
        '
        Me.btnKasayaBilgiGonder.Caption = "Kasaya Gönder"
        Me.btnKasayaBilgiGonder.Id = 40
        Me.btnKasayaBilgiGonder.Name = "btnKasayaBilgiGonder"
        '
        'btnTeraziyeBilgiGonder
        '
        Me.btnTeraziyeBilgiGonder.Caption = "Teraziye Gönder"
        Me.btnTeraziyeBilgiGonder.Id = 41
        Me.btnTeraziyeBilgiGonder.Name = "btnTeraziyeBilgiGonder"
        '
        'btnEtiketBasAnaEkran
        '
        Me.btnEtiketBasAnaEkran.Caption = "Etiket Bas"
        Me.btnEtiketBasAnaEkran.Id = 42
        Me.btnEtiketBasAnaEkran.Name = "btnEtiketBasAnaEkran"
        '
        'BarLargeButtonItem17
        '
        Me.BarLargeButtonItem17.Caption = "Ayarlar"
        Me.BarLargeButtonItem17.Id = 43
        Me.BarLargeButtonItem17.Name = "BarLargeButtonItem17"
        '
        'btnHeaderKasaAlim
        '
        Me.btnHeaderKasaAlim.Caption = "Kasa Alım"
        Me.btnHeaderKasaAlim.Id = 44
        Me.btnHeaderKasaAlim.Name = "btnHeaderKasaAlim"
        '
        'btnBayiSiparisHeader
        '
        Me.btnBayiSiparisHeader.Caption = "Firma Sipariş"
        Me.btnBayiSiparisHeader.Id = 45
        Me.btnBayiSiparisHeader.Name = "btnBayiSiparisHeader"
        '
        'btnSubeSiparisHeader
        '
        Me.btnSubeSiparisHeader.Caption = "Şube Sipariş"
        Me.btnSubeSiparisHeader.Id = 46
        Me.btnSubeSiparisHeader.Name = "btnSubeSiparisHeader"
        '
        'btnIadeIrsaliyeHeader
        '
        Me.btnIadeIrsaliyeHeader.Caption = "İade Sipariş"
        Me.btnIadeIrsaliyeHeader.Id = 47
        Me.btnIadeIrsaliyeHeader.Name = "btnIadeIrsaliyeHeader"
        '
        'btnDepoSevkIadeHeader
        '
        Me.btnDepoSevkIadeHeader.Caption = "Depo Sevk İade"
        Me.btnDepoSevkIadeHeader.Id = 48
        Me.btnDepoSevkIadeHeader.Name = "btnDepoSevkIadeHeader"
        '
        'BarStaticItem1
        '
        Me.BarStaticItem1.Caption = ""
        Me.BarStaticItem1.Id = 49
        Me.BarStaticItem1.Name = "BarStaticItem1"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        '
        'imageList1
        '
        Me.imageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.imageList1.ImageSize = New System.Drawing.Size(32, 32)
        '
        'PictureBox1
        '
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox1.TabStop = False
        '
        'Timer2
        '
        Me.Timer2.Enabled = True
        Me.Timer2.Interval = 30000
        '
        'XtraTabbedMdiManager1
        '
        Me.XtraTabbedMdiManager1.MdiParent = Me
        '
        'Frm_Main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1024, 600)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.IsMdiContainer = True
        Me.Name = "Frm_Main"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Smart Office"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
