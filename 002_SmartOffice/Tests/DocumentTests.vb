Imports System.IO
Imports System.Reflection

''' <summary>
''' The order and waybill documents (FrmFirmaSiparis with its header control, FrmListe, the layouts of
''' FrmDizayn) and the stock count, as Frm_Main opens them, on the SQL and web-service stand-ins' seed.
''' </summary>
Public Class DocumentTests
    Implements IDisposable

    ''' <summary>
    ''' Barkod, StokKodu and BirimPntr come from the seed's lowest barcode row, read once per test
    ''' instance. The tests therefore follow whatever that row holds rather than fixed values.
    ''' </summary>
    Private ReadOnly Barkod As String
    Private ReadOnly StokKodu As String
    Private ReadOnly BirimPntr As Integer

    ''' <summary>
    ''' ProgramFolder.Hazirla and Ayar_Oku run first because the query below takes its address,
    ''' server and database from Servis_Url, Sql_Server and Database_Name.
    ''' </summary>
    Public Sub New()
        ProgramFolder.Hazirla()
        Ayar_Oku()
        ' ORDER BY bar_kodu makes the pick repeatable. Rows(0) throws when BARKOD_TANIMLARI is
        ' empty, so the seed must hold at least one barcode.
        Dim r As DataRow = New SmartOfficeService.Service With {.Url = Servis_Url}.ExecuteSql(Sql_Server, Database_Name, "SELECT TOP 1 bar_kodu, bar_stokkodu, bar_birimpntr FROM BARKOD_TANIMLARI ORDER BY bar_kodu").Tables(0).Rows(0)
        Barkod = r.Item(0) : StokKodu = r.Item(1) : BirimPntr = r.Item(2)
    End Sub

    ''' <summary>
    ''' Resets the fixed-header flag that Dokuman turns on and reloads Settings.Instance, so the
    ''' next test starts from the stored settings.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        SiparisBilgiSabit = False
        Settings.Instance.Load()
    End Sub

    ''' <summary>
    ''' Reads a private instance field by name. An unknown name makes GetField return Nothing, so a
    ''' renamed field fails here with a NullReferenceException.
    ''' </summary>
    Private Shared Function Alan(ByVal o As Object, ByVal ad As String) As Object
        Return o.GetType().GetField(ad, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(o)
    End Function

    ''' <summary>
    ''' Invokes a private instance method by name. The args must match its parameters, and anything
    ''' the method throws arrives wrapped in a TargetInvocationException.
    ''' </summary>
    Private Shared Sub Cagir(ByVal o As Object, ByVal ad As String, ParamArray args() As Object)
        o.GetType().GetMethod(ad, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(o, args)
    End Sub

    ' Clicks into the line grid, types a value into a cell and presses Enter there, as the user does.
    Private Shared Sub Gir(ByVal f As Form, ByVal satir As Integer, ByVal kolon As String, ByVal deger As String)
        ' The grid and its view are read as non-public instance properties of the form, not as
        ' fields.
        Dim uye As Func(Of String, Object) = Function(ad) f.GetType().GetProperty(ad, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
        Dim grid As DevExpress.XtraGrid.GridControl = uye("GridControl1")
        Dim gv As DevExpress.XtraGrid.Views.Grid.GridView = uye("GridView1")
        ' Focus is moved only when the grid lacks it, so repeated calls leave an already focused
        ' grid alone.
        If Not grid.ContainsFocus Then f.ActiveControl = grid
        gv.FocusedRowHandle = satir
        gv.FocusedColumn = gv.Columns(kolon)
        ' The value is written straight into the open editor, and Enter is then sent through Tus,
        ' so the form's own key handling ends the edit.
        grid.BeginEdit(False)
        grid.EditingControl.Text = deger
        Tus(grid, Keys.Enter)
    End Sub

    ' A key pressed in the grid's open cell editor.
    Private Shared Sub Tus(ByVal grid As DevExpress.XtraGrid.GridControl, ByVal tus As Keys)
        ' &H100 is WM_KEYDOWN with the key code as wParam. PreProcessMessage runs the control's
        ' key preprocessing directly, without a message loop or real keyboard input.
        Dim m As Message = Message.Create(grid.EditingControl.Handle, &H100, New IntPtr(tus), IntPtr.Zero)
        grid.EditingControl.PreProcessMessage(m)
    End Sub

    ''' <summary>
    ''' Runs once per document type. Each type has its own layout file and its own design button.
    ''' </summary>
    <Theory>
    <InlineData(EvrakTipi.BayiSiparis)>
    <InlineData(EvrakTipi.SubeSiparis)>
    <InlineData(EvrakTipi.BayiIadeSiparis)>
    <InlineData(EvrakTipi.DepoSevkIade)>
    <InlineData(EvrakTipi.AlisIrsaliyesi)>
    <InlineData(EvrakTipi.AlisIadeIrsaliyesi)>
    <InlineData(EvrakTipi.SatisIrsaliyesi)>
    Public Sub Document_IsSavedFoundAgainAndPrintedWithItsLayout(ByVal tip As EvrakTipi)
        ' The layout name is picked by tip's numeric value, so these seven names must stay in the
        ' enum's order.
        Dim ad As String = {"Bayi", "Sube", "BayiIadeSiparis", "DepoSevkIade", "AlisIrsaliyesi", "AlisIadeIrsaliyesi", "SatisIrsaliyesi"}(tip)
        Dim layout As String = Path.Combine(Application.StartupPath, ad & ".repx")
        ' A layout left by an earlier run is removed first, so the content check after the
        ' designer only passes on a file written in this run. Finally deletes it even when an
        ' assertion fails.
        If File.Exists(layout) Then File.Delete(layout)
        Try
            Dokuman(tip, ad, layout)
        Finally
            File.Delete(layout)
        End Try
    End Sub

    ''' <summary>
    ''' Three phases share the header and depots: the designer saves the layout, a one-line document
    ''' is saved in fixed-header mode, then it is reopened by number and printed.
    ''' </summary>
    Private Sub Dokuman(ByVal tip As EvrakTipi, ByVal ad As String, ByVal layout As String)
        ' Frm_Main's design item opens FrmDizayn, whose designer saves the layout.
        Using m As New Frm_Main
            ' The design button is chosen by tip the same way as the layout name above.
            Dim dugme As DevExpress.XtraBars.BarItem = {m.btnBayiSiparisDizayn, m.btnSubeSiparisDizayn, m.btnBayiIadeSiparis, m.btnDepoSevkIadePrint, m.btnAlisIrsaliyesiPrint, m.btnAlisIadeIrsaliyesiPrint, m.btnSatisIrsaliyesiPrint}(tip)
            ' Every 300 ms the timer answers any open FrmDizayn as a user would: it presses the
            ' designer's Kaydet button, then closes the window. First throws if that button is
            ' missing.
            Using t As New Timer With {.Interval = 300}
                AddHandler t.Tick, Sub()
                                       For Each d As FrmDizayn In Application.OpenForms.OfType(Of FrmDizayn)().ToList()
                                           d.DesignerControl1.Controls.OfType(Of Button)().First(Function(x) x.Text = "Kaydet").PerformClick()
                                           d.Close()
                                       Next
                                   End Sub
                t.Start()
                dugme.PerformClick()
            End Using
        End Using
        ' The saved layout must bind the line's stock code field.
        Assert.Contains("[Invoice.Lines.StokKodu]", File.ReadAllText(layout))

        ' Fixed header mode: the series, number and depots come from Smartoffice.ini.
        SiparisBilgiSabit = True
        Dim header As SiparisUstBilgi, depolar As String
        Using f As New FrmFirmaSiparis
            f.FormNo = tip
            f.Show()
            ' The grid's own private list is read. The test sees the lines the form fills in
            ' without going through the grid.
            Dim liste As List(Of SiparisHareketBilgi) = Alan(f, "Liste")
            ' Entering the barcode on the first line must look up and fill the stock code.
            Gir(f, 0, "Barkod", Barkod)
            Assert.Equal(StokKodu, liste(0).StokKodu)
            Gir(f, 0, "Miktar", "3")
            header = f.SubeSiparisUstBilgi1.SiparisHeader
            depolar = f.SubeSiparisUstBilgi1.cmbKaynakDepo.Text & "/" & f.SubeSiparisUstBilgi1.cmbHedefDepo.Text
            ' Fixed mode must give a positive number and different source and target depots.
            Assert.True(header.Sira > 0 And header.DepoNo <> header.HedefDepo)
            ' Pencereler closes whatever windows the save opens and leaves f itself open.
            Pencereler(f, Sub() f.btnKaydet.PerformClick())
        End Using
        ' The saved document's copy is kept in the A30 folder.
        Assert.True(File.Exists(Path.Combine(Path.GetFullPath(SiparisSaveFolder), String.Format("{0}{1}_{2}.sip", header.Seri, header.Sira, tip))))

        ' A fresh form loads the saved document when the header's number box gets Enter. The
        ' handler is called directly with that number typed in.
        Using f As New FrmFirmaSiparis
            f.FormNo = tip
            f.Show()
            Dim ust As SubeSiparisUstBilgi = f.SubeSiparisUstBilgi1
            ust.txtSira.Text = header.Sira.ToString()
            Cagir(ust, "txtSira_KeyDown", ust.txtSira, New KeyEventArgs(Keys.Enter))
            Dim liste As List(Of SiparisHareketBilgi) = Alan(f, "Liste")
            Assert.Equal({StokKodu, Barkod}, {liste(0).StokKodu, liste(0).Barkod})
            Assert.Equal(3D, liste(0).Miktar)
            ' CInt keeps the comparison between Integers whatever the list field's type is.
            Assert.Equal(BirimPntr, CInt(liste(0).BirimPntr))
            ' The depots come back where they were entered, in return mode too.
            Assert.Equal(depolar, ust.cmbKaynakDepo.Text & "/" & ust.cmbHedefDepo.Text)
            Assert.Equal(header.DepoNo, ust.SiparisHeader.DepoNo)
            Assert.Equal(header.HedefDepo, ust.SiparisHeader.HedefDepo)

            ' The preview's text comes back from Pencereler. It must name the layout file and hold
            ' the stock code followed by a tab. Carriage returns are dropped so the series check
            ' matches a line end written as CRLF or LF.
            Dim onizleme As String = Pencereler(f, Sub() f.btnYazdir.PerformClick())
            Assert.Contains(ad & ".repx", onizleme)
            Assert.Contains(StokKodu & vbTab, onizleme)
            Assert.Contains(": " & header.Seri & vbLf, onizleme.Replace(vbCr, ""))
        End Using
    End Sub

    ' Typing in a line cell: each key saves what is typed and leaves the editor open; the end of the
    ' edit (Enter finds the barcode and moves to the quantity) keeps the focus in the grid, so the
    ' header typed before the lines keeps its values.
    <Fact>
    Public Sub Document_TypedLineSurvivesTheNextKeyAndHeaderKeepsItsValues()
        ' One form covers both checks: a keystroke must not end the cell edit, and Enter must not
        ' pull focus into the header.
        Using f As New FrmFirmaSiparis
            f.FormNo = EvrakTipi.SubeSiparis
            f.Show()
            Dim ust As SubeSiparisUstBilgi = f.SubeSiparisUstBilgi1
            ust.txtSeri.Text = "T"
            ust.txtSrmMerkez.Text = "S02"
            ' Selects the last depot item. With an empty list this would be -1, meaning no
            ' selection.
            ust.cmbKaynakDepo.SelectedIndex = ust.cmbKaynakDepo.Properties.Items.Count - 1
            Dim kaynak As String = ust.cmbKaynakDepo.Text
            ' Single throws unless the form holds exactly one GridControl directly among its
            ' controls.
            Dim grid As DevExpress.XtraGrid.GridControl = f.Controls.OfType(Of DevExpress.XtraGrid.GridControl)().Single()
            Dim liste As List(Of SiparisHareketBilgi) = Alan(f, "Liste")
            f.ActiveControl = grid
            grid.BeginEdit(False)
            grid.EditingControl.Text = Barkod
            ' A digit key must keep the editor open, keep its text and already have copied the
            ' barcode into the first line.
            Tus(grid, Keys.D0)
            Assert.True(grid.IsCurrentCellInEditMode)
            Assert.Equal(Barkod, grid.EditingControl.Text)
            Assert.Equal(Barkod, liste(0).Barkod)
            Tus(grid, Keys.Enter)
            Assert.Equal(StokKodu, liste(0).StokKodu)
            ' Either condition is accepted: focus inside the grid, or the grid as the form's
            ' active control.
            Assert.True(grid.ContainsFocus OrElse f.ActiveControl Is grid)
            Assert.Equal({"T", "S02", kaynak}, {ust.txtSeri.Text, ust.txtSrmMerkez.Text, ust.cmbKaynakDepo.Text})
        End Using
    End Sub

    ' The header is complete with a customer code only; an empty one leaves it incomplete.
    <Fact>
    Public Sub Header_IsCompleteOnlyWithACustomerCode()
        ' The other header fields are filled, so only the customer code decides EksikGirisVarmi in
        ' these assertions.
        Dim ust As New SiparisUstBilgi With {.DepoNo = 3, .HedefDepo = 1, .Sira = 5, .MusteriKodu = ""}
        Assert.False(ust.EksikGirisVarmi)
        ust.MusteriKodu = "C1"
        Assert.True(ust.EksikGirisVarmi)
    End Sub

    ''' <summary>
    ''' The pick list is shown modally, and a timer presses its select button.
    ''' </summary>
    <Fact>
    Public Sub Liste_PickReturnsCodeNameAndBarcode()
        ' Its callers (FrmSayim, the header control in FrmFirmaSiparis) have set the service's address.
        UzakServis.Url = Servis_Url
        Using f As New FrmListe
            f.ListeTipi = FrmListe.ListeTipleri.SubeUrunListe
            f.Filtre = Depo_Kod
            ' Limits the list to barcodes starting with Barkod, so the first row is the test's
            ' stock.
            f.StartWith = String.Format("WHERE BARKOD_TANIMLARI.bar_kodu LIKE N'{0}%'", Barkod)
            ' The timer stops on its first tick before clicking, so the select button is pressed
            ' only once. That click must end ShowDialog with Yes.
            Dim t As New Timer With {.Interval = 300}
            AddHandler t.Tick, Sub()
                                   t.Stop()
                                   f.btnSec.PerformClick()
                               End Sub
            t.Start()
            Assert.Equal(DialogResult.Yes, f.ShowDialog())
            t.Dispose()
            Dim ad As String = New SmartOfficeService.Service With {.Url = Servis_Url}.ExecuteString(Sql_Server, Database_Name, "SELECT sto_isim FROM STOKLAR WHERE sto_kod = N'" & StokKodu & "'")
            ' Tag holds the code, name and barcode joined by "æ": a stock "S1" named "X" with
            ' barcode "B1" gives "S1æXæB1".
            Assert.Equal(StokKodu & "æ" & ad & "æ" & Barkod, f.Tag)
        End Using
    End Sub

    <Fact>
    Public Sub Sayim_EnterLookupFillsTheLineAndCountIsSavedAndReopened()
        ' A unique temp name keeps concurrent runs from sharing the count file.
        Dim dosya As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".sym")
        Try
            Using f As New FrmSayim
                f.Show()
                Dim liste As List(Of FrmSayim.GridItem) = Alan(f, "Liste")
                Gir(f, 0, "Barkod", Barkod)
                Assert.Equal(StokKodu, liste(0).StokKodu)
                ' Enter on the quantity of a complete line opens the next one.
                Gir(f, 0, "Miktar", 2.5D.ToString())
                ' A completed line makes the form append a blank entry line, so the list holds two
                ' items.
                Assert.Equal(2, liste.Count)
                Cagir(f, "SaveFile", dosya)
            End Using
            Using f As New FrmSayim
                f.Show()
                Cagir(f, "ReadFile", dosya)
                ' The read line is expected as the list's last item. Invariant formatting makes
                ' the quantity "2.5" in any culture.
                Dim satir As FrmSayim.GridItem = CType(Alan(f, "Liste"), List(Of FrmSayim.GridItem)).Last()
                Assert.Equal({Barkod, StokKodu, "2.5"}, {satir.Barkod, satir.StokKodu, satir.Miktar.ToString(Globalization.CultureInfo.InvariantCulture)})
            End Using
        Finally
            File.Delete(dosya)
        End Try
    End Sub

    <Fact>
    Public Sub Sayim_NameLookupTakesAStockWithoutBarcode()
        Dim servis As New SmartOfficeService.Service With {.Url = Servis_Url}
        ' Adds a stock without any barcode row. Finally removes it, so the seed stays as it was
        ' even when the assertions fail.
        servis.ExecuteSql(Sql_Server, Database_Name, "INSERT INTO STOKLAR (sto_kod, sto_isim) VALUES (N'S900', N'SAYIM DENEME')")
        Try
            Using f As New FrmSayim
                f.Show()
                Gir(f, 0, "StokAdi", "SAYIM DENEME")
                Dim satir As FrmSayim.GridItem = CType(Alan(f, "Liste"), List(Of FrmSayim.GridItem))(0)
                ' The barcode of a stock picked by name is expected as an empty string, not
                ' Nothing.
                Assert.Equal({"S900", ""}, {satir.StokKodu, satir.Barkod})
            End Using
        Finally
            servis.ExecuteSql(Sql_Server, Database_Name, "DELETE FROM STOKLAR WHERE sto_kod = N'S900'")
        End Try
    End Sub

    <Fact>
    Public Sub Sayim_CtrlDDeletesTheFocusedLineAlsoInAFilteredView()
        Using f As New FrmSayim
            f.Show()
            Dim liste As List(Of FrmSayim.GridItem) = Alan(f, "Liste")
            Dim gv As DevExpress.XtraGrid.Views.Grid.GridView = f.GetType().GetProperty("GridView1", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
            ' sil focuses the first visible row and sends Ctrl+D to the view's KeyDown handler, as
            ' the key would.
            Dim sil = Sub()
                          gv.FocusedRowHandle = 0
                          Cagir(f, "GridView1_KeyDown", gv, New KeyEventArgs(Keys.Control Or Keys.D))
                      End Sub
            Gir(f, 0, "Barkod", Barkod) : Gir(f, 0, "Miktar", "1")
            ' A complete line deleted while the blank entry line stays: the grid shows the lines left.
            sil()
            ' After the delete, the view must show exactly the list's items, with no stale row.
            Assert.Equal(liste.Count, gv.RowCount)
            Gir(f, 0, "Barkod", Barkod) : Gir(f, 0, "Miktar", "1")
            Gir(f, 1, "StokAdi", "EKMEK 250 GR") : Gir(f, 1, "Miktar", "2")
            ' Filtered to the second line, which is then the first row shown.
            gv.Columns("StokAdi").FilterInfo = New DevExpress.XtraGrid.Columns.ColumnFilterInfo("[StokAdi] = 'EKMEK 250 GR'")
            sil()
            ' The first line and the blank entry line remain; the entry line's stock code is
            ' Nothing.
            Assert.Equal({StokKodu, Nothing}, liste.Select(Function(x) x.StokKodu))
        End Using
    End Sub
End Class
