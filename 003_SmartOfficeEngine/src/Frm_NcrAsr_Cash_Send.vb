' Exports stock prices from a Jet (Access) database to the fixed-width file S_MNTPLU.DAT in a cash
' register folder, running the export on a BackgroundWorker. Button1_Click starts the worker,
' dowork runs Stock_Exports, and worker_complete reports success or failure on the form through
' Label1, HataVerdi and Mesaj. Stock_Exports reads the radio buttons and the date picker to choose
' a query and its parameters, and writes one 78-character line per row. When not asynchronous, it
' then marks the rows as sent. When Asenkron is set before the form loads, the load handler picks
' the mode from TumBilgi and starts the export itself.
Imports System.Text
Imports System.Data.OleDb
Imports System.IO
Imports System.IO.File

Public Class Frm_NcrAsr_Cash_Send
    Private Kasa_Dosya As String
    Private Depo_No As String
    Public WithEvents bgworker As New System.ComponentModel.BackgroundWorker()
    Public HataVerdi As Boolean = False
    ''' <summary>
    ''' Set to the number of fetched rows before any line is written, so it keeps that count even
    ''' when the export later fails.
    ''' </summary>
    Public GonderilenKayitSayisi As Integer
    Private _tumBilgi As Boolean
    Private _asenkron As Boolean
    Private _mesaj As String
    Private _yardimciProgram As String


    ''' <summary>
    ''' Cnn_String, which Stock_Exports opens, is built from the database path with the Jet 4.0
    ''' provider.
    ''' </summary>
    Public Sub New(ByVal Db_file As String, ByVal kasa_dosyasi As String, ByVal depono As String)
        ' This call is required by the designer.
        InitializeComponent()
        Database_File = Db_file
        Kasa_Dosya = kasa_dosyasi
        Depo_No = depono
        ' Add any initialization after the InitializeComponent() call.
        Cnn_String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Db_file
    End Sub

    ''' <summary>
    ''' Runs on the worker thread; an exception escaping Stock_Exports reaches worker_complete as
    ''' e.Error.
    ''' </summary>
    Public Sub dowork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgworker.DoWork
        Dim genericlist As String() = e.Argument
        Stock_Exports()
    End Sub

    ''' <summary>
    ''' Caps the reported percentage at the bar's Maximum, since setting a larger Value would throw.
    ''' </summary>
    Private Sub bgworker_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgworker.ProgressChanged
        If e.ProgressPercentage > ProgressBar1.Maximum Then
            ProgressBar1.Value = ProgressBar1.Maximum
        Else
            ProgressBar1.Value = e.ProgressPercentage
        End If
        Label1.Text = "Aktarım devam ediyor..."
    End Sub
    Public Property TumBilgi As Boolean
        Get
            Return _tumBilgi
        End Get
        Set(value As Boolean)
            _tumBilgi = value
        End Set
    End Property
    ''' <summary>
    ''' When True, the load handler starts the export on its own, the form closes when it ends, and
    ''' the sent flags are left unchanged.
    ''' </summary>
    Public Property Asenkron As String
        Get
            Return _asenkron
        End Get
        Set(value As String)
            _asenkron = value
        End Set
    End Property
    Public Property Mesaj() As String
        Get
            Return _mesaj
        End Get
        Set(ByVal _Value As String)
            _mesaj = _Value
        End Set
    End Property
    ''' <summary>
    ''' Path of a program started after the file has been written, only if a file exists there.
    ''' </summary>
    Public Property YardimciProgram() As String
        Get
            Return _yardimciProgram
        End Get
        Set(ByVal _Value As String)
            _yardimciProgram = _Value
        End Set
    End Property


    ''' <summary>
    ''' On success the bar is filled and DialogResult set to OK. On failure Mesaj gets this
    ''' handler's own text, replacing the one set in Stock_Exports' Catch, and the form closes only
    ''' in asynchronous mode.
    ''' </summary>
    Public Sub worker_complete(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgworker.RunWorkerCompleted
        ' A failed export reaches here as e.Error.
        If e.Error Is Nothing Then
            ProgressBar1.Value = ProgressBar1.Maximum
            Label1.Text = "Aktarım Tamamlandı."
            If Asenkron = True Then
                Me.Close()
            End If
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Else
            HataVerdi = True
            Mesaj = "NCR Kasa için Aktarım Yapılamadı"
            Label1.Text = "Stoklar Gönderilemedi"
            If Asenkron = True Then Me.Close()
        End If

    End Sub

    Private Sub Stock_Exports()
        Try
            Dim Stoklar_C As New OleDbConnection(Cnn_String)
            Stoklar_C.Open()
            Dim Stoklar_Cmd As New OleDbCommand
            Stoklar_Cmd.Connection = Stoklar_C
            ' The three modes differ only in query and second parameter. OleDb binds parameters by
            ' position, so @depoid must be added first to match the query's parameter order.
            If RadioButton1.Checked = True Then
                Stoklar_Cmd.CommandText = "SELECT * FROM Q_KasaAktarim"
                Stoklar_Cmd.Parameters.Add("@depoid", OleDbType.VarChar)
                Stoklar_Cmd.Parameters.Add("@tarih", OleDbType.[Date])
                Stoklar_Cmd.Parameters("@depoid").Value = Depo_No
                ' The first mode passes a fixed 1900-01-01 date; the second passes the picker's
                ' date with the time cut to midnight.
                Stoklar_Cmd.Parameters("@tarih").Value = New Date(1900, 1, 1, 0, 0, 0)
            ElseIf RadioButton2.Checked = True Then
                Stoklar_Cmd.CommandText = "SELECT * FROM Q_KasaAktarim"
                Stoklar_Cmd.Parameters.Add("@depoid", OleDbType.VarChar)
                Stoklar_Cmd.Parameters.Add("@tarih", OleDbType.[Date])
                Stoklar_Cmd.Parameters("@depoid").Value = Depo_No
                Stoklar_Cmd.Parameters("@tarih").Value = New Date(DateTimePicker1.Value.Year, DateTimePicker1.Value.Month, DateTimePicker1.Value.Day, 0, 0, 0)
            Else
                Stoklar_Cmd.CommandText = "SELECT * FROM Q_KasaAktarim2"
                Stoklar_Cmd.Parameters.Add("@depoid", OleDbType.VarChar)
                Stoklar_Cmd.Parameters.Add("@kasa", OleDbType.Integer)
                Stoklar_Cmd.Parameters("@depoid").Value = Depo_No

                ' The third mode uses Q_KasaAktarim2 with a constant 1 for @kasa and ignores the
                ' picker.
                Stoklar_Cmd.Parameters("@kasa").Value = 1
            End If

            Dim Stoklar_Adap As New OleDbDataAdapter(Stoklar_Cmd)
            Dim Stoklar As New DataTable()
            Stoklar_Adap.Fill(Stoklar)

            ' The rows are held in memory, so the connection is closed before the file is opened.
            Stoklar_C.Close()

            Dim barkod As String = ""
            Dim genelfiyat1 As Decimal = 0
            Dim depofiyat1 As Decimal = 0
            Dim genelfiyat2 As Decimal = 0
            Dim depofiyat2 As Decimal = 0
            Dim fiyat As Decimal = 0
            Dim fiyat2 As Decimal = 0
            Dim barkodicerik As Integer = 0
            Dim katsayi As Integer = 1
            Dim birimad As String = "AD"
            Dim anagrupkod As String = ""
            Dim tartilabilir As Integer = 0
            Dim KdvKod As Integer = 0
            Dim K1 As Integer = 0
            Dim katsayiString As String = ""
            Dim stokad As String = ""
            Dim f1 As String = ""
            Dim f2 As String = ""
            ' The price file is overwritten on each run and written in code page 857. It is
            ' closed on leaving the block, also when a row throws.
            Using Dosya_Yaz As StreamWriter = New StreamWriter(Kasa_Dosya + "\\S_MNTPLU.DAT", False, System.Text.Encoding.GetEncoding("ibm857"))
            Dim Yazilan_Satir As String
            Yazilan_Satir = ""
            GonderilenKayitSayisi = Stoklar.Rows.Count
            For i = 0 To Stoklar.Rows.Count - 1 Step 1


                ' Each row becomes one line. Null prices and codes fall back to 0, a null unit
                ' name to "AD", a null multiplier to 1 and a null group code to "0000".
                barkod = Stoklar.Rows(i)("barkod")
                stokad = Stoklar.Rows(i)("stokad")

                If Stoklar.Rows(i)("genelfiyat1") IsNot System.DBNull.Value Then
                    genelfiyat1 = Stoklar.Rows(i)("genelfiyat1")
                Else
                    genelfiyat1 = 0
                End If

                If Stoklar.Rows(i)("depofiyat1") IsNot System.DBNull.Value Then
                    depofiyat1 = Stoklar.Rows(i)("depofiyat1")
                Else
                    depofiyat1 = 0
                End If

                If Stoklar.Rows(i)("genelfiyat2") IsNot System.DBNull.Value Then
                    genelfiyat2 = Stoklar.Rows(i)("genelfiyat2")
                Else
                    genelfiyat2 = 0
                End If

                If Stoklar.Rows(i)("depofiyat2") IsNot System.DBNull.Value Then
                    depofiyat2 = Stoklar.Rows(i)("depofiyat2")
                Else
                    depofiyat2 = 0
                End If

                ' The depot price wins when positive, otherwise the general price is used:
                ' depofiyat1 = 0 and genelfiyat1 = 12.5 give fiyat = 12.5. The second price is
                ' chosen the same way.
                If depofiyat1 <= 0 Then
                    fiyat = genelfiyat1
                Else
                    fiyat = depofiyat1
                End If

                If depofiyat2 <= 0 Then
                    fiyat2 = genelfiyat2
                Else
                    fiyat2 = depofiyat2
                End If

                If Stoklar.Rows(i)("barkodicerik") IsNot System.DBNull.Value Then
                    barkodicerik = Stoklar.Rows(i)("barkodicerik")
                Else
                    barkodicerik = 0
                End If

                If Stoklar.Rows(i)("birim1katsayi") IsNot System.DBNull.Value Then
                    katsayi = Stoklar.Rows(i)("birim1katsayi")
                Else
                    katsayi = 1
                End If

                If Stoklar.Rows(i)("birim1ad") IsNot System.DBNull.Value Then
                    birimad = Stoklar.Rows(i)("birim1ad")
                Else
                    birimad = "AD"
                End If

                If Stoklar.Rows(i)("anagrupkod") IsNot System.DBNull.Value Then
                    anagrupkod = Stoklar.Rows(i)("anagrupkod")
                Else
                    anagrupkod = "0000"
                End If
                If Stoklar.Rows(i)("perakendekdv") IsNot System.DBNull.Value Then
                    KdvKod = Stoklar.Rows(i)("perakendekdv")
                Else
                    KdvKod = 0
                End If
                ' The barcode is cut to at most 13 characters. The group code is right-padded with
                ' zeros or cut to exactly 4, so "12" becomes "1200".
                barkod = Mid(barkod, 1, 13)
                If anagrupkod.Length < 4 Then
                    anagrupkod = anagrupkod + Sifir(4 - anagrupkod.Length)
                Else
                    anagrupkod = Mid(anagrupkod, 1, 4)
                End If
                ' barkodicerik 1 or 2 marks a weighed item: its flags become 2 and 1, and its
                ' barcode is right-padded with zeros to 12 and passed through
                ' Mdl_Main.CreateChecksum. That result must be 13 characters long for the length
                ' check to pass. Other barcodes are right-aligned in 13 characters with leading
                ' spaces.
                If barkodicerik = 1 Or barkodicerik = 2 Then
                    tartilabilir = 2
                    K1 = 1
                    barkod &= Sifir(12 - barkod.Length)
                    barkod = Mdl_Main.CreateChecksum(barkod)
                Else
                    If barkod.Length < 13 Then
                        barkod = Space(13 - barkod.Length) & barkod
                    End If
                    tartilabilir = 0
                    K1 = 0
                End If

                ' The unit name is cut to two characters, and a shorter one becomes "AD".
                If birimad.Length >= 2 Then
                    birimad = birimad.Substring(0, 2)
                Else
                    birimad = "AD"
                End If

                If katsayi <= 0 Then
                    katsayi = 1
                End If


                ' A multiplier below 1 has already become 1 and is written as four digits, so 12
                ' gives "0012".
                katsayiString = Format(katsayi, "0000")

                ' The name is padded with spaces or cut so it is exactly 20 characters.
                If stokad.Length < 20 Then
                    stokad = stokad & Space(20 - stokad.Length)
                Else
                    stokad = Mid(stokad, 1, 20)
                End If

                ' Prices are written as 8 digits in hundredths. 12.5 formats as "012.50", or
                ' "012,50" under a comma-decimal culture. Both separators are stripped, giving
                ' "01250", and Sifir(3) pads it to "00001250".
                f1 = Format(fiyat, "0##.00")
                f1 = f1.Replace(",", "")
                f1 = f1.Replace(".", "")
                f1 = Sifir(8 - f1.Length) + f1

                f2 = Format(fiyat2, "0##.00")
                f2 = f2.Replace(",", "")
                f2 = f2.Replace(".", "")
                f2 = Sifir(8 - f2.Length) + f2

                ' Widths: 3 spaces, 13 barcode, 4 group, two 1-digit flags, "0", KdvKod, "00", 2
                ' unit, 4 multiplier, "0000", 20 name, "00000", 8 second price, "3", 8 first
                ' price. That totals 78 when KdvKod is a single digit.
                Yazilan_Satir = "   " & barkod & anagrupkod & tartilabilir & K1 & "0" & KdvKod & "00" & birimad & katsayiString & "0000" & stokad & "00000" & f2 & "3" & f1

                ' A row that does not fit, such as a two-digit KdvKod or a price of 1,000,000 or
                ' more, throws and ends the export. Lines already written stay in the file, and no
                ' rows are marked as sent.
                If Yazilan_Satir.Length <> 78 Then
                    Throw New System.ExecutionEngineException("hatali satır")
                End If

                Dosya_Yaz.WriteLine(Yazilan_Satir)

            Next

            End Using

            ' Clears the send flag on the exported stocks, only after the file has been fully
            ' written.
            If Asenkron = False Then 'Asenkron gönderimde veirtabanı değiştirmeyecek.
                Gonderildi(Stoklar)
            End If

            ' The program is started without waiting for it. File.Exists returns False for an
            ' empty or Nothing path, so an unset property just skips this step.
            If System.IO.File.Exists(YardimciProgram) Then
                System.Diagnostics.Process.Start(YardimciProgram)
            End If

        Catch ex As Exception
            MsgBox("Stoklar Gönderilemedi")
            Mesaj = "NCR Kasa için Stoklar Gönderilemedi"
            Throw
        End Try


    End Sub

    ''' <summary>
    ''' Returns miktar zeros. Zero or a negative count gives "", so callers add no padding when a
    ''' value already fills or exceeds its width.
    ''' </summary>
    Private Function Sifir(ByVal miktar As Integer) As String
        Dim Deger As String = ""
        Dim i As Integer
        For i = 1 To miktar Step 1
            Deger = Deger + "0"
        Next i
        Return Deger
    End Function

    ''' <summary>
    ''' Three empty strings are passed as the worker argument, and progress reporting and
    ''' cancellation are enabled before each start.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim ArgList(2) As String
        ArgList(0) = ""
        ArgList(1) = ""
        ArgList(2) = ""
        bgworker.WorkerReportsProgress = True
        bgworker.WorkerSupportsCancellation = True
        ' A click while the export runs starts nothing more.
        If Not bgworker.IsBusy Then bgworker.RunWorkerAsync(ArgList)
    End Sub

    ''' <summary>
    ''' The picker defaults to now. In asynchronous mode TumBilgi selects the first mode with the
    ''' 1900 date, otherwise the third mode with the picker set to yesterday, and the export then
    ''' starts as if the button were clicked.
    ''' </summary>
    Private Sub Frm_CashSend_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DateTimePicker1.Value = Now

        If Asenkron = True Then
            If TumBilgi = True Then
                DateTimePicker1.Value = New Date(1900, 1, 1, 0, 0, 0)
                RadioButton1.Checked = True
            Else
                DateTimePicker1.Value = DateTime.Now.AddDays(-1)
                RadioButton3.Checked = True
            End If

            Button1_Click(Nothing, Nothing)
        End If
    End Sub
End Class
