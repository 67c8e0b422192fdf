Imports System.Data.OleDb
Imports System.IO
Imports System.Text

''' <summary>
''' Sends the stocks to an Inter register: URUN.DAT in the register's POSGENEL folder (IBM857),
''' then the reload message POSKON\MESAJ.nnn for register nnn, as KasaCariSend does for customers.
''' Several registers may share one folder: IsCreateUrundat is False for those whose file the
''' previous register already wrote, and they get only the message.
''' </summary>
Public Class FrmInterSend

    ''' <summary>
    ''' Kasa_Yolu is the register's root folder: URUN.DAT goes under POSGENEL and the message under
    ''' POSKON. Depo_No is the depot value of the query's first parameter.
    ''' </summary>
    Private Kasa_Yolu As String, Depo_No As String
    ''' <summary>
    ''' Urun_Exports runs on this worker's thread. worker_complete then updates the form, and any
    ''' exception thrown there arrives as e.Error.
    ''' </summary>
    Public WithEvents bgworker As New System.ComponentModel.BackgroundWorker
    Public HataVerdi As Boolean = False
    Public GonderilenKayitSayisi As Integer

    Public Property TumBilgi As Boolean
    ''' <summary>
    ''' When True, Load starts the transfer itself and the form closes when it ends. The sent stocks
    ''' also keep their kasaya_gonder flag, because Gonderildi is skipped.
    ''' </summary>
    Public Property Asenkron As Boolean
    Public Property IsCreateUrundat As Boolean = True
    Public Property KasaNo As String
    Public Property Mesaj As String

    ''' <summary>
    ''' Sets the module-wide Database_File and Cnn_String, so Gonderildi and every later connection
    ''' made through Cnn_String use this database.
    ''' </summary>
    Public Sub New(ByVal Db_file As String, ByVal kasa_yolu As String, ByVal depono As String, ByVal kasa_no As Integer)
        InitializeComponent()
        Database_File = Db_file
        Me.Kasa_Yolu = kasa_yolu
        Depo_No = depono
        KasaNo = kasa_no.ToString
        Cnn_String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + Db_file
    End Sub

    Public Sub dowork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgworker.DoWork
        Urun_Exports()
    End Sub

    Public Sub worker_complete(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgworker.RunWorkerCompleted
        If e.Error Is Nothing Then
            ProgressBar1.Value = ProgressBar1.Maximum
            Label1.Text = "Aktarım Tamamlandı."
            ' On a form shown with ShowDialog, setting DialogResult also closes it.
            Me.DialogResult = DialogResult.OK
            If Asenkron Then Me.Close()
        Else
            HataVerdi = True
            Mesaj = "Inter Kasa için Aktarım Yapılamadı"
            Label1.Text = "Stoklar Gönderilemedi"
            If Asenkron Then Me.Close()
        End If
    End Sub

    Private Sub Urun_Exports()
        Dim Tbl As New DataTable
        If IsCreateUrundat Then
            Using bagla As New OleDbConnection(Cnn_String)
                bagla.Open()
                Dim Cmd As New OleDbCommand
                Cmd.Connection = bagla
                Cmd.Parameters.Add("@depoid", OleDbType.VarChar).Value = Depo_No
                ' Parameters are added in the order the saved queries declare them, depot first.
                ' On this path the register parameter is the constant 1, not KasaNo.
                If RadioButton3.Checked Then
                    Cmd.CommandText = "SELECT * FROM Q_KasaAktarim2"
                    Cmd.Parameters.Add("@kasa", OleDbType.Integer).Value = 1
                Else
                    Cmd.CommandText = "SELECT * FROM Q_KasaAktarim"
                    ' "Tüm Bilgiler" takes every item from 1900, "Değişen Ürünler" the picked day.
                    Cmd.Parameters.Add("@tarih", OleDbType.Date).Value = If(RadioButton1.Checked, New Date(1900, 1, 1), DateTimePicker1.Value.Date)
                End If
                Dim adp As New OleDbDataAdapter(Cmd)
                adp.Fill(Tbl)
            End Using

            ' Record: "1", barcode 20, name 30 (Turkish capitals folded), price 1 and price 2 in
            ' cents 10 each, VAT 2, unit 2, factor 3, group 4, weighable flag 1.
            Using sw As New StreamWriter(Kasa_Yolu & "\POSGENEL\URUN.DAT", False, Encoding.GetEncoding("ibm857"))
                For Each satir As DataRow In Tbl.Rows
                    Dim birim As String = Deger(satir("birim1ad"), "AD").ToString
                    ' A null unit becomes AD, as does a one-letter unit; longer units are cut to
                    ' their first two letters below.
                    If birim.Length < 2 Then birim = "AD"
                    Dim katsayi As Integer = CInt(Deger(satir("birim1katsayi"), 1))
                    ' A null, zero or negative factor becomes 1. Format gives three digits up to
                    ' 999, and a larger factor widens the record.
                    If katsayi <= 0 Then katsayi = 1
                    Dim icerik As Integer = CInt(Deger(satir("barkodicerik"), 0))
                    ' Group codes are padded on the right and then spaces become zeros, so group
                    ' 12 becomes 1200, not 0012, and a null group gives 0000. Contents 1 and 2 set
                    ' the weighable flag.
                    sw.WriteLine("1" & Alan(satir("barkod").ToString, 20) & Alan(TurkceReplace(satir("stokad").ToString), 30) & _
                                 Kurus(satir("depofiyat1"), satir("genelfiyat1")) & Kurus(satir("depofiyat2"), satir("genelfiyat2")) & _
                                 Format(CInt(Deger(satir("perakendekdv"), 0)), "00") & birim.Substring(0, 2) & Format(katsayi, "000") & _
                                 Alan(Deger(satir("anagrupkod"), "0000").ToString, 4).Replace(" ", "0") & If(icerik = 1 Or icerik = 2, "1", "0"))
                Next
            End Using
        End If
        GonderilenKayitSayisi = Tbl.Rows.Count
        If Not MesajYaz(Kasa_Yolu, KasaNo) Then Throw New IOException(Kasa_Yolu & "\POSKON Bulunamadı.")
        ' Only interactive runs clear kasaya_gonder through Gonderildi, which matches stocks by
        ' the barkod column of these rows.
        If Not Asenkron AndAlso Tbl.Rows.Count > 0 Then Gonderildi(Tbl)
    End Sub

    ''' <summary>
    ''' The register reloads its stocks when it finds this message.
    ''' </summary>
    Private Function MesajYaz(ByVal path As String, ByVal kasaNo As String) As Boolean
        If Not Directory.Exists(path & "\POSKON") Then Return False
        Using sw As New StreamWriter(path & "\POSKON\MESAJ." & kasaNo.PadLeft(3, "0"c), False)
            sw.WriteLine("107100000000000")
        End Using
        Return True
    End Function

    Private Function Deger(ByVal v As Object, ByVal bos As Object) As Object
        If IsDBNull(v) Then Return bos
        Return v
    End Function

    ''' <summary>
    ''' The depot price when positive, else the general price, in cents, zero-padded to 10.
    ''' </summary>
    Private Function Kurus(ByVal depo As Object, ByVal genel As Object) As String
        Dim fiyat As Decimal = CDec(Deger(depo, 0))
        If fiyat <= 0 Then fiyat = CDec(Deger(genel, 0))
        ' Math.Round on a Decimal rounds halves to even: a price of 12.345 is 1234.5 cents and is
        ' written as 0000001234, while 12.5 gives 0000001250.
        Return Format(Math.Round(fiyat * 100), "0000000000")
    End Function

    Private Function Alan(ByVal deger As String, ByVal genislik As Integer) As String
        ' Line breaks become spaces so a name cannot split a record across lines; leading and
        ' trailing blanks are kept and count toward the width.
        deger = deger.Replace(vbCr, " ").Replace(vbLf, " ")
        If deger.Length > genislik Then Return deger.Substring(0, genislik)
        Return deger.PadRight(genislik)
    End Function

    Private Function TurkceReplace(ByVal value As String) As String
        Dim TurkceKarakter() As String = {"İ", "Ğ", "Ş", "Ö", "Ç", "Ü"}
        Dim Eng() As String = {"I", "G", "S", "O", "C", "U"}
        ' ToUpper uses the current culture, so lower-case Turkish letters are upper-cased first
        ' and then folded to plain capitals by the loop.
        value = value.ToUpper()
        For i As Integer = 0 To TurkceKarakter.Length - 1
            value = value.Replace(TurkceKarakter(i), Eng(i))
        Next
        Return value
    End Function

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' A click while a transfer runs is ignored, since RunWorkerAsync throws on a busy worker.
        If bgworker.IsBusy Then Return
        Label1.Text = "Aktarım devam ediyor..."
        bgworker.RunWorkerAsync()
    End Sub

    Private Sub FrmInterSend_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        DateTimePicker1.Value = Now
        ' Unattended runs pick the options themselves: TumBilgi sends every item from 1900,
        ' otherwise the Q_KasaAktarim2 path is taken, which does not read the yesterday date set
        ' on the picker.
        If Asenkron Then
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
