' Exports stock cards from a local Jet database to a Genius register program and then marks those
' stocks as sent. A click, or the Load handler when Asenkron is set, first counts the matching
' rows to size the progress bar. A BackgroundWorker then builds the export through
' Cls_Genius.Stok_Karti and keeps the exported rows in Gonderilenler. When the worker finishes,
' GeniusOpa_Run writes AKTARIM.INI beside geniusopa.exe, runs that program and waits, and
' GeniusPcn then writes degisenler.ini and runs degisenler.bat from the same folder. Only an
' interactive run that ended cleanly clears kasaya_gonder on the exported stocks, while Asenkron
' runs close the form themselves and leave Mesaj and DialogResult for the caller.
Imports System.IO
Imports System.Data.OleDb
Imports System.Environment
Partial Public Class Frm_Genius_Send
    Dim Prg_Min As Integer = 0
    Dim Prg_Max As Integer = 1
    Public Shared Prg_Percent As Integer = 0
    Public Islem_Tipi As Integer
    Dim islem_Calisiyor As Boolean = True
    Private Depo_No As String
    Private Opa_Path As String
    Private Kasa_Dosya As String
    ''' <summary>
    ''' Set True by RunWorkerCompleted when the worker ended with an exception; nothing in this form
    ''' sets it back to False.
    ''' </summary>
    Public HataVerdi As Boolean = False
    Public GonderilenKayitSayisi As Integer
    Private _gonderildi As Boolean
    ''' <summary>
    ''' Filled on the worker thread by the stock export and read by Gonderildi only from the
    ''' completed handler, after the worker has finished; it stays Nothing if no stock export ran.
    ''' </summary>
    Private Gonderilenler As DataTable

    ''' <summary>
    ''' Set True by Gonderildi once its update loop ends, even when there were no rows to update.
    ''' </summary>
    Public Property Gonderildimi() As Boolean
        Get
            Return _gonderildi
        End Get
        Set(ByVal value As Boolean)
            _gonderildi = value
        End Set
    End Property

    Private _tumBilgi As Boolean
    ''' <summary>
    ''' Read only in Load, and only when Asenkron is true: True sends everything since 1900, False
    ''' sends changes since one day back.
    ''' </summary>
    Public Property TumBilgi() As Boolean
        Get
            Return _tumBilgi
        End Get
        Set(ByVal value As Boolean)
            _tumBilgi = value
        End Set
    End Property
    Private _asenkron As Boolean
    ''' <summary>
    ''' When true, Load starts the send without a click and the completed handler closes the form.
    ''' </summary>
    Public Property Asenkron() As String
        Get
            Return _asenkron
        End Get
        Set(ByVal value As String)
            _asenkron = value
        End Set
    End Property
    Private _mesaj As String
    ''' <summary>
    ''' Set when a run is stopped or the transfer fails; a successful run leaves any earlier text
    ''' unchanged.
    ''' </summary>
    Public Property Mesaj() As String
        Get
            Return _mesaj
        End Get
        Set(ByVal value As String)
            _mesaj = value
        End Set
    End Property
    Public Sub New(ByVal Db_file As String, ByVal kasa_dosyasi As String, ByVal depono As String, ByVal _opafile As String)
        InitializeComponent()
        Database_File = Db_file
        Kasa_Dosya = kasa_dosyasi
        Depo_No = depono
        Opa_Path = _opafile
        ' Toplam_Stok and Gonderildi each open their own connection from this string.
        Cnn_String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Db_file
    End Sub

    ''' <summary>
    ''' Returns the fixed default path when it exists; otherwise it offers a search of all folders.
    ''' If the user declines either prompt, the default path is returned unchanged.
    ''' </summary>
    Private Function Opa_Bul() As String
        Dim opaYolu As String = "c:\genius\office\geniusopa.exe"
        Dim sonuc As String

        If File.Exists(opaYolu) = False Then
            If System.IO.File.Exists("c:\genius\office\geniusopa.exe") = True Then
                opaYolu = "c:\genius\office\geniusopa.exe"
                GoTo son
            End If
            sonuc = MsgBox("GenisOpa.exe Bulunamadı.Tüm Dizinlerde arama yapmak istermisiniz ?", MsgBoxStyle.YesNo)

            If sonuc = vbYes Then
                Cursor.Current = Cursors.WaitCursor
                Dim arama As New Cls_File_Search
                ' The first row's first column is taken as the path. If nothing is found, dosya
                ' stays empty, and answering Yes returns "", which makes GeniusOpa_Run skip
                ' writing and running anything.
                Dim Dt As DataTable = arama.Dosya_Bul("geniusopa.exe", True)
                Dim dosya As String = ""
                If Dt.Rows.Count > 0 Then
                    dosya = Dt.Rows(0)(0)

                End If
                Cursor.Current = Cursors.Default

                sonuc = MsgBox(dosya & "  Bulundu.Kullanmak İstermisiniz ?", MsgBoxStyle.YesNo)
                If sonuc = vbYes Then
                    opaYolu = dosya
                End If


            End If
        End If
son:
        Return opaYolu
    End Function

    ''' <summary>
    ''' Returns False only when an exception is thrown; the Islem_Tipi values 0 to 3 each pick one
    ''' section, and any other value writes an empty command file.
    ''' </summary>
    Public Function GeniusOpa_Run() As Boolean
        Dim sonuc As Boolean = True
        Try
            Dim OpaKomut As String = ""
            Dim kasadosya As String
            If Opa_Path = "" Then
                ' Storing the result keeps later calls on this form from searching or prompting
                ' again.
                Opa_Path = Opa_Bul()
            End If

            kasadosya = Kasa_Dosya
            If Opa_Path <> "" Then
                Dim dosyabilgis As New FileInfo(Opa_Path)
                If Islem_Tipi = 0 Then
                    OpaKomut = "[Gn:StockCards]" & vbCrLf & _
                                "FileName=" & kasadosya & "\GNDPLUF.GTF" & vbCrLf & _
                                "TransferMode = 2"
                ElseIf Islem_Tipi = 1 Then
                    OpaKomut = "[Gn:Customers]" & vbCrLf & _
                                "FileName=" & kasadosya & "\GNDCSTMERS.GTF" & vbCrLf & _
                                "TransferMode = 2"
                ElseIf Islem_Tipi = 2 Then
                    OpaKomut = "[Gn:Departments]" & vbCrLf & _
                               "FileName=" & kasadosya & "\GNDDEP.GTF" & vbCrLf & _
                               "TransferMode = 2"
                ElseIf Islem_Tipi = 3 Then
                    OpaKomut = "[Gn:Reyons]" & vbCrLf & _
                               "FileName=" & kasadosya & "\GNDRYN.GTF" & vbCrLf & _
                               "TransferMode = 2"

                End If
                ' The command file sits in the program's folder, is overwritten on each run and is
                ' written in the system's default ANSI encoding.
                Dim SW As StreamWriter = New StreamWriter(dosyabilgis.DirectoryName & "\AKTARIM.INI", False, System.Text.Encoding.Default)
                SW.Write(OpaKomut)
                SW.Close()

                ' Style 1 shows the program normally with focus, and waiting for it to exit makes
                ' GeniusPcn start only after the transfer has ended.
                Shell("""" & Opa_Path & """ /I:" & dosyabilgis.DirectoryName & "\AKTARIM.INI", 1, True)

                GeniusPcn(dosyabilgis.DirectoryName)
            End If
        Catch ex As Exception
            sonuc = False
        End Try
        Return sonuc
    End Function

    Private Sub GeniusPcn(ByVal path As String)
        ' The same fixed set of export flags is written on every call, whatever Islem_Tipi is.
        Dim degis As StreamWriter = New StreamWriter(path & "\degisenler.ini", False, System.Text.Encoding.Default)
        Dim deger As String = "[Exports]" & NewLine
        deger &= "StockCards = 2" & NewLine
        deger &= "StaffDefinitions = 0" & NewLine
        deger &= "CustomerCards = 0" & NewLine
        deger &= "PosDefinitions = 0" & NewLine
        deger &= "StoreDefinitions = 0" & NewLine
        deger &= "DiscountInformations = 0" & NewLine
        deger &= "UnitDefinitions = 0" & NewLine
        deger &= "ReyonDefinitions = 0" & NewLine
        deger &= "Sellers = 2" & NewLine
        deger &= "ReturnReasons = 0" & NewLine
        deger &= "CreditCardTemplates = 0" & NewLine
        deger &= "Promotion = 1" & NewLine



        degis.Write(deger)
        degis.Close()
        Threading.Thread.Sleep(1000)
        Dim p As New System.Diagnostics.Process

        p.StartInfo.RedirectStandardError = True
        p.StartInfo.RedirectStandardOutput = True
        p.StartInfo.UseShellExecute = False
        p.StartInfo.WorkingDirectory = path
        ' Process.Start does not look in WorkingDirectory, so the batch file is named with its folder.
        p.StartInfo.FileName = path & "\degisenler.bat"

        p.Start()
        ' The redirected output is read as it comes, so a batch file that writes more than the pipe
        ' holds is not left waiting.
        p.BeginOutputReadLine()
        p.BeginErrorReadLine()
        ' With no timeout this blocks the calling thread until the batch file ends.
        p.WaitForExit()

        If Not p.HasExited Then
            p.Kill()
        End If
    End Sub

    ''' <summary>
    ''' Builds its count with the same three modes that DoWork passes as stok_tipi, so the bar's
    ''' Maximum follows the rows the export selects. Exceptions are not caught here and reach
    ''' Gonder_click.
    ''' </summary>
    Private Function Toplam_Stok() As Integer
        Dim sayi As Integer = 1
        Dim cnn As New OleDbConnection(Cnn_String)
        cnn.Open()
        Dim cmd As OleDbCommand


        If Rd_Tum.Checked = True Then
            cmd = Cls_Genius.KasaAktarim(cnn, "Count(*)", Depo_No, New Date(1900, 1, 1, 0, 0, 0), 1, 0)

        ElseIf RadioButton2.Checked = True Then
            ' The time of day is dropped, so the count starts at midnight of the chosen day.
            cmd = Cls_Genius.KasaAktarim(cnn, "Count(*)", Depo_No, New Date(Dte_Start.Value.Year, Dte_Start.Value.Month, Dte_Start.Value.Day, 0, 0, 0), 1, 1)
        Else
            ' The third option counts the rows of Q_KasaAktarim2, with register number 1.
            cmd = Cls_Genius.KasaAktarim(cnn, "Count(*)", Depo_No, Nothing, 1, 2)
        End If

        Try
            Dim dr As OleDbDataReader = cmd.ExecuteReader
            dr.Read()
            If dr(0) Is DBNull.Value Then
                sayi = 1
            Else
                ' The count is raised by one so the progress bar's Maximum is never zero: no rows or a
                ' NULL gives 1, and 250 rows give 251. GonderilenKayitSayisi keeps this raised value
                ' until the worker sets it to the records written.
                sayi = dr(0) + 1
            End If
            dr.Close()
        Finally
            ' Closing the connection also closes the reader when the query fails.
            cnn.Close()
        End Try
        GonderilenKayitSayisi = sayi
        Return sayi
    End Function

    Private Sub BgWorker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BgWorker.DoWork
        ' Forcing 0 means only the stock export case below runs, and GeniusOpa_Run later writes
        ' the StockCards section.
        Islem_Tipi = 0

        Dim tarih As String
        Dim zaman As Boolean = False
        Dim geniusurunaktar As Cls_Genius = New Cls_Genius
        If Rd_Tum.Checked = True Then
            tarih = "1900-01-01"
            zaman = False
        Else
            ' Month and day are not zero-padded: month 3 and day 5 give "-3-5 00:00:00" after the
            ' year.
            tarih = Dte_Start.Value.Year & "-" & Dte_Start.Value.Month & "-" & Dte_Start.Value.Day & " 00:00:00"
            zaman = True
        End If
        ' Cancellation is only checked before the export starts; once Stok_Karti is running it is
        ' not interrupted here.
        If BgWorker.CancellationPending = True Then
            Exit Sub
        End If


        If Opa_Path <> "" Then
            Dim dosyabilgis As New FileInfo(Opa_Path)
        End If
        If BgWorker.CancellationPending = True Then
            Exit Sub
        End If

        Dim stok_tipi As Integer = 0

        ' Same mapping as Toplam_Stok: Rd_Tum gives 0, RadioButton2 gives 1 and any other choice
        ' gives 2.
        If Rd_Tum.Checked = True Then
            stok_tipi = 0
        ElseIf RadioButton2.Checked = True Then
            stok_tipi = 1
        Else
            stok_tipi = 2
        End If
        Select Case Islem_Tipi
            Case 0
                Gonderilenler = geniusurunaktar.Stok_Karti(Kasa_Dosya, tarih, Depo_No, 1, zaman, stok_tipi)
                ' Replaces the raised count from Toplam_Stok: 250 exported rows give 250.
                GonderilenKayitSayisi = Gonderilenler.Rows.Count
            Case 1
                geniusurunaktar.musterikart(Kasa_Dosya, tarih, Depo_No, zaman)
            Case 2
                geniusurunaktar.anagrup_kart(Kasa_Dosya, tarih, Depo_No, zaman)
            Case 3
                geniusurunaktar.altgrup_kart(Kasa_Dosya, tarih, Depo_No, zaman)

        End Select
    End Sub
    Private Sub Frm_Genius_Send_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' In interactive use the date picker starts at the current moment.
        Dte_Start.Value = Now

        If Asenkron = True Then
            If TumBilgi = True Then
                Dte_Start.Value = New Date(1900, 1, 1, 0, 0, 0)
                Rd_Tum.Checked = True
            Else
                Dte_Start.Value = Date.Now.AddDays(-1)
                RadioButton1.Checked = True
            End If
            ' Calling the click handler directly starts the count and the worker exactly as a
            ' user's first click would.
            Gonder_click(Nothing, Nothing)
        End If


    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

    End Sub

    ''' <summary>
    ''' Runs on the UI thread after DoWork returns, including after a stop or an exception, and the
    ''' register transfer below is attempted in each of these cases.
    ''' </summary>
    Private Sub BgWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BgWorker.RunWorkerCompleted
        Timer1.Stop()
        Timer1.Enabled = False
        ' The bar is filled whatever was processed, since the worker reports no progress.
        Prg_Status.Value = Prg_Status.Maximum
        Try
            If e.Error IsNot Nothing Then
                HataVerdi = True
            End If
            Button1.Text = "Devam"
            ' CancellationPending stays set after CancelAsync, so here it tells a stopped run from
            ' a finished one.
            If Not BgWorker.CancellationPending Then
                Me.Label1.Text = "Aktarım Tamamlandı"
            Else
                Me.Label1.Text = "Aktarım Durduruldu"
                Me.Mesaj = "Genius Kasa Aktarım Sırasında Durduruldu"
            End If
            ' Blocks the form until geniusopa.exe and degisenler.bat have both exited.
            Dim basarili As Boolean = GeniusOpa_Run()

            If Asenkron = True Then


                If basarili = False Then
                    Mesaj = "Genius Kasa Aktarım Yapılamadı"
                Else
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                End If
                Me.Close()
            Else
                ' Products are marked as sent only when the form is used interactively, and only
                ' after a run that was neither stopped nor failed and a transfer that worked; only
                ' then does the form close with OK, which the caller logs as a send. In the
                ' Asenkron path the form closes without marking them.
                If basarili AndAlso e.Error Is Nothing AndAlso Not BgWorker.CancellationPending Then
                    Gonderildi()
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                ElseIf basarili = False Then
                    Me.Label1.Text = "Genius Kasa Aktarım Yapılamadı"
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)

        End Try


    End Sub

    ''' <summary>
    ''' Toggles between start and stop using islem_Calisiyor, which starts as True, so the first
    ''' click starts the send and the next one cancels it.
    ''' </summary>
    Public Sub Gonder_click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try


            If islem_Calisiyor = True Then
                Button1.Text = "Durdur"
                If BgWorker.IsBusy <> True Then
                    ' If the count fails, the exception skips the lines below, so islem_Calisiyor
                    ' stays True and two message boxes are shown.
                    Dim toplamSayi As Integer = Toplam_Stok()
                    Prg_Status.Minimum = 0
                    Prg_Status.Maximum = toplamSayi


                    Timer1.Enabled = True
                    Timer1.Start()
                    BgWorker.WorkerReportsProgress = True
                    BgWorker.WorkerSupportsCancellation = True
                    BgWorker.RunWorkerAsync()
                End If
                ' This flag is not reset when the worker completes, so after a finished run the
                ' next click goes to the stop branch, which only restores "Gönder", and a further
                ' click starts a new send.
                islem_Calisiyor = False
            Else
                Button1.Text = "Gönder"
                islem_Calisiyor = True
                BgWorker.CancelAsync()
                Timer1.Stop()
                Timer1.Enabled = False
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            MsgBox("Lütfen Merkezden Veri Alma İşlemi Yapın ")
        End Try


    End Sub
    ''' <summary>
    ''' Sends one UPDATE per exported row over a single connection; with no exported table it
    ''' updates nothing but still sets Gonderildimi.
    ''' </summary>
    Public Sub Gonderildi()
        Dim cnn As New OleDbConnection(Cnn_String)
        cnn.Open()
        Dim cmd As OleDbCommand = New OleDbCommand

        cmd.Connection = cnn
        ' The flag is cleared on the stocks just exported.
        cmd.CommandText = "UPDATE TBL_STOK SET TBL_STOK.kasaya_gonder = 0 WHERE stokkod = @stokkod"
        ' OleDb binds parameters by position, so this single parameter fills the one placeholder
        ' in the statement.
        cmd.Parameters.Add("@stokkod", OleDbType.VarChar)
        If Gonderilenler IsNot Nothing Then
            For Each satir As DataRow In Gonderilenler.Rows
                cmd.Parameters("@stokkod").Value = satir("stokkod")
                cmd.ExecuteNonQuery()
            Next
        End If
        cnn.Close()
        Me.Gonderildimi = True
    End Sub

End Class
