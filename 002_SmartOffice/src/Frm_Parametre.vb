''' <summary>
''' Shows the AYARLAR settings as one editable grid row for each column from A1 to A33, with its
''' caption taken from Adlar. A second grid is bound to the single-column ETIKET table. On load,
''' Ayar_Oku runs first, and then any missing table, column or first row is created, so the grid can
''' always read row 0. Saving copies each grid row's third cell back into the column named by its
''' first cell, then writes the file and reads it again. Two buttons open the till and scale setting
''' dialogs modally.
''' </summary>
Public Class Frm_Parametre

    ''' <summary>
    ''' The captions of the AYARLAR columns A1 to A33, in the order Ayar_Oku reads them.
    ''' </summary>
    Private Shared ReadOnly Adlar() As String = {"Sql Server", "Veritabanı", "Depo Kodu", "Servis Adresi", "Kasa Yolu", "Terazi Yolu", "Yazıcı Yolu", "Etiket Miktarı", "Kasa Kodu", "Uzak Kasa Yolu", "Satış Dosya Adı", "Kasa Tipi", "Pasif Stok Aktarılsın", "Opa Yolu", "Satış Depo Kodu", "Halk Depo Kodu", "Halk Günü", "Program Tipi", "Çalışma Şekli", "Aktarım Dosyası", "Terazi Tipi", "Otomatik Satış Gönderim Saati", "KDV Sıralaması", "Sipariş Fiyat Girilsin", "Sipariş Bilgi Sabit", "Bayi Sorumluluk Merkezi", "Şube Sorumluluk Merkezi", "Şube Menü", "Otomatik Stok Çekme Saati", "Sipariş Kayıt Klasörü", "Barkod Maskesi", "Manav Grup Kodu", "Sipariş Tipi"}

    Private Sub Frm_Parametre_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Ayar_Oku()
        If Not AyarDs.Tables.Contains("AYARLAR") Then AyarDs.Tables.Add("AYARLAR")
        If Not AyarDs.Tables.Contains("ETIKET") Then AyarDs.Tables.Add("ETIKET").Columns.Add("Satir")
        Dim ayar As DataTable = AyarDs.Tables("AYARLAR")
        ' Adlar has 33 entries, so this loop checks A1 to A33. Settings that lack later columns
        ' gain them empty.
        For i As Integer = 1 To Adlar.Length
            If Not ayar.Columns.Contains("A" & i) Then ayar.Columns.Add("A" & i)
        Next
        If ayar.Rows.Count = 0 Then ayar.Rows.Add()
        For i As Integer = 1 To Adlar.Length
            ' Each grid row holds the column key, its caption and its value. A DBNull value shows
            ' as an empty string.
            dgvAyarlar.Rows.Add("A" & i, Adlar(i - 1), ayar.Rows(0)("A" & i).ToString)
        Next
        dgvEtiket.DataSource = AyarDs.Tables("ETIKET")
    End Sub

    ''' <summary>
    ''' Writes both tables to Ayarlar.xml and reads it back, so Mdl_Main's values are current, then
    ''' closes the dialog.
    ''' </summary>
    Private Sub btnKaydet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKaydet.Click
        ' EndEdit commits a cell still being edited, so its value is already in Cells(2) when it
        ' is copied.
        dgvAyarlar.EndEdit()
        dgvEtiket.EndEdit()
        For Each satir As DataGridViewRow In dgvAyarlar.Rows
            ' An empty cell holds Nothing, which If turns into an empty string before it is
            ' stored.
            AyarDs.Tables("AYARLAR").Rows(0)(CStr(satir.Cells(0).Value)) = If(satir.Cells(2).Value, "").ToString
        Next
        AyarDs.WriteXml(Application.StartupPath & "\Ayarlar.xml")
        Ayar_Oku()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnKasalar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKasalar.Click
        Using frm As New FrmKasaAyarlari()
            frm.ShowDialog(Me)
        End Using
    End Sub

    Private Sub btnTeraziler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTeraziler.Click
        Using frm As New FrmTeraziAyarlari()
            frm.ShowDialog(Me)
        End Using
    End Sub
End Class
