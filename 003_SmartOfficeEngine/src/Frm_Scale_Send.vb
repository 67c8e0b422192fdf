' Exports a depot's products from an Access database to a text file in one of several scale or
' label-printer layouts, and does the work on a background worker so the form keeps responding.
' The constructor stores the database path, output file, depot code, scale type and up to three
' mask values. Button1, clicked by the user or by the Load handler in asynchronous mode, passes
' the day, depot and path through Start_Export to dowork, which runs one export routine chosen by
' TeraziTipi. Each routine first runs a count query that sets Prg_Max for the progress bar, then
' reads the product query, which is either unfiltered or filtered by date depending on the radio
' buttons, and writes one or two lines per row while reporting progress. worker_complete then
' records a failure in HataVerdi, or after a success starts the optional helper program and sets
' DialogResult.
Imports DevExpress.Utils
Public Class Frm_Scale_Send

#Region "Terazi tipi"
    ''' <summary>
    ''' Backing field for TeraziTipi; it is set once in the constructor and read by dowork on the
    ''' worker thread.
    ''' </summary>
    Dim terazi_tipi As TeraziTip

    ''' <summary>
    ''' dowork picks the export method from this value.
    ''' </summary>
    Public Enum TeraziTip
        ishida = 0
        cas = 1
        digism80 = 2
        Zebra = 3
        caslp = 4
        caslpII = 5
        ' The type SmartOffice sends for every scale it does not name (DigiSM80 among them); it
        ' writes the DigiSM80 file.
        preBaskul = 6
    End Enum
#End Region

#Region "Properties"

    Public Property TeraziTipi() As TeraziTip
        Get
            Return terazi_tipi
        End Get
        Set(ByVal value As TeraziTip)
            terazi_tipi = value
        End Set
    End Property

    Private _asenkron As Boolean
    ' Public aktarım kayıt sayısı 
    Public HataVerdi As Boolean = False
    ''' <summary>
    ''' Set after every export from the count query's result, not the number of lines written.
    ''' </summary>
    Public GonderilenKayitSayisi As Integer
    ''' <summary>
    ''' When True, the Load handler starts the export by itself and worker_complete closes the form
    ''' afterwards, on failure as well as on success.
    ''' </summary>
    Public Property Asenkron() As Boolean
        Get
            Return _asenkron
        End Get
        Set(ByVal value As Boolean)
            _asenkron = value
        End Set
    End Property
    Private _tumBilgi As Boolean
    ''' <summary>
    ''' Read only in asynchronous mode: when True the export is sent with the date 1900-01-01
    ''' instead of the Tarih property.
    ''' </summary>
    Public Property TumBilgi() As Boolean
        Get
            Return _tumBilgi
        End Get
        Set(ByVal value As Boolean)
            _tumBilgi = value
        End Set
    End Property

    Private _mesaj As String
    Public Property Mesaj() As String
        Get
            Return _mesaj
        End Get
        Set(ByVal value As String)
            _mesaj = value
        End Set
    End Property

    Private _tarih As Date
    ''' <summary>
    ''' The day used by the asynchronous export when TumBilgi is False; manual runs use the date
    ''' picker instead.
    ''' </summary>
    Public Property Tarih() As Date
        Get
            Return _tarih
        End Get
        Set(ByVal value As Date)
            _tarih = value
        End Set
    End Property


#End Region

    Dim maske1 As String
    Dim maske2 As String
    Dim maske3 As String

    Dim Terazi_Dosya As String
    Dim Depo_No As String

    ''' <summary>
    ''' Keeps the database path and turns it into the Jet 4.0 connection string that every export
    ''' opens its own connection from. Button1_Click later uses the output file and depot code, and
    ''' dowork uses the scale type to pick the export routine.
    ''' </summary>
    Public Sub New(ByVal Db_file As String, ByVal terazi_dosyasi As String, ByVal depono As String, _
                   ByVal terazi As TeraziTip, ByVal maske As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Database_File = Db_file
        Terazi_Dosya = terazi_dosyasi
        Depo_No = depono
        Cnn_String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + Db_file
        TeraziTipi = terazi
        maske1 = "27"
        maske2 = "27"
        maske3 = "27"
        ' The mask text is a comma-separated list. A non-empty first item replaces all three
        ' slots, and a non-empty later item replaces only its own slot. For example, "20,21" gives
        ' 20, 21, 20 and ",21" gives 27, 21, 27. Items after the third are ignored.
        If Not String.IsNullOrWhiteSpace(maske) Then
            Dim maskeler() As String = maske.Split(",")
            If maskeler.Length > 0 Then
                If Not maskeler(0) = "" Then
                    maske1 = maskeler(0)
                    maske2 = maske1
                    maske3 = maske1
                End If
                If maskeler.Length >= 2 Then
                    If Not maskeler(1) = "" Then
                        maske2 = maskeler(1)
                    End If
                End If
                If maskeler.Length >= 3 Then
                    If Not maskeler(2) = "" Then
                        maske3 = maskeler(2)
                    End If
                End If
            End If
        End If
    End Sub

    ' Yardımcı programın full pathi
    Public Property YardimciProgram As String

    Private Prg_Min As Integer
    Public Property Min() As Integer
        Get
            Return Prg_Min
        End Get
        Set(ByVal Quantity As Integer)
            Prg_Min = Quantity
        End Set
    End Property

    ''' <summary>
    ''' Holds the count query's total for the current export. It is the progress bar's maximum and
    ''' the clamp limit for progress values, and dowork copies it into GonderilenKayitSayisi.
    ''' </summary>
    Private Prg_Max As Integer
    Public Property Max() As Integer
        Get
            Return Prg_Max
        End Get
        Set(ByVal Quantity As Integer)
            Prg_Max = Quantity
        End Set
    End Property

    ''' <summary>
    ''' Counts the rows written so far and is sent as the progress value. In the Cas routines, a row
    ''' that fails inside its own Try does not advance it.
    ''' </summary>
    Private Prg_Percent As Integer
    Public Property Percent() As Integer
        Get
            Return Prg_Percent
        End Get
        Set(ByVal Quantity As Integer)
            Prg_Percent = Quantity
        End Set
    End Property

#Region "Background Worker"

    ''' <summary>
    ''' Its DoWork, ProgressChanged and RunWorkerCompleted events are wired by the Handles clauses
    ''' of dowork, bgworker_ProgressChanged and worker_complete.
    ''' </summary>
    Public WithEvents bgworker As New System.ComponentModel.BackgroundWorker

    ' Bu metot ürünleri gönderme işlemini yapıyor.
    Public Sub dowork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgworker.DoWork
        ' e.Argument is the three-string array built by Start_Export: date text, depot code and
        ' output path. The date was turned into text with the current culture, and CDate parses it
        ' back with that same culture.
        Dim paramters() As String = e.Argument
        If TeraziTipi = TeraziTip.ishida Then
            Ishida_Urun_Exp(CDate(paramters(0)), paramters(1), paramters(2))
        ElseIf TeraziTipi = TeraziTip.cas Then
            Cas_Urun_Exp(CDate(paramters(0)), paramters(1), paramters(2))
        ElseIf TeraziTipi = TeraziTip.Zebra Then
            Zebra(CDate(paramters(0)), paramters(1), paramters(2))
        ElseIf TeraziTipi = TeraziTip.digism80 OrElse TeraziTipi = TeraziTip.preBaskul Then
            DigiSM80(CDate(paramters(0)), paramters(1), paramters(2))
        ElseIf TeraziTipi = TeraziTip.caslp Then
            Cas_Lp_Urun_Exp(CDate(paramters(0)), paramters(1), paramters(2))
        ElseIf TeraziTipi = TeraziTip.caslpII Then
            Cas_LpII_Urun_Exp(CDate(paramters(0)), paramters(1), paramters(2))
        End If
        ' Reached only when the routine returns without throwing, and a cancelled run that returns
        ' early also gets here. If a scale type matches no branch, whatever Prg_Max held from an
        ' earlier run is copied.
        GonderilenKayitSayisi = Prg_Max

    End Sub

    ''' <summary>
    ''' Runs on the UI thread because the worker was started from there. A value larger than the
    ''' count total, which happens when the product query returns more rows than the count query
    ''' reported, is held at Prg_Max, and the label shows the held value.
    ''' </summary>
    Private Sub bgworker_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgworker.ProgressChanged
        If e.ProgressPercentage > Prg_Max Then
            ProgressBar1.Value = Prg_Max
        Else
            ProgressBar1.Value = e.ProgressPercentage
        End If
        ProgressBar1.Maximum = Prg_Max
        Label1.Text = "Aktarım devam ediyor...  " & ProgressBar1.Value
    End Sub

    ' Tamamlandığında bu metot çalışacak
    Public Sub worker_complete(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgworker.RunWorkerCompleted
        ' e.Error is set only by exceptions that leave dowork. The Ishida export shows its own
        ' error first. The Cas exports set it only for errors before their row loop.
        If e.Error IsNot Nothing Then
            HataVerdi = True
            Label1.Text = "Aktarılamadı !"
            ' The form closes itself here, so in asynchronous mode only HataVerdi is left to show
            ' that the export failed.
            If Asenkron = True Then
                Close()
            End If
        Else
            Label1.Text = "Aktarım Tamamlandı."

            ' The helper program starts only after an export finishes without an error, and only
            ' if the path names an existing file. An unset path makes File.Exists return False, so
            ' nothing is started.
            If IO.File.Exists(YardimciProgram) Then
                Diagnostics.Process.Start(YardimciProgram)
            End If
            ' When the form is shown with ShowDialog, setting DialogResult already closes it; the
            ' Close call below also closes a form shown without it.
            DialogResult = Windows.Forms.DialogResult.OK
            If Asenkron = True Then
                Close()
            End If
        End If

    End Sub

    ' Bu metot günceleme işlemini başlatıyor.
    Public Sub Start_Export(ByVal Tarih As Date, ByVal Depo_kod As String, ByVal File_Path As String)

        ' paramtereleri bir dizi içinde birleştiriyoruz.
        Dim paramters(2) As String
        ' The Date is stored as text in the string array using the current culture's format, and
        ' dowork converts it back.
        paramters(0) = Tarih
        paramters(1) = Depo_kod
        paramters(2) = File_Path

        ' Cancellation support lets each export loop stop when CancellationPending is set.
        ' Progress reporting must be on, or the ReportProgress calls in the routines would throw.
        bgworker.WorkerReportsProgress = True
        bgworker.WorkerSupportsCancellation = True
        ' This is called from the button handler on the UI thread, so progress and completion
        ' events come back on that thread. A click while an export runs starts nothing more.
        If Not bgworker.IsBusy Then bgworker.RunWorkerAsync(paramters)

    End Sub

#End Region

#Region "Ishida Teraziye Veri Gönderimi"
    ' Seçilen depoya ait ürünleri ishida teraziye aktarmaya hazırlıyor
    Private Sub Ishida_Urun_Exp(ByVal Tarih As Date, ByVal Depo_kod As String, ByVal File_Path As String)
        Try
            Dim Data_Set As New DataSet
            Dim Cnn As New OleDb.OleDbConnection(Cnn_String)
            Dim tmp_str As String = ""
            ' RadioButton1 means all products. In that case the count query gets the date
            ' 1900/01/01 so it counts everything, and the product query below takes no date.
            ' Otherwise the chosen day is passed to the count query as text.
            If RadioButton1.Checked = True Then
                tmp_str = "1900/01/01"
            Else
                tmp_str = Tarih
            End If

            Dim Q_Cmd As String
            ' Toplam kayıt sayısı bulunuyor.
            Q_Cmd = "SELECT * FROM Q_Terazi_toplam_kayit"
            ' OleDb ignores parameter names and binds by position, so these five values must stay
            ' in the order the saved count query declares its parameters: depot, three masks, then
            ' date.
            Dim adp_ex As New OleDb.OleDbDataAdapter(Q_Cmd, Cnn)
            adp_ex.SelectCommand.Parameters.AddWithValue("@depoid", Depo_kod)
            adp_ex.SelectCommand.Parameters.AddWithValue("@maske1", maske1)
            adp_ex.SelectCommand.Parameters.AddWithValue("@maske2", maske2)
            adp_ex.SelectCommand.Parameters.AddWithValue("@maske3", maske3)
            adp_ex.SelectCommand.Parameters.AddWithValue("@tarih", tmp_str)
            Cnn.Open()
            adp_ex.Fill(Data_Set)

            Prg_Min = 0
            ' The count query returns one row with the total in its first column, and Val turns
            ' that into a number. Text that does not start with a number gives 0.
            Prg_Max = Val(Data_Set.Tables(0).Rows(0).Item(0))
            GonderilenKayitSayisi = Prg_Max
            ' Reporting 1 once makes the bar and label update before the first row is read;
            ' Prg_Percent then counts up from 0.
            bgworker.ReportProgress(1, 0)
            Prg_Percent = 0

            Dim Ex_cmd As New OleDb.OleDbCommand
            Ex_cmd.Connection = Cnn
            ' Q_Terazi takes the depot and the masks. Q_Terazi2 also takes the date, placed
            ' second, so its positional order differs from the count query, which puts the date
            ' last.
            If RadioButton1.Checked = True Then
                Ex_cmd.CommandText = "SELECT * FROM Q_Terazi"
                Ex_cmd.Parameters.Add("@depoid", OleDb.OleDbType.VarChar)
                Ex_cmd.Parameters("@depoid").Value = Depo_kod
                Ex_cmd.Parameters.AddWithValue("@maske1", maske1)
                Ex_cmd.Parameters.AddWithValue("@maske2", maske2)
                Ex_cmd.Parameters.AddWithValue("@maske3", maske3)
            ElseIf RadioButton2.Checked = True Then
                Ex_cmd.CommandText = "SELECT * FROM Q_Terazi2"
                Ex_cmd.Parameters.Add("@depoid", OleDb.OleDbType.VarChar)
                Ex_cmd.Parameters.Add("@tarih", OleDb.OleDbType.Date)
                Ex_cmd.Parameters("@depoid").Value = Depo_kod
                Ex_cmd.Parameters("@tarih").Value = Tarih
                Ex_cmd.Parameters.AddWithValue("@maske1", maske1)
                Ex_cmd.Parameters.AddWithValue("@maske2", maske2)
                Ex_cmd.Parameters.AddWithValue("@maske3", maske3)
            End If

            Ex_cmd.CommandTimeout = 999999

            Dim Tera As OleDb.OleDbDataReader
            Tera = Ex_cmd.ExecuteReader
            Dim urun_sayisi As Integer = 0
            Dim tarti_barkod, mkod, fiyat_str, tmp_fiyat, rwd, msure, muhteviyat As String
            Dim satis_dursun As String

            ' Encoding.Default writes in the system ANSI code page, and False overwrites any
            ' existing file. The Using block closes the file on every exit, including an early
            ' Return or an exception.
            Using str_Writer As New IO.StreamWriter(File_Path, False, System.Text.Encoding.Default)
            While Tera.Read
                ' A cancel request ends the export by returning normally, so worker_complete sees
                ' no error and reports the partial file as finished.
                If bgworker.CancellationPending = True Then
                    Return
                End If
                ' The barcode becomes a number of at least seven digits, so "123" gives "0000123".
                ' A longer number is cut to its first seven digits when the line is written.
                tarti_barkod = Format(Val(Tera("barkod")), "0000000")
                mkod = Mid(Tera("stokad").ToString, 1, 25)

                If Tera("depofiyat1") IsNot DBNull.Value Then
                    If Tera("depofiyat1") > 0 Then
                        ' The price comes from depofiyat1 when it is positive, otherwise from
                        ' genelfiyat1. Formatting with "000000.00" and removing both separators
                        ' gives eight digits in cents: 12.5 becomes "000012.50" and then
                        ' "00001250". The Mid cut only matters for prices of a million or more.
                        tmp_fiyat = Mid(Format(Val(Tera("depofiyat1")), "000000.00"), 1, 10)
                        fiyat_str = Replace(tmp_fiyat, ",", "")
                        fiyat_str = Replace(fiyat_str, ".", "")
                    Else
                        tmp_fiyat = Mid(Format(Val(Tera("genelfiyat1")), "000000.00"), 1, 10)
                        fiyat_str = Replace(tmp_fiyat, ",", "")
                        fiyat_str = Replace(fiyat_str, ".", "")
                    End If

                ElseIf Tera("genelfiyat1") IsNot DBNull.Value Then
                    tmp_fiyat = Mid(Format(Val(Tera("genelfiyat1")), "000000.00"), 1, 10)
                    fiyat_str = Replace(tmp_fiyat, ",", "")
                    fiyat_str = Replace(fiyat_str, ".", "")
                Else
                    ' A product with neither price column filled is written with a price of eight
                    ' zeros.
                    fiyat_str = "00000000"
                End If

                ' The last four digits of the padded barcode, so "0012345" gives "2345".
                rwd = Microsoft.VisualBasic.Right(tarti_barkod, 4)
                If Tera("raf_omru") IsNot DBNull.Value Then
                    ' Shelf life is written as three digits, so 7 gives "007"; when the column is
                    ' empty the value is "000".
                    Dim omur As Integer = CType(Tera("raf_omru"), Integer)
                    msure = omur.ToString("000")
                Else
                    msure = "000"
                End If
                If Tera("muhteviyati") IsNot DBNull.Value Then
                    muhteviyat = Tera("muhteviyati").ToString
                Else
                    muhteviyat = ""
                End If
                ' The stop-sale flag is written as one character: "1" only when the column is
                ' True, and "0" when it is False or empty.
                If Tera("SatisDursun") IsNot DBNull.Value Then
                    If Tera("SatisDursun") = True Then
                        satis_dursun = "1"
                    Else
                        satis_dursun = "0"
                    End If
                Else
                    satis_dursun = "0"
                End If

                ' The name was already cut to 25 characters, so this pads it with spaces to
                ' exactly 25. That keeps every field after it at a fixed position.
                If Len(mkod) < 25 Then
                    mkod = mkod & Space(25 - Len(mkod))
                Else
                    mkod = Mid(mkod, 1, 25)
                End If
                ' Layout: 7-digit barcode, 25-character name, 4-digit barcode tail, 8-digit price,
                ' the literal "0100001", 3-digit shelf life, a 1-character flag, then the content
                ' text, which has no fixed length. For barcode 12345 at 12.5 with no shelf life
                ' the line starts "0012345", then the name, then "2345", "00001250", "0100001",
                ' "000", "0".
                str_Writer.WriteLine(Mid(tarti_barkod, 1, 7) & mkod & rwd & fiyat_str & "0100001" & msure & satis_dursun & muhteviyat)
                bgworker.ReportProgress(Prg_Percent, 0)
                Prg_Percent += 1
            End While
            End Using
            Cnn.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
            Throw
        End Try

    End Sub
#End Region

#Region "Cas Teraziye Veri Gönderimi"
    ' Seçilen depoya ait ürünleri cas teraziye aktarmaya hazırlıyor
    Private Sub Cas_Urun_Exp(ByVal Tarih As Date, ByVal Depo_kod As String, ByVal File_Path As String)
        ' Follows the same count-then-read steps as the Ishida export, but shows no message box
        ' and reads product columns by position instead of by name.
        Dim tmp_str As String = ""
        If RadioButton1.Checked = True Then
            tmp_str = "1900/01/01"
        Else
            tmp_str = Tarih
        End If
        Dim Data_Set As New DataSet
        Dim Cnn As New OleDb.OleDbConnection(Cnn_String)
        Dim Q_Cmd As String
        ' Toplam kayıt sayısı bulunuyor.
        Q_Cmd = "SELECT * FROM Q_Terazi_toplam_kayit"
        Dim adp_ex As New OleDb.OleDbDataAdapter(Q_Cmd, Cnn)
        adp_ex.SelectCommand.Parameters.AddWithValue("@depoid", Depo_kod)
        adp_ex.SelectCommand.Parameters.AddWithValue("@maske1", maske1)
        adp_ex.SelectCommand.Parameters.AddWithValue("@maske2", maske2)
        adp_ex.SelectCommand.Parameters.AddWithValue("@maske3", maske3)
        adp_ex.SelectCommand.Parameters.AddWithValue("@tarih", tmp_str)
        Cnn.Open()
        adp_ex.Fill(Data_Set)

        Prg_Min = 0
        Prg_Max = Val(Data_Set.Tables(0).Rows(0).Item(0))
        Prg_Percent = 0

        Dim Ex_cmd As New OleDb.OleDbCommand
        Ex_cmd.Connection = Cnn
        Ex_cmd.CommandTimeout = 999999
        If RadioButton1.Checked = True Then
            ' Adding "order by stokid" to the saved query fixes the order of the output lines.
            Ex_cmd.CommandText = "SELECT * FROM Q_Terazi order by stokid"
            Ex_cmd.Parameters.Add("@depoid", OleDb.OleDbType.VarChar)
            Ex_cmd.Parameters("@depoid").Value = Depo_kod
            Ex_cmd.Parameters.AddWithValue("@maske1", maske1)
            Ex_cmd.Parameters.AddWithValue("@maske2", maske2)
            Ex_cmd.Parameters.AddWithValue("@maske3", maske3)
        ElseIf RadioButton2.Checked = True Then
            Ex_cmd.CommandText = "SELECT * FROM Q_Terazi2 order by stokid"
            Ex_cmd.Parameters.Add("@depoid", OleDb.OleDbType.VarChar)
            Ex_cmd.Parameters.Add("@tarih", OleDb.OleDbType.Date)
            Ex_cmd.Parameters("@depoid").Value = Depo_kod
            Ex_cmd.Parameters("@tarih").Value = Tarih
            Ex_cmd.Parameters.AddWithValue("@maske1", maske1)
            Ex_cmd.Parameters.AddWithValue("@maske2", maske2)
            Ex_cmd.Parameters.AddWithValue("@maske3", maske3)
        End If

        Dim Tera As OleDb.OleDbDataReader
        Tera = Ex_cmd.ExecuteReader
        Dim urun_sayisi As Integer = 1
        Dim tarti_barkod, mkod, fiyat_str, tmp_fiyat As String

        ' Writes in code page 857 (Turkish OEM), unlike the ANSI code page used by the Ishida,
        ' Digi and Zebra exports.
        Dim str_Writer As New IO.StreamWriter(File_Path, False, System.Text.Encoding.GetEncoding("ibm857"))
        While Tera.Read
            ' Any exception inside a row is caught here, so that row is left out of the file and
            ' the loop moves on to the next one.
            Try
                If bgworker.CancellationPending = True Then
                    Return
                End If
                tarti_barkod = Format(Val(Microsoft.VisualBasic.Right(Tera(1), 5)), "00000")
                mkod = Tera(1)

                ' Column 2 is the name, cut here to 28 characters and padded to 28 further down.
                Dim Adi_Urun As String = Mid(Tera(2).ToString, 1, 28)
                If Tera(4) IsNot DBNull.Value Then
                    ' The column 4 price is used when it is positive, otherwise the column 3
                    ' price. "#00.00" keeps at least two integer digits and two decimals, and only
                    ' a comma is removed afterwards. With a comma as decimal separator, 5 becomes
                    ' "05,00", then "0500", then "0500    " after padding to 8; with a dot
                    ' separator the dot stays in the field.
                    If Tera(4) > 0 Then
                        tmp_fiyat = Mid(Format(Val(Tera(4)), "#00.00"), 1, 8)
                    Else
                        tmp_fiyat = Mid(Format(Val(Tera(3)), "#00.00"), 1, 8)
                    End If
                Else
                    tmp_fiyat = Mid(Format(Val(Tera(3)), "#00.00"), 1, 8)
                End If

                fiyat_str = Replace(tmp_fiyat, ",", "")
                If fiyat_str.Length < 8 Then
                    fiyat_str = fiyat_str & Space(8 - fiyat_str.Length)
                End If
                If Adi_Urun.Length < 28 Then
                    Adi_Urun = Adi_Urun & Space(28 - Adi_Urun.Length)
                End If

                Dim son_satis_tarih As String
                If Tera(6) Is DBNull.Value Then
                    ' An empty column 6 gives "365"; any other value is left-aligned in three
                    ' characters, so 7 becomes "7  ".
                    son_satis_tarih = "365"
                Else
                    son_satis_tarih = Tera(6).ToString.PadRight(3, " "c)
                End If

                ' The code in column 1 needs at least seven characters, or Substring throws and
                ' the row is skipped. For "2712345" the PLU is "2345", and the first two
                ' characters, "27", go into a field of their own.
                Dim tartiBarkod As String = mkod.Substring(3, 4)
                tarti_barkod = mkod.Substring(2, 5)

                ' Tab-separated record that also ends with a tab: PLU, name twice, price, shelf
                ' days, "0   ", "0" plus the PLU plus a space, the code prefix, then "0  ". For
                ' the example above the fields are "2345", name, name, "0500    ", "365", "0   ",
                ' "02345 ", "27", "0  ".
                str_Writer.WriteLine(tartiBarkod & vbTab & Adi_Urun & vbTab & Adi_Urun & vbTab & fiyat_str & vbTab & son_satis_tarih & vbTab & "0   " & vbTab & "0" & tartiBarkod & " " & vbTab & mkod.Substring(0, 2) & vbTab & "0  " & vbTab)
                bgworker.ReportProgress(Prg_Percent, 0)
                Prg_Percent += 1
                urun_sayisi += 1
            Catch ex As Exception
                Dim hata As String = ""
            End Try

        End While
        str_Writer.Close()
        Cnn.Close()
    End Sub
#End Region

#Region "Cas Lp Teraziye Veri Gönderimi"
    ' Seçilen depoya ait ürünleri cas lp teraziye aktarmaya hazırlıyor
    Private Sub Cas_Lp_Urun_Exp(ByVal Tarih As Date, ByVal Depo_kod As String, ByVal File_Path As String)
        ' Runs the same query steps as the Cas export. The record differs in the price text, the
        ' shelf-life field and the last two fields.
        Dim tmp_str As String = ""
        If RadioButton1.Checked = True Then
            tmp_str = "1900/01/01"
        Else
            tmp_str = Tarih
        End If
        Dim Data_Set As New DataSet
        Dim Cnn As New OleDb.OleDbConnection(Cnn_String)
        Dim Q_Cmd As String
        ' Toplam kayıt sayısı bulunuyor.
        Q_Cmd = "SELECT * FROM Q_Terazi_toplam_kayit"
        Dim adp_ex As New OleDb.OleDbDataAdapter(Q_Cmd, Cnn)
        adp_ex.SelectCommand.Parameters.AddWithValue("@depoid", Depo_kod)
        adp_ex.SelectCommand.Parameters.AddWithValue("@maske1", maske1)
        adp_ex.SelectCommand.Parameters.AddWithValue("@maske2", maske2)
        adp_ex.SelectCommand.Parameters.AddWithValue("@maske3", maske3)
        adp_ex.SelectCommand.Parameters.AddWithValue("@tarih", tmp_str)
        Cnn.Open()
        adp_ex.Fill(Data_Set)

        Prg_Min = 0
        Prg_Max = Val(Data_Set.Tables(0).Rows(0).Item(0))
        Prg_Percent = 0

        Dim Ex_cmd As New OleDb.OleDbCommand
        Ex_cmd.Connection = Cnn
        Ex_cmd.CommandTimeout = 999999
        If RadioButton1.Checked = True Then
            Ex_cmd.CommandText = "SELECT * FROM Q_Terazi order by stokid"
            Ex_cmd.Parameters.Add("@depoid", OleDb.OleDbType.VarChar)
            Ex_cmd.Parameters("@depoid").Value = Depo_kod
            Ex_cmd.Parameters.AddWithValue("@maske1", maske1)
            Ex_cmd.Parameters.AddWithValue("@maske2", maske2)
            Ex_cmd.Parameters.AddWithValue("@maske3", maske3)
        ElseIf RadioButton2.Checked = True Then
            Ex_cmd.CommandText = "SELECT * FROM Q_Terazi2 order by stokid"
            Ex_cmd.Parameters.Add("@depoid", OleDb.OleDbType.VarChar)
            Ex_cmd.Parameters.Add("@tarih", OleDb.OleDbType.Date)
            Ex_cmd.Parameters("@depoid").Value = Depo_kod
            Ex_cmd.Parameters("@tarih").Value = Tarih
            Ex_cmd.Parameters.AddWithValue("@maske1", maske1)
            Ex_cmd.Parameters.AddWithValue("@maske2", maske2)
            Ex_cmd.Parameters.AddWithValue("@maske3", maske3)
        End If

        Dim Tera As OleDb.OleDbDataReader
        Tera = Ex_cmd.ExecuteReader
        Dim urun_sayisi As Integer = 1
        Dim tarti_barkod, mkod, fiyat_str, tmp_fiyat As String

        Dim str_Writer As New IO.StreamWriter(File_Path, False, System.Text.Encoding.GetEncoding("ibm857"))
        While Tera.Read
            Try
                If bgworker.CancellationPending = True Then
                    Return
                End If
                tarti_barkod = Format(Val(Microsoft.VisualBasic.Right(Tera(1), 5)), "00000")
                mkod = Tera(1)

                Dim Adi_Urun As String = Mid(Tera(2).ToString, 1, 28)
                If Tera(4) IsNot DBNull.Value Then
                    If Tera(4) > 0 Then
                        ' The price column's value is taken as it is, without a number format. Its
                        ' default text has commas removed and is then padded with spaces to 8
                        ' characters.
                        tmp_fiyat = Tera(4)
                    Else
                        tmp_fiyat = Tera(3)
                    End If
                Else
                    tmp_fiyat = Tera(3)
                End If

                fiyat_str = Replace(tmp_fiyat, ",", "")

                If Adi_Urun.Length < 28 Then
                    Adi_Urun = Adi_Urun & Space(28 - Adi_Urun.Length)
                End If

                ' The shelf-life field in this layout is always "  0".
                Dim son_satis_tarih As String = "0"
                son_satis_tarih = son_satis_tarih.PadLeft(3, " ")

                Dim tartiBarkod As String = mkod.Substring(3, 4)
                tarti_barkod = mkod.Substring(2, 5)

                tartiBarkod = tartiBarkod.PadRight(4, " ")
                fiyat_str = fiyat_str.PadRight(8, " ")

                ' The PLU is repeated, zero-padded to five characters and followed by a space
                ' ("2345" becomes "02345 "). The prefix field is always " 0".
                str_Writer.WriteLine(tartiBarkod & vbTab & Adi_Urun & vbTab & Adi_Urun & vbTab & fiyat_str & vbTab & son_satis_tarih & vbTab & "0   " & vbTab & tartiBarkod.PadLeft(5, "0") & " " & vbTab & " 0" & vbTab & "0  " & vbTab)
                bgworker.ReportProgress(Prg_Percent, 0)
                Prg_Percent += 1
                urun_sayisi += 1
            Catch ex As Exception
                Dim hata As String = ""
            End Try

        End While
        str_Writer.Close()
        Cnn.Close()
    End Sub
#End Region

#Region "CasLpII Teraziye Veri Gönderimi"
    ' Seçilen depoya ait ürünleri cas lp teraziye aktarmaya hazırlıyor
    Private Sub Cas_LpII_Urun_Exp(ByVal Tarih As Date, ByVal Depo_kod As String, ByVal File_Path As String)
        ' Uses the same query steps as the Cas export. This record uses zero-padded price and
        ' shelf days and different fields at the end.
        Dim tmp_str As String = ""
        If RadioButton1.Checked = True Then
            tmp_str = "1900/01/01"
        Else
            tmp_str = Tarih
        End If
        Dim Data_Set As New DataSet
        Dim Cnn As New OleDb.OleDbConnection(Cnn_String)
        Dim Q_Cmd As String
        ' Toplam kayıt sayısı bulunuyor.
        Q_Cmd = "SELECT * FROM Q_Terazi_toplam_kayit"
        Dim adp_ex As New OleDb.OleDbDataAdapter(Q_Cmd, Cnn)
        adp_ex.SelectCommand.Parameters.AddWithValue("@depoid", Depo_kod)
        adp_ex.SelectCommand.Parameters.AddWithValue("@maske1", maske1)
        adp_ex.SelectCommand.Parameters.AddWithValue("@maske2", maske2)
        adp_ex.SelectCommand.Parameters.AddWithValue("@maske3", maske3)
        adp_ex.SelectCommand.Parameters.AddWithValue("@tarih", tmp_str)
        Cnn.Open()
        adp_ex.Fill(Data_Set)

        Prg_Min = 0
        Prg_Max = Val(Data_Set.Tables(0).Rows(0).Item(0))
        Prg_Percent = 0

        Dim Ex_cmd As New OleDb.OleDbCommand
        Ex_cmd.Connection = Cnn
        Ex_cmd.CommandTimeout = 999999
        If RadioButton1.Checked = True Then
            Ex_cmd.CommandText = "SELECT * FROM Q_Terazi order by stokid"
            Ex_cmd.Parameters.Add("@depoid", OleDb.OleDbType.VarChar)
            Ex_cmd.Parameters("@depoid").Value = Depo_kod
            Ex_cmd.Parameters.AddWithValue("@maske1", maske1)
            Ex_cmd.Parameters.AddWithValue("@maske2", maske2)
            Ex_cmd.Parameters.AddWithValue("@maske3", maske3)
        ElseIf RadioButton2.Checked = True Then
            Ex_cmd.CommandText = "SELECT * FROM Q_Terazi2 order by stokid"
            Ex_cmd.Parameters.Add("@depoid", OleDb.OleDbType.VarChar)
            Ex_cmd.Parameters.Add("@tarih", OleDb.OleDbType.Date)
            Ex_cmd.Parameters("@depoid").Value = Depo_kod
            Ex_cmd.Parameters("@tarih").Value = Tarih
            Ex_cmd.Parameters.AddWithValue("@maske1", maske1)
            Ex_cmd.Parameters.AddWithValue("@maske2", maske2)
            Ex_cmd.Parameters.AddWithValue("@maske3", maske3)
        End If

        Dim Tera As OleDb.OleDbDataReader
        Tera = Ex_cmd.ExecuteReader
        Dim urun_sayisi As Integer = 1
        Dim tarti_barkod, mkod, fiyat_str, tmp_fiyat As String

        Dim str_Writer As New IO.StreamWriter(File_Path, False, System.Text.Encoding.GetEncoding("ibm857"))
        While Tera.Read
            Try
                If bgworker.CancellationPending = True Then
                    Return
                End If
                tarti_barkod = Format(Val(Microsoft.VisualBasic.Right(Tera(1), 5)), "00000")
                mkod = Tera(1)

                Dim Adi_Urun As String = Mid(Tera(2).ToString, 1, 28)
                If Tera(4) IsNot DBNull.Value Then
                    If Tera(4) > 0 Then
                        tmp_fiyat = Mid(Format(Val(Tera(4)), "#00.00"), 1, 8)
                    Else
                        tmp_fiyat = Mid(Format(Val(Tera(3)), "#00.00"), 1, 8)
                    End If
                Else
                    tmp_fiyat = Mid(Format(Val(Tera(3)), "#00.00"), 1, 8)
                End If

                fiyat_str = Replace(tmp_fiyat, ",", "")

                If Adi_Urun.Length < 28 Then
                    Adi_Urun = Adi_Urun & Space(28 - Adi_Urun.Length)
                End If

                Dim son_satis_tarih As String
                If Tera(6) Is DBNull.Value Then
                    son_satis_tarih = "365"
                Else
                    ' Shelf days are zero-padded to three characters, so 7 gives "007". A value of
                    ' zero or less falls back to "365", as an empty column does. Text that is not
                    ' a number makes Convert.ToInt32 throw, and the row is skipped.
                    son_satis_tarih = Tera(6).ToString.PadLeft(3, "0"c)
                    If Convert.ToInt32(son_satis_tarih.Trim) <= 0 Then
                        son_satis_tarih = "365"
                    End If
                End If

                Dim tartiBarkod As String = mkod.Substring(3, 4)
                tarti_barkod = mkod.Substring(2, 5)

                tartiBarkod = tartiBarkod.PadLeft(4, "0"c)
                ' The price is zero-padded to at least five characters and then space-padded to
                ' eight. With a comma decimal separator, 5 gives "0500" and then "00500   ".
                fiyat_str = fiyat_str.PadLeft(5, "0"c)
                fiyat_str = fiyat_str.PadRight(8, " ")
                ' This record has a field of four NUL characters, then tarti_barkod (characters 3
                ' to 7 of the code, for example "12345" from "2712345") followed by a space, then
                ' "1 " and three spaces.
                str_Writer.WriteLine(tartiBarkod & vbTab & Adi_Urun & vbTab & Adi_Urun & vbTab & fiyat_str & vbTab & son_satis_tarih & vbTab & "".PadRight(4, vbNullChar) & vbTab & tarti_barkod & " " & vbTab & "1 " & vbTab & "   " & vbTab)
                bgworker.ReportProgress(Prg_Percent, 0)
                Prg_Percent += 1
                urun_sayisi += 1
            Catch ex As Exception
                Dim hata As String = ""
            End Try

        End While
        str_Writer.Close()
        Cnn.Close()
    End Sub
#End Region

#Region "Digitronik SM80 Teraziye Veri Gönderimi"
    ' Seçilen depoya ait ürünleri digi sm80 teraziye aktarmaya hazırlıyor
    Private Sub DigiSM80(ByVal Tarih As Date, ByVal Depo_kod As String, ByVal File_Path As String)
        ' Reads columns by name, like the Ishida export, and writes two records per product in the
        ' system ANSI code page.
        Try
            Dim tmp_str As String = ""
            If RadioButton1.Checked = True Then
                tmp_str = "1900/01/01"
            Else
                tmp_str = Tarih
            End If
            Dim Data_Set As New DataSet
            Dim Cnn As New OleDb.OleDbConnection(Cnn_String)
            Dim Q_Cmd As String
            ' Toplam kayıt sayısı bulunuyor.
            Q_Cmd = "SELECT * FROM Q_Terazi_toplam_kayit"
            Dim adp_ex As New OleDb.OleDbDataAdapter(Q_Cmd, Cnn)
            adp_ex.SelectCommand.Parameters.AddWithValue("@depoid", Depo_kod)
            adp_ex.SelectCommand.Parameters.AddWithValue("@maske1", maske1)
            adp_ex.SelectCommand.Parameters.AddWithValue("@maske2", maske2)
            adp_ex.SelectCommand.Parameters.AddWithValue("@maske3", maske3)
            adp_ex.SelectCommand.Parameters.AddWithValue("@tarih", tmp_str)
            Cnn.Open()
            adp_ex.Fill(Data_Set)

            Prg_Min = 0
            Prg_Max = Val(Data_Set.Tables(0).Rows(0).Item(0))
            Prg_Percent = 0

            Dim Ex_cmd As New OleDb.OleDbCommand
            Ex_cmd.Connection = Cnn
            Ex_cmd.CommandTimeout = 999999
            If RadioButton1.Checked = True Then
                Ex_cmd.CommandText = "SELECT * FROM Q_Terazi order by stokid"
                Ex_cmd.Parameters.Add("@depoid", OleDb.OleDbType.VarChar)
                Ex_cmd.Parameters("@depoid").Value = Depo_kod
                Ex_cmd.Parameters.AddWithValue("@maske1", maske1)
                Ex_cmd.Parameters.AddWithValue("@maske2", maske2)
                Ex_cmd.Parameters.AddWithValue("@maske3", maske3)
            ElseIf RadioButton2.Checked = True Then
                Ex_cmd.CommandText = "SELECT * FROM Q_Terazi2 order by stokid"
                Ex_cmd.Parameters.Add("@depoid", OleDb.OleDbType.VarChar)
                Ex_cmd.Parameters.Add("@tarih", OleDb.OleDbType.Date)
                Ex_cmd.Parameters("@depoid").Value = Depo_kod
                Ex_cmd.Parameters("@tarih").Value = Tarih
                Ex_cmd.Parameters.AddWithValue("@maske1", maske1)
                Ex_cmd.Parameters.AddWithValue("@maske2", maske2)
                Ex_cmd.Parameters.AddWithValue("@maske3", maske3)
            End If

            Dim Tera As OleDb.OleDbDataReader
            Tera = Ex_cmd.ExecuteReader
            Dim urun_sayisi As Integer = 1

            Using str_Writer As New IO.StreamWriter(File_Path, False, System.Text.Encoding.Default)
            Dim barkod As String = ""
            Dim stokad As String = ""
            Dim fiyatinttip As String = ""
            Dim fiyat As Decimal = 0
            Dim adAlani As String = ""
            Dim anahtar As String = ""
            Dim fiyatstr As String = ""

            ' The surrounding Try covers the whole loop, so one bad row ends the export and the
            ' error is passed on to worker_complete.
            While Tera.Read
                If bgworker.CancellationPending = True Then
                    Return
                End If
                ' Takes at most 13 characters of the barcode; the record key is the last five of
                ' those characters.
                barkod = Mid(Tera("barkod"), 1, 13)

                stokad = Tera("stokad")
                If Not fiyatinttip = "" Then
                    adAlani = fiyatinttip
                Else
                    adAlani = stokad
                End If
                anahtar = Microsoft.VisualBasic.Right(barkod, 5)

                If Tera("depofiyat1") IsNot DBNull.Value Then
                    If Tera("depofiyat1") > 0 Then
                        ' The formatted price text is converted back into a Decimal with the
                        ' current culture, and the two decimals are kept. So 12.5 gives
                        ' "000012.50", then 12.50, then "1250" after removing separators, then
                        ' "001250" after padding to six. Prices of 10000 or more give more than
                        ' six digits, and these are not cut.
                        fiyat = Mid(Format(Val(Tera("depofiyat1")), "000000.00"), 1, 10)
                    Else
                        fiyat = Mid(Format(Val(Tera("genelfiyat1")), "000000.00"), 1, 10)
                    End If

                ElseIf Tera("genelfiyat1") IsNot DBNull.Value Then
                    fiyat = Mid(Format(Val(Tera("genelfiyat1")), "000000.00"), 1, 10)
                Else
                    fiyat = 0
                End If
                fiyatstr = fiyat
                fiyatstr = fiyatstr.Replace(".", "")
                fiyatstr = fiyatstr.Replace(",", "")
                fiyatstr = fiyatstr.Trim
                If fiyatstr.Length < 6 Then
                    For i As Integer = 1 To 6 - fiyatstr.Length
                        fiyatstr = "0" & fiyatstr
                    Next
                End If


                ' A barcode shorter than 13 characters is padded with zeros on the right, so
                ' "12345" becomes "1234500000000". The key was taken before this padding and is
                ' zero-padded on the left, so "123" gives "00123".
                If barkod.Length < 13 Then
                    For i As Integer = 1 To 13 - barkod.Length
                        barkod = barkod + "0"
                    Next
                End If
                If anahtar.Length < 5 Then
                    For i As Integer = 1 To 5 - anahtar.Length
                        anahtar = "0" & anahtar
                    Next
                End If
                ' Both records share the key. The WHFA record carries the price after B and the
                ' barcode plus "1" after F, and the WHHA record carries the name after D. All
                ' other fields are fixed text.
                str_Writer.WriteLine("WHFA" & anahtar & vbTab & "B" & fiyatstr & vbTab & "C17" & vbTab & "E5" & vbTab & "F" & barkod & "1" & vbTab & "G997" & vbTab & "H000" & vbTab & "K000" & vbTab & "Q7400" & vbTab)
                str_Writer.WriteLine("WHHA" & anahtar & vbTab & "B1" & vbTab & "C7" & vbTab & "D" & adAlani & vbTab)

                bgworker.ReportProgress(Prg_Percent, 0)
                Prg_Percent += 1
                urun_sayisi += 1
            End While
            End Using
            Cnn.Close()
        Catch ex As Exception
            Throw
        End Try

    End Sub
#End Region

#Region "Zebra EPL2 Teraziye Veri Gönderimi"
    ' Seçilen depoya ait ürünleri zebra yazıcıya aktarmaya hazırlıyor
    Private Sub Zebra(ByVal Tarih As Date, ByVal Depo_kod As String, ByVal File_Path As String)
        ' Writes one fixed-order line per product in the system ANSI code page. As in the Digi
        ' export, the Try spans the loop, so one bad row ends the whole export.
        Try

            Dim tmp_str As String = ""
            If RadioButton1.Checked = True Then
                tmp_str = "1900/01/01"
            Else
                tmp_str = Tarih
            End If
            Dim Data_Set As New DataSet
            Dim Cnn As New OleDb.OleDbConnection(Cnn_String)
            Dim Q_Cmd As String
            ' Toplam kayıt sayısı bulunuyor.
            Q_Cmd = "SELECT * FROM Q_Terazi_toplam_kayit"
            Dim adp_ex As New OleDb.OleDbDataAdapter(Q_Cmd, Cnn)
            adp_ex.SelectCommand.Parameters.AddWithValue("@depoid", Depo_kod)
            adp_ex.SelectCommand.Parameters.AddWithValue("@maske1", maske1)
            adp_ex.SelectCommand.Parameters.AddWithValue("@maske2", maske2)
            adp_ex.SelectCommand.Parameters.AddWithValue("@maske3", maske3)
            adp_ex.SelectCommand.Parameters.AddWithValue("@tarih", tmp_str)
            Cnn.Open()
            adp_ex.Fill(Data_Set)

            Prg_Min = 0
            Prg_Max = Val(Data_Set.Tables(0).Rows(0).Item(0))
            Prg_Percent = 0

            Dim Ex_cmd As New OleDb.OleDbCommand
            Ex_cmd.Connection = Cnn
            Ex_cmd.CommandTimeout = 999999
            If RadioButton1.Checked = True Then
                Ex_cmd.CommandText = "SELECT * FROM Q_Terazi order by stokid"
                Ex_cmd.Parameters.Add("@depoid", OleDb.OleDbType.VarChar)
                Ex_cmd.Parameters("@depoid").Value = Depo_kod
                Ex_cmd.Parameters.AddWithValue("@maske1", maske1)
                Ex_cmd.Parameters.AddWithValue("@maske2", maske2)
                Ex_cmd.Parameters.AddWithValue("@maske3", maske3)
            ElseIf RadioButton2.Checked = True Then
                Ex_cmd.CommandText = "SELECT * FROM Q_Terazi2 order by stokid"
                Ex_cmd.Parameters.Add("@depoid", OleDb.OleDbType.VarChar)
                Ex_cmd.Parameters.Add("@tarih", OleDb.OleDbType.Date)
                Ex_cmd.Parameters("@depoid").Value = Depo_kod
                Ex_cmd.Parameters("@tarih").Value = Tarih
                Ex_cmd.Parameters.AddWithValue("@maske1", maske1)
                Ex_cmd.Parameters.AddWithValue("@maske2", maske2)
                Ex_cmd.Parameters.AddWithValue("@maske3", maske3)
            End If

            Dim Tera As OleDb.OleDbDataReader
            Tera = Ex_cmd.ExecuteReader
            Dim urun_sayisi As Integer = 1

            Using str_Writer As New IO.StreamWriter(File_Path, False, System.Text.Encoding.Default)
            Dim barkod As String = ""
            Dim stokad As String = ""
            Dim fiyat As Decimal = 0
            Dim fiyatstr As String = ""
            Dim adAlani As String = ""

            While Tera.Read
                If bgworker.CancellationPending = True Then
                    Return
                End If
                ' Takes the first seven characters of the barcode. A shorter barcode is not
                ' padded, so it shifts every later field on that line.
                barkod = Mid(Tera("barkod"), 1, 7)

                stokad = Tera("stokad")
                adAlani = stokad

                ' Makes the name exactly 18 characters: it is cut when longer and padded with
                ' spaces when shorter.
                If adAlani.Length > 18 Then
                    adAlani = adAlani.Substring(0, 18)
                Else
                    adAlani = adAlani.PadRight(18, " "c)
                End If

                ' The depot price is used when it is positive, otherwise the general price, and 0
                ' when both are empty.
                If Tera("depofiyat1") IsNot DBNull.Value Then
                    If Tera("depofiyat1") > 0 Then
                        fiyat = Tera("depofiyat1")
                    Else
                        fiyat = Tera("genelfiyat1")
                    End If
                ElseIf Tera("genelfiyat1") IsNot DBNull.Value Then
                    fiyat = Tera("genelfiyat1")
                Else
                    fiyat = 0
                End If
                ' Formatting with "n2" and assigning the text back to the Decimal rounds the price
                ' to two decimals. The separators are then removed and the result is zero-padded
                ' to ten characters, so 1234.5 becomes "1234.50", then "123450", then
                ' "0000123450".
                fiyat = fiyat.ToString("n2")
                fiyatstr = fiyat
                fiyatstr = fiyatstr.Replace(".", "")
                fiyatstr = fiyatstr.Replace(",", "")
                fiyatstr = fiyatstr.Trim

                ' Layout: eight zeros, the 7-character barcode, eight zeros, "003", the 10-digit
                ' price, the 18-character name, then a fixed tail. With a full barcode the line is
                ' 70 characters long.
                str_Writer.WriteLine("00000000" & barkod & "00000000" & "003" & fiyatstr.PadLeft(10, "0"c) & adAlani & "0010103000000000")

                bgworker.ReportProgress(Prg_Percent, 0)
                Prg_Percent += 1
                urun_sayisi += 1
            End While
            End Using
            Cnn.Close()
        Catch ex As Exception
            Throw
        End Try

    End Sub
#End Region

    ' Ürün gönderimi butona bağlanarak başlatılıyor.
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Label1.Text = "Aktarım Başlandı"
        ' The time of day is dropped so the date filter starts at midnight of the chosen day. The
        ' depot and output path are the ones given to the constructor.
        Dim tarih As New DateTime(DateTimePicker1.Value.Year, DateTimePicker1.Value.Month, DateTimePicker1.Value.Day, 0, 0, 0)
        Start_Export(tarih, Depo_No, Terazi_Dosya)
    End Sub

    ''' <summary>
    ''' Each load checks RadioButton2, so exports use the date-filtered query unless the user picks
    ''' RadioButton1. In asynchronous mode, TumBilgi does not switch to RadioButton1; it sends the
    ''' date 1900-01-01 through that same date-filtered query. Without TumBilgi the Tarih property
    ''' is used. The direct call to Button1_Click then starts the export with no user input.
    ''' </summary>
    Private Sub Frm_Scale_Send_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        RadioButton2.Checked = True
        RadioButton1.Checked = False
        DateTimePicker1.Value = Now

        ' Asenkron ise gönder butonunu tıkla
        If Asenkron = True Then
            If TumBilgi = True Then
                DateTimePicker1.Value = New DateTime(1900, 1, 1)
            Else
                DateTimePicker1.Value = Tarih
                RadioButton2.Checked = True
            End If
            Button1_Click(Button1, Nothing)
        End If
    End Sub
End Class
