Imports System.ComponentModel
Imports System.IO
Imports DevExpress.Utils
Imports FastReport

''' <summary>
''' One order or waybill document of the type FormNo: the header control, its lines picked through
''' FrmListe or typed barcodes, the save through the service call of its type and the print with the
''' type's layout from FrmDizayn. Orders are depot orders (DEPOLAR_ARASI_SIPARISLER); returns and
''' waybills are depot movements (STOK_HAREKETLERI), which the header control reads in return mode.
''' </summary>
Public Class FrmFirmaSiparis

    ''' <summary>
    ''' Indexed by the numeric value of FormNo in the Load handler, so the order of these titles has
    ''' to follow the values of EvrakTipi.
    ''' </summary>
    Private Shared ReadOnly Basliklar() As String = {"Firma Sipariş", "Şube Sipariş", "İade Sipariş", "Depo Sevk İade", "Alış İrsaliyesi", "Alış İade İrsaliyesi", "Satış İrsaliyesi"}

    ''' <summary>
    ''' The grid's data source; the last item is normally an empty row kept ready for input.
    ''' </summary>
    Private Liste As New List(Of SiparisHareketBilgi)
    ' The lines of a loaded document: the service deletes them before it writes the lines again.
    Private EskiSatirlar As New List(Of SiparisHareketBilgi)

    Private _formNo As EvrakTipi
    ''' <summary>
    ''' Set before ShowDialog: it puts the header control in return mode before the control loads.
    ''' </summary>
    Public Property FormNo() As EvrakTipi
        Get
            Return _formNo
        End Get
        Set(ByVal value As EvrakTipi)
            _formNo = value
            ' Return mode is on for every type except the two order types, BayiSiparis and
            ' SubeSiparis.
            SubeSiparisUstBilgi1.Iademi = Not (value = EvrakTipi.BayiSiparis Or value = EvrakTipi.SubeSiparis)
        End Set
    End Property

    Public Sub New()
        InitializeComponent()
        ' The header control reads the depots through the service before this form's Load runs.
        UzakServis.Url = Servis_Url
    End Sub

    Private Sub FrmFirmaSiparis_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = Basliklar(FormNo)
        Me.btnUrun.Buttons(0).Shortcut = New KeyShortcut(Keys.F10)
        Me.GridControl1.DataSource = Liste
        For i = 0 To Me.GridView1.Columns.Count - 1
            Dim ad As String = Me.GridView1.Columns(i).FieldName
            ' Birim is shown but not editable, while BirimFiyat is editable in this list;
            ' BirimFiyat and Tutar are only visible when SiparisFiyatGirilsinmi is set.
            Me.GridView1.Columns(i).Visible = {"Barkod", "StokKodu", "StokAdi", "Miktar", "Birim", "Aciklama"}.Contains(ad) Or (SiparisFiyatGirilsinmi And (ad = "BirimFiyat" Or ad = "Tutar"))
            Me.GridView1.Columns(i).OptionsColumn.AllowEdit = {"Barkod", "StokKodu", "StokAdi", "Miktar", "Aciklama", "BirimFiyat"}.Contains(ad)
        Next
        Me.GridView1.Columns("Barkod").ColumnEdit = btnUrun
        Me.GridView1.Columns("StokKodu").ColumnEdit = btnUrun
        Me.GridView1.Columns("StokAdi").ColumnEdit = btnUrun
        Me.NewLine()
    End Sub

    Private Sub NewLine()
        ' A row is only added when every existing row has a stock code and a quantity above zero,
        ' so a blank or half-filled row blocks another one; for example, pressing Down on an empty
        ' last row adds nothing.
        If Liste.Count = 0 OrElse Liste.All(Function(x) x.StokKodu <> "" And x.Miktar > 0) Then
            Liste.Add(New SiparisHareketBilgi)
            Me.GridControl1.RefreshDataSource()
            Me.GridView1.FocusedColumn = Me.GridView1.Columns("Barkod")
            Me.GridView1.FocusedRowHandle = Liste.Count - 1
        End If
    End Sub

    ''' <summary>
    ''' Fills the line from the stock card found by where; False when nothing is found.
    ''' </summary>
    Private Function StokBul(ByVal satir As SiparisHareketBilgi, ByVal where As String) As Boolean
        ' Takes the first matching row only. The multiplier follows the barcode's unit pointer: a
        ' barcode with bar_birimpntr 3 takes sto_birim3_katsayi. A stock with no barcode gets
        ' nulls from the LEFT JOIN for the barcode columns.
        Dim dt As DataTable = UzakServis.ExecuteSql(Sql_Server, Database_Name, "SELECT STOKLAR.sto_kod, STOKLAR.sto_isim, BARKOD_TANIMLARI.bar_kodu, dbo.fn_StokBirimi(STOKLAR.sto_kod, BARKOD_TANIMLARI.bar_birimpntr), BARKOD_TANIMLARI.bar_birimpntr, (CASE WHEN BARKOD_TANIMLARI.bar_birimpntr = 2 THEN sto_birim2_katsayi WHEN BARKOD_TANIMLARI.bar_birimpntr = 3 THEN sto_birim3_katsayi WHEN BARKOD_TANIMLARI.bar_birimpntr = 4 THEN sto_birim4_katsayi ELSE sto_birim1_katsayi END) FROM STOKLAR LEFT JOIN BARKOD_TANIMLARI ON STOKLAR.sto_kod = BARKOD_TANIMLARI.bar_stokkodu WHERE " & where).Tables(0)
        If dt.Rows.Count = 0 Then Return False
        Dim r As DataRow = dt.Rows(0)
        satir.StokKodu = r.Item(0)
        satir.StokAdi = r.Item(1)
        satir.Barkod = Convert.ToString(r.Item(2))
        satir.Birim = Convert.ToString(r.Item(3))
        ' No barcode row means unit 1.
        satir.BirimPntr = If(r.IsNull(4), 1, r.Item(4))
        ' A null or zero multiplier becomes 1, so a line never multiplies its quantity by zero.
        satir.Katsayi = If(r.IsNull(5) OrElse r.Item(5) = 0, 1, r.Item(5))
        Me.GridControl1.RefreshDataSource()
        Me.GridView1.FocusedColumn = Me.GridView1.Columns("Miktar")
        Return True
    End Function

    Private Shared Function Metin(ByVal deger As String) As String
        ' Doubles single quotes, so a value like O'Neil becomes O''Neil inside the N'...' literals
        ' built by the callers; Nothing becomes an empty string.
        Return If(deger, "").Replace("'", "''")
    End Function

    Private Sub btnUrun_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles btnUrun.ButtonClick
        Using listeForm As New FrmListe
            listeForm.Filtre = Depo_Kod
            listeForm.ListeTipi = FrmListe.ListeTipleri.SubeUrunListe
            ' Commits the text being typed so the prefix read on the next line is the current cell
            ' value.
            Me.GridView1.PostEditor()
            Dim deger As String = Metin(Convert.ToString(Me.GridView1.GetRowCellValue(Me.GridView1.FocusedRowHandle, Me.GridView1.FocusedColumn)))
            If Me.GridView1.FocusedColumn Is Me.GridView1.Columns("StokKodu") Then
                listeForm.StartWith = String.Format("WHERE STOKLAR.sto_kod LIKE N'{0}%'", deger)
            ElseIf Me.GridView1.FocusedColumn Is Me.GridView1.Columns("StokAdi") Then
                listeForm.StartWith = String.Format("WHERE STOKLAR.sto_isim LIKE N'{0}%'", deger)
            ElseIf Me.GridView1.FocusedColumn Is Me.GridView1.Columns("Barkod") Then
                listeForm.StartWith = String.Format("WHERE BARKOD_TANIMLARI.bar_kodu LIKE N'{0}%'", deger)
            End If
            If listeForm.ShowDialog() = DialogResult.Yes AndAlso listeForm.Tag <> Nothing Then
                ' Tag is "codeænameæbarcode"; the barcode picks the unit when there is one.
                Dim secilen() As String = listeForm.Tag.ToString.Split("æ"c)
                ' The barcode part is empty when the product has no barcode row, and then the
                ' stock code is looked up instead.
                If secilen(2) <> "" Then
                    StokBul(Liste(Me.GridView1.FocusedRowHandle), String.Format("BARKOD_TANIMLARI.bar_kodu = N'{0}'", Metin(secilen(2))))
                Else
                    StokBul(Liste(Me.GridView1.FocusedRowHandle), String.Format("STOKLAR.sto_kod = N'{0}'", Metin(secilen(0))))
                End If
            End If
        End Using
    End Sub

    Private Sub GridView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridView1.KeyDown
        ' Negative handles are not data rows, and Liste cannot be indexed with them.
        If Me.GridView1.FocusedRowHandle < 0 Then Return
        Me.GridView1.PostEditor()
        Dim satir As SiparisHareketBilgi = Liste(Me.GridView1.FocusedRowHandle)
        ' Down, or Enter in the quantity column, only adds a row when NewLine's completeness rule
        ' allows it.
        If e.KeyCode = Keys.Down Or (e.KeyCode = Keys.Enter And Me.GridView1.FocusedColumn Is Me.GridView1.Columns("Miktar")) Then
            Me.NewLine()
        ElseIf e.Control And e.KeyCode = Keys.D Then
            Liste.Remove(satir)
            Me.GridControl1.RefreshDataSource()
            ' Re-adds an empty row when the deletion left none, or left only complete rows.
            Me.NewLine()
        ElseIf e.KeyCode = Keys.Enter Then
            If Me.GridView1.FocusedColumn Is Me.GridView1.Columns("Barkod") And satir.Barkod <> "" Then
                ' Only a failed barcode lookup gives a message; failed code or name lookups leave
                ' the line unchanged.
                If Not StokBul(satir, String.Format("BARKOD_TANIMLARI.bar_kodu = N'{0}'", Metin(satir.Barkod))) Then MessageBox.Show("Barkod bulunamadı")
            ElseIf Me.GridView1.FocusedColumn Is Me.GridView1.Columns("StokKodu") And satir.StokKodu <> "" Then
                StokBul(satir, String.Format("STOKLAR.sto_kod = N'{0}'", Metin(satir.StokKodu)))
            ElseIf Me.GridView1.FocusedColumn Is Me.GridView1.Columns("StokAdi") And satir.StokAdi <> "" Then
                StokBul(satir, String.Format("STOKLAR.sto_isim = N'{0}'", Metin(satir.StokAdi)))
            End If
        End If
    End Sub

    ''' <summary>
    ''' A loaded document replaces the lines; saving it again rewrites it under the same number.
    ''' </summary>
    Private Sub SubeSiparisUstBilgi1_KayitVarmi(ByVal sonuc As Boolean, ByVal lines As List(Of SiparisHareketBilgi)) Handles SubeSiparisUstBilgi1.KayitVarmi
        ' The open cell editor is closed first, so that it writes nothing into the loaded lines.
        Me.GridView1.PostEditor()
        Liste.Clear()
        Liste.AddRange(lines)
        ' A new list holding the same line objects, so later edits to a loaded line's fields show
        ' here too, but adding or deleting rows does not.
        EskiSatirlar = New List(Of SiparisHareketBilgi)(lines)
        Me.GridControl1.RefreshDataSource()
        Me.NewLine()
    End Sub

    Private Function SrmMerkez(ByVal header As SiparisUstBilgi) As String
        If header.SrmMerkez <> "" Then Return header.SrmMerkez
        ' Without a header value, dealer orders and dealer returns fall back to BayiSrmKod and the
        ' other types to SubeSrmKod.
        Return If(FormNo = EvrakTipi.BayiSiparis Or FormNo = EvrakTipi.BayiIadeSiparis, BayiSrmKod, SubeSrmKod)
    End Function

    ''' <summary>
    ''' One row per line, in columns named after the header and line fields; the service writes
    ''' them into the table of the call.
    ''' </summary>
    Private Function Tablo(ByVal header As SiparisUstBilgi, ByVal satirlar As List(Of SiparisHareketBilgi)) As DataTable
        ' The columns are added in the order the Rows.Add call below passes its values, so both
        ' must change together.
        Dim dt As New DataTable("Satirlar")
        For Each ad In {"Seri", "BelgeNo", "SrmMerkez", "StokKodu", "Aciklama"}
            dt.Columns.Add(ad, GetType(String))
        Next
        For Each ad In {"Sira", "Satir", "DepoNo", "HedefDepo", "BirimPntr"}
            dt.Columns.Add(ad, GetType(Integer))
        Next
        For Each ad In {"Miktar", "Katsayi", "BirimFiyat"}
            dt.Columns.Add(ad, GetType(Decimal))
        Next
        dt.Columns.Add("EvrakTarihi", GetType(DateTime))
        For Each s In satirlar
            ' A missing BelgeNo or Aciklama is sent as an empty string, and only the date part of
            ' EvrakTarihi is kept.
            dt.Rows.Add(header.Seri, If(header.BelgeNo, ""), SrmMerkez(header), s.StokKodu, If(s.Aciklama, ""), header.Sira, s.Satir, header.DepoNo, header.HedefDepo, s.BirimPntr, s.Miktar, s.Katsayi, s.BirimFiyat, header.EvrakTarihi.Date)
        Next
        Return dt
    End Function

    Private Sub btnKaydet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKaydet.Click
        Me.GridView1.PostEditor()
        Dim header As SiparisUstBilgi = SubeSiparisUstBilgi1.SiparisHeader
        ' The trailing empty row and any line without a quantity are left out of the save.
        Dim satirlar As List(Of SiparisHareketBilgi) = Liste.Where(Function(x) x.StokKodu <> "" And x.Miktar > 0).ToList()
        ' EksikGirisVarmi is True when the header is complete.
        If header Is Nothing OrElse Not header.EksikGirisVarmi Then
            MessageBox.Show("Evrak bilgileri eksik: seri, sıra ve iki farklı depo seçilmeli.")
            Return
        End If
        If satirlar.Count = 0 Then
            MessageBox.Show("Evrakta satır yok.")
            Return
        End If
        ' The old lines go with the line numbers they were stored under, before renumbering.
        Dim silinen As DataTable = Tablo(header, EskiSatirlar)
        For i = 0 To satirlar.Count - 1
            ' Line numbers restart at zero in grid order each save; after deleting the middle of
            ' three lines, the other two become 0 and 1.
            satirlar(i).Satir = i
        Next
        Dim dt As DataTable = Tablo(header, satirlar)
        Try
            ' Each order type has its own service call; all return and waybill types share
            ' ExecuteIrsaliye.
            Select Case FormNo
                Case EvrakTipi.BayiSiparis
                    UzakServis.ExecuteBayisSiparis(Sql_Server, Database_Name, dt, silinen)
                Case EvrakTipi.SubeSiparis
                    UzakServis.ExecuteDepoSiparis(Sql_Server, Database_Name, dt, silinen)
                Case Else
                    UzakServis.ExecuteIrsaliye(Sql_Server, Database_Name, dt, silinen)
            End Select
        Catch ex As Exception
            ' EskiSatirlar is left as it was, so a second attempt deletes the same stored lines.
            MessageBox.Show("Evrak kaydedilemedi: " & ex.Message)
            Return
        End Try
        ' The lines just written are the ones the next save of this document deletes.
        EskiSatirlar = satirlar
        ' A copy of the document (header and lines) is kept in the order folder when one is set.
        If SiparisSaveFolder <> "" Then
            Directory.CreateDirectory(SiparisSaveFolder)
            BinarySerialization.Path = Path.GetFullPath(SiparisSaveFolder)
            ' An enum formatted this way gives its name, so series A number 15 of a branch order
            ' is saved as A15_SubeSiparis.sip.
            BinarySerialization.DosyaAdi = String.Format("{0}{1}_{2}.sip", header.Seri, header.Sira, FormNo)
            BinarySerialization.Serialization(New Object() {header, satirlar})
            ' Path is shared state on BinarySerialization, so it is set back to empty for the next
            ' caller.
            BinarySerialization.Path = ""
        End If
        MessageBox.Show(String.Format("{0} {1}-{2} kaydedildi.", Me.Text, header.Seri, header.Sira))
    End Sub

    Private Sub btnYazdir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYazdir.Click
        Me.GridView1.PostEditor()
        ' Printing reads the grid as it is, not the saved lines, so unsaved edits and lines with
        ' zero quantity appear too.
        Dim header As SiparisUstBilgi = SubeSiparisUstBilgi1.SiparisHeader
        Dim item As New PrintItem
        item.Tarih = header.EvrakTarihi
        item.Seri = header.Seri
        item.Sira = header.Sira
        item.SorumlulukMerkezi = SrmMerkez(header)
        item.KaynakDepo = SubeSiparisUstBilgi1.cmbKaynakDepo.Text
        item.HedefDepo = SubeSiparisUstBilgi1.cmbHedefDepo.Text
        item.CariKodu = Settings.Instance.GetValue(Information.CariKodu)
        item.CariUnvani = Settings.Instance.GetValue(Information.CariAdi)
        item.SiparisIsmiYazan = header.SiparisiOlusturaninAdi
        item.Lines = New BindingList(Of HareketSatiri)
        For Each s In Liste.Where(Function(x) x.StokKodu <> "")
            item.Lines.Add(New HareketSatiri With {.Barkodu = s.Barkod, .StokKodu = s.StokKodu, .StokAdi = s.StokAdi, .Aciklama = s.Aciklama, .Birim = s.Birim, .Miktar = s.Miktar, .NetAgirlik = s.NetAgirlik})
        Next
        Dim reportPath As String = FrmDizayn.RaporYolu(FormNo)
        ' Without a saved layout for this type, an empty report is shown.
        Dim rapor As Report = If(File.Exists(reportPath), Report.FromFile(reportPath), New Report())
        ' Layouts must refer to the data source by the name Invoice; 10 is the nesting depth
        ' FastReport follows into the object.
        rapor.RegisterData(New BindingSource With {.DataSource = item}, "Invoice", 10)
        rapor.GetDataSource("Invoice").Enabled = True
        rapor.Show()
    End Sub

    Private Sub btnYeni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYeni.Click
        Me.GridView1.PostEditor()
        Liste.Clear()
        ' A new document has no stored lines to delete on its first save.
        EskiSatirlar.Clear()
        SubeSiparisUstBilgi1.Enabled = True
        SubeSiparisUstBilgi1.Yeni()
        Me.NewLine()
    End Sub
End Class
