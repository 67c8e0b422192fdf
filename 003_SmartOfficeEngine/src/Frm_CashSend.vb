' Exports stock records from an Access database to a fixed-width text file for a cash register.
' The constructor stores the database path, the target file and the depot number, and builds the
' Jet connection string. Clicking Button1, or loading the form with Asenkron set, starts the
' BackgroundWorker, and its DoWork runs Stock_Exports. Stock_Exports picks a saved query from the
' radio buttons, reads its rows into a DataTable and writes one 78-character line per row; it may
' then mark the rows as sent and launch a helper program. Any failure is rethrown, so
' worker_complete receives it as e.Error and sets HataVerdi and Mesaj.
Imports System.Data.OleDb
Imports System.IO
Imports System.Text

Public Class Frm_CashSend

    Private Kasa_Dosya As String, Depo_No As String
    Public WithEvents bgworker As New System.ComponentModel.BackgroundWorker
    Public HataVerdi As Boolean = False
    ''' <summary>
    ''' Set to the row count before any line is written, so it keeps that count even when the export
    ''' then fails.
    ''' </summary>
    Public GonderilenKayitSayisi As Integer

    Private _tumBilgi As Boolean
    Private _asenkron As Boolean
    Private _mesaj As String
    Private _yardimciProgram As String

    'Kasa için
    Public Property TumBilgi As Boolean
        Get
            Return _tumBilgi
        End Get
        Set(ByVal value As Boolean)
            _tumBilgi = value
        End Set
    End Property

    ''' <summary>
    ''' Held as a Boolean but exposed as a String. The setter goes through CBool, so "True", "False"
    ''' or numeric text work and other text throws. The getter returns "True" or "False", which the
    ''' form's If tests convert back.
    ''' </summary>
    Public Property Asenkron As String
        Get
            Return CStr(_asenkron)
        End Get
        Set(ByVal value As String)
            _asenkron = CBool(value)
        End Set
    End Property

    Public Property Mesaj As String
        Get
            Return _mesaj
        End Get
        Set(ByVal value As String)
            _mesaj = value
        End Set
    End Property

    Public Property YardimciProgram As String
        Get
            Return _yardimciProgram
        End Get
        Set(ByVal value As String)
            _yardimciProgram = value
        End Set
    End Property


    ''' <summary>
    ''' Database_File and Cnn_String are assigned here; Cnn_String is the Jet 4.0 OLE DB string that
    ''' Stock_Exports opens.
    ''' </summary>
    Public Sub New(ByVal Db_file As String, ByVal kasa_dosyasi As String, ByVal depono As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Database_File = Db_file
        Kasa_Dosya = kasa_dosyasi
        Depo_No = depono
        Cnn_String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + Db_file

    End Sub
    Public Sub dowork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgworker.DoWork
        Stock_Exports()
    End Sub

    Private Sub bgworker_ProgressChanged(ByVal sender As Object, _
                        ByVal e As System.ComponentModel.ProgressChangedEventArgs) _
                    Handles bgworker.ProgressChanged
        ' Clamps the reported percentage so that a value past Maximum cannot raise an out-of-range
        ' error on the progress bar.
        If e.ProgressPercentage > ProgressBar1.Maximum Then
            ProgressBar1.Value = ProgressBar1.Maximum
        Else
            ProgressBar1.Value = e.ProgressPercentage
        End If
        Label1.Text = "Aktarım devam ediyor..."
    End Sub
    ''' <summary>
    ''' A failed export reaches here as e.Error: HataVerdi is set and, when Asenkron, the form
    ''' closes without OK.
    ''' </summary>
    Public Sub worker_complete(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgworker.RunWorkerCompleted
        If e.Error Is Nothing Then
            ProgressBar1.Value = ProgressBar1.Maximum
            Label1.Text = "Aktarım Tamamlandı."
            If (Asenkron) Then Me.Close()
            Me.DialogResult = DialogResult.OK
        Else
            HataVerdi = True
            Mesaj = "NCR Kasa için Aktarım Yapılamadı"
            Label1.Text = "Stoklar Gönderilemedi"
            If (Asenkron) Then Me.Close()
        End If
    End Sub

#Region "STOKLARI GONDER"

    Private Sub Stock_Exports()

        Try
            Dim bagla As New OleDbConnection(Cnn_String)
            bagla.Open()

            Dim Cmd As New OleDbCommand
            Cmd.Connection = bagla

            ' OLE DB binds parameters by position, not by name, so the order of the Add calls must
            ' match the order the saved query expects. The first option sends a fixed 1900-01-01
            ' date; the second sends the picker's day at midnight.
            If RadioButton1.Checked Then
                'TUM BILGILERI GÖNDER SECILMISSE BURASI DEVREYE GIRECEK
                Cmd.CommandText = "SELECT * FROM Q_KasaAktarim"
                Cmd.Parameters.Add("@depoid", OleDbType.VarChar)
                Cmd.Parameters.Add("@tarih", OleDbType.Date)
                Cmd.Parameters("@depoid").Value = Depo_No
                Cmd.Parameters("@tarih").Value = (New Date(1900, 1, 1))
            ElseIf RadioButton2.Checked Then
                'DEĞISENI GÖNDER SECILMISSE BURASI DEVRESINE GIRECEK
                Cmd.CommandText = "SELECT * FROM Q_KasaAktarim"
                Cmd.Parameters.Add("@depoid", OleDbType.VarChar)
                Cmd.Parameters.Add("@tarih", OleDbType.Date)
                Cmd.Parameters("@depoid").Value = Depo_No
                Cmd.Parameters("@tarih").Value = (New Date(DateTimePicker1.Value.Year, DateTimePicker1.Value.Month, DateTimePicker1.Value.Day, 0, 0, 0))
            Else
                ' When neither of the first two radio buttons is checked, the second query runs
                ' with kasa fixed at 1.
                Cmd.CommandText = "SELECT * FROM Q_KasaAktarim2"
                Cmd.Parameters.Add("@depoid", OleDbType.VarChar)
                Cmd.Parameters.Add("@kasa", OleDbType.Integer)
                Cmd.Parameters("@depoid").Value = Depo_No
                Cmd.Parameters("@kasa").Value = 1
            End If

            Dim oleBagla As New OleDbDataAdapter(Cmd)
            Dim Tbl As New DataTable

            oleBagla.Fill(Tbl)

            ' The connection is only needed for the fill; the rows are then read from the
            ' DataTable.
            bagla.Close()

            Dim barkod As String = ""
            Dim Stokad As String = ""
            Dim PeskFiyat As Decimal = 0
            Dim SatFiyat As Decimal = 0
            Dim PeskFiyat2 As Decimal = 0
            Dim SatFiyat2 As Decimal = 0
            Dim Fiyat1 As Decimal = 0
            Dim Fiyat2 As Decimal = 0
            Dim barkodicerik As Integer = 0
            Dim BirimKatsayi As Integer = 1
            Dim StokGrup As String = ""
            Dim FiyatString As String = ""
            Dim FiyatString2 As String = ""
            Dim kisim1 As Integer = 0
            Dim kisim2 As Integer = 0
            Dim KatsayiString As String = ""

            Dim KdvOrani As Integer = 0
            Dim BirimAdString As String = "AD"


            ' Overwrites the register file and writes it in the ibm857 code page. The file is
            ' closed on leaving the block, also when a row throws.
            Using ncrDosya As StreamWriter = New StreamWriter(Kasa_Dosya, False, Encoding.GetEncoding("ibm857"))
            Dim Satir As String = ""

            GonderilenKayitSayisi = Tbl.Rows.Count
            For i As Integer = 0 To Tbl.Rows.Count - 1

                ' A null barkod or stokad cannot convert to String and throws, which ends the
                ' whole export through the Catch.
                barkod = Tbl.Rows(i)("barkod")
                Stokad = Tbl.Rows(i)("stokad")

                If Not IsDBNull(Tbl.Rows(i)("genelfiyat1")) Then PeskFiyat = Tbl.Rows(i)("genelfiyat1") Else PeskFiyat = 0
                If Not IsDBNull(Tbl.Rows(i)("depofiyat1")) Then SatFiyat = Tbl.Rows(i)("depofiyat1") Else SatFiyat = 0
                If Not IsDBNull(Tbl.Rows(i)("genelfiyat2")) Then PeskFiyat2 = Tbl.Rows(i)("genelfiyat2") Else PeskFiyat2 = 0
                If Not IsDBNull(Tbl.Rows(i)("depofiyat2")) Then SatFiyat2 = Tbl.Rows(i)("depofiyat2") Else SatFiyat2 = 0
                ' The depot price is used when it is above zero, otherwise the general price; a
                ' null price counts as 0. For example, depofiyat1 0 and genelfiyat1 4.75 give
                ' 4.75.
                If SatFiyat <= 0 Then Fiyat1 = PeskFiyat Else Fiyat1 = SatFiyat
                If SatFiyat2 <= 0 Then Fiyat2 = PeskFiyat2 Else Fiyat2 = SatFiyat2

                If Not IsDBNull(Tbl.Rows(i)("barkodicerik")) Then barkodicerik = Tbl.Rows(i)("barkodicerik") Else barkodicerik = 0
                If Not IsDBNull(Tbl.Rows(i)("birim1katsayi")) Then BirimKatsayi = Tbl.Rows(i)("birim1katsayi") Else BirimKatsayi = 1
                If Not IsDBNull(Tbl.Rows(i)("birim1ad")) Then BirimAdString = Tbl.Rows(i)("birim1ad") Else BirimAdString = "AD"
                If Not IsDBNull(Tbl.Rows(i)("anagrupkod")) Then StokGrup = Tbl.Rows(i)("anagrupkod") Else StokGrup = "0000"
                If Not IsDBNull(Tbl.Rows(i)("perakendekdv")) Then KdvOrani = Tbl.Rows(i)("perakendekdv") Else KdvOrani = 0


                barkod = Mid(barkod, 1, 13)
                ' Group codes are right-padded with zeros or cut to 4 characters, so "12" becomes
                ' "1200"; a null group becomes "0000".
                If StokGrup.Length < 4 Then StokGrup = StokGrup + Sifir(4 - StokGrup.Length) Else StokGrup = Mid(StokGrup, 1, 4)
                ' For barkodicerik 1 or 2, the code is zero-padded on the right to 12 characters
                ' before CreateChecksum, and the two flag digits become 2 and 1. Sifir of a
                ' negative count returns nothing, so a 13-character code is passed unpadded. Other
                ' codes are right-aligned in 13 spaces with flags 0 and 0.
                If barkodicerik = 1 Or barkodicerik = 2 Then
                    kisim1 = 2
                    kisim2 = 1
                    barkod = barkod + Sifir(12 - barkod.Length)
                    barkod = CreateChecksum(barkod)
                Else
                    If barkod.Length < 13 Then barkod = Space(13 - barkod.Length) & barkod
                    kisim1 = 0
                    kisim2 = 0
                End If
                ' Unit names of two characters or more keep their first two letters, so "KG"
                ' stays "KG". A shorter name becomes "AD".
                If BirimAdString.Length >= 2 Then BirimAdString = BirimAdString.Substring(0, 2) Else BirimAdString = "AD"
                ' A factor of zero or below becomes 1, and the "000" format gives three digits, so
                ' 5 becomes "005".
                If BirimKatsayi <= 0 Then BirimKatsayi = 1
                KatsayiString = Format(BirimKatsayi, "000")

                If Stokad.Length < 20 Then Stokad = Stokad & Space(20 - Stokad.Length) Else : Stokad = Mid(Stokad, 1, 20)
                ' The decimal separator depends on the culture, so both comma and dot are removed.
                ' For example, 12.5 formats as "012.50" or "012,50", becomes "01250" and is
                ' left-padded to "000001250"; the second price gets 12 digits, "000000001250".
                FiyatString = Format(Fiyat1, "0##.00")
                FiyatString = FiyatString.Replace(",", "")
                FiyatString = FiyatString.Replace(".", "")
                FiyatString = Sifir(9 - FiyatString.Length) + FiyatString

                FiyatString2 = Format(Fiyat2, "0##.00")
                FiyatString2 = FiyatString2.Replace(",", "")
                FiyatString2 = FiyatString2.Replace(".", "")
                FiyatString2 = Sifir(12 - FiyatString2.Length) + FiyatString2


                ' The fixed parts add up to 77 characters: 3 spaces, barcode 13, group 4, two
                ' flags, "0", "00", unit 2, factor 3, "00000", name 20, second price 12, a space
                ' and first price 9. KdvOrani is written as is, so a line reaches 78 only with a
                ' one-digit rate. A rate of 18, a factor over 999 or a longer price gives another
                ' length and aborts the export.
                Satir = "   " & barkod & StokGrup & kisim1 & kisim2 & "0" & KdvOrani & "00" & BirimAdString & KatsayiString & "00000" & Stokad & FiyatString2 & " " & FiyatString
                If Satir.Length <> 78 Then Throw New ExecutionEngineException("hatali satır")

                ncrDosya.WriteLine(Satir)


            Next
            End Using

            ' When not asynchronous, kasaya_gonder is cleared on the stocks exported. This runs
            ' only after the file has been written without error.
            If Not CBool(Asenkron) Then Gonderildi(Tbl)

            ' The helper program starts only after the file is written, and only when its path
            ' names an existing file.
            If IO.File.Exists(YardimciProgram) Then
                Process.Start(YardimciProgram)
            End If
        Catch ex As Exception
            ' Rethrowing after the message passes the exception to worker_complete as e.Error.
            MsgBox("Stoklar Gönderilemedi")

            ' worker_complete overwrites this text on its error path.
            Mesaj = "NCR Kasa için Stoklar Gönderilemedi"
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Returns miktar zero characters; a count of zero or less gives an empty string.
    ''' </summary>
    Private Function Sifir(ByVal miktar As Integer) As String
        Dim ALAN As String = ""

        For i As Integer = 1 To miktar
            ALAN = ALAN & "0"
        Next
        Sifir = ALAN

    End Function

#End Region
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' The argument array is passed to the worker, but dowork does not read it.
        bgworker.WorkerReportsProgress = True
        bgworker.WorkerSupportsCancellation = True
        Dim workerArgs As String() = New String(2) {}
        workerArgs(0) = ""
        workerArgs(1) = ""
        workerArgs(2) = ""

        ' A click while the export runs starts nothing more.
        If Not bgworker.IsBusy Then bgworker.RunWorkerAsync(workerArgs)

    End Sub


    Private Sub Frm_CashSend_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Set to today first; in the Asenkron case, the option and date chosen below replace it.
        DateTimePicker1.Value = Now

        If Asenkron Then
            ' TumBilgi selects the first query with a 1900-01-01 date; otherwise the second query
            ' runs, and its parameters do not use the date. Calling the click handler starts the
            ' export without user input, and worker_complete closes the form when it finishes.
            If TumBilgi Then
                DateTimePicker1.Value = New DateTime(1900, 1, 1)
                RadioButton1.Checked = True
            Else
                DateTimePicker1.Value = DateTime.Now.AddDays(-1)
                RadioButton3.Checked = True
            End If

            Button1_Click(Nothing, Nothing)

        End If

    End Sub
End Class
