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

End Class
