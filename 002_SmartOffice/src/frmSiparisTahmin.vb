''' <summary>
''' Builds a stock order suggestion for one store. Button3 fills the supplier box from the remote
''' account list. Button1 queries sales and stock through UzakServis for a date window and turns
''' each item into an order quantity. Button2 prints the rows with a positive suggestion. Button1
''' leaves its results in the class-level DataView Dv, which Button2 filters while printing and then
''' clears, and SetupThePrinting must succeed before a preview so that MyDataGridViewPrinter exists
''' when MyPrintDocument raises PrintPage.
''' </summary>
Public Class frmSiparisTahmin

    ''' <summary>
    ''' Set by each Button1 run and read by Button2; it stays Nothing until the first report has
    ''' been built.
    ''' </summary>
    Dim Dv As DataView
    'Printing Şeysleri
    Private MyDataGridViewPrinter As DataGridViewPrinter
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        If Not Integer.TryParse(txtSiparis.Text, Nothing) Then
            MsgBox("Sipariş Oluşturulacak Gün Miktarını Girin")
            txtSiparis.Focus()
            Exit Sub
        End If

        ' Either a supplier or a stock-name prefix is enough; when a supplier code is present the
        ' query below ignores the name prefix.
        If String.IsNullOrEmpty(txtTeminci.Text) And String.IsNullOrEmpty(TextBox1.Text) Then
            MsgBox("Sipariş Oluşturmak İçin Teminci veya Stok Adı Girin")
            txtTeminci.Focus()
            Exit Sub
        End If

        ' Quotes are quadrupled because the name lands inside a literal that is itself inside the
        ' N'...' string passed to sp_executesql, and each level of quoting halves them; the
        ' supplier code goes into a plain exec and is only doubled.
        Dim stokadi As String = TextBox1.Text.Replace("'", "''''")
        ' ISO 8601 dates, which the server reads the same under every login's date format.
        Dim dtpbaslangic As String = DateTimePicker1.Value.ToString("yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture) & "T00:00:00"
        Dim dtpbitis As String = DateTimePicker2.Value.ToString("yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture) & "T23:59:59"

        ' Button3 fills the supplier box as "code-title-title", so the text before the first
        ' hyphen is the account code; typed text without a hyphen is used whole.
        Dim Str_Teminci_Kod As String = txtTeminci.Text.Split("-")(0).Replace("'", "''")
        Dim s As New System.Text.StringBuilder(5000)
        ' There are three query shapes: the supplier function when a code is present, otherwise a
        ' name-prefix search with a central-depot column when SatisDepoKod is set, or the same
        ' search without that column. The loop below reads columns 0 to 3 by position as code,
        ' name, sales and on-hand.
        If Not String.IsNullOrEmpty(Str_Teminci_Kod) Then
            s.Append("exec dbo.fn_Teminci_Son_SAS_Urunleri @temincikodu='" & Str_Teminci_Kod & "' ,@baslangic='" & dtpbaslangic & "',@bitis='" & dtpbitis & "',@depo='" & Depo_Kod & "',@merkezdepo='" & SatisDepoKod & "'")
            s.Append(ControlChars.CrLf)
        ElseIf Not SatisDepoKod = "" Then
            s.Append("exec sp_executesql N'SELECT     sto_kod as [Stok Kodu], sto_isim as [Stok Adı]  ," & " dbo.DepoPosSatis(sto_kod, " & Depo_Kod & ", ''" & dtpbaslangic & "'', ''" & dtpbitis & "'') AS [Satış Miktarı],dbo.fn_DepodakiMiktar(STOKLAR.sto_kod, " & Depo_Kod & ", '''') AS [Eldeki Miktar],dbo.fn_DepodakiMiktar(STOKLAR.sto_kod, " & SatisDepoKod & ", '''') AS [Merkez Depo Miktar],(SELECT     TOP 1 bar_kodu FROM BARKOD_TANIMLARI WHERE (bar_stokkodu = STOKLAR.sto_kod)) as Barkod FROM         STOKLAR WHERE sto_isim like ''" & stokadi & "%'''")
            s.Append(ControlChars.CrLf)
        Else
            s.Append("exec sp_executesql N'SELECT     sto_kod as [Stok Kodu], sto_isim as [Stok Adı]  ," & " dbo.DepoPosSatis(sto_kod, " & Depo_Kod & ", ''" & dtpbaslangic & "'', ''" & dtpbitis & "'') AS [Satış Miktarı],dbo.fn_DepodakiMiktar(STOKLAR.sto_kod, " & Depo_Kod & ", '''') AS [Eldeki Miktar],(SELECT     TOP 1 bar_kodu FROM BARKOD_TANIMLARI WHERE (bar_stokkodu = STOKLAR.sto_kod)) as Barkod FROM         STOKLAR WHERE sto_isim like ''" & stokadi & "%'''")
            s.Append(ControlChars.CrLf)
        End If

        UzakServis.Url = Servis_Url
        Dim Dset = New DataSet
        Dset = UzakServis.ExecuteSql(Sql_Server, Database_Name, s.ToString)
        Dim Sonuc As New DataTable
        Sonuc.Columns.Add("Stok Kodu", GetType(String))
        Sonuc.Columns.Add("Stok Adı", GetType(String))
        Sonuc.Columns.Add("Satış Miktarı", GetType(Decimal))
        Sonuc.Columns.Add("Eldeki Miktar", GetType(Decimal))
        Sonuc.Columns.Add("Merkez Depo Miktar", GetType(Decimal))
        Sonuc.Columns.Add("Eldeki Miktar Satış Süresi", GetType(Integer))
        Sonuc.Columns.Add("Sipariş Miktarı", GetType(Integer))

        Dim Satis_Miktari As Decimal = 0
        Dim Eldeki_Miktar As Decimal = 0
        Dim Merkez_Depo_Miktar As Decimal = 0
        ' Inclusive day count of the sales window: the same day in both pickers gives 1, and the
        ' default load window gives 15 + 1 = 16.
        Dim Gun_Cinsinden_Satis As Integer = DateDiff(DateInterval.Day, DateTimePicker1.Value, DateTimePicker2.Value) + 1 ' Satış Yapılan Gün Miktarı
        Dim Sipariş_Gün_Miktar As Integer = Integer.Parse(txtSiparis.Text) ' Kaç Günlük Sipariş Verilecekse Gir
        ' This variable holds the order quantity and is written to the Sipariş Miktarı column;
        ' Merkez_Depo_Satis_Suresi holds the number of days the stock on hand covers and fills
        ' Eldeki Miktar Satış Süresi.
        Dim Eldeki_Miktar_Satış_Süresi As Decimal = 0
        Dim Kac_Adet_Siparis_Lazim As Decimal = 0
        Dim Merkez_Depo_Satis_Suresi As Decimal = 0
        For i As Integer = 0 To Dset.Tables(0).Rows.Count - 1 Step 1
            ' A null sales value yields zero for both computed columns, while the raw values are
            ' still copied into the row.
            If Not Dset.Tables(0).Rows(i).Item(2) Is DBNull.Value Then
                Satis_Miktari = Dset.Tables(0).Rows(i).Item(2) ' Satış Miktarı
                Eldeki_Miktar = Dset.Tables(0).Rows(i).Item(3) ' Eldeki Miktar
                If Eldeki_Miktar > 0 AndAlso Satis_Miktari > 0 Then
                    ' Need is projected sales over the order period minus stock on hand, rounded
                    ' up. Example: 30 sold in a 15-day window, 7 order days and 10 on hand give
                    ' ceil(7*30/15 - 10) = 4, and the covered days are ceil(15*10/30) = 5.
                    Eldeki_Miktar_Satış_Süresi = Math.Ceiling(((Sipariş_Gün_Miktar * Satis_Miktari) / Gun_Cinsinden_Satis) - Eldeki_Miktar)
                    Merkez_Depo_Satis_Suresi = Math.Ceiling((Gun_Cinsinden_Satis * Eldeki_Miktar) / Satis_Miktari)
                Else
                    ' With no stock, or no sales, the whole projected demand is ordered, which is
                    ' 14 in the example above; zero sales give 0.
                    Eldeki_Miktar_Satış_Süresi = Math.Ceiling((Sipariş_Gün_Miktar * Satis_Miktari) / Gun_Cinsinden_Satis)
                    Merkez_Depo_Satis_Suresi = 0
                End If
            Else
                Eldeki_Miktar_Satış_Süresi = 0
                Merkez_Depo_Satis_Suresi = 0
            End If
            ' Stock above projected demand gives a negative need (20 on hand gives 14 - 20 = -6).
            ' That value is clamped to 0, so the row drops out of the printed list.
            If Eldeki_Miktar_Satış_Süresi <= 0 Then
                Eldeki_Miktar_Satış_Süresi = 0
            End If

            ' Without a central depot (SatisDepoKod empty) the query has no "Merkez Depo Miktar" column.
            Sonuc.Rows.Add(Dset.Tables(0).Rows(i).Item(0), Dset.Tables(0).Rows(i).Item(1), Dset.Tables(0).Rows(i).Item(2), Dset.Tables(0).Rows(i).Item(3), If(Dset.Tables(0).Columns.Contains("Merkez Depo Miktar"), Dset.Tables(0).Rows(i).Item(4), DBNull.Value), Merkez_Depo_Satis_Suresi, Eldeki_Miktar_Satış_Süresi)
        Next

        ' Binding through a DataView lets Button2 filter rows without rebuilding the table.
        Dv = New DataView(Sonuc)
        DataGridView1.DataSource = Dv
        DataGridView1.AutoResizeColumns()
    End Sub

    Private Sub frmSiparisTahmin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Default sales window is the last fifteen days up to now.
        DateTimePicker1.Value = DateAdd(DateInterval.Day, -15, Now)
        DateTimePicker2.Value = Now
    End Sub

    'Yazdırma İşlemleri
    'Printing Code

    Private Function SetupThePrinting() As Boolean
        Dim MyPrintDialog As PrintDialog = New PrintDialog()
        MyPrintDialog.AllowCurrentPage = False
        MyPrintDialog.AllowPrintToFile = False
        MyPrintDialog.AllowSelection = False
        MyPrintDialog.AllowSomePages = False
        MyPrintDialog.PrintToFile = False
        MyPrintDialog.ShowHelp = False
        MyPrintDialog.ShowNetwork = False

        ' Cancelling returns False, so Button2 skips the preview.
        If MyPrintDialog.ShowDialog() <> DialogResult.OK Then
            Return False
        End If

        MyPrintDocument.DocumentName = "Sipariş Listesi"
        MyPrintDocument.PrinterSettings = MyPrintDialog.PrinterSettings
        MyPrintDocument.DefaultPageSettings = MyPrintDialog.PrinterSettings.DefaultPageSettings
        MyPrintDocument.DefaultPageSettings.Margins = New System.Drawing.Printing.Margins(40, 40, 40, 40)

        'Define the title, the font and the color to be used for the DataGridView.
        Dim s As New Text.StringBuilder

        ' Title block handed to the grid printer; the labels are padded to a common width so the
        ' colons line up.
        s.Append("                           Sipariş Listesi" & vbCrLf)
        s.Append("Mağaza          :" & Depo_Kod & vbCrLf)
        s.Append("Firma           :" & txtTeminci.Text & vbCrLf)
        s.Append("Sipariş Süresi  :" & txtSiparis.Text & vbCrLf)
        s.Append("Başlangıç Tarihi:" & DateTimePicker1.Value.ToShortDateString & vbCrLf)
        s.Append("Bitiş Tarihi    :" & DateTimePicker2.Value.ToShortDateString & vbCrLf & vbCrLf)

        Dim MyGridFont As Font = New Font("Lucida Console", 12, FontStyle.Bold, GraphicsUnit.Point)

        ' A new printer object is built on every call, over the grid in its current filtered state
        ' and column visibility.
        MyDataGridViewPrinter = New DataGridViewPrinter(DataGridView1, MyPrintDocument, False, True, s.ToString, MyGridFont, Color.Black, True)
        Return True
    End Function

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Nothing to print before the first report.
        If Dv Is Nothing Then Exit Sub
        ' Keeps only rows with a positive order and hides columns 2 to 5 (sales, on hand, central
        ' depot, days covered, in Sonuc's order), leaving code, name and order quantity on the
        ' page.
        Dv.RowFilter = "[Sipariş Miktarı] > 0"
        DataGridView1.Columns(2).Visible = False
        DataGridView1.Columns(3).Visible = False
        DataGridView1.Columns(4).Visible = False
        DataGridView1.Columns(5).Visible = False

        If SetupThePrinting() Then
            Using MyPrintPreviewDialog As PrintPreviewDialog = New PrintPreviewDialog()
                MyPrintPreviewDialog.Document = MyPrintDocument
                MyPrintPreviewDialog.ShowDialog()
            End Using
        End If
        ' Restored whether or not printing went ahead, so the screen again shows every row and
        ' column.
        Dv.RowFilter = ""
        DataGridView1.Columns(2).Visible = True
        DataGridView1.Columns(3).Visible = True
        DataGridView1.Columns(4).Visible = True
        DataGridView1.Columns(5).Visible = True
    End Sub

    Private Sub MyPrintDocument_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles MyPrintDocument.PrintPage
        Dim MorePages As Boolean
        ' DrawDataGridView reports whether rows remain; setting HasMorePages makes the print
        ' document raise PrintPage again for the next page.
        MorePages = MyDataGridViewPrinter.DrawDataGridView(e.Graphics)
        If MorePages Then
            e.HasMorePages = True
        End If
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        UzakServis.Url = Servis_Url
        ' Lists accounts whose first title starts with the typed text, each as code-title-title,
        ' so Button1 can split off the code at the first hyphen.
        Dim Str As String = "SELECT cari_kod + '-' + cari_unvan1 + '-' + cari_unvan2  FROM         CARI_HESAPLAR  WHERE     (cari_unvan1 LIKE '" & txtTeminci.Text.Replace("'", "''") & "%')"
        Dim DsetSube = UzakServis.ExecuteSql(Sql_Server, Database_Name, Str)
        txtTeminci.Items.Clear()
        If DsetSube.Tables.Count > 0 Then
            For i As Integer = 0 To DsetSube.Tables(0).Rows.Count - 1 Step 1
                txtTeminci.Items.Add(DsetSube.Tables(0).Rows(i).Item(0))
            Next
        End If
        ' The typed search text is cleared and the first match is selected, so the box ends up
        ' holding a full code-title entry.
        txtTeminci.Text = ""
        If txtTeminci.Items.Count > 0 Then
            txtTeminci.SelectedIndex = 0
        End If
    End Sub
End Class
