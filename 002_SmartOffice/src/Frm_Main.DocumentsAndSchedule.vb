' Handles the main form's ribbon buttons for stock counts, order and waybill documents, register
' tools and print designs, mostly by opening a modal form or starting an external program. Timer2
' drives an unattended till update. At the time set in OtoStokCek it resets this store's AKTARIM
' flags, and AsenkronKasaBilgiGonder then reads that row, receives through BilgiAl and sends to
' registers and scales. Cari sending reads the saved registers from Kasa.bin and writes each one's
' values into shared form fields before exporting.
Imports SmartOfficeEngine
Partial Public Class Frm_Main
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub btnSayimGirisi_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnSayimGirisi.ItemClick
        ' Using disposes the count form once its modal dialog closes.
        Using sayimGiris = New FrmSayim()
            sayimGiris.ShowDialog()
        End Using

    End Sub

    Private Sub btnKasaAlim_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnKasaAlim.ItemClick
        ' KasaAlim.txt remembers the program chosen the first time. After that it is started
        ' directly and no dialog is shown.
        If System.IO.File.Exists(Application.StartupPath & "\\KasaAlim.txt") Then
            Dim KasaKodu As String
            KasaKodu = System.IO.File.ReadAllText(Application.StartupPath & "\\KasaAlim.txt")

            ' If the remembered path no longer exists, nothing happens and no dialog appears.
            ' Deleting KasaAlim.txt brings the file dialog back.
            If System.IO.File.Exists(KasaKodu) Then
                Process.Start(KasaKodu, "", Nothing, "")
            End If
        Else
            Using openfile = New System.Windows.Forms.OpenFileDialog()
                If openfile.ShowDialog() = DialogResult.OK Then
                    ' The choice is saved before starting, so it is kept even if the program fails
                    ' to launch.
                    System.IO.File.WriteAllText(Application.StartupPath & "\\KasaAlim.txt", openfile.FileName)
                    Process.Start(openfile.FileName, "", Nothing, "")
                End If
            End Using

        End If
    End Sub

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick

        ' Without Settings.ini the timer stops for good. Nothing in this method restarts it.
        If System.IO.File.Exists(Application.StartupPath & "\\Settings.ini") Then
            ' A blank OtoStokCek means no scheduled time, so the update runs once right away.
            If String.IsNullOrWhiteSpace(OtoStokCek) Then
                Timer2.Stop()
                AsenkronKasaBilgiGonder()
            Else
                ' Hour and minute are not zero-padded. At 09:05 this gives "9:5", so OtoStokCek
                ' must be written the same way to match.
                Dim CheckTime = String.Format("{0}:{1}", System.DateTime.Now.Hour, DateTime.Now.Minute)
                If OtoStokCek = CheckTime Then
                    Using SqlConn = New SqlClient.SqlConnection(Settings.Instance.GetSqlConnKasa())
                        Try
                            SqlConn.Open()
                            ' Zeroing the flags makes the row visible to AsenkronKasaBilgiGonder's
                            ' SELECT, which only picks rows with KasaBilgiGonder = 0.
                            Using SqlCmd = New SqlClient.SqlCommand("UPDATE  AKTARIM SET KasaBilgiGonder = 0, TeraziyeBilgiGonder = 0, TumBilgi = 0 WHERE     (MagazaNo = @MagazaNo)", SqlConn)
                                SqlCmd.Parameters.Add("@MagazaNo", SqlDbType.NVarChar).Value = String.Format("{0}", Depo_Kod)
                                SqlCmd.ExecuteNonQuery()
                            End Using
                        Catch ex As Exception
                            ' After this message, execution still reaches the lines after End
                            ' Using. The update is attempted anyway and reports its own failure in
                            ' the status bar.
                            Timer2.Stop()
                            MessageBox.Show("Merkeze bağlantı kurulamadı" & vbCrLf & "Lütfen bağlantı ayarlarınızı kontrol edip programı tekrardan başlatın")
                        End Try
                    End Using
                    ' Stopping before the long run keeps later ticks in the same minute from
                    ' matching the time again.
                    Timer2.Stop()
                    AsenkronKasaBilgiGonder()
                End If
            End If
        Else
            Timer2.Stop()
        End If
    End Sub

    ''' <summary>
    ''' The unattended run. When this store's AKTARIM row asks for a till update (KasaBilgiGonder
    ''' = 0), it receives from head office since the row's Tarih, sends to every saved register,
    ''' marks the row and then sends to the scales.
    ''' </summary>
    Private Sub AsenkronKasaBilgiGonder()
        Dim tumBilgi As Boolean
        Dim tarih As Date
        Try
            Using SqlConn = New SqlClient.SqlConnection(Settings.Instance.GetSqlConnKasa())
                SqlConn.Open()
                Using SqlCmd = New SqlClient.SqlCommand("SELECT TumBilgi, Tarih FROM AKTARIM WHERE (MagazaNo = @MagazaNo) AND (KasaBilgiGonder = 0)", SqlConn)
                    SqlCmd.Parameters.Add("@MagazaNo", SqlDbType.NVarChar).Value = String.Format("{0}", Depo_Kod)
                    Using dr = SqlCmd.ExecuteReader()
                        ' When no row is pending, this returns silently and shared state is left
                        ' untouched.
                        If Not dr.Read() Then Return
                        tumBilgi = CBool(dr("TumBilgi"))
                        tarih = CDate(dr("Tarih"))
                    End Using
                End Using
            End Using
        Catch ex As Exception
            ' Failures go to the status bar, not a message box, so an unattended run does not wait
            ' on a dialog.
            BarStaticItem1.Caption = "Merkeze bağlantı kurulamadı"
            Return
        End Try

        ' These shared fields must be set before BilgiAl. devamEt is reset to False so that a
        ' stale True from an earlier run cannot let sending go ahead.
        Degisim_Tarihi = tarih
        asenkronTumBilgiAktar = True
        devamEt = False
        BilgiAl(True)
        ' Sending happens only if devamEt is True once BilgiAl returns. The order is registers,
        ' then KasaTeraziDurumGuncelle, then scales with the row's TumBilgi and Tarih.
        If devamEt Then
            btnKasayaBilgiGonder_ItemClick(Nothing, Nothing)
            KasaTeraziDurumGuncelle(1, 0, "")
            AsenkronTeraziyeBilgiGonder(tumBilgi, tarih)
        End If
    End Sub

    Private Sub btnDepoSevkIade_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnDepoSevkIade.ItemClick, btnDepoSevkIadeHeader.ItemClick
        ' FrmFirmaSiparis serves every document type. FormNo is set before ShowDialog because the
        ' modal call blocks until the form closes. The ribbon button and its header twin share
        ' this handler.
        Dim frm = New FrmFirmaSiparis()
        frm.FormNo = EvrakTipi.DepoSevkIade
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    Private Sub btnBayiSiparis_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnBayiSiparis.ItemClick, btnBayiSiparisHeader.ItemClick
        Dim frm = New FrmFirmaSiparis()
        frm.FormNo = EvrakTipi.BayiSiparis
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    Private Sub btnSubeSiparis_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnSubeSiparis.ItemClick, btnSubeSiparisHeader.ItemClick
        Dim frm = New FrmFirmaSiparis()
        frm.FormNo = EvrakTipi.SubeSiparis
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    Private Sub btnIadeIrsaliye_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnIadeIrsaliye.ItemClick, btnIadeIrsaliyeHeader.ItemClick
        Dim frm = New FrmFirmaSiparis()
        frm.FormNo = EvrakTipi.BayiIadeSiparis
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    Private Sub btnHeaderKasaAlim_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnHeaderKasaAlim.ItemClick
        ' PerformClick raises btnKasaAlim's ItemClick, so the header button follows exactly the
        ' same saved-path logic.
        btnKasaAlim.PerformClick()
    End Sub

    Private Sub btnSatisAktarim_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnSatisAktarim.ItemClick
        ' A missing SatisAktarim.exe gives no message; the click does nothing.
        If System.IO.File.Exists(Application.StartupPath & "\\SatisAktarim.exe") Then
            Process.Start(Application.StartupPath & "\\SatisAktarim.exe", "", Nothing, "")
        End If

    End Sub

    Private Sub btnCariGonder_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnCariGonder.ItemClick
        Dim CariGonder = New KasaCariSend()
        ' DosyaAdi is a shared setting that picks the file, so it must be set before Deserialize.
        BinarySerialization.DosyaAdi = "Kasa.bin"
        Dim KayitliKasalar As List(Of SerializeParms.KasaTanim) = DirectCast(BinarySerialization.Deserialize(), List(Of SerializeParms.KasaTanim))
        ' A Nothing result (no file saved yet) starts an empty list, as the settings forms do.
        If KayitliKasalar Is Nothing Then KayitliKasalar = New List(Of SerializeParms.KasaTanim)
        Dim msText As String = ""
        If KayitliKasalar.Count > 0 Then
            Try
                Me.Cursor = Cursors.WaitCursor
                For i As Integer = 0 To KayitliKasalar.Count - 1
                    Dim PCount As Integer
                    ' Kasa_Tipi is overwritten for every register, and Kasa_yolu and Kasa_Kod for
                    ' each Inter one. After the loop these form fields hold the last values
                    ' written.
                    Kasa_Tipi = KayitliKasalar(i).KasaTipi
                    ' Only Inter registers are exported. Other types are skipped without a
                    ' message.
                    Select Case Kasa_Tipi
                        Case KasaTipi.Inter
                            Kasa_yolu = KayitliKasalar(i).StokYolu
                            Kasa_Kod = KayitliKasalar(i).KasaNo
                            ' One KasaCariSend instance is reused, so each of its properties is
                            ' reassigned for every register.
                            CariGonder.Cnn_String = Local_Database_Name
                            CariGonder.Path = Kasa_yolu : CariGonder.Poskon = KayitliKasalar(i).SatisYolu
                            PCount = CariGonder.Cari_Exports()
                            ' Registers that received no records are left out. For example,
                            ' register 1 getting 12 records and register 2 getting 0 produces a
                            ' single line for register 1.
                            If PCount > 0 Then msText &= $"{Kasa_Kod} No'lu Kasaya Gönderilen Cari Kayıt Sayısı {PCount} {Environment.NewLine}"
                    End Select
                Next
            Catch ex As Exception
                ' An exception ends the loop, so later registers are not sent. Finally still shows
                ' the counts gathered so far, which may be an empty message.
                MessageBox.Show(ex.Message)
            Finally
                MessageBox.Show(msText)
                Me.Cursor = Cursors.Default
            End Try
        Else
            MessageBox.Show("Tanımlı Kasa Bulunamadı")
        End If


    End Sub

    Private Sub btnKasiyer_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnKasiyer.ItemClick
        Using Frm As New FrmKasiyerTanim()
            Frm.ShowDialog()
        End Using
    End Sub

    Private Sub btnFiyatDegisiklik_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnFiyatDegisiklik.ItemClick
        Using FiyatDegistir As New FrmFiyatDegistir()
            FiyatDegistir.ShowDialog()
        End Using

    End Sub

    Private Sub btnToptanIrsaliye_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnToptanIrsaliye.ItemClick
        Dim frm = New FrmFirmaSiparis()
        frm.FormNo = EvrakTipi.AlisIrsaliyesi
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    Private Sub btnSatisIrsaliyesi_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnSatisIrsaliyesi.ItemClick
        Dim frm = New FrmFirmaSiparis()
        frm.FormNo = EvrakTipi.SatisIrsaliyesi
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    Private Sub btnAlisIadeIrsaliyesi_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnAlisIadeIrsaliyesi.ItemClick
        Dim frm = New FrmFirmaSiparis()
        frm.FormNo = EvrakTipi.AlisIadeIrsaliyesi
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    Private Sub BarLargeButtonItem22_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarLargeButtonItem22.ItemClick
        Using Frm As New Frm_Siparis()
            Frm.ShowDialog()
        End Using
    End Sub

    Private Sub TasarimClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnBayiSiparisDizayn.ItemClick, btnSubeSiparisDizayn.ItemClick, btnDepoSevkIadePrint.ItemClick, btnBayiIadeSiparis.ItemClick, btnSatisIrsaliyesiPrint.ItemClick, btnAlisIrsaliyesiPrint.ItemClick, btnAlisIadeIrsaliyesiPrint.ItemClick
        Using Frm As New FrmDizayn()
            ' Seven design and print buttons share this handler. Each button's Tag must hold a
            ' value CInt can convert; it selects the document layout FrmDizayn opens.
            Frm.FormType = CInt(e.Item.Tag)
            Frm.ShowDialog()

        End Using

    End Sub
End Class
