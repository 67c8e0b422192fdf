Imports System.IO
Imports System.Data.OleDb

''' <summary>
''' Writes the Genius transfer files (GTF) that Frm_Genius_Send hands to Genius OPA: the stock and
''' group files from the local database, the customer file through SmartOfficeMerkez's
''' KasaBilgiGonder.GetGeniusCariLines.
''' </summary>
Public Class Cls_Genius
    ' Field widths of a GNDPLUF record: Alis Kdv, Satis Kdv, Urun Tipi, Ana Grup, Alt Grup, Puan,
    ' Barkod, Icerik, Barkod Tipi, Stok Kodu, Stok Adi, Fiyat, Birim, Birim Miktar, Fiyat2 to Fiyat5,
    ' teminci, SatisDursun (the column order of SmartOfficeMerkez's KasaBilgiGonder.StokBilgi).
    Private ReadOnly StokAlanlari() As Integer = {1, 2, 1, 8, 8, 6, 24, 2, 1, 24, 30, 9, 4, 4, 9, 9, 9, 9, 24, 1}

    ''' <summary>
    ''' The local query of what a register is sent, as Frm_Genius_Send's choices (stokTipi) select
    ''' it: Q_KasaAktarim (depot, date) for 0 and 1, Q_KasaAktarim2 (depot, register) for 2. secim is
    ''' the select list: "*" for the rows, "Count(*)" for their number.
    ''' </summary>
    Friend Shared Function KasaAktarim(ByVal cnn As OleDbConnection, ByVal secim As String, ByVal depo As String, ByVal tarih As Date, ByVal kasa As Integer, ByVal stokTipi As Integer) As OleDbCommand
        Dim cmd As New OleDbCommand("SELECT " & secim & " FROM Q_KasaAktarim", cnn)
        ' OLE DB passes parameters by position, not by name, so they must be added in the order
        ' the saved query declares them: depot first, then date or register.
        cmd.Parameters.Add("@depoid", OleDbType.VarChar)
        cmd.Parameters("@depoid").Value = depo
        If stokTipi = 2 Then
            cmd.CommandText &= "2"
            cmd.Parameters.Add("@kasa", OleDbType.Integer)
            cmd.Parameters("@kasa").Value = kasa
        Else
            cmd.Parameters.Add("@tarih", OleDbType.Date)
            cmd.Parameters("@tarih").Value = tarih
        End If
        Return cmd
    End Function

    ''' <summary>
    ''' GNDPLUF.GTF: one record per row of KasaAktarim, with the depot price where it is positive (as
    ''' the NCR sender takes it); the fields the local data lacks stay empty. Returns the rows written.
    ''' </summary>
    Public Function Stok_Karti(ByVal path As String, ByVal tarih As String, ByVal depo As String, ByVal kasa As Integer, ByVal zaman As Boolean, ByVal stokTipi As Integer) As DataTable
        Dim Dt As New DataTable
        Using cnn As New OleDbConnection(Cnn_String)
            cnn.Open()
            Dim adp As New OleDbDataAdapter(KasaAktarim(cnn, "*", depo, CDate(tarih), kasa, stokTipi))
            adp.Fill(Dt)
        End Using
        Using sw As New StreamWriter(path & "\GNDPLUF.GTF", False, System.Text.Encoding.Default)
            sw.WriteLine("<SIGNATURE=GNDPLUF.GDF><VERSION=220001>")
            For Each satir As DataRow In Dt.Rows
                Dim alanlar() As Object = {satir("perakendekdv"), satir("perakendekdv"), "", satir("anagrupkod"), "", "", satir("barkod"), satir("barkodicerik"), "", satir("stokkod"),
                                           satir("stokad"), Fiyat(satir, 1), satir("birim1ad"), satir("birim1katsayi"), Fiyat(satir, 2), "", "", "", "", ""}
                Dim kayit As String = "01  0"
                For i As Integer = 0 To StokAlanlari.Length - 1
                    kayit &= Alan(alanlar(i).ToString, StokAlanlari(i))
                Next
                sw.WriteLine(kayit)
            Next
        End Using
        Return Dt
    End Function

    ''' <summary>
    ''' GNDCSTMERS.GTF, through KasaBilgiGonder.GetGeniusCariLines.
    ''' </summary>
    Public Function musterikart(ByVal path As String, ByVal tarih As String, ByVal depo As String, ByVal zaman As Boolean) As Boolean
        Return New SmartOfficeMerkez.KasaBilgiGonder().GetGeniusCariLines(path)
    End Function

    ''' <summary>
    ''' GNDDEP.GTF: the main groups of the local stocks.
    ''' </summary>
    Public Sub anagrup_kart(ByVal path As String, ByVal tarih As String, ByVal depo As String, ByVal zaman As Boolean)
        GrupYaz(path & "\GNDDEP.GTF", "GNDDEP", "anagrupkod", "anagrupad")
    End Sub

    ''' <summary>
    ''' GNDRYN.GTF: the sub-groups of the local stocks.
    ''' </summary>
    Public Sub altgrup_kart(ByVal path As String, ByVal tarih As String, ByVal depo As String, ByVal zaman As Boolean)
        GrupYaz(path & "\GNDRYN.GTF", "GNDRYN", "altgrupkod", "altgrupad")
    End Sub

    Private Sub GrupYaz(ByVal dosya As String, ByVal imza As String, ByVal kod As String, ByVal ad As String)
        Dim Dt As New DataTable
        Using cnn As New OleDbConnection(Cnn_String)
            cnn.Open()
            Dim adp As New OleDbDataAdapter("SELECT DISTINCT " & kod & ", " & ad & " FROM TBL_STOK", cnn)
            adp.Fill(Dt)
        End Using
        Using sw As New StreamWriter(dosya, False, System.Text.Encoding.Default)
            sw.WriteLine("<SIGNATURE=" & imza & ".GDF><VERSION=220001>")
            For Each satir As DataRow In Dt.Rows
                sw.WriteLine("01  0" & Alan(satir(0).ToString, 8) & Alan(satir(1).ToString, 30))
            Next
        End Using
    End Sub

    Private Function Fiyat(ByVal satir As DataRow, ByVal no As Integer) As String
        Dim depoFiyat As Decimal = If(IsDBNull(satir("depofiyat" & no)), 0, satir("depofiyat" & no))
        Dim genelFiyat As Decimal = If(IsDBNull(satir("genelfiyat" & no)), 0, satir("genelfiyat" & no))
        Return Format(If(depoFiyat > 0, depoFiyat, genelFiyat), "000000.00")
    End Function

    ''' <summary>
    ''' Trims, then cuts or pads with spaces to the field width.
    ''' </summary>
    Private Function Alan(ByVal deger As String, ByVal genislik As Integer) As String
        deger = deger.Trim.Replace(vbCr, "").Replace(vbLf, "")
        If deger.Length > genislik Then Return deger.Substring(0, genislik)
        Return deger.PadRight(genislik)
    End Function
End Class
