' Builds an order report for the day chosen in DateTimePicker1, shows it in DataGridView1, and
' prints that grid through a print preview. With RadioButton1 checked, it reads the warehouse list
' and that day's order lines through Cls_Database and pivots them into one row per stock code,
' with one decimal column per warehouse. Otherwise it queries the remote service for the one
' warehouse typed in TextBox1 and places two order lines side by side in each grid row. Printing
' runs SetupThePrinting first; it creates MyDataGridViewPrinter, which the PrintPage handler then
' draws from one page at a time.
Imports DevExpress.XtraEditors
Imports System.Data
Imports System
Imports System.Drawing.Printing

Public Class Frm_Rapor1

    ''' <summary>
    ''' Assigned only in SetupThePrinting, so it stays Nothing until the user has confirmed a print
    ''' dialog.
    ''' </summary>
    Private MyDataGridViewPrinter As DataGridViewPrinter

    Private Sub Frm_Rapor1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If RadioButton1.Checked = True Then
            UzakServis.Timeout = 99999
            UzakServis.Url = Servis_Url

            Dim db As Cls_Database
            db = New Cls_Database
            ' If ProgramTipi matches neither value, _ProgramID is not set here.
            If ProgramTipi = ProgramTipleri.MikroV10 Then
                db._ProgramID = Cls_Database.Program.MikroV10
            ElseIf ProgramTipi = ProgramTipleri.MikroV12 Then
                db._ProgramID = Cls_Database.Program.MikroV12
            End If

            Dim dep_list As DataTable
            dep_list = New DataTable

            Dim siparisSatirlari As DataTable
            siparisSatirlari = New DataTable

            db._Bilgi = Cls_Database.Tip.DepoListe
            dep_list = db.GetData()
            dep_list.TableName = "DEPOLIST"

            ' Only the date part of the picker is used, with the time forced to midnight, so order
            ' lines are matched for the whole day.
            db.Zaman = New DateTime(DateTimePicker1.Value.Year, DateTimePicker1.Value.Month, DateTimePicker1.Value.Day, 0, 0, 0)
            db._Bilgi = Cls_Database.Tip.SiparisHareket
            siparisSatirlari = db.GetData()
            siparisSatirlari.TableName = "RAPOR"

            Dim veri_tablosu As DataTable
            veri_tablosu = New DataTable

            veri_tablosu.Columns.Add("Stok Kodu", GetType(String))
            veri_tablosu.Columns.Add("Stok Adı", GetType(String))

            Dim i As Integer
            ' Each column is named after the second field of a warehouse row. The order lines'
            ' dep_adi values must equal these names, because the cells below are addressed by that
            ' name. Two warehouses with the same name would make Columns.Add throw.
            For i = 0 To dep_list.Rows.Count - 1
                veri_tablosu.Columns.Add(dep_list.Rows(i).Item(1), GetType(Decimal))

            Next

            Dim j As Integer
            Dim k As Integer
            Dim vr As Boolean
            Dim sutunNo As Integer

            ' Each order line looks for an existing row whose column 0 equals its sto_kod. If one
            ' is found, the quantity goes into that warehouse's column, and a repeated code and
            ' warehouse pair overwrites rather than adds. For example, lines (A, Depo1, 5) and (A,
            ' Depo2, 3) give one row A holding 5 and 3.
            For j = 0 To siparisSatirlari.Rows.Count - 1
                vr = False

                For k = 0 To veri_tablosu.Rows.Count - 1
                    If siparisSatirlari.Rows(j).Item("sto_kod") = veri_tablosu.Rows(k).Item(0) Then
                        veri_tablosu.Rows(k).Item(siparisSatirlari.Rows(j).Item("dep_adi")) = siparisSatirlari.Rows(j).Item("miktar")
                        vr = True
                        Exit For
                    End If
                Next

                ' For a stock code not seen yet, a row is added with the code and name. The column
                ' whose Caption equals the warehouse name then receives the quantity on that newly
                ' added last row.
                If vr = False Then
                    veri_tablosu.Rows.Add(siparisSatirlari.Rows(j).Item("sto_kod"), siparisSatirlari.Rows(j).Item("sto_isim"))
                    For sutunNo = 0 To veri_tablosu.Columns.Count - 1
                        If siparisSatirlari.Rows(j).Item("dep_adi") = veri_tablosu.Columns(sutunNo).Caption Then
                            veri_tablosu.Rows(veri_tablosu.Rows.Count - 1).Item(sutunNo) = siparisSatirlari.Rows(j).Item("miktar")
                            Exit For
                        End If
                    Next
                End If

            Next

            DataGridView1.DataSource = veri_tablosu
            DataGridView1.Font = New Font("Arial", 6.5, FontStyle.Regular)
            Dim sutun As Integer
            ' Index 2 onward are the warehouse columns, narrowed to 30 pixels so that many
            ' warehouses fit across the grid.
            For sutun = 2 To DataGridView1.Columns.Count - 1
                DataGridView1.Columns(sutun).Width = 30
            Next


        Else
            UzakServis.Timeout = 99999
            UzakServis.Url = Servis_Url

            Dim zaman As String
            ' Year, month and day are joined without zero padding; the query appends midnight and
            ' converts the text with style 102.
            zaman = DateTimePicker1.Value.Year & "-" & DateTimePicker1.Value.Month & "-" & DateTimePicker1.Value.Day

            Dim depo_no As Integer
            ' If the text is not a number, TryParse leaves depo_no at 0, and the query then
            ' filters on warehouse 0.
            Integer.TryParse(TextBox1.Text, depo_no)

            Dim sql As String
            sql = "SELECT     DEPOLAR.dep_no, DEPOLAR.dep_adi, STOKLAR.sto_kod, STOKLAR.sto_isim, SMARTOFFICE_SIPARIS.miktar, SMARTOFFICE_SIPARIS.envanter " & _
                      " FROM         SMARTOFFICE_SIPARIS INNER JOIN " & _
                      " DEPOLAR ON SMARTOFFICE_SIPARIS.depo = DEPOLAR.dep_no INNER JOIN " & _
                      "STOKLAR ON SMARTOFFICE_SIPARIS.stokkod = STOKLAR.sto_kod " & _
                      " WHERE     (SMARTOFFICE_SIPARIS.tarih = CONVERT(DATETIME, '" & zaman & " 00:00:00', 102)) and " & _
                      " (DEPOLAR.dep_no = " & depo_no.ToString() & ")"

            Dim dt As DataTable
            dt = New DataTable

            ' The s1 to s4 columns hold the second order line of each pair: code, name, inventory
            ' and quantity.
            dt.Columns.Add("Stok Kodu", GetType(String))
            dt.Columns.Add("Stok Adı", GetType(String))
            dt.Columns.Add("Envanter", GetType(Decimal))
            dt.Columns.Add("Siparis Miktari", GetType(Decimal))
            dt.Columns.Add("s1", GetType(String))
            dt.Columns.Add("s2", GetType(String))
            dt.Columns.Add("s3", GetType(Decimal))
            dt.Columns.Add("s4", GetType(Decimal))

            Dim ds As DataSet
            ds = New DataSet

            ds = UzakServis.ExecuteSql(Sql_Server, Database_Name, sql)
            Dim i As Integer
            For i = 0 To ds.Tables(0).Rows.Count - 1
                ' Rows are taken in pairs, and the extra increment of i skips the row already
                ' used. With 5 result rows, the grid gets (0,1), (2,3), then row 4 alone, with s1
                ' to s4 left empty.
                If i + 1 < ds.Tables(0).Rows.Count Then
                    dt.Rows.Add(ds.Tables(0).Rows(i).Item("sto_kod"), ds.Tables(0).Rows(i).Item("sto_isim"), ds.Tables(0).Rows(i).Item("envanter"), ds.Tables(0).Rows(i).Item("miktar"), ds.Tables(0).Rows(i + 1).Item("sto_kod"), ds.Tables(0).Rows(i + 1).Item("sto_isim"), ds.Tables(0).Rows(i + 1).Item("envanter"), ds.Tables(0).Rows(i + 1).Item("miktar"))
                    i = i + 1
                Else
                    dt.Rows.Add(ds.Tables(0).Rows(i).Item("sto_kod"), ds.Tables(0).Rows(i).Item("sto_isim"), ds.Tables(0).Rows(i).Item("envanter"), ds.Tables(0).Rows(i).Item("miktar"))
                End If

            Next
            DataGridView1.DataSource = dt


        End If

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        ' Opens a print preview dialog.

        If SetupThePrinting() Then
            ' The preview opens only after the print dialog is confirmed; rendering it raises
            ' PrintPage for each page.
            Using MyPrintPreviewDialog As New PrintPreviewDialog
                MyPrintPreviewDialog.Document = MyPrintDocument
                MyPrintPreviewDialog.ShowDialog()
            End Using
        End If

    End Sub

    ' Sets the printer settings
    Private Function SetupThePrinting() As Boolean

        ' Page ranges, selection, print-to-file and network browsing are turned off, so the whole
        ' grid is always printed.
        Dim MyPrintDialog As PrintDialog = New PrintDialog
        MyPrintDialog.AllowCurrentPage = False
        MyPrintDialog.AllowPrintToFile = False
        MyPrintDialog.AllowSelection = False
        MyPrintDialog.AllowSomePages = False
        MyPrintDialog.PrintToFile = False
        MyPrintDialog.ShowHelp = False
        MyPrintDialog.ShowNetwork = False

        ' On cancel, no preview is shown and the previous MyDataGridViewPrinter is kept.
        If MyPrintDialog.ShowDialog() <> DialogResult.OK Then
            Return False
        End If

        MyPrintDocument.DocumentName = "Customers Report"
        MyPrintDocument.PrinterSettings = MyPrintDialog.PrinterSettings
        MyPrintDocument.DefaultPageSettings = MyPrintDialog.PrinterSettings.DefaultPageSettings
        ' Margins are in hundredths of an inch. They are set after DefaultPageSettings is
        ' replaced, since that assignment would discard earlier margins.
        MyPrintDocument.DefaultPageSettings.Margins = New Margins(40, 40, 40, 40)


        ' Answering Yes to the centering question passes True as the third constructor argument
        ' and No passes False; every other argument is the same.
        If MessageBox.Show("Rapor Sayfası ortalansın mı ?", "Smart Office", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            MyDataGridViewPrinter = New DataGridViewPrinter(DataGridView1, MyPrintDocument, True, True, "Manav Sipariş Listesi", New Font("Arial", 6.5, FontStyle.Bold, GraphicsUnit.Point), Color.Black, True)
        Else
            MyDataGridViewPrinter = New DataGridViewPrinter(DataGridView1, MyPrintDocument, False, True, "Manav Sipariş Listesi", New Font("Arial", 6.5, FontStyle.Bold, GraphicsUnit.Point), Color.Black, True)
        End If



        Return True

    End Function

    ' The PrintPage event is raised for each page to be printed.
    Private Sub MyPrintDocument_PrintPage(ByVal Sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles MyPrintDocument.PrintPage

        ' DrawDataGridView draws the current page and returns whether rows remain for another
        ' page.
        Dim MorePagesToPrint As Boolean = _
        MyDataGridViewPrinter.DrawDataGridView(e.Graphics)

        ' Setting HasMorePages makes the PrintDocument raise PrintPage again. Otherwise it stays
        ' False and the job ends.
        If MorePagesToPrint Then
            e.HasMorePages = True
        End If

    End Sub

End Class
