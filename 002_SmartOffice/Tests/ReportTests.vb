''' <summary>
''' The reports (FrmSatisRaporu, frmSiparisTahmin, Frm_Rapor1) and the store's daily order (Frm_Siparis)
''' on the SQL and web-service stand-ins' seed (store depot 1, sales 2026-12-10..12), through the forms' buttons.
''' </summary>
Public Class ReportTests
    Implements IDisposable

    ''' <summary>
    ''' Ilk and Son span 15 days inclusive (1 to 15 December), covering all the seed's sale days;
    ''' the order suggestion divides the sales by these 15 days.
    ''' </summary>
    Private Shared ReadOnly Ilk As New Date(2026, 12, 1), Son As New Date(2026, 12, 15)

    ''' <summary>
    ''' Ayar_Oku runs here and again in Dispose because the tests assign module values such as
    ''' SatisDepoKod.
    ''' </summary>
    Public Sub New()
        ProgramFolder.Hazirla()
        Ayar_Oku()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Ayar_Oku()
    End Sub

    ''' <summary>
    ''' The empty new-row placeholder is skipped, so the column arrays hold only data rows.
    ''' </summary>
    Private Shared Function Satirlar(ByVal g As DataGridView) As IEnumerable(Of DataGridViewRow)
        Return g.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow)
    End Function

    Private Shared Function Kolon(ByVal g As DataGridView, ByVal ad As String) As String()
        ' Each value is formatted with "0.##" in the invariant culture: 12.00 gives "12", 7.25
        ' gives "7.25" and 181.234 gives "181.23". DBNull gives "", which is how the blank rows
        ' before the totals show.
        Return Satirlar(g).Select(Function(r) If(IsDBNull(r.Cells(ad).Value), "", CDec(r.Cells(ad).Value).ToString("0.##", Globalization.CultureInfo.InvariantCulture))).ToArray()
    End Function

    Private Shared Function Adlar(ByVal g As DataGridView, Optional ByVal ad As String = "Stok Adı") As String()
        ' Convert.ToString gives "" for both Nothing and DBNull, so the blank separator rows
        ' compare as "".
        Return Satirlar(g).Select(Function(r) Convert.ToString(r.Cells(ad).Value)).ToArray()
    End Function

    ' Presses a form's print button as a user does: the print dialog is answered OK, a question closed, the
    ' preview closed once its pages are drawn. Returns the texts of column kolon drawn on the pages.
    Private Shared Function Yazdir(ByVal f As Form, ByVal g As DataGridView, ByVal dugme As Button, ByVal kolon As String) As String()
        ' durum is 0 before printing, 1 between BeginPrint and EndPrint, and 2 after. Only values
        ' formatted in state 1 are collected, so on-screen painting before the print adds nothing.
        Dim basilan As New List(Of String), durum As Integer
        ' The property is looked up on the form's own type, so each form passed in must declare a
        ' non-public MyPrintDocument.
        Dim belge = CType(f.GetType().GetProperty("MyPrintDocument", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f), Printing.PrintDocument)
        AddHandler g.CellFormatting, Sub(s, e) If durum = 1 AndAlso g.Columns(e.ColumnIndex).Name = kolon Then basilan.Add(e.Value)
        AddHandler belge.BeginPrint, Sub() durum = 1
        AddHandler belge.EndPrint, Sub() durum = 2
        ' The third argument turns True only after EndPrint, which is when the drawing of all the
        ' pages is done.
        Pencereler(f, AddressOf dugme.PerformClick, Function() durum = 2)
        Return basilan.ToArray()
    End Function

    <Fact>
    Public Sub SatisRaporu_FourTabsShowTheSeedSales()
        Using f As New FrmSatisRaporu()
            f.Show()
            ' Each tab's button reads its own pair of pickers, so all four pairs get the same
            ' range.
            f.DateTimePicker1.Value = Ilk : f.dteAna1.Value = Ilk : f.dteEncok1.Value = Ilk : f.dteDuran1.Value = Ilk
            f.DateTimePicker2.Value = Son : f.dteAna2.Value = Son : f.dteEncok2.Value = Son : f.dteDuran2.Value = Son
            f.txtTeminci.Text = "C001"
            f.Button1.PerformClick()
            Assert.Equal({"S001", "S002"}, Adlar(f.DataGridView1, "Stok Kodu"))
            Assert.Equal({"12", "4"}, Kolon(f.DataGridView1, "Satış Miktarı"))
            Assert.Equal({"88", "56"}, Kolon(f.DataGridView1, "Eldeki Miktar"))
            f.TabControl1.SelectedTab = f.TabPage2
            f.btnAnaGrupRapor.PerformClick()
            ' There are two groups, a blank row and the total: 16 + 7.25 = 23.25, and in the next
            ' assert 252.5 + 181.23 = 433.73.
            Assert.Equal({"16", "7.25", "", "23.25"}, Kolon(f.DataGridView2, "Satış Miktarı"))
            Assert.Equal({"252.5", "181.23", "", "433.73"}, Kolon(f.DataGridView2, "Satış Tutarı"))
            f.TabControl1.SelectedTab = f.TabPage3
            f.btnEncok.PerformClick()
            Assert.Equal({"EKMEK 250 GR", "DOMATES", "SÜT 1 LT", "", "Toplam :"}, Adlar(f.DataGridView3))
            f.TabControl1.SelectedTab = f.TabPage4
            f.txtAnaGrup.Text = "ICECEK"
            f.btnDuranMallar.PerformClick()
            Assert.Equal({"ÇAY 500 GR", "", "TOPLAM :"}, Adlar(f.DataGridView4))
            Assert.Equal({"50", "", "50"}, Kolon(f.DataGridView4, "Tutar"))
        End Using
    End Sub

    <Fact>
    Public Sub SiparisTahmin_SuggestsTheOrderBySupplierAndByStockName()
        Using f As New frmSiparisTahmin()
            f.Show()
            f.DateTimePicker1.Value = Ilk : f.DateTimePicker2.Value = Son
            f.txtSiparis.Text = "200"
            f.txtTeminci.Text = "ANADOLU"
            ' Button3 searches suppliers by the partial text, and the box then holds the full
            ' code-name entry.
            f.Button3.PerformClick()
            Assert.Equal("C001-ANADOLU GIDA-A.Ş.", f.txtTeminci.Text)
            f.Button1.PerformClick()
            ' 200 days of 12 and 4 sold in the 15 days, less 88 and 56 in the store, which last 110 and 210 days
            Assert.Equal({"72", "0"}, Kolon(f.DataGridView1, "Sipariş Miktarı"))
            Assert.Equal({"110", "210"}, Adlar(f.DataGridView1, "Eldeki Miktar Satış Süresi"))
            Assert.Equal({"88", "56"}, Kolon(f.DataGridView1, "Merkez Depo Miktar"))
            ' With SatisDepoKod cleared, the centre depot quantity comes back empty, as the last
            ' assert expects.
            SatisDepoKod = ""
            f.txtTeminci.Text = ""
            f.TextBox1.Text = "ÇAY"
            f.Button1.PerformClick()
            Assert.Equal({"0"}, Kolon(f.DataGridView1, "Sipariş Miktarı"))
            Assert.Equal({""}, Kolon(f.DataGridView1, "Merkez Depo Miktar"))
        End Using
    End Sub

    <Fact>
    Public Sub SiparisTahmin_PrintBeforeReportBadDayCountNewSearchAndOneDay()
        Using f As New frmSiparisTahmin()
            f.Show()
            ' Print before any report: nothing to print.
            f.Button2.PerformClick()
            ' A second supplier search lists and picks only its own finds.
            f.txtTeminci.Text = "YEŞİL"
            f.Button3.PerformClick()
            f.txtTeminci.Text = "ANADOLU"
            f.Button3.PerformClick()
            ' After the second search the list holds only the second search's find, so nothing is
            ' left from the first search.
            Assert.Equal({"C001-ANADOLU GIDA-A.Ş."}, f.txtTeminci.Items.Cast(Of String)())
            Assert.Equal("C001-ANADOLU GIDA-A.Ş.", f.txtTeminci.Text)
            ' "on" is not a number, so no day count can be read from it.
            f.txtSiparis.Text = "on"
            ' A message asks for the day count, and no report is made.
            Assert.NotEqual("", Pencereler(f, AddressOf f.Button1.PerformClick))
            Assert.Null(f.DataGridView1.DataSource)
            f.txtSiparis.Text = "200"
            f.DateTimePicker1.Value = New Date(2026, 12, 10) : f.DateTimePicker2.Value = New Date(2026, 12, 10)
            ' With a one-day range the day count is 1: 12 × 200 − 88 = 2312 and 5 × 200 − 56 =
            ' 944.
            f.Button1.PerformClick()
            ' 200 days of the 12 and 5 sold that day, less 88 and 56 in the store
            Assert.Equal({"2312", "944"}, Kolon(f.DataGridView1, "Sipariş Miktarı"))
        End Using
    End Sub

    <Fact>
    Public Sub SiparisTahmin_PrintsTheRowsToOrder()
        Using f As New frmSiparisTahmin()
            f.Show()
            f.DateTimePicker1.Value = Ilk : f.DateTimePicker2.Value = Son
            f.txtSiparis.Text = "200"
            f.txtTeminci.Text = "C002"
            f.Button1.PerformClick()
            Assert.Equal({"DOMATES"}, Yazdir(f, f.DataGridView1, f.Button2, "Stok Adı"))
            ' The printout holds only the row to order, while the grid still shows both rows after
            ' printing.
            Assert.Equal(2, Satirlar(f.DataGridView1).Count())
        End Using
    End Sub

    <Fact>
    Public Sub Siparis_SavedOrderShowsAndPrintsInTheOrderReport()
        ' Cleared quantity cells are saved as 0; the next save of the day replaces that order.
        Using f As New Frm_Siparis()
            f.Show()
            ' The first quantity of each grid is cleared to DBNull before saving; the report later
            ' shows this as 0.
            f.DataGridView1.Rows(0).Cells(2).Value = DBNull.Value : f.DataGridView2.Rows(0).Cells(2).Value = DBNull.Value
            Pencereler(f, AddressOf f.Button1.PerformClick)
        End Using
        Using f As New Frm_Siparis()
            f.Show()
            ' A new form reloads the day's saved order, so these rows come from the first save.
            Assert.Equal({"S001", "S002"}, Adlar(f.DataGridView1, "Stok Kodu"))
            Assert.Equal({"S003"}, Adlar(f.DataGridView2, "Stok Kodu"))
            f.DataGridView1.Rows(1).Cells(2).Value = 2.5D
            f.DataGridView2.Rows(0).Cells(2).Value = 4D
            Pencereler(f, AddressOf f.Button1.PerformClick)
        End Using
        Using r As New Frm_Rapor1()
            r.Show()
            r.RadioButton1.Checked = True
            r.Button1.PerformClick()
            ' The rows are the cleared S001 saved as 0, then 2.5 and 4 from the second save, which
            ' replaced the first.
            Assert.Equal({"0", "2.5", "4"}, Kolon(r.DataGridView1, "MERKEZ MAGAZA"))
            r.RadioButton2.Checked = True
            r.Button1.PerformClick()
            Assert.Equal({"EKMEK 250 GR", "DOMATES"}, Adlar(r.DataGridView1))
            Assert.Equal({"0", "4"}, Kolon(r.DataGridView1, "Siparis Miktari"))
            Assert.Equal({"2.5", ""}, Kolon(r.DataGridView1, "s4"))
            Assert.Equal({"EKMEK 250 GR", "DOMATES"}, Yazdir(r, r.DataGridView1, r.Button2, "Stok Adı"))
        End Using
    End Sub
End Class
