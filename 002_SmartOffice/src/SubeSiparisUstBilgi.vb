' Edits the header of a branch order: source and target depots, responsibility centre, series,
' number, document no. and date. Each edit is copied into the SiparisUstBilgi held in
' SiparisHeader, which is also placed in Me.Tag. Iademi switches every query from
' DEPOLAR_ARASI_SIPARISLER to STOK_HAREKETLERI rows with sth_evraktip = 2, and it crosses which
' combo feeds DepoNo and which feeds HedefDepo. Entering the series reloads the defaults from
' Settings and fills in the next free number; pressing Enter in the number field loads an existing
' document and passes its lines to listeners. Iademi must be set before Load runs, since Load
' reads it to swap the captions.
Imports System.Text
Imports DevExpress
Imports DevExpress.XtraEditors.Controls

Public Class SubeSiparisUstBilgi
    ''' <summary>
    ''' Handler signature for KayitVarmi; KayitBul raises it only after at least one row is found,
    ''' always with True and the freshly built line list.
    ''' </summary>
    Public Delegate Sub KayitBulunduDelegate(ByVal sonuc As Boolean, ByVal lines As List(Of SiparisHareketBilgi))

    Public Event KayitVarmi As KayitBulunduDelegate

    ''' <summary>
    ''' Doubles each single quote so the text can sit between quotes in the SQL built below; Nothing
    ''' becomes an empty string, e.g. O'Neil becomes O''Neil.
    ''' </summary>
    Private Shared Function SqlMetin(ByVal deger As String) As String
        Return If(deger, "").Replace("'", "''")
    End Function

    ''' <summary>
    ''' Returns the trimmed input as a whole number, or the literal NULL when it does not parse. An
    ''' empty or non-numeric number field then gives "sira = NULL", which matches no row, so lookups
    ''' find nothing and counts return 0.
    ''' </summary>
    Private Shared Function SqlSayi(ByVal deger As String) As String
        Dim sayi As Long
        If Long.TryParse(If(deger, "").Trim(), sayi) Then Return sayi.ToString()
        Return "NULL"
    End Function

    ''' <summary>
    ''' Selects the combo entry whose ComboItem.Key equals key, in the target combo when hedefDepomu
    ''' is True and in the source combo otherwise. If no key matches, the current selection is left
    ''' as it is.
    ''' </summary>
    Public Sub SetComboItem(ByVal key As String, ByVal hedefDepomu As Boolean)
        If hedefDepomu Then
            For i = 0 To cmbHedefDepo.Properties.Items.Count - 1
                Dim Itm As ComboItem = cmbHedefDepo.Properties.Items.Item(i)
                If Itm.Key = key Then
                    cmbHedefDepo.SelectedIndex = i
                    Exit For
                End If
            Next
        Else

            For i = 0 To cmbKaynakDepo.Properties.Items.Count - 1
                Dim Itm As ComboItem = cmbKaynakDepo.Properties.Items.Item(i)
                If Itm.Key = key Then
                    cmbKaynakDepo.SelectedIndex = i
                    Exit For
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Loads an existing document for the typed series and number. The column order of both SELECTs
    ''' must stay the same, because rows are read by position: 0 series, 1 number, 2 line, 3
    ''' document no., 4 date, 5 centre, 6 and 7 depots, 8 to 16 the line fields.
    ''' </summary>
    Private Sub KayitBul()

        Dim dt As DataTable
        Dim strSql As String
        If Iademi Then
            ' Return branch: Envanter is a constant 0 here, and the CASE picks the multiplier for
            ' the barcode's unit pointer 1 to 4. Any other pointer, or a missing barcode row from
            ' the LEFT JOIN, yields NULL.
            strSql = String.Format("SELECT STOK_HAREKETLERI.sth_evrakno_seri, STOK_HAREKETLERI.sth_evrakno_sira, STOK_HAREKETLERI.sth_satirno, ISNULL(STOK_HAREKETLERI.sth_belge_no,''), STOK_HAREKETLERI.sth_belge_tarih, STOK_HAREKETLERI.sth_cari_srm_merkezi, STOK_HAREKETLERI.sth_giris_depo_no, STOK_HAREKETLERI.sth_cikis_depo_no, STOKLAR.sto_kod, STOKLAR.sto_isim, BARKOD_TANIMLARI.bar_kodu,STOK_HAREKETLERI.sth_miktar, dbo.fn_StokBirimi(STOKLAR.sto_kod,BARKOD_TANIMLARI.bar_birimpntr) AS [Birim Adı],STOK_HAREKETLERI.sth_birim_pntr, 0 AS Envanter, (CASE WHEN BARKOD_TANIMLARI.bar_birimpntr = 1 THEN sto_birim1_katsayi WHEN BARKOD_TANIMLARI.bar_birimpntr = 2 THEN sto_birim2_katsayi WHEN BARKOD_TANIMLARI.bar_birimpntr = 3 THEN sto_birim3_katsayi WHEN BARKOD_TANIMLARI.bar_birimpntr = 4 THEN sto_birim4_katsayi END) AS  katsayi,STOK_HAREKETLERI.sth_aciklama as [Aciklama] FROM STOK_HAREKETLERI INNER JOIN STOKLAR ON STOK_HAREKETLERI.sth_stok_kod = STOKLAR.sto_kod LEFT OUTER JOIN BARKOD_TANIMLARI ON STOKLAR.sto_kod = BARKOD_TANIMLARI.bar_stokkodu AND STOK_HAREKETLERI.sth_birim_pntr = BARKOD_TANIMLARI.bar_birimpntr WHERE STOK_HAREKETLERI.sth_evrakno_seri='{0}' AND STOK_HAREKETLERI.sth_evrakno_sira ={1} AND STOK_HAREKETLERI.sth_tip=2 and STOK_HAREKETLERI.sth_cins=6 and STOK_HAREKETLERI.sth_evraktip=2", SqlMetin(txtSeri.Text), SqlSayi(txtSira.Text))

        Else
            ' Inter-depot order branch: Envanter comes from dbo.fn_DepodakiMiktar2 for the
            ' entering depot.
            strSql = String.Format("SELECT DEPOLAR_ARASI_SIPARISLER.ssip_evrakno_seri, DEPOLAR_ARASI_SIPARISLER.ssip_evrakno_sira, ssip_satirno,ISNULL(DEPOLAR_ARASI_SIPARISLER.ssip_belgeno,''), DEPOLAR_ARASI_SIPARISLER.ssip_belge_tarih, DEPOLAR_ARASI_SIPARISLER.ssip_sormerkezi, DEPOLAR_ARASI_SIPARISLER.ssip_girdepo, DEPOLAR_ARASI_SIPARISLER.ssip_cikdepo, STOKLAR.sto_kod, STOKLAR.sto_isim, BARKOD_TANIMLARI.bar_kodu ,DEPOLAR_ARASI_SIPARISLER.ssip_miktar, dbo.fn_StokBirimi(STOKLAR.sto_kod, BARKOD_TANIMLARI.bar_birimpntr) AS [Birim Adı],DEPOLAR_ARASI_SIPARISLER.ssip_birim_pntr, dbo.fn_DepodakiMiktar2(STOKLAR.sto_kod,  DEPOLAR_ARASI_SIPARISLER.ssip_girdepo, '1900-01-01') AS Envanter, (CASE WHEN BARKOD_TANIMLARI.bar_birimpntr = 1 THEN sto_birim1_katsayi WHEN BARKOD_TANIMLARI.bar_birimpntr = 2 THEN sto_birim2_katsayi WHEN BARKOD_TANIMLARI.bar_birimpntr = 3 THEN sto_birim3_katsayi WHEN BARKOD_TANIMLARI.bar_birimpntr = 4 THEN sto_birim4_katsayi END) AS katsayi,DEPOLAR_ARASI_SIPARISLER.ssip_aciklama as Aciklama FROM DEPOLAR_ARASI_SIPARISLER INNER JOIN STOKLAR ON DEPOLAR_ARASI_SIPARISLER.ssip_stok_kod = STOKLAR.sto_kod LEFT OUTER JOIN BARKOD_TANIMLARI ON DEPOLAR_ARASI_SIPARISLER.ssip_birim_pntr = BARKOD_TANIMLARI.bar_birimpntr AND STOKLAR.sto_kod = BARKOD_TANIMLARI.bar_stokkodu  WHERE  (DEPOLAR_ARASI_SIPARISLER.ssip_evrakno_seri = N'{0}') AND (DEPOLAR_ARASI_SIPARISLER.ssip_evrakno_sira = {1})", SqlMetin(txtSeri.Text), SqlSayi(txtSira.Text))
        End If
        dt = UzakServis.ExecuteSql(Sql_Server, Database_Name, strSql).Tables(0)
        If dt.Rows.Count > 0 Then


            ' Disabling the control blocks further header edits, and txtSira_Validated then skips
            ' SeriSiraKontrol, so the loaded number is not replaced by the next free one.
            Me.Enabled = False
            Lines = New List(Of SiparisHareketBilgi)
            ' Header values come from the first row only; every row of one document carries the
            ' same series, number, date and depots.
            txtSeri.Text = dt.Rows(0).Item(0)
            txtSira.Text = dt.Rows(0).Item(1)
            If (Not dt.Rows(0).Item(3) Is System.DBNull.Value) Then
                txtBelgeNo.Text = dt.Rows(0).Item(3)
            End If
            dtEvrakTarihi.Text = dt.Rows(0).Item(4)
            If (Not dt.Rows(0).Item(5) Is System.DBNull.Value) Then
                txtSrmMerkez.Text = dt.Rows(0).Item(5)
            End If
            ' Column 7 (the leaving depot) is selected in the target combo and column 6 (the
            ' entering depot) in the source combo.
            SetComboItem(dt.Rows(0).Item(7).ToString, True)
            SetComboItem(dt.Rows(0).Item(6).ToString, False)
            For i = 0 To dt.Rows.Count - 1
                Dim sL As New SiparisHareketBilgi
                sL.Satir = dt.Rows(i).Item(2)
                sL.StokKodu = dt.Rows(i).Item(8)
                sL.StokAdi = dt.Rows(i).Item(9)
                If (Not dt.Rows(i).Item(10) Is System.DBNull.Value) Then
                    sL.Barkod = dt.Rows(i).Item(10)
                End If
                sL.Miktar = dt.Rows(i).Item(11)
                sL.Birim = dt.Rows(i).Item(12)
                If (Not dt.Rows(i).Item(13) Is System.DBNull.Value) Then
                    sL.BirimPntr = dt.Rows(i).Item(13)
                End If
                sL.Envanter = dt.Rows(i).Item(14)

                ' A NULL multiplier is treated as 1 so that the division below leaves the quantity
                ' unchanged.
                If (Not dt.Rows(i).Item(15) Is System.DBNull.Value) Then
                    sL.Katsayi = dt.Rows(i).Item(15)
                Else
                    sL.Katsayi = 1
                End If
                If (Not dt.Rows(i).Item(16) Is System.DBNull.Value) Then
                    sL.Aciklama = dt.Rows(i).Item(16)
                End If
                ' Turns the stored quantity into the barcode's unit, e.g. Miktar 24 with Katsayi
                ' 12 gives 2; with Katsayi 1 it stays 24.
                sL.Miktar = sL.Miktar / sL.Katsayi
                Lines.Add(sL)
            Next
            ' Lines was replaced with a new list above, so listeners get a list that holds only
            ' this document's lines.
            RaiseEvent KayitVarmi(True, Lines)
        End If

    End Sub
    ''' <summary>
    ''' Resets depots, centre and series from Settings. It then calls the series validation handler
    ''' directly, so txtSira gets the next free number for that series.
    ''' </summary>
    Public Sub Yeni()
        SetComboItem(Settings.Instance.GetValue(Information.HedefDepo), True)
        SetComboItem(Settings.Instance.GetValue(Information.KaynakDepo), False)
        SiparisHeader.SrmMerkezIsmi = Settings.Instance.GetValue(Information.SubeSrmMerkezIsmi)
        txtSrmMerkez.Text = Settings.Instance.GetValue(Information.SubeSrmMerkez)
        txtSeri.Text = Settings.Instance.GetValue(Information.SubeSeri)
        txtSeri_Validated(txtSeri, Nothing)

    End Sub
    ''' <summary>
    ''' Checks whether the typed series and number already exist. If the count is above zero, the
    ''' number is replaced with the next free one. Connection errors only show a message.
    ''' </summary>
    Private Sub SeriSiraKontrol()
        Dim Res As String = ""
        Try
            If Iademi Then
                Res = UzakServis.ExecuteString(Sql_Server, Database_Name, String.Format("SELECT  ISNULL(COUNT(*),0)  FROM  STOK_HAREKETLERI  WHERE     (sth_evraktip = 2)  AND (sth_evrakno_seri=N'{0}') AND (sth_evrakno_sira={1})", SqlMetin(txtSeri.Text), SqlSayi(txtSira.Text)))
            Else
                Res = UzakServis.ExecuteString(Sql_Server, Database_Name, String.Format("SELECT ISNULL(COUNT(*),0)  FROM  DEPOLAR_ARASI_SIPARISLER WHERE (ssip_evrakno_seri = N'{0}') AND (ssip_evrakno_sira={1})", SqlMetin(txtSeri.Text), SqlSayi(txtSira.Text)))
            End If
            If Res <> "" Then
                ' Under late binding the string is converted to a Char, so only its first
                ' character is tested before the whole string is converted to Int32.
                If Char.IsDigit(Res) Then
                    If System.Convert.ToInt32(Res) > 0 Then
                        txtSeri_Validated(txtSeri, Nothing)

                    Else
                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show("Uzak Sucunuya Bağlantı kurulamadı")
        End Try
    End Sub
#Region "Fields"
    ''' <summary>
    ''' Backing field for SiparisHeader; txtSeri_TextChanged creates it the first time it finds it
    ''' Nothing.
    ''' </summary>
    Private _ustBilgi As SiparisUstBilgi
    ''' <summary>
    ''' Backing field for Lines; KayitBul replaces it with a new list each time it finds a document.
    ''' </summary>
    Private _lines As List(Of SiparisHareketBilgi)
    ''' <summary>
    ''' Backing field for Iademi; read by every query and by the depot mappings.
    ''' </summary>
    Private _Iademi As Boolean
#End Region



    Public Property SiparisHeader() As SiparisUstBilgi
        Get
            Return _ustBilgi
        End Get
        Set(ByVal value As SiparisUstBilgi)
            _ustBilgi = value
        End Set
    End Property
    ''' <summary>
    ''' Lines of the last document loaded by KayitBul; stays Nothing until a document is found.
    ''' </summary>
    Public Property Lines() As List(Of SiparisHareketBilgi)
        Get
            Return _lines
        End Get
        Set(ByVal value As List(Of SiparisHareketBilgi))
            _lines = value
        End Set
    End Property
    ''' <summary>
    ''' True for a return document; chooses the STOK_HAREKETLERI queries and the crossed depot
    ''' mapping.
    ''' </summary>
    Public Property Iademi() As Boolean
        Get
            Return _Iademi
        End Get
        Set(ByVal value As Boolean)
            _Iademi = value
        End Set
    End Property

    ''' <summary>
    ''' Fills both combos from DEPOLAR and selects the first entry, then applies the depots saved in
    ''' Settings, leaving the first entry selected when a saved key is absent. When
    ''' SiparisBilgiSabit is set, it locks the fields and fills them from Settings.
    ''' </summary>
    Private Sub SubeSiparisUstBilgi_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            dtEvrakTarihi.Text = DateTime.Now
            Dim dt As DataTable = UzakServis.ExecuteSql(Sql_Server, Database_Name, "SELECT     dep_no, dep_adi FROM  DEPOLAR").Tables(0)
            If dt.Rows.Count > 0 Then
                For i = 0 To dt.Rows.Count - 1
                    cmbHedefDepo.Properties.Items.Add(New ComboItem(dt.Rows(i).Item(0), dt.Rows(i).Item(1)))
                    cmbKaynakDepo.Properties.Items.Add(New ComboItem(dt.Rows(i).Item(0), dt.Rows(i).Item(1)))
                Next
                cmbHedefDepo.SelectedIndex = 0
                cmbKaynakDepo.SelectedIndex = 0
            End If

            SetComboItem(Settings.Instance.GetValue(Information.HedefDepo), True)
            SetComboItem(Settings.Instance.GetValue(Information.KaynakDepo), False)
            If SiparisBilgiSabit Then
                cmbKaynakDepo.Enabled = False
                cmbHedefDepo.Enabled = False
                txtSrmMerkez.Enabled = False
                txtSrmMerkez.Text = Settings.Instance.GetValue(Information.SubeSrmMerkez)
                txtSeri.Text = Settings.Instance.GetValue(Information.SubeSeri)
                SiparisHeader.SrmMerkezIsmi = Settings.Instance.GetValue(Information.SubeSrmMerkezIsmi)
                txtSeri.Enabled = False
                txtSira.Enabled = False
                ' Computes the next free number for the series that was just locked.
                txtSeri_Validated(txtSeri, Nothing)
            End If

            ' For returns the captions swap here, and the SelectedIndexChanged handlers read the
            ' two combos crosswise to match.
            If Iademi = True Then
                Dim tempHedefDepo As String = lblKaynakDepo.Text
                Dim tempKaynakDepo As String = lblHedefDepo.Text
                lblHedefDepo.Text = tempHedefDepo
                lblKaynakDepo.Text = tempKaynakDepo
            End If
            ' The header object is also kept in Tag, and every text edit refreshes it there.
            Me.Tag = SiparisHeader

            ' F10 becomes the shortcut for the first button of the centre field, which opens the
            ' picker handled in txtSrmMerkez_ButtonClick.
            Dim keyShortcut As Utils.KeyShortcut = New Utils.KeyShortcut(System.Windows.Forms.Keys.F10)
            txtSrmMerkez.Properties.Buttons(0).Shortcut = keyShortcut
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Opens the list form in responsibility-centre mode. On a Yes result it expects Tag to hold
    ''' the code and the name separated by the character æ; the code goes into the field and the
    ''' name into the header.
    ''' </summary>
    Private Sub txtSrmMerkez_ButtonClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles txtSrmMerkez.ButtonClick
        Dim Frm As New FrmListe

        Try
            Frm.ListeTipi = FrmListe.ListeTipleri.SorumlulukMerkezi
            If Frm.ShowDialog = Windows.Forms.DialogResult.Yes Then
                If Not Frm.Tag = Nothing Then
                    txtSrmMerkez.Text = Frm.Tag.ToString.Split("æ"c)(0)
                    SiparisHeader.SrmMerkezIsmi = Frm.Tag.ToString.Split("æ"c)(1)
                End If

            End If
        Finally
            ' The form is disposed in Finally, so it is released even when reading Tag throws.
            If Not Frm Is Nothing Then Frm.Dispose()
        End Try


    End Sub

    ''' <summary>
    ''' Fills in the number as the highest existing number for the series plus one, or 1 when the
    ''' series has none. Example: existing numbers 3 and 7 give 8.
    ''' </summary>
    Private Sub txtSeri_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSeri.Validated
        If Iademi Then
            Me.txtSira.Text = UzakServis.ExecuteString(Sql_Server, Database_Name, String.Format("SELECT ISNULL(MAX(sth_evrakno_sira),0)+1 FROM  STOK_HAREKETLERI  WHERE     (sth_evraktip = 2)  AND (sth_evrakno_seri=N'{0}')", SqlMetin(txtSeri.Text)))
        Else
            Me.txtSira.Text = UzakServis.ExecuteString(Sql_Server, Database_Name, String.Format("SELECT ISNULL( MAX(ssip_evrakno_sira),0)+1 FROM  DEPOLAR_ARASI_SIPARISLER WHERE (ssip_evrakno_seri = N'{0}')", SqlMetin(txtSeri.Text)))
        End If

    End Sub

    ''' <summary>
    ''' Enter in the number field loads the document with that series and number, if one exists.
    ''' </summary>
    Private Sub txtSira_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSira.KeyDown
        If e.KeyCode = Keys.Enter Then
            KayitBul()
        End If
    End Sub

    ''' <summary>
    ''' Shared handler for all header editors. The sender's Tag holds a field number from 1 to 9,
    ''' and the Select copies only that field into SiparisHeader.
    ''' </summary>
    Private Sub txtSeri_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSeri.TextChanged, cmbHedefDepo.TextChanged, cmbKaynakDepo.TextChanged, txtBelgeNo.TextChanged, txtSiparisGun.TextChanged, txtSiparisiOlusturanAdi.TextChanged, txtSrmMerkez.TextChanged, txtSira.TextChanged, dtEvrakTarihi.TextChanged

        If SiparisHeader Is Nothing Then SiparisHeader = New SiparisUstBilgi

        Dim alanNo As Byte = 0
        ' The type test is an exact match, so a sender of any other type, or of a subclass, leaves
        ' alanNo at 0 and no case runs.
        If sender.GetType = GetType(DevExpress.XtraEditors.ButtonEdit) Then
            alanNo = CType(sender, DevExpress.XtraEditors.ButtonEdit).Tag
        ElseIf sender.GetType = GetType(DevExpress.XtraEditors.TextEdit) Then
            alanNo = CType(sender, DevExpress.XtraEditors.TextEdit).Tag
        ElseIf sender.GetType = GetType(DevExpress.XtraEditors.DateEdit) Then
            alanNo = CType(sender, DevExpress.XtraEditors.DateEdit).Tag
        End If

        ' MusteriKodu is overwritten with this fixed literal on every edit, whichever field
        ' changed.
        SiparisHeader.MusteriKodu = "boş"
        Select Case alanNo
            Case 1
                SiparisHeader.Seri = txtSeri.Text
            Case 2
                If Not txtSira.Text = "" Then
                    SiparisHeader.Sira = txtSira.Text
                End If
            Case 3
                SiparisHeader.BelgeNo = txtBelgeNo.Text
            Case 4
                ' A cleared date leaves the previous EvrakTarihi in place instead of failing the
                ' conversion.
                If Not dtEvrakTarihi.Text = "" Then
                    SiparisHeader.EvrakTarihi = System.Convert.ToDateTime(dtEvrakTarihi.Text)
                End If
            Case 5
                SiparisHeader.SrmMerkez = txtSrmMerkez.Text
            Case 6
                ' For returns the target combo feeds DepoNo and the source combo feeds HedefDepo
                ' (case 7), the same crossing the SelectedIndexChanged handlers use.
                If Iademi Then
                    SiparisHeader.DepoNo = CType(cmbHedefDepo.SelectedItem, ComboItem).Key
                Else
                    SiparisHeader.DepoNo = CType(cmbKaynakDepo.SelectedItem, ComboItem).Key
                End If
            Case 7
                If Iademi Then
                    SiparisHeader.HedefDepo = CType(cmbKaynakDepo.SelectedItem, ComboItem).Key
                Else
                    SiparisHeader.HedefDepo = CType(cmbHedefDepo.SelectedItem, ComboItem).Key
                End If
            Case 8
                If Not txtSiparisGun.Text = "" Then _
                 SiparisHeader.SiparisGun = txtSiparisGun.Text
            Case 9
                SiparisHeader.SiparisiOlusturaninAdi = txtSiparisiOlusturanAdi.Text
        End Select
        Me.Tag = SiparisHeader
    End Sub

    ''' <summary>
    ''' Keeps the header in step when the selection changes without a text edit; the Iademi crossing
    ''' matches case 6 and case 7 above.
    ''' </summary>
    Private Sub cmbHedefDepo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbHedefDepo.SelectedIndexChanged
        If Iademi Then
            SiparisHeader.DepoNo = CType(cmbHedefDepo.SelectedItem, ComboItem).Key
        Else
            SiparisHeader.HedefDepo = CType(cmbHedefDepo.SelectedItem, ComboItem).Key
        End If
    End Sub

    ''' <summary>
    ''' Mirror of the target-combo handler: the source combo feeds HedefDepo for returns and DepoNo
    ''' otherwise.
    ''' </summary>
    Private Sub cmbKaynakDepo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbKaynakDepo.SelectedIndexChanged
        If Iademi Then
            SiparisHeader.HedefDepo = CType(cmbKaynakDepo.SelectedItem, ComboItem).Key
        Else
            SiparisHeader.DepoNo = CType(cmbKaynakDepo.SelectedItem, ComboItem).Key
        End If
    End Sub

    ''' <summary>
    ''' Each time focus enters the series field, the header is reset to the Settings defaults and a
    ''' new number is computed, replacing what was typed.
    ''' </summary>
    Private Sub txtSeri_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSeri.Enter


        Call Yeni()

    End Sub

    ''' <summary>
    ''' Copies the special-order checkbox straight into the header; this flag is not handled by the
    ''' Tag-numbered handler.
    ''' </summary>
    Private Sub chkOzelSiparis_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOzelSiparis.CheckedChanged
        SiparisHeader.OzelSiparis = chkOzelSiparis.Checked
    End Sub

    ''' <summary>
    ''' Runs the existence check only while the control is enabled, so it is skipped after KayitBul
    ''' has loaded a document.
    ''' </summary>
    Private Sub txtSira_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSira.Validated
        If Me.Enabled Then
            Call SeriSiraKontrol()
        End If

    End Sub
End Class
