' Runs the main form's startup and its data transfers: pulling master data from a file import, a
' Genius read or a database, then sending it to registers and scales. On load it refuses a second
' running instance, hides order buttons according to SubeMenu, starts bgworker and can arm Timer1
' for an unattended send. BilgiAl() asks for a date and only starts bgworker2. BilgiAl(Boolean)
' refills the dsx tables, passes dsx to Frm_Update and logs the row count. The register senders
' pick a sender form by Kasa_Tipi and log what each one reports. Later steps read shared state in
' dsx, asenkronTumBilgiAktar, devamEt and the status caption BarStaticItem1.
Imports System.IO

Partial Public Class Frm_Main
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub Frm_Main_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Settings.Instance.Load()

        Dim result = ""
        ' If the SmartOffice key is missing, OpenSubKey returns Nothing and GetValue then throws.
        ' The catch turns that into an empty string.
        Try
            result = My.Computer.Registry.CurrentUser.OpenSubKey("SmartOffice", True).GetValue("RegKey")
        Catch ex As Exception
            result = ""
        End Try

        ' GetProcessesByName includes this process, so reaching a count of 2 means another copy is
        ' already running. The new copy exits before any setting or worker is started.
        Dim i As Integer = 0

        For Each p As System.Diagnostics.Process In System.Diagnostics.Process.GetProcessesByName("SmartOffice")
            If p.ProcessName = "SmartOffice" Then
                i += 1
                If i = 2 Then
                    MsgBox("Smart Office zaten Açık")
                    Application.Exit()
                    Return
                End If
            End If
        Next

        BarStaticItem1.Caption = "Database Sıkıştırılıyor... Lütfen bekleyiniz"

        Ayar_Oku()

        ' "Firma Sipariş" hides the branch order and depot shipment/return buttons, and "Şube
        ' Sipariş" hides the dealer order and return waybill buttons. Any other value leaves all
        ' four visible.
        If SubeMenu = "Firma Sipariş" Then
            btnSubeSiparis.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
            btnDepoSevkIade.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        ElseIf SubeMenu = "Şube Sipariş" Then
            btnBayiSiparis.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
            btnIadeIrsaliye.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        End If

        ' The header buttons copy caption and visibility from the bar buttons. This has to run
        ' after the hiding above so that both sets match.
        btnBayiSiparisHeader.Caption = btnBayiSiparis.Caption
        btnBayiSiparisHeader.Visibility = btnBayiSiparis.Visibility
        btnSubeSiparisHeader.Caption = btnSubeSiparis.Caption
        btnSubeSiparisHeader.Visibility = btnSubeSiparis.Visibility
        btnIadeIrsaliyeHeader.Caption = btnIadeIrsaliye.Caption
        btnIadeIrsaliyeHeader.Visibility = btnIadeIrsaliye.Visibility
        btnDepoSevkIadeHeader.Caption = btnDepoSevkIade.Caption
        btnDepoSevkIadeHeader.Visibility = btnDepoSevkIade.Visibility

        bgworker.RunWorkerAsync()


        ' For a String, "<> Nothing" is also False for an empty string, so an empty or unset time
        ' leaves the timer off.
        If otoSendTime <> Nothing Then
            ' The value must be "hours:minutes". Without a colon the (1) index throws, and a
            ' non-numeric part makes CInt throw. For example, "02:30" gives 2*3600000 + 30*60000 =
            ' 9000000 ms.
            Dim saat As Integer = CInt(otoSendTime.Split(CChar(":"))(0))
            Dim dakika As Integer = CInt(otoSendTime.Split(CChar(":"))(1))
            ' Timer.Interval accepts only values of at least 1, so "00:00" would throw here
            ' instead of arming the timer.
            Timer1.Interval = (saat * 60 * 60 * 1000) + (dakika * 60 * 1000)
            Timer1.Enabled = True
            Timer1.Start()
        End If

    End Sub

#Region "Bilgileri Main Programdan Aliyoruz (DataSetten)"

    Private Sub btnMerkezdenBilgiAlimi_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnMerkezdenBilgiAlimi.ItemClick
        BilgiAl()
    End Sub

    ''' <summary>
    ''' Frm_Tarihgir is the form's default instance, and only an OK result starts the background
    ''' read.
    ''' </summary>
    Private Sub BilgiAl()
        Try
            Frm_Tarihgir.StartPosition = FormStartPosition.CenterScreen
            If Frm_Tarihgir.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                ' RunWorkerAsync returns at once, so the wait cursor covers only the start of the
                ' worker. If bgworker2 is already busy, RunWorkerAsync throws and the catch
                ' restores the cursor.
                Cursor.Current = Cursors.WaitCursor
                bgworker2.WorkerReportsProgress = True
                bgworker2.RunWorkerAsync()
                Cursor.Current = Cursors.Default
            End If
        Catch ex As Exception
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the master-data tables in dsx from one of three sources, then shows Frm_Update with
    ''' dsx. After a successful update it writes lastupdate.txt and a log row of type 0. Any read
    ''' failure returns before Frm_Update is opened.
    ''' </summary>
    Private Sub BilgiAl(ByVal tarih As Boolean)
        Try
            ' DataTableCollection.Add rejects a second table with the same name, so the old tables
            ' are dropped before the new ones are added under the same names.
            If dsx.Tables.Contains("HISTORY") Then dsx.Tables.Remove("HISTORY")
            If dsx.Tables.Contains("KURLAR") Then dsx.Tables.Remove("KURLAR")
            If dsx.Tables.Contains("STOK") Then dsx.Tables.Remove("STOK")
            If dsx.Tables.Contains("STOKDEPO") Then dsx.Tables.Remove("STOKDEPO")
            If dsx.Tables.Contains("BARKOD") Then dsx.Tables.Remove("BARKOD")
            If dsx.Tables.Contains("CARI") Then dsx.Tables.Remove("CARI")

            Dim Bilgi As New Cls_Database
            UzakServis.Timeout = 99999
            UzakServis.Url = Servis_Url

            ' Dosya reads an import file, GeniusOpen reads through SurePos5000, and every other
            ' mode reads the database through GetData.
            If CalismaSekli = CalismaTipi.Dosya Then
                ' ReportProgress throws unless WorkerReportsProgress is True, so the flag is set
                ' again just before reporting 50.
                bgworker2.WorkerReportsProgress = True
                bgworker2.ReportProgress(50)
                Dim tablolar As DataTable() = Bilgi.GeniusRead
                ' All four slots are Nothing when there is no import file; otherwise indexes 0 to
                ' 3 are renamed.
                If tablolar(0) IsNot Nothing Then
                    tablolar(0).TableName = "STOK"
                    tablolar(1).TableName = "HISTORY"
                    tablolar(2).TableName = "BARKOD"
                    tablolar(3).TableName = "CARI"
                    dsx.Tables.AddRange(tablolar)
                End If

            ElseIf CalismaSekli = CalismaTipi.GeniusOpen Then
                Dim tablolar As DataTable() = Bilgi.SurePos5000
                ' tablolar(3) is renamed and added too, so it must not be Nothing either.
                If tablolar(0) IsNot Nothing And tablolar(1) IsNot Nothing And tablolar(2) IsNot Nothing Then
                    tablolar(0).TableName = "STOK"
                    tablolar(1).TableName = "HISTORY"
                    tablolar(2).TableName = "BARKOD"
                    tablolar(3).TableName = "CARI"
                    dsx.Tables.AddRange(tablolar)
                End If
            Else

                ' Only the calendar day of Degisim_Tarihi is kept, with the time set to 00:00:00.
                Bilgi.Zaman = New Date(Degisim_Tarihi.Year, Degisim_Tarihi.Month, Degisim_Tarihi.Day, 0, 0, 0)

                ' MikroV15 reads as MikroV12, as in the background receive.
                If ProgramTipi = ProgramTipleri.MikroV10 Then
                    Bilgi._ProgramID = Cls_Database.Program.MikroV10
                ElseIf ProgramTipi = ProgramTipleri.MikroV12 OrElse ProgramTipi = ProgramTipleri.MikroV15 Then
                    Bilgi._ProgramID = Cls_Database.Program.MikroV12
                End If

                ' Each read reuses the same Bilgi object, so _Bilgi must be set just before its
                ' GetData call. Each New DataTable is replaced by the table that GetData returns.
                Dim KurlardataTable As New DataTable

                Bilgi._Bilgi = Cls_Database.Tip.Kurlar
                KurlardataTable = Bilgi.GetData
                KurlardataTable.TableName = "KURLAR"

                Dim historyDataTable As New DataTable

                Bilgi._Bilgi = Cls_Database.Tip.History
                historyDataTable = Bilgi.GetData
                historyDataTable.TableName = "HISTORY"

                Dim stokDataTable As New DataTable

                Bilgi._Bilgi = Cls_Database.Tip.StokBilgisi
                stokDataTable = Bilgi.GetData
                stokDataTable.TableName = "STOK"

                Dim stokdepoDataTable As New DataTable

                Bilgi._Bilgi = Cls_Database.Tip.StokDepo
                stokdepoDataTable = Bilgi.GetData
                stokdepoDataTable.TableName = "STOKDEPO"


                Dim barkodDatatable As New DataTable

                Bilgi._Bilgi = Cls_Database.Tip.Barkod
                barkodDatatable = Bilgi.GetData
                barkodDatatable.TableName = "BARKOD"

                Dim cariDatatable As New DataTable

                Bilgi._Bilgi = Cls_Database.Tip.Cari
                cariDatatable = Bilgi.GetData
                cariDatatable.TableName = "CARI"

                ' Only the database branch adds STOKDEPO and KURLAR. The file and Genius branches
                ' leave those two names absent from dsx.
                dsx.Tables.Add(historyDataTable)
                dsx.Tables.Add(stokDataTable)
                dsx.Tables.Add(stokdepoDataTable)
                dsx.Tables.Add(barkodDatatable)
                dsx.Tables.Add(cariDatatable)
                dsx.Tables.Add(KurlardataTable)

            End If
        Catch ex As Exception
            ' A failed read opens no Frm_Update and leaves devamEt False, so the unattended run
            ' stops here.
            MsgBox(ex.Message)
            asenkronTumBilgiAktar = False
            Return
        End Try

        BarStaticItem1.Caption = "İşlem Tamamlanıyor...."

        ' depoKodKontrol is True exactly when GunKontrol's result differs from Depo_Kod, and it is
        ' passed to Frm_Update with that result.
        Dim gunSonucu As Integer = GunKontrol()

        Dim depoKodKontrol As Boolean
        If gunSonucu <> Depo_Kod Then
            depoKodKontrol = True
        Else
            depoKodKontrol = False
        End If

        ' Frm_Update gets the filled dsx, and its Asenkron flag is copied from
        ' asenkronTumBilgiAktar before the dialog is shown.
        Dim newf As New SmartOfficeEngine.Frm_Update(dsx, Local_Database_Name, Depo_Kod, gunSonucu, depoKodKontrol)

        newf.anaGrupKodu = ManavGrup

        newf.WindowState = FormWindowState.Normal
        newf.StartPosition = FormStartPosition.CenterScreen

        newf.Asenkron = Me.asenkronTumBilgiAktar
        Dim ret As DialogResult = newf.ShowDialog(Me)

        ' devamEt is set once the dialog closes, whatever it returned.
        devamEt = True

        Dim gonderimSayisi As Integer = 0

        ' Every table in dsx is summed. For example, STOK 1000, HISTORY 200, BARKOD 1500 and CARI
        ' 50 rows give 2750.
        For i As Integer = 0 To dsx.Tables.Count - 1
            gonderimSayisi += dsx.Tables(i).Rows.Count
        Next


        ' The parts are not zero-padded, so hour 9, minute 5 and second 7 become "9:5:7".
        Dim aktarimTarih As String = DateAndTime.Now.Year & "-" & DateAndTime.Now.Month & "-" & DateAndTime.Now.Day & " " & DateAndTime.Now.Hour & ":" & DateAndTime.Now.Minute & ":" & DateAndTime.Now.Second


        Try

            ' Nothing is recorded if Frm_Update reported an error or was not closed with OK.
            If Not newf.HataVerdi And ret = Windows.Forms.DialogResult.OK Then

                ' With append False, lastupdate.txt is overwritten with today as day/month/year.
                Dim Writeln As StreamWriter = New StreamWriter(Application.StartupPath & "\lastupdate.txt", False)
                Writeln.WriteLine(DateAndTime.Now.Day & "/" & DateAndTime.Now.Month & "/" & DateAndTime.Now.Year)
                Writeln.Close()

                UzakServis.Url = Servis_Url

                ' Writes the transfer log row with islem_tipi 0 for a receive. The statement is
                ' wrapped in sp_executesql N'...', so the date literal's quotes are doubled. Val
                ' turns a non-numeric Depo_Kod into 0.
                UzakServis.ExecuteString(Sql_Server, Database_Name, String.Format("exec sp_executesql N'INSERT INTO SMARTOFFICE_AKTARIM_BILGISI " & _
                                                                   " (tarih, depo_no, kayit_sayisi,islem_tipi)  " & _
                                                                   "VALUES     (CONVERT(DATETIME, ''{0}'', 102), {1}, {2},0)'", aktarimTarih, Val(Depo_Kod), gonderimSayisi))

            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        ' The flag is cleared so that a later manual run does not run as an unattended one. The
        ' catch above clears it as well.
        asenkronTumBilgiAktar = False

        BarStaticItem1.Caption = "İşlem Tamamlandı"

    End Sub

#End Region

#Region "Bilgileri Kasa Programina Gonder"

    Private Sub btnKasalaraBilgiGonderimi_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnKasalaraBilgiGonderimi.ItemClick
        ' Register sending is handled by the btnKasayaBilgiGonder handler.
        btnKasayaBilgiGonder_ItemClick(sender, e)
    End Sub

    ''' <summary>
    ''' Shows the send dialog for the configured register type and returns the number of records it
    ''' reports sent. The result is 0 when the type matches no branch, or the dialog is not closed
    ''' with OK, or the sender reports an error.
    ''' </summary>
    Private Function KasayaBilgiGonder(ByVal yardimciProgramPath As String, ByVal isCreateUrunDat As Boolean) As Integer

        Dim ret As DialogResult
        Dim hata As Boolean
        Dim islenen_kayitSayisi As Integer

        ' Each sender is shown with Asenkron True. TumBilgi is True except for Genius, as noted
        ' below.
        If Kasa_Tipi = KasaTipi.NCR Then

            Dim newf As New SmartOfficeEngine.Frm_CashSend(Local_Database_Name, Kasa_yolu, Depo_Kod)
            newf.WindowState = FormWindowState.Normal

            newf.Asenkron = True
            newf.StartPosition = FormStartPosition.CenterScreen

            newf.TumBilgi = True
            ret = newf.ShowDialog(Me)
            islenen_kayitSayisi = newf.GonderilenKayitSayisi
            hata = newf.HataVerdi

        ElseIf Kasa_Tipi = KasaTipi.NCRASR Then
            Dim newf As New SmartOfficeEngine.Frm_NcrAsr_Cash_Send(Local_Database_Name, Kasa_yolu, Depo_Kod)
            newf.StartPosition = FormStartPosition.CenterScreen
            newf.WindowState = FormWindowState.Normal
            newf.Asenkron = True
            newf.StartPosition = FormStartPosition.CenterScreen
            newf.TumBilgi = True
            ret = newf.ShowDialog(Me)
            islenen_kayitSayisi = newf.GonderilenKayitSayisi
            hata = newf.HataVerdi

        ElseIf Kasa_Tipi = KasaTipi.Genius Then

            Dim newf As New SmartOfficeEngine.Frm_Genius_Send(Local_Database_Name, Kasa_yolu, Depo_Kod, yardimciProgramPath)
            newf.StartPosition = FormStartPosition.CenterScreen
            newf.WindowState = FormWindowState.Normal
            newf.Asenkron = True
            newf.StartPosition = FormStartPosition.CenterScreen
            ' Only the Genius sender gets TumBilgi = False. Its result and error flag are read
            ' only on OK.
            newf.TumBilgi = False

            ret = newf.ShowDialog(Me)
            If ret = Windows.Forms.DialogResult.OK Then
                ' The helper program is started only if its file exists, and only after an OK from
                ' the Genius sender.
                If File.Exists(yardimciProgramPath) Then
                    Process.Start(yardimciProgramPath)
                End If
                islenen_kayitSayisi = newf.GonderilenKayitSayisi
                hata = newf.HataVerdi
            End If
        ElseIf Kasa_Tipi = KasaTipi.Inter Then

            ' Integer.Parse throws on a non-numeric Kasa_Kod before the form is built, and nothing
            ' in this function catches it.
            Dim newf As New SmartOfficeEngine.FrmInterSend(Local_Database_Name, _
                                                           Kasa_yolu, Depo_Kod, Integer.Parse(Kasa_Kod))
            newf.StartPosition = FormStartPosition.CenterScreen
            newf.WindowState = FormWindowState.Normal

            newf.Asenkron = True
            ' Only the Inter sender takes the isCreateUrunDat choice and the register number.
            newf.IsCreateUrundat = isCreateUrunDat
            newf.KasaNo = Kasa_Kod
            newf.StartPosition = FormStartPosition.CenterScreen
            newf.TumBilgi = True
            ret = newf.ShowDialog(Me)
            islenen_kayitSayisi = newf.GonderilenKayitSayisi
            hata = newf.HataVerdi

        End If

        ' A failed or cancelled send counts nothing, so the caller's log reports only what reached
        ' the register.
        If ret <> Windows.Forms.DialogResult.OK OrElse hata Then Return 0

        Return islenen_kayitSayisi

    End Function

    ''' <summary>
    ''' Sends to the register with the same four sender forms as KasayaBilgiGonder, but it leaves
    ''' their Asenkron and TumBilgi settings untouched. It then logs a row with islem_tipi 1. If
    ''' Kasa_Tipi matches no branch, ret stays DialogResult.None and nothing is logged.
    ''' </summary>
    Private Sub KasayaCariGonder(ByVal yardimciProgramPath As String)

        Dim ret As DialogResult
        Dim hata As Boolean

        Dim islenen_kayitSayisi As Integer = 0

        If Kasa_Tipi = KasaTipi.NCR Then

            Dim newf As New SmartOfficeEngine.Frm_CashSend(Local_Database_Name, Kasa_yolu, Depo_Kod)
            newf.StartPosition = FormStartPosition.CenterScreen
            newf.WindowState = FormWindowState.Normal
            ret = newf.ShowDialog(Me)
            islenen_kayitSayisi = newf.GonderilenKayitSayisi
            hata = newf.HataVerdi

        ElseIf Kasa_Tipi = KasaTipi.NCRASR Then
            Dim newf As New SmartOfficeEngine.Frm_NcrAsr_Cash_Send(Local_Database_Name, Kasa_yolu, Depo_Kod)
            newf.StartPosition = FormStartPosition.CenterScreen
            newf.WindowState = FormWindowState.Normal
            ret = newf.ShowDialog(Me)
            islenen_kayitSayisi = newf.GonderilenKayitSayisi
            hata = newf.HataVerdi

        ElseIf Kasa_Tipi = KasaTipi.Genius Then

            Dim newf As New SmartOfficeEngine.Frm_Genius_Send(Local_Database_Name, Kasa_yolu, Depo_Kod, yardimciProgramPath)
            newf.StartPosition = FormStartPosition.CenterScreen
            newf.WindowState = FormWindowState.Normal

            ret = newf.ShowDialog(Me)
            ' As in KasayaBilgiGonder, the Genius count and error flag are read only on OK, so a
            ' cancel leaves them at 0 and False.
            If ret = Windows.Forms.DialogResult.OK Then
                If File.Exists(yardimciProgramPath) Then
                    Process.Start(yardimciProgramPath)
                End If
                islenen_kayitSayisi = newf.GonderilenKayitSayisi
                hata = newf.HataVerdi
            End If

        ElseIf Kasa_Tipi = KasaTipi.Inter Then

            Dim newf As New SmartOfficeEngine.FrmInterSend(Local_Database_Name, _
                                                           Kasa_yolu, Depo_Kod, Integer.Parse(Kasa_Kod))
            newf.StartPosition = FormStartPosition.CenterScreen
            newf.WindowState = FormWindowState.Normal
            ret = newf.ShowDialog(Me)
            islenen_kayitSayisi = newf.GonderilenKayitSayisi
            hata = newf.HataVerdi

        End If

        Try
            ' A row is logged only on OK without an error, even when the sender reports 0 records.
            If ret = Windows.Forms.DialogResult.OK Then

                If Not hata Then

                    UzakServis.Url = Servis_Url

                    ' Uses the same unpadded timestamp and quoting as the receive log, but with
                    ' islem_tipi 1.
                    UzakServis.ExecuteString(Sql_Server, Database_Name, String.Format("exec sp_executesql N'INSERT INTO SMARTOFFICE_AKTARIM_BILGISI " & _
                                                                       " (tarih, depo_no, kayit_sayisi,islem_tipi)  " & _
                                                                       "VALUES     (CONVERT(DATETIME, ''{0}'', 102), {1}, {2},1)'", DateAndTime.Now.Year & "-" & DateAndTime.Now.Month & "-" & DateAndTime.Now.Day & " " & DateAndTime.Now.Hour & ":" & DateAndTime.Now.Minute & ":" & DateAndTime.Now.Second, Val(Depo_Kod), islenen_kayitSayisi))

                End If

            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

#End Region

#Region "Bilgileri Teraziye Gonder"
    Private Sub btnTeraziyeBilgiGonderimi_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnTeraziyeBilgiGonderimi.ItemClick
        Dim KayitliTeraziler As List(Of SerializeParmss.TeraziTanim)

        ' DosyaAdi is a shared setting that selects the file, so it must be set before
        ' Deserialize.
        BinarySerialization.DosyaAdi = "Terazi.bin"
        KayitliTeraziler = BinarySerialization.Deserialize
        ' A Nothing result (no file saved yet) starts an empty list, as the settings forms do.
        If KayitliTeraziler Is Nothing Then KayitliTeraziler = New List(Of SerializeParmss.TeraziTanim)

        If KayitliTeraziler.Count > 0 Then
            ' Mdl_Main.TeraziTipi and Terazi_Yolu are set to scale i before each call, so every
            ' send runs with that scale's type and path. After the loop they keep the last scale's
            ' values.
            For i As Integer = 0 To KayitliTeraziler.Count - 1
                Mdl_Main.TeraziTipi = CType(KayitliTeraziler(i).Tip, Mdl_Main.TeraziTip)
                Mdl_Main.Terazi_Yolu = KayitliTeraziler(i).DosyaYolu
                TeraziyeBilgiGonder()
                ' Each scale's helper program is started after its own send, and only if the file
                ' exists.
                If File.Exists(KayitliTeraziler(i).YardimciProgram) Then
                    Process.Start(KayitliTeraziler(i).YardimciProgram)
                End If
            Next
        Else
            ' With no saved scales, one send runs with whatever values Mdl_Main already holds.
            TeraziyeBilgiGonder()
        End If

    End Sub
#End Region

End Class
