' Part of the main form that routes menu and ribbon clicks to the program's other forms: label
' printing, sales sending, reports, settings, licence entry, and sending product data to scales
' and cash registers. Scale and register sends work through shared form fields. TeraziTipi and
' Terazi_Yolu, or Kasa_Tipi, Kasa_yolu and Kasa_Kod, are set from each saved device definition and
' then read by TeraziFormu or KasayaBilgiGonder, so they must be assigned before those calls.
' After a send succeeds, a row is written through UzakServis into SMARTOFFICE_AKTARIM_BILGISI,
' with islem_tipi 2 for scales and 1 for registers. The AKTARIM table on the register database
' holds a per-store flag: the background scale send reads it, and the price-check prompt writes
' it.
Imports System
Imports SmartOfficeEngine
Imports System.Data.SqlClient
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors.Controls
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.Collections.Generic
Imports System.Threading
Partial Public Class Frm_Main
    Inherits DevExpress.XtraEditors.XtraForm

#Region " SYSTEM MENU ITEMS"
#Region "SubItems"
#Region "Kullanici Yoneticisine Git"

#End Region
#Region "Login Degistir"

#End Region
#Region "Yenile"

#End Region
#Region "Kullanıcı Girişi"

#End Region
#Region "Kullanıcı Tanımları"

#End Region
#Region "Ana Ekrana Dön"

#End Region
#Region "Bilgisayar Bilgileri"

#End Region


#Region "Genel Tanımlar"

#End Region
#Region "Ön Tanımlı Değerler"

#End Region
#Region "Sütün Gizle/Göster"

#End Region
#Region "Döviz Kurları"

#End Region
#Region "Font Seç"


#End Region
#Region "Et+ İlave"

#End Region
#Region "Etiket Bilgileri Gönder"

#End Region
#Region "Kasaya Bilgi Gönder"

#End Region
#Region "Tarazıya Bilgi Gönder"

#End Region
#Region "Etiket Bas"

#End Region
#Region "Geçici Depo"

#End Region
#Region "Geçici Depo 2"

#End Region
#Region "Geçici Depo 3"


#End Region
#Region "Etiket Şablonu"

#End Region
#Region "Fiyat Bakimi"

#End Region
#Region "Tedarikçi Fiyat Kontrol"

#End Region
#Region "Fiyat Geçmişi"

#End Region
#Region "Turn Around"

#End Region
#Region "Kategori Değişikliği"

#End Region
#Region "Reyon Tablosu"

#End Region
#Region "Reyon Bilgileri"

#End Region
#Region "Otomatik Sipariş Bilgileri"

#End Region
#Region "Şube Siparis Bilgileri"

#End Region
#Region "Mal Kabul Sayım"

#End Region
#Region "Lisans Giriş"

#End Region
#Region "Statü Sipariş Raporu"

#End Region
#Region "Siparis Kabul"

#End Region

#End Region


#Region "Aktarim"


#End Region

#End Region

    ''' <summary>
    ''' The scale sender for the current TeraziTipi and Terazi_Yolu. Each scale type maps to the
    ''' matching Frm_Scale_Send type; any unmatched value falls back to preBaskul.
    ''' </summary>
    Private Function TeraziFormu() As Frm_Scale_Send
        ' The choice depends on the TeraziTipi value at call time. Callers that loop over several
        ' saved scales must set TeraziTipi and Terazi_Yolu before each call. The returned form is
        ' neither shown nor configured here; each caller sets its options and shows it.
        Dim FrmTerazi As Frm_Scale_Send
        If TeraziTipi = TeraziTip.ishida Then
            FrmTerazi = New Frm_Scale_Send(Local_Database_Name, Terazi_Yolu, Depo_Kod, Frm_Scale_Send.TeraziTip.ISHIDA, BarkodMaskesi)

        ElseIf TeraziTipi = TeraziTip.cas Then
            FrmTerazi = New Frm_Scale_Send(Local_Database_Name, Terazi_Yolu, Depo_Kod, Frm_Scale_Send.TeraziTip.CAS, BarkodMaskesi)
        ElseIf TeraziTipi = TeraziTip.Zebra Then
            FrmTerazi = New Frm_Scale_Send(Local_Database_Name, Terazi_Yolu, Depo_Kod, Frm_Scale_Send.TeraziTip.Zebra, BarkodMaskesi)
        ElseIf TeraziTipi = TeraziTip.caslp Then
            FrmTerazi = New Frm_Scale_Send(Local_Database_Name, Terazi_Yolu, Depo_Kod, Frm_Scale_Send.TeraziTip.caslp, BarkodMaskesi)
        ElseIf TeraziTipi = TeraziTip.caslpII Then
            FrmTerazi = New Frm_Scale_Send(Local_Database_Name, Terazi_Yolu, Depo_Kod, Frm_Scale_Send.TeraziTip.caslpII, BarkodMaskesi)
        Else
            FrmTerazi = New Frm_Scale_Send(Local_Database_Name, Terazi_Yolu, Depo_Kod, Frm_Scale_Send.TeraziTip.preBaskul, BarkodMaskesi)
        End If
        Return FrmTerazi
    End Function

    ''' <summary>
    ''' Manual scale send for the single scale held in the current fields. A log row is written only
    ''' when the dialog returns OK and the form reports no error. A cancelled or failed send leaves
    ''' no record.
    ''' </summary>
    Private Sub TeraziyeBilgiGonder()

        Dim FrmTerazi As Frm_Scale_Send = TeraziFormu()
        FrmTerazi.StartPosition = FormStartPosition.CenterScreen
        FrmTerazi.WindowState = FormWindowState.Normal
        If FrmTerazi.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Try
                If FrmTerazi.HataVerdi = False Then

                    UzakServis.Url = Servis_Url
                    ' The whole INSERT is passed as an N'...' literal to sp_executesql, so the
                    ' date literal's quotes are doubled. The timestamp is joined from Now's parts
                    ' without zero padding, so a month or minute below ten appears as a single
                    ' digit. GonderilenKayitSayisi becomes kayit_sayisi.
                    UzakServis.ExecuteString(Sql_Server, Database_Name, String.Format("exec sp_executesql N'INSERT INTO SMARTOFFICE_AKTARIM_BILGISI " & _
                       " (tarih, depo_no, kayit_sayisi,islem_tipi) " & _
                       " VALUES " & _
                       "    (CONVERT(DATETIME, ''{0}'', 102), {1}, {2},2)'", String.Concat(Now.Year, "-", Now.Month, "-", Now.Day, " ", Now.Hour, ":", Now.Minute, ":", Now.Second), Depo_Kod, FrmTerazi.GonderilenKayitSayisi))

                End If
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

        End If
    End Sub

    Private Sub btnEtiketBasimi_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnEtiketBasimi.ItemClick
        EtiketBasim()
    End Sub
    ''' <summary>
    ''' Fills the label form from the form's settings: store code, the ETIKET table of AyarDs, VAT
    ''' order, printer path and print quantity. It also sets a temp.etk work file in the program's
    ''' startup folder.
    ''' </summary>
    Private Sub EtiketBasim()

            Dim frmEtiket As New Frm_Etiket
            frmEtiket._Depo_No = Depo_Kod
            frmEtiket.EtiketDs = AyarDs.Tables("ETIKET")
            frmEtiket.KdvSiralamasi = KdvSiralamasi
            frmEtiket.exePath = Application.StartupPath
            frmEtiket._Temp_etk_file_path = Application.StartupPath & "\temp.etk"
            frmEtiket._Etiket_Yol = Yazici_Yolu
            frmEtiket._Yazdirma_Miktari = Etiket_Miktari
            frmEtiket._Database_File = Local_Database_Name
            frmEtiket.StartPosition = FormStartPosition.CenterScreen
            frmEtiket.WindowState = FormWindowState.Normal
            ' Show is non-modal, so the main form stays usable while labels are printed, and
            ' several label windows can be open at once.
            frmEtiket.Show()

    End Sub

    Private Sub btnSatisGonderimi_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnSatisGonderimi.ItemClick
        SatisGonder()

    End Sub
    ''' <summary>
    ''' autoSend goes straight to the FrmSaleSend constructor. Menu clicks pass False and the timer
    ''' passes True. The modal dialog blocks this form until it closes.
    ''' </summary>
    Private Sub SatisGonder(Optional autoSend As Boolean = False)
        Dim frmSatisGonder As New FrmSaleSend(autoSend)
        frmSatisGonder.StartPosition = FormStartPosition.CenterScreen
        frmSatisGonder.WindowState = FormWindowState.Normal
        frmSatisGonder.ShowDialog(Me)
    End Sub
    ''' <summary>
    ''' Scale send driven by tarih and tumbilgi rather than by the user. It runs only when the store
    ''' has AKTARIM rows whose TeraziyeBilgiGonder flag is still 0. It either loops over the scales
    ''' saved in Terazi.bin, or uses the current fields when none are saved.
    ''' </summary>
    Private Sub AsenkronTeraziyeBilgiGonder(ByVal tumbilgi As Boolean, ByVal tarih As Date)

        BinarySerialization.DosyaAdi = "Terazi.bin"
        Dim KayitliTeraziler As List(Of SerializeParmss.TeraziTanim) = BinarySerialization.Deserialize()
        ' A Nothing result (no file saved yet) starts an empty list, as the settings forms do.
        If KayitliTeraziler Is Nothing Then KayitliTeraziler = New List(Of SerializeParmss.TeraziTanim)
        Using sqlConnection1 As New Data.SqlClient.SqlConnection(Settings.Instance.GetSqlConnKasa)
            sqlConnection1.Open()
            Using cmd As New Data.SqlClient.SqlCommand
                ' Counts this store's pending rows, that is, rows not yet marked as sent to the
                ' scales. With a result of 0 nothing is sent, logged or updated.
                cmd.CommandText = "SELECT ISNULL( COUNT(*),0) FROM AKTARIM WHERE  (MagazaNo = @depo) and (TeraziyeBilgiGonder=0)"
                cmd.Connection = sqlConnection1
                cmd.Parameters.AddWithValue("@depo", Depo_Kod)
                Dim bekleyenSayisi As Integer = CInt(cmd.ExecuteScalar)
                If bekleyenSayisi > 0 Then
                    If KayitliTeraziler.Count > 0 Then
                        Dim hata As Boolean
                        Try
                            ' Each pass overwrites the shared TeraziTipi and Terazi_Yolu fields,
                            ' so after the loop they hold the last saved scale's values.
                            For i = 0 To KayitliTeraziler.Count - 1

                                TeraziTipi = CInt(KayitliTeraziler.Item(i).Tip)
                                Terazi_Yolu = KayitliTeraziler.Item(i).DosyaYolu
                                Dim FrmTerazi As Frm_Scale_Send = TeraziFormu()
                                FrmTerazi.YardimciProgram = KayitliTeraziler.Item(i).YardimciProgram
                                FrmTerazi.StartPosition = FormStartPosition.CenterScreen
                                FrmTerazi.WindowState = FormWindowState.Normal
                                FrmTerazi.Tarih = tarih
                                ' Asenkron, Tarih and TumBilgi are set before ShowDialog so the
                                ' scale form can act on them when it opens. Their effect lies
                                ' inside Frm_Scale_Send.
                                FrmTerazi.Asenkron = True
                                FrmTerazi.TumBilgi = tumbilgi

                                FrmTerazi.ShowDialog(Me)
                                ' OrElse keeps hata True once any scale fails. For example, with
                                ' two scales where only the first reports an error, the second is
                                ' still sent and logged, but hata stays True and the store's rows
                                ' are not marked.
                                hata = hata OrElse FrmTerazi.HataVerdi
                                Try
                                    If FrmTerazi.HataVerdi = False Then
                                        UzakServis.Url = Servis_Url
                                        ' One log row is written per scale that succeeded, each
                                        ' holding that scale's own record count. An exception here
                                        ' is shown and the loop goes on, because it is caught by
                                        ' the inner Try.
                                        UzakServis.ExecuteString(Sql_Server, Database_Name, String.Format("exec sp_executesql N'INSERT INTO SMARTOFFICE_AKTARIM_BILGISI " & _
                                           " (tarih, depo_no, kayit_sayisi,islem_tipi) " & _
                                           " VALUES " & _
                                           "    (CONVERT(DATETIME, ''{0}'', 102), {1}, {2},2)'", String.Concat(Now.Year, "-", Now.Month, "-", Now.Day, " ", Now.Hour, ":", Now.Minute, ":", Now.Second), Depo_Kod, FrmTerazi.GonderilenKayitSayisi))
                                    End If
                                Catch ex As Exception
                                    MsgBox(ex.Message)
                                End Try

                            Next

                        Catch ex As Exception
                            hata = True
                            MsgBox(ex.Message)
                        End Try
                        ' Every row of the store is marked as sent only when no scale reported an
                        ' error and the loop did not throw; otherwise the next run sends again.
                        If Not hata Then
                            cmd.CommandText = "UPDATE  AKTARIM SET TeraziyeBilgiGonder =1 WHERE (MagazaNo = @depo)"
                            cmd.ExecuteNonQuery()
                        End If

                    Else
                        ' With no saved scales, the current TeraziTipi and Terazi_Yolu fields are
                        ' used.
                        Dim FrmTerazi As Frm_Scale_Send = TeraziFormu()
                        FrmTerazi.StartPosition = FormStartPosition.CenterScreen
                        FrmTerazi.WindowState = FormWindowState.Normal
                        FrmTerazi.Tarih = tarih
                        FrmTerazi.Asenkron = True
                        FrmTerazi.TumBilgi = tumbilgi

                        FrmTerazi.ShowDialog(Me)
                        '*MAGAZA NO*
                        If FrmTerazi.HataVerdi = False Then
                            ' In this branch the flag update runs before the log insert and
                            ' outside any Try. A failed log insert therefore does not undo the
                            ' mark, and an exception from the UPDATE leaves this method without
                            ' writing the log.
                            cmd.CommandText = "UPDATE  AKTARIM SET TeraziyeBilgiGonder =1 WHERE (MagazaNo = @depo)"
                            cmd.ExecuteNonQuery()
                        End If
                        Try
                            If FrmTerazi.HataVerdi = False Then
                                UzakServis.Url = Servis_Url
                                UzakServis.ExecuteString(Sql_Server, Database_Name, String.Format("exec sp_executesql N'INSERT INTO SMARTOFFICE_AKTARIM_BILGISI " & _
                                   " (tarih, depo_no, kayit_sayisi,islem_tipi) " & _
                                   " VALUES " & _
                                   "    (CONVERT(DATETIME, ''{0}'', 102), {1}, {2},2)'", String.Concat(Now.Year, "-", Now.Month, "-", Now.Day, " ", Now.Hour, ":", Now.Minute, ":", Now.Second), Depo_Kod, FrmTerazi.GonderilenKayitSayisi))
                            End If
                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try

                    End If
                End If

            End Using
        End Using

    End Sub

    ''' <summary>
    ''' Asks the user whether prices were checked at the registers and at the scales. The store's
    ''' AKTARIM flags are written only if at least one answer is Yes.
    ''' </summary>
    Private Sub GonderildiControl()
        Dim kasa As Boolean = False
        Dim terazi As Boolean = False
        If MessageBox.Show("Kasalardan Fiyat Kontrolü Yapıldımı?", "Uyarı",
                       MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
            kasa = True
        End If
        ' Blocks the UI thread for one second between the two prompts.
        Thread.Sleep(1000)
        If MessageBox.Show("Terazilerde Fiyat Kontrolü Yapıldımı?", "Uyarı",
                       MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then

            terazi = True
        End If
        If kasa Or terazi Then

            ' Convert.ToByte turns True into 1 and False into 0. Both columns are always written
            ' together, so answering Yes, No sets KasaBilgiGonder to 1 and TeraziyeBilgiGonder to
            ' 0 in the same update.
            KasaTeraziDurumGuncelle(Convert.ToByte(kasa), Convert.ToByte(terazi), "")
        End If
    End Sub

    ''' <summary>
    ''' Updates every AKTARIM row of the current store in one statement, setting both send flags and
    ''' Durum. The values are passed as parameters, and the connection and command are disposed by
    ''' the Using blocks.
    ''' </summary>
    Private Sub KasaTeraziDurumGuncelle(kasa As Byte, terazi As Byte, ByVal mesaj As String)
        Using sqlConnection1 As New Data.SqlClient.SqlConnection(Settings.Instance.GetSqlConnKasa)
            sqlConnection1.Open()
            Using cmd As New Data.SqlClient.SqlCommand
                cmd.Connection = sqlConnection1
                cmd.Parameters.AddWithValue("@depo", Depo_Kod)
                cmd.Parameters.AddWithValue("@kasa", kasa)
                cmd.Parameters.AddWithValue("@terazi", terazi)
                cmd.Parameters.AddWithValue("@mesaj", mesaj)
                ' The WHERE clause filters only by MagazaNo, so all of this store's rows get the
                ' same flags and message.
                cmd.CommandText = "UPDATE  AKTARIM SET KasaBilgiGonder =@kasa,TeraziyeBilgiGonder=@terazi,Durum=@mesaj WHERE    (MagazaNo = @depo)"
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Private Sub btnGenelTanimlar_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnGenelTanimlar.ItemClick
        Ayarlar()
    End Sub
    ''' <summary>
    ''' Opens the settings form only after AyarSifresiDogru accepts the typed password; otherwise it
    ''' shows an error. Once the modal settings form closes, SubeMenu is read again to switch the
    ''' order-related buttons.
    ''' </summary>
    Private Sub Ayarlar()
        Dim sifre As String = InputBox("Program Ayarlarına erişebilmek için şifreyi girmelisiniz !", "Şifreyi Giriniz")
        If AyarSifresiDogru(sifre) Then
            Dim frmParam As New Frm_Parametre
            frmParam.StartPosition = FormStartPosition.CenterScreen
            frmParam.WindowState = FormWindowState.Normal
            frmParam.ShowDialog(Me)

            ' Only the two exact SubeMenu values change button visibility. Any other value leaves
            ' the four buttons as they were.
            If SubeMenu = "Firma Sipariş" Then
                btnSubeSiparis.Visibility = BarItemVisibility.Never
                btnDepoSevkIade.Visibility = BarItemVisibility.Never
                btnBayiSiparis.Visibility = BarItemVisibility.Always
                btnIadeIrsaliye.Visibility = BarItemVisibility.Always
            ElseIf SubeMenu = "Şube Sipariş" Then
                btnBayiSiparis.Visibility = BarItemVisibility.Never
                btnIadeIrsaliye.Visibility = BarItemVisibility.Never
                btnSubeSiparis.Visibility = BarItemVisibility.Always
                btnDepoSevkIade.Visibility = BarItemVisibility.Always
            End If
        Else
            MsgBox("Şifre Hatalı")
        End If
    End Sub
    ''' <summary>
    ''' Licence entry dialog. An Abort result ends the whole application; any other result returns
    ''' to the main form.
    ''' </summary>
    Private Sub BarButtonItem10_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnLisansGirisi.ItemClick
        Dim _Frm As New FrmSifre
        Dim Dr_Result As DialogResult
        Dr_Result = _Frm.ShowDialog(Me)
        If Dr_Result = Windows.Forms.DialogResult.Abort Then
            Application.Exit()
        End If
    End Sub

    Private Sub btnSatisRaporu_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnSatisRaporu.ItemClick
        SatisRaporu()
    End Sub
    ''' <summary>
    ''' Opens the sales report modally. It is shared by the sales report button and BarButtonItem18.
    ''' </summary>
    Private Sub SatisRaporu()

            Dim _frm As New FrmSatisRaporu
            _frm.StartPosition = FormStartPosition.CenterScreen
            _frm.WindowState = FormWindowState.Normal
            _frm.ShowDialog(Me)
    End Sub
    Private Sub btnSiparisTahminRaporu_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnSiparisTahminRaporu.ItemClick
        Dim _frm As New frmSiparisTahmin
        _frm.StartPosition = FormStartPosition.CenterScreen
        _frm.WindowState = FormWindowState.Normal
        _frm.ShowDialog(Me)

    End Sub

    Private Sub btnBilgiAl_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnBilgiAl.ItemClick

        BilgiAl()
    End Sub

    Private Sub btnSatisGonder_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnSatisGonder.ItemClick

        SatisGonder()
    End Sub

    ''' <summary>
    ''' Sends product data to every register saved in Kasa.bin. For each register it copies the
    ''' definition into Kasa_Tipi, Kasa_yolu and Kasa_Kod before calling KasayaBilgiGonder. It then
    ''' writes one summed log row with islem_tipi 1.
    ''' </summary>
    Private Sub btnKasayaBilgiGonder_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnKasayaBilgiGonder.ItemClick
        BinarySerialization.DosyaAdi = "Kasa.bin"
        Dim KayitliKasalar As List(Of SerializeParms.KasaTanim) = BinarySerialization.Deserialize()
        ' A Nothing result (no file saved yet) starts an empty list, as the settings forms do.
        If KayitliKasalar Is Nothing Then KayitliKasalar = New List(Of SerializeParms.KasaTanim)

        Dim isCreateUrunDat
        isCreateUrunDat = True

        If KayitliKasalar.Count > 0 Then
            ' An exception in a register's send is shown and the next register is sent; one in the
            ' log insert is shown.
            Try
                ' toplamkayit collects the counts returned by KasayaBilgiGonder. yeniyol holds the
                ' previous register's stock path and starts empty, so the first register always
                ' writes the stock file.
                Dim toplamkayit As Integer = 0
                Dim yeniyol As String = ""
                For i = 0 To KayitliKasalar.Count - 1
                    Kasa_Tipi = CInt(KayitliKasalar.Item(i).KasaTipi)
                    Kasa_yolu = KayitliKasalar.Item(i).StokYolu
                    Kasa_Kod = KayitliKasalar.Item(i).KasaNo
                    ' isCreateUrunDat is True only when this register's stock path differs from the previous
                    ' one's. For example, paths A, A, B give True, False, True, while A, B, A give
                    ' True each time, so list order matters.
                    If Kasa_yolu <> yeniyol Then


                        yeniyol = Kasa_yolu
                        isCreateUrunDat = True
                    Else
                        isCreateUrunDat = False
                    End If

                    ' The returned counts are summed so that a single log row covers all
                    ' registers. After a failed send the next register with this path writes the
                    ' stock file again.
                    Try
                        toplamkayit += KasayaBilgiGonder(KayitliKasalar.Item(i).YardimciProgram, isCreateUrunDat)
                    Catch ex As Exception
                        MsgBox(ex.Message)
                        yeniyol = ""
                    End Try


                Next

                UzakServis.Url = Servis_Url
                ' The log row is written even if some registers failed, since their exceptions are
                ' caught inside the loop. For example, if three registers return 10, throw, and
                ' return 15, the row records 25.
                UzakServis.ExecuteString(Sql_Server, Database_Name, String.Format("exec sp_executesql N'INSERT INTO SMARTOFFICE_AKTARIM_BILGISI " & _
                   " (tarih, depo_no, kayit_sayisi,islem_tipi) " & _
                   " VALUES " & _
                   "    (CONVERT(DATETIME, ''{0}'', 102), {1}, {2},1)'", String.Concat(Now.Year, "-", Now.Month, "-", Now.Day, " ", Now.Hour, ":", Now.Minute, ":", Now.Second), Depo_Kod, toplamkayit))

            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

        Else
            ' With no saved registers, one send runs with an empty helper program and isCreateUrunDat True, and
            ' no log row is written.
            KasayaBilgiGonder("", isCreateUrunDat)

        End If


    End Sub

    Private Sub btnTeraziyeBilgiGonder_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnTeraziyeBilgiGonder.ItemClick
        ' The scale button reuses the btnTeraziyeBilgiGonderimi handler.
        btnTeraziyeBilgiGonderimi_ItemClick(sender, e)
    End Sub

    Private Sub btnEtiketBasAnaEkran_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnEtiketBasAnaEkran.ItemClick
        EtiketBasim()
    End Sub

    Private Sub BarButtonItem18_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        SatisRaporu()
    End Sub

    Private Sub BarLargeButtonItem17_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarLargeButtonItem17.ItemClick
        Ayarlar()
    End Sub

    Private Sub btnAlisIrsaliyeListesi_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnAlisIrsaliyeListesi.ItemClick
        Dim Frmrapor As New Frm_Rapor1
        Frmrapor.StartPosition = FormStartPosition.CenterScreen
        Frmrapor.WindowState = FormWindowState.Normal
        Frmrapor.ShowDialog(Me)

    End Sub

    ''' <summary>
    ''' Each tick opens the sales send dialog with autoSend True. Because ShowDialog is modal, the
    ''' method does not return until that dialog closes.
    ''' </summary>
    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        SatisGonder(True)
    End Sub

End Class
