Imports System.IO
Imports System.Data.OleDb

''' <summary>
''' Writes the Genius transfer files (GTF) that Frm_Genius_Send hands to Genius OPA. The stock and
''' customer data come from SmartOfficeMerkez's KasaBilgiGonder (StokBilgi, GetGeniusCariLines);
''' the group files from the local database.
''' </summary>
Public Class Cls_Genius
    ' Field widths of a GNDPLUF record, in the column order of KasaBilgiGonder.StokBilgi.
    Private ReadOnly StokAlanlari() As Integer = {1, 2, 1, 8, 8, 6, 24, 2, 1, 24, 30, 9, 4, 4, 9, 9, 9, 9, 24, 1}

    ''' <summary>
    ''' GNDPLUF.GTF: one record per stock and barcode changed since tarih. Returns the rows written.
    ''' </summary>
    Public Function Stok_Karti(ByVal path As String, ByVal tarih As String, ByVal depo As String, ByVal kasa As Integer, ByVal zaman As Boolean, ByVal stokTipi As Integer) As DataTable
        Dim Dt As DataTable = New SmartOfficeMerkez.KasaBilgiGonder().StokBilgi(tarih)
        Using sw As New StreamWriter(path & "\GNDPLUF.GTF", False, System.Text.Encoding.Default)
            sw.WriteLine("<SIGNATURE=GNDPLUF.GDF><VERSION=220001>")
            For Each satir As DataRow In Dt.Rows
                Dim kayit As String = "01  0"
                For i As Integer = 0 To StokAlanlari.Length - 1
                    kayit &= Alan(satir(i).ToString, StokAlanlari(i))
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

    ''' <summary>
    ''' Trims, then cuts or pads with spaces to the field width.
    ''' </summary>
    Private Function Alan(ByVal deger As String, ByVal genislik As Integer) As String
        deger = deger.Trim.Replace(vbCr, "").Replace(vbLf, "")
        If deger.Length > genislik Then Return deger.Substring(0, genislik)
        Return deger.PadRight(genislik)
    End Function
End Class
