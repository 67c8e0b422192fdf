Imports System.IO
Imports System.Data.OleDb

''' <summary>
''' Shelf labels. Lists the stocks whose label is due in the local database (a price change not yet
''' printed, TBL_HISTORY.yazdirildi = 0, or a stock marked TBL_STOK.etiket_bas = 1), writes one
''' label per stock to _Temp_etk_file_path from the ETIKET layout of Ayarlar.xml, sends that file to
''' the printer path _Etiket_Yol _Yazdirma_Miktari times, then clears the due flags.
''' Each ETIKET row is one line of the printer's command text (column Satir); the fields {STOKKOD},
''' {STOKAD}, {BARKOD}, {BIRIM}, {FIYAT}, {KDV} and {TARIH} are filled from the stock.
''' </summary>
Public Class Frm_Etiket
    Public _Depo_No As String
    Public EtiketDs As DataTable
    Public KdvSiralamasi As String
    Public exePath As String
    Public _Temp_etk_file_path As String
    Public _Etiket_Yol As String
    Public _Yazdirma_Miktari As Integer
    Public _Database_File As String

    Dim Liste As New DataTable

    Private Sub Frm_Etiket_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ListeYukle()
    End Sub

    Private Sub btnListele_Click(sender As Object, e As EventArgs) Handles btnListele.Click
        ListeYukle()
    End Sub

    Private Sub ListeYukle()
        Liste = New DataTable
        Using cnn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _Database_File)
            ' The depot price of this store is used when above zero, else the general price.
            Dim Cmd As New OleDbCommand("SELECT TBL_STOK.stokid, TBL_STOK.stokkod, TBL_STOK.stokad, (SELECT Min(TBL_BARKOD.barkod) FROM TBL_BARKOD WHERE TBL_BARKOD.stokid = TBL_STOK.stokid) AS barkod, TBL_STOK.birim1ad, TBL_STOK.genelfiyat1, D.depofiyat1, TBL_STOK.perakendekdv FROM TBL_STOK LEFT JOIN (SELECT stokid, depofiyat1 FROM TBL_STOKDEPO WHERE depoid = ?) AS D ON TBL_STOK.stokid = D.stokid WHERE TBL_STOK.etiket_bas = 1 OR TBL_STOK.stokid IN (SELECT stokid FROM TBL_HISTORY WHERE yazdirildi = 0) ORDER BY TBL_STOK.stokkod", cnn)
            Cmd.Parameters.Add(New OleDbParameter("@depoid", _Depo_No))
            Dim da As New OleDbDataAdapter(Cmd)
            da.Fill(Liste)
        End Using
        GridControl1.DataSource = Nothing
        GridControl1.DataSource = Liste
        lblDurum.Text = String.Format("Basılacak Etiket Sayısı {0}", Liste.Rows.Count)
    End Sub

    Private Sub btnYazdir_Click(sender As Object, e As EventArgs) Handles btnYazdir.Click
        If Liste.Rows.Count = 0 Then Exit Sub
        Try
            Me.Cursor = Cursors.WaitCursor
            EtiketDosyasiYaz()
            Dim yol As String = _Etiket_Yol
            If Not Path.IsPathRooted(yol) Then yol = Path.Combine(exePath, yol)
            Dim veri() As Byte = File.ReadAllBytes(_Temp_etk_file_path)
            For i As Integer = 1 To _Yazdirma_Miktari
                ' Opened for writing, not created anew, since the path may be a printer port or share.
                Using fs As New FileStream(yol, FileMode.OpenOrCreate, FileAccess.Write)
                    If fs.CanSeek Then fs.Seek(0, SeekOrigin.End)
                    fs.Write(veri, 0, veri.Length)
                End Using
            Next
            EtiketBasildi()
            lblDurum.Text = String.Format("Gönderilen Etiket Sayısı {0}", Liste.Rows.Count)
            GridControl1.DataSource = Nothing
            Liste = New DataTable
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub EtiketDosyasiYaz()
        Using sw As New StreamWriter(_Temp_etk_file_path, False, System.Text.Encoding.GetEncoding("ibm857"))
            sw.NewLine = vbCrLf
            For Each stok As DataRow In Liste.Rows
                Dim fiyat As Decimal = 0
                If Not IsDBNull(stok("depofiyat1")) Then fiyat = CDec(stok("depofiyat1"))
                If fiyat <= 0 AndAlso Not IsDBNull(stok("genelfiyat1")) Then fiyat = CDec(stok("genelfiyat1"))
                For Each satir As DataRow In EtiketDs.Rows
                    sw.WriteLine(satir("Satir").ToString() _
                        .Replace("{STOKKOD}", stok("stokkod").ToString()) _
                        .Replace("{STOKAD}", stok("stokad").ToString()) _
                        .Replace("{BARKOD}", stok("barkod").ToString()) _
                        .Replace("{BIRIM}", stok("birim1ad").ToString()) _
                        .Replace("{FIYAT}", Format(fiyat, "0.00")) _
                        .Replace("{KDV}", KdvOrani(stok("perakendekdv"))) _
                        .Replace("{TARIH}", Format(Date.Today, "dd.MM.yyyy")))
                Next
            Next
        End Using
    End Sub

    ''' <summary>
    ''' perakendekdv holds the position of the rate in KdvSiralamasi ("0,1,8,18": 2 gives 8); a value
    ''' outside the list is taken as the rate itself.
    ''' </summary>
    Private Function KdvOrani(ByVal sira As Object) As String
        Dim kdv() As String = (KdvSiralamasi & "").Split(","c)
        Dim i As Integer = CInt(Val(sira.ToString()))
        If i >= 0 AndAlso i < kdv.Length AndAlso kdv(i).Trim() <> "" Then Return kdv(i).Trim()
        Return i.ToString()
    End Function

    Private Sub EtiketBasildi()
        Using cnn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _Database_File)
            cnn.Open()
            For Each stok As DataRow In Liste.Rows
                Dim cmd As New OleDbCommand("UPDATE TBL_HISTORY SET yazdirildi = 1 WHERE stokid = ?", cnn)
                cmd.Parameters.Add(New OleDbParameter("@stokid", OleDbType.Integer)).Value = stok("stokid")
                cmd.ExecuteNonQuery()
                cmd = New OleDbCommand("UPDATE TBL_STOK SET etiket_bas = 0 WHERE stokid = ?", cnn)
                cmd.Parameters.Add(New OleDbParameter("@stokid", OleDbType.Integer)).Value = stok("stokid")
                cmd.ExecuteNonQuery()
            Next
        End Using
    End Sub
End Class
