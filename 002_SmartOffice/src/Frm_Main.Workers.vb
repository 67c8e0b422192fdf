' Runs two background jobs for the main form: one compacts the local database, and the other
' reloads the data set dsx with stock, history, barcode and customer tables, plus rate and
' stock-depot tables in remote mode. The second job's DoWork clears those tables first. It then
' fills them from Database.GeniusRead, from Database.SurePos5000 or from one remote GetData call
' per data kind, reporting numbered steps that ProgressChanged turns into status captions. Its
' completed handler opens Frm_Update on dsx, and after a successful update it stores yesterday's
' date in lastupdate.txt and logs the total row count to the server.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports SmartOfficeEngine
Imports System.IO
Imports DevExpress.XtraBars
Imports System.ComponentModel


Partial Public Class Frm_Main
    Inherits DevExpress.XtraEditors.XtraForm

	''' <summary>
	''' Runs CompactDB off the UI thread; the completed handler only resets the status caption.
	''' </summary>
	Private Sub bgworker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgworker.DoWork
		Mdl_Main.CompactDB()
	End Sub
	Private Sub bgworker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgworker.RunWorkerCompleted
		BarStaticItem1.Caption = "İşlem Tamamlandı"
	End Sub
	''' <summary>
	''' Maps the step numbers reported by the remote branch of bgworker2_DoWork to captions, one per
	''' kind of data being read.
	''' </summary>
	Private Sub bgworker2_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgworker2.ProgressChanged
		Select Case e.ProgressPercentage
			Case 1
				BarStaticItem1.Caption = "Günlük Kur Bilgilerini Aktarıyor Lütfen Bekleyiniz..."
			Case 2
				BarStaticItem1.Caption = "Değişen Stok Kayıtlarını Aktarıyor Lütfen Bekleyiniz..."
			Case 3
				BarStaticItem1.Caption = "Stok Kayıtlarını Aktarıyor Lütfen Bekleyiniz..."
			Case 4
				BarStaticItem1.Caption = "Stok Depo Kayıtları Aktarıyor Lütfen Bekleyiniz..."
			Case 5
				BarStaticItem1.Caption = "Stok Barkod Kayıtlarını Aktarıyor Lütfen Bekleyiniz..."
		End Select
	End Sub
	Private Sub bgworker2_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgworker2.DoWork
		Try
			' Every exception is caught here and shown; the run is then marked cancelled, so the
			' completed handler opens no update dialog after a failed read.
			If dsx.Tables.Contains("HISTORY") = True Then
				dsx.Tables.Remove("HISTORY")
			End If
			If dsx.Tables.Contains("KURLAR") = True Then
				dsx.Tables.Remove("KURLAR")
			End If
			If dsx.Tables.Contains("STOK") = True Then
				dsx.Tables.Remove("STOK")
			End If
			If dsx.Tables.Contains("STOKDEPO") = True Then
				dsx.Tables.Remove("STOKDEPO")
			End If

			If dsx.Tables.Contains("BARKOD") = True Then
				dsx.Tables.Remove("BARKOD")
			End If

			If dsx.Tables.Contains("CARI") = True Then
				dsx.Tables.Remove("CARI")
			End If

			Dim dtSatirlar As DataTable
			Dim dtHistory As DataTable
			Dim dtStokDepo As DataTable
			Dim dtBarkod As DataTable
			Dim dtCari As DataTable
			Dim dtGuncel As DataTable
			Dim Database As New Cls_Database
			' The service endpoint and timeout are set before any branch reads data.
			Mdl_Main.UzakServis.Timeout = 99999
			Mdl_Main.UzakServis.Url = Mdl_Main.Servis_Url


			If Mdl_Main.CalismaSekli = Mdl_Main.CalismaTipi.Dosya Then

				' Progress 50 and 100 have no case in bgworker2_ProgressChanged, so the status caption stays as it
				' was.
				bgworker2.ReportProgress(50)
				Dim tablolar As DataTable()
				tablolar = Database.GeniusRead()
				' All four slots are Nothing when there is no import file. Index 0 to 3 are
				' otherwise taken as stock, history, barcode and customer tables, in that order.
				If tablolar(0) IsNot Nothing Then
					tablolar(0).TableName = "STOK"
					tablolar(1).TableName = "HISTORY"
					tablolar(2).TableName = "BARKOD"
					tablolar(3).TableName = "CARI"
					dsx.Tables.AddRange(tablolar)
				End If
				bgworker2.ReportProgress(100)

			ElseIf Mdl_Main.CalismaSekli = Mdl_Main.CalismaTipi.GeniusOpen Then

				bgworker2.ReportProgress(50)
				Dim tablolar As DataTable()
				tablolar = Database.SurePos5000()
				' All of the first three slots must be present before the tables are named and
				' added.
				If tablolar(0) IsNot Nothing And tablolar(1) IsNot Nothing And tablolar(2) IsNot Nothing Then
					tablolar(0).TableName = "STOK"
					tablolar(1).TableName = "HISTORY"
					tablolar(2).TableName = "BARKOD"
					tablolar(3).TableName = "CARI"
					dsx.Tables.AddRange(tablolar)
				End If
				bgworker2.ReportProgress(100)
			Else
				bgworker2.ReportProgress(1)
				' Changes are requested from the start of the Degisim_Tarihi day; its time of day
				' is dropped, so 14:30 on that date becomes 00:00.
				Database.Zaman = New Date(Degisim_Tarihi.Year, Degisim_Tarihi.Month, Degisim_Tarihi.Day, 0, 0, 0)
				If ProgramTipi = ProgramTipleri.MikroV10 Then
					Database._ProgramID = Cls_Database.Program.MikroV10
				ElseIf ProgramTipi = ProgramTipleri.MikroV12 Then
					Database._ProgramID = Cls_Database.Program.MikroV12
				ElseIf ProgramTipi = ProgramTipleri.MikroV15 Then
					Database._ProgramID = Cls_Database.Program.MikroV12
				End If


				bgworker2.ReportProgress(1)
				dtGuncel = New DataTable

				' The same Database object is reused for each kind: _Bilgi selects what the next
				' GetData call returns, so it must be set before every call.
				Database._Bilgi = Cls_Database.Tip.Kurlar
				dtGuncel = Database.GetData()
				dtGuncel.TableName = "KURLAR"

				bgworker2.ReportProgress(2)
				dtHistory = New DataTable
				Database._Bilgi = Cls_Database.Tip.History
				dtHistory = Database.GetData()
				dtHistory.TableName = "HISTORY"

				bgworker2.ReportProgress(3)
				dtSatirlar = New DataTable
				Database._Bilgi = Cls_Database.Tip.StokBilgisi
				dtSatirlar = Database.GetData

				dtSatirlar.TableName = "STOK"

				bgworker2.ReportProgress(4)
				dtStokDepo = New DataTable
				Database._Bilgi = Cls_Database.Tip.StokDepo
				dtStokDepo = Database.GetData
				dtStokDepo.TableName = "STOKDEPO"

				bgworker2.ReportProgress(5)
				dtBarkod = New DataTable
				Database._Bilgi = Cls_Database.Tip.Barkod
				dtBarkod = Database.GetData
				dtBarkod.TableName = "BARKOD"

				dtCari = New DataTable


				Database._Bilgi = Cls_Database.Tip.Cari
				dtCari = Database.GetData
				dtCari.TableName = "CARI"

				' Tables are added only after all six reads succeed, so an exception in any
				' GetData adds none of them.
				dsx.Tables.Add(dtHistory)
				dsx.Tables.Add(dtSatirlar)
				dsx.Tables.Add(dtStokDepo)
				dsx.Tables.Add(dtBarkod)
				dsx.Tables.Add(dtCari)
				dsx.Tables.Add(dtGuncel)
			End If
		Catch ex As Exception
			MsgBox(ex.Message)
			e.Cancel = True
		End Try
	End Sub

	Private Sub bgworker2_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgworker2.RunWorkerCompleted
		If e.Cancelled Then
			BarStaticItem1.Caption = "İşlem Tamamlandı"
			Return
		End If
		BarStaticItem1.Caption = "İşlem Tamamlanıyor...."
		Dim gunSayisi As Integer = Mdl_Main.GunKontrol()
		' The fifth argument is True when the day count from GunKontrol differs from Depo_Kod.
		Dim updt As New Frm_Update(dsx, Local_Database_Name, Depo_Kod, gunSayisi, gunSayisi <> Depo_Kod)
		updt.anaGrupKodu = ManavGrup
		updt.WindowState = FormWindowState.Normal
		updt.StartPosition = FormStartPosition.CenterScreen
		updt.Asenkron = asenkronTumBilgiAktar
		Dim sonuc As Windows.Forms.DialogResult = updt.ShowDialog(Me)
		' devamEt is set whatever result the dialog returned.
		devamEt = True
		Dim Kayitsayisi As Integer
		Dim dt As DataTable
		' Counts rows across every table in dsx after the dialog closes; for example, tables of
		' 120, 40 and 0 rows give 160.
		For i As Integer = 0 To dsx.Tables.Count - 1
			dt = dsx.Tables(i)
			Kayitsayisi = Kayitsayisi + dt.Rows.Count
		Next
		Dim time As String


		' The parts are not zero-padded, so 9:05:07 is written as 9:5:7.
		time = CStr(Now.Year & "-" & Now.Month & "-" & Now.Day & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second)
		Try
			' Both the file and the server log are written only when Frm_Update reports no error
			' and was closed with OK.
			If Not updt.HataVerdi And sonuc = Windows.Forms.DialogResult.OK Then
				' False overwrites the file. It receives yesterday's date as day/month/year, and
				' AddDays rolls over month ends, so a run on the 1st writes the previous month's
				' last day.
				Dim sw As New StreamWriter(Application.StartupPath & "\" & "lastupdate.txt", False)
				Dim dun As Date = Date.Now.AddDays(-1)
				sw.WriteLine(dun.Day & "/" & dun.Month & "/" & dun.Year)
				sw.Close()
				UzakServis.Url = Servis_Url
				' The values are formatted into the text of an sp_executesql call; the doubled
				' quotes around {0} keep the timestamp a string literal inside the N'...'
				' statement.
				UzakServis.ExecuteString(Sql_Server, Database_Name, String.Format("exec sp_executesql N'INSERT INTO SMARTOFFICE_AKTARIM_BILGISI  (tarih, depo_no, kayit_sayisi,islem_tipi)  VALUES     (CONVERT(DATETIME, ''{0}'', 102), {1}, {2},0)'", time, Depo_Kod, Kayitsayisi))
			End If
		Catch ex As Exception
			MsgBox(ex.Message)
		End Try
		' Clears the asynchronous flag, so the next run is not asynchronous unless the flag is set
		' again.
		asenkronTumBilgiAktar = False
		BarStaticItem1.Caption = "İşlem Tamamlandı"
	End Sub

End Class
