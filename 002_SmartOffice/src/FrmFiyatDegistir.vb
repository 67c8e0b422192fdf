' Lets the user build a list of stock items, enter a new price for each, and write those prices to
' a local Jet database. On load, every barcode row of the stock group `ManavGrup` is read into
' `Liste` and shown in the lookup grid (`GridView2`). Searches typed in the entry grid
' (`GridView1`) filter the lookup grid and switch to its tab. Picking rows there appends them to
' `EvrakItemList`, which always ends with one blank entry row. Saving runs `UpdateFiyat` for each
' entry with a positive new price, then opens the text export; all database work shares the one
' connection `cnn`.
Imports System.Data.OleDb
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.Controls
Imports System.IO
Imports DevExpress.XtraGrid.Columns

Public Class FrmFiyatDegistir
    ''' <summary>
    ''' Every stock/barcode row of the group, shown read-only in the lookup grid. Its objects are
    ''' the same instances added to `EvrakItemList`, so a price typed in the entry grid also changes
    ''' the object held here.
    ''' </summary>
    Dim Liste As New List(Of FiyatDegisikligi)
    ''' <summary>
    ''' The entry grid's rows: chosen items followed by one trailing blank row that `DataBind` keeps
    ''' in place.
    ''' </summary>
    Dim EvrakItemList As New List(Of FiyatDegisikligi)
    ''' <summary>
    ''' Shared by `ListeYukle` and `UpdateFiyat`, each of which opens it only when closed and closes
    ''' it when done.
    ''' </summary>
    Dim cnn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Local_Database_Name)
    Private Sub FrmFiyatDegistir_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The lookup list must be loaded first; `DataBind(Nothing)` then only seeds the blank
        ' entry row.
        ListeYukle()
        DataBind(Nothing)

        ' Restores a layout saved earlier from the context menu, if one exists.
        If IO.File.Exists(Application.StartupPath & "\FiyatDegistir.xlm") Then
            GridView1.RestoreLayoutFromXml(Application.StartupPath & "\FiyatDegistir.xlm")
        End If
    End Sub
    Private Sub ListeYukle()

        ' Opens only when closed, because a failed earlier call may have left the connection open.
        If cnn.State = ConnectionState.Closed Then
            cnn.Open()
        End If
        Liste.Clear()
        ' The right join keeps barcodes that have no row in `Q_DepoFiyat_Kasa`, leaving
        ' `depofiyat1` null. Each barcode becomes its own entry, so one stock item with two
        ' barcodes appears twice.
        Dim Cmd As New OleDb.OleDbCommand("SELECT TBL_STOK.stokid, TBL_STOK.stokkod, TBL_STOK.stokad, TBL_BARKOD.barkod, TBL_STOK.birim1ad, TBL_STOK.genelfiyat1, Q_DepoFiyat_Kasa.depofiyat1 FROM Q_DepoFiyat_Kasa RIGHT JOIN (TBL_STOK INNER JOIN TBL_BARKOD ON TBL_STOK.stokid = TBL_BARKOD.stokid) ON Q_DepoFiyat_Kasa.barkod = TBL_BARKOD.barkod WHERE (((TBL_STOK.anagrupkod)=@anagrup))")
        Cmd.Connection = cnn
        ' OleDb binds parameters by position, not by name; here there is only one.
        Cmd.Parameters.Add(New OleDbParameter("@anagrup", ManavGrup))

        Dim da As New OleDb.OleDbDataAdapter(Cmd)
        Dim dt As New DataTable
        da.Fill(dt)


        Dim barkod As String = ""
        Dim stokad As String = ""
        Dim stokkod As String = ""
        Dim genelf As Decimal = 0
        Dim depof As Decimal = 0
        Dim fiyat As Decimal = 0
        Dim stokid As Integer = 0
        Dim bir1 As String = ""


        If dt.Rows.Count > 0 Then

            For iC As Integer = 0 To dt.Rows.Count - 1
                barkod = dt.Rows(iC).Item("barkod")
                stokad = dt.Rows(iC).Item("stokad")
                stokid = dt.Rows(iC).Item("stokid")
                stokkod = dt.Rows(iC).Item("stokkod")

                ' Null price and unit fields fall back to 0 and "". The reset in each Else matters
                ' because these variables are reused across rows.
                If dt.Rows(iC).Item("genelfiyat1") IsNot DBNull.Value Then
                    genelf = dt.Rows(iC).Item("genelfiyat1")
                Else
                    genelf = 0
                End If

                If dt.Rows(iC).Item("depofiyat1") IsNot DBNull.Value Then
                    depof = dt.Rows(iC).Item("depofiyat1")
                Else
                    depof = 0
                End If

                If dt.Rows(iC).Item("birim1ad") IsNot DBNull.Value Then
                    bir1 = dt.Rows(iC).Item("birim1ad")
                Else
                    bir1 = ""
                End If


                ' The depot price wins when it is positive; otherwise the general price is used.
                ' For example, depot null → 0 → general price 5.50 becomes `EskiFiyat` 5.50, while
                ' depot 6.00 and general 5.50 give 6.00.
                If depof <= 0 Then
                    fiyat = genelf
                Else
                    fiyat = depof
                End If


                Dim item As New FiyatDegisikligi
                item.StokKodu = stokkod
                item.StokID = stokid
                item.Barkod = barkod
                item.StokAdi = stokad
                item.EskiFiyat = fiyat
                item.Birim = bir1
                Liste.Add(item)

            Next
        End If
        cnn.Close()
        Me.DataListBind()

    End Sub

    ''' <summary>
    ''' Filters the lookup grid by prefix on one column: `tip` 0 is barcode, 1 is stock code and 2
    ''' is name. Any other value leaves the list unfiltered. For example, tip 0 with "869" gives
    ''' `[Barkod] LIKE '869%'`.
    ''' </summary>
    Private Sub GetStok(tip As Byte, value As String)
        ' Clears all three filters first, so only the current search applies.
        GridView2.Columns("Barkod").ClearFilter()
        GridView2.Columns("StokKodu").ClearFilter()
        GridView2.Columns("StokAdi").ClearFilter()

        XtraTabControl1.SelectedTabPageIndex = 1
        ' A quote in the typed value is doubled, as the filter's string literal needs.
        value = Replace(value, "'", "''")

        If tip = 0 Then
            GridView2.Columns("Barkod").FilterInfo = New ColumnFilterInfo(String.Format("[Barkod] LIKE '{0}%'", value))
        ElseIf tip = 1 Then
            GridView2.Columns("StokKodu").FilterInfo = New ColumnFilterInfo(String.Format("[StokKodu] LIKE '{0}%'", value))
        ElseIf tip = 2 Then
            GridView2.Columns("StokAdi").FilterInfo = New ColumnFilterInfo(String.Format("[StokAdi] LIKE '{0}%'", value))
        End If
    End Sub
    Private Sub DataListBind()

        ' Clearing the source first forces the grid to rebuild its columns from `Liste`.
        GridControl2.DataSource = Nothing
        GridControl2.DataSource = Liste
        GridView2.Columns("StokID").Visible = False
        GridView2.Columns("YeniFiyat").Visible = False
        For index As Integer = 0 To GridView2.Columns.Count - 1
            GridView2.Columns(index).OptionsColumn.AllowEdit = False
        Next

    End Sub
    ''' <summary>
    ''' Appends an item (if one is given) before the blank entry row and rebinds the entry grid.
    ''' </summary>
    Private Sub DataBind(item As FiyatDegisikligi)

        ' Drops the first entry lacking a code, barcode or name, which is normally the trailing
        ' blank row from the previous call. `Exit For` stops after one removal, since `RemoveAt`
        ' shifts the later indices.
        For index As Integer = 0 To EvrakItemList.Count - 1
            If EvrakItemList(index).StokKodu = "" Or EvrakItemList(index).Barkod = "" Or EvrakItemList(index).StokAdi = "" Then
                EvrakItemList.RemoveAt(index)
                Exit For
            End If
        Next


        If item IsNot Nothing Then
            EvrakItemList.Add(item)
        End If

        ' A fresh blank row is always added last, so the grid keeps one row to type a search into.
        EvrakItemList.Add(New FiyatDegisikligi)

        GridControl1.DataSource = Nothing
        GridControl1.DataSource = EvrakItemList

        GridView1.Columns("StokID").Visible = False

        For index As Integer = 0 To GridView1.Columns.Count - 1
            ' Only the new price and the three search fields can be edited; old price, unit and
            ' the rest stay read-only.
            If GridView1.Columns(index).FieldName <> "YeniFiyat" And GridView1.Columns(index).FieldName <> "StokKodu" And GridView1.Columns(index).FieldName <> "StokAdi" And GridView1.Columns(index).FieldName <> "Barkod" Then
                GridView1.Columns(index).OptionsColumn.AllowEdit = False
            End If
        Next

        ' The button editors raise `btnClick`/`btnKeydown`, which run `GetStok` on the typed text.
        GridView1.Columns("Barkod").ColumnEdit = txtBarkod
        GridView1.Columns("StokKodu").ColumnEdit = txtStokKodu
        GridView1.Columns("StokAdi").ColumnEdit = txtStokAdi
    End Sub


    Private Sub GridView1_RowStyle(sender As Object, e As RowStyleEventArgs) Handles GridView1.RowStyle
        Dim rsp As FiyatDegisikligi = GridView1.GetRow(e.RowHandle)
        If rsp IsNot Nothing Then
            ' Rows with a positive new price are highlighted; exactly these are written on save.
            If rsp.YeniFiyat > 0 Then
                e.Appearance.BackColor = System.Drawing.Color.CadetBlue
                e.Appearance.ForeColor = System.Drawing.Color.White
            End If

        End If

    End Sub

    Private Sub btnKaydet_Click(sender As Object, e As EventArgs) Handles btnKaydet.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            ' `ToList` takes a snapshot of the qualifying entries. Entries with a price of 0 or
            ' less are skipped.
            For Each item As FiyatDegisikligi In EvrakItemList.Where(Function(x) x.YeniFiyat > 0).ToList
                ' `UpdateFiyat` catches its own errors, so one failing item shows a message and
                ' the loop goes on.
                UpdateFiyat(item)
            Next

            XtraMessageBox.Show("İşlem Tamamlandı")
            ' After saving, the text export dialog opens so the new prices can be written to a
            ' file.
            btnExport.PerformClick()

        Catch ex As Exception
            XtraMessageBox.Show(ex.Message)
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Writes one item's new price: to the depot row if one matches, otherwise to the stock row,
    ''' then to the history table.
    ''' </summary>
    Private Sub UpdateFiyat(item As FiyatDegisikligi)
        Try
            If cnn.State = ConnectionState.Closed Then
                cnn.Open()
            End If
            Dim SqlStr As String = "UPDATE TBL_STOKDEPO SET tarih=@tarih, depofiyat1 = @fiyat WHERE (((stokid)=@stokid) AND ((depoid)=@depoid));"
            Dim cmd As New OleDbCommand
            Dim returnValue As Integer
            cmd.Connection = cnn
            cmd.CommandType = CommandType.Text
            cmd.CommandText = SqlStr
            ' Parameters are added in the order their placeholders appear in the SQL, since OleDb
            ' matches by position.
            cmd.Parameters.Add(New OleDbParameter("@tarih", OleDbType.Date))
            cmd.Parameters(0).Value = DateTime.Now
            cmd.Parameters.Add(New OleDbParameter("@fiyat", OleDbType.Currency)).Value = item.YeniFiyat
            cmd.Parameters.Add(New OleDbParameter("@stokid", OleDbType.Integer)).Value = item.StokID
            cmd.Parameters.Add(New OleDbParameter("@depoid", OleDbType.Integer)).Value = Depo_Kod

            returnValue = cmd.ExecuteNonQuery()

            ' No depot row updated (for example, the item has no `TBL_STOKDEPO` row for
            ' `Depo_Kod`) means the general price in `TBL_STOK` is updated instead.
            If returnValue <= 0 Then

                SqlStr = "UPDATE TBL_STOK SET tarih=@tarih, genelfiyat1 = @fiyat WHERE (((stokid)=@stokid));"

                cmd = New OleDbCommand(SqlStr, cnn)
                cmd.CommandType = CommandType.Text
                cmd.Parameters.Add(New OleDbParameter("@tarih", OleDbType.Date))
                cmd.Parameters(0).Value = DateTime.Now
                cmd.Parameters.Add(New OleDbParameter("@fiyat", OleDbType.Currency)).Value = item.YeniFiyat
                cmd.Parameters.Add(New OleDbParameter("@stokid", OleDbType.Integer)).Value = item.StokID
                returnValue = cmd.ExecuteNonQuery()

            End If


            ' Resets `yazdirildi` to 0 along with the new price and date. If no history row
            ' matched, the insert branch below runs.
            SqlStr = "UPDATE TBL_HISTORY SET yazdirildi=0, Fiyat = @fiyat, Tarih=@tarih WHERE ((stokid)=@stokid);"
            cmd = New OleDbCommand(SqlStr, cnn)
            cmd.Parameters.Add(New OleDbParameter("@fiyat", OleDbType.Currency)).Value = item.YeniFiyat
            cmd.Parameters.Add(New OleDbParameter("@tarih", OleDbType.Date)).Value = Date.Now
            cmd.Parameters.Add(New OleDbParameter("@stokid", OleDbType.Integer)).Value = item.StokID
            cmd.CommandType = CommandType.Text
            returnValue = cmd.ExecuteNonQuery()


            If returnValue = 0 Then

                SqlStr = "INSERT INTO TBL_HISTORY (Tarih,stokid,Fiyat,yazdirildi) VALUES(@tarih,stokid,@fiyat,yazdirildi) "

                cmd = New OleDbCommand(SqlStr, cnn)
                cmd.Parameters.Add(New OleDbParameter("@tarih", OleDbType.Date))
                cmd.Parameters.Add(New OleDbParameter("@stokid", OleDbType.Numeric))
                cmd.Parameters.Add(New OleDbParameter("@fiyat", OleDbType.Currency))
                cmd.Parameters.Add(New OleDbParameter("@fiyat", OleDbType.Boolean))
                cmd.Parameters(0).Value = Date.Now
                cmd.Parameters(1).Value = item.StokID
                cmd.Parameters(2).Value = item.YeniFiyat
                cmd.Parameters(3).Value = False
                cmd.CommandType = CommandType.Text
                cmd.ExecuteNonQuery()

            End If

            ' Close is inside the `Try`, so after an exception the connection stays open until a
            ' later call reopens or closes it.
            cnn.Close()
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Writes one "code;price" line per entry that has a code, which skips the blank row but
    ''' includes entries with no new price. `String.Format` uses the current culture, so 12.5 may be
    ''' written as "12,5".
    ''' </summary>
    Private Sub btnExport_Click(sender As Object, e As EventArgs) Handles btnExport.Click
        Using sfd As New SaveFileDialog
            sfd.Filter = "Text Files | *.txt"
            If sfd.ShowDialog = Windows.Forms.DialogResult.OK Then
                Using sw As New StreamWriter(sfd.FileName)
                    For Each it As FiyatDegisikligi In EvrakItemList
                        If it.StokKodu <> "" Then
                            sw.WriteLine(String.Format("{0};{1}", it.StokKodu, it.YeniFiyat))
                        End If

                    Next

                End Using
            End If
        End Using
    End Sub
    Private Sub btnClick(sender As Object, e As ButtonPressedEventArgs) Handles txtBarkod.ButtonClick, txtStokKodu.ButtonClick, txtStokAdi.ButtonClick
        ' The search type is read from the `Tag` of the repository item stored in the editor's own
        ' `Tag`.
        Dim tip As Byte = CByte(CType(CType(sender, ButtonEdit).Tag, RepositoryItemButtonEdit).Tag)
        GetStok(tip, CStr(CType(sender, ButtonEdit).EditValue))
    End Sub

    Private Sub btnKeydown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtBarkod.KeyDown, txtStokKodu.KeyDown, txtStokAdi.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter runs the same search; `Nothing` is passed since `btnClick` ignores its event
            ' args.
            btnClick(sender, Nothing)
        End If
    End Sub

    Private Sub GridView2_DoubleClick(sender As Object, e As EventArgs) Handles GridView2.DoubleClick

        ' Every selected lookup row is added, and entries already in the list are not added twice.
        ' Each addition rebinds the entry grid.
        Dim selectedrows() As Integer = GridView2.GetSelectedRows()
        For i = 0 To selectedrows.Length - 1
            Dim selectedrowhandle As Integer = selectedrows(i)
            Dim rsp As FiyatDegisikligi = GridView2.GetRow(selectedrowhandle)
            If Not EvrakItemList.Contains(rsp) Then

                DataBind(rsp)
            End If

        Next


        ' Returns to the entry tab once the picks are added.
        XtraTabControl1.SelectedTabPageIndex = 0


    End Sub

    Private Sub GridView2_KeyDown(sender As Object, e As KeyEventArgs) Handles GridView2.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter in the lookup grid acts like a double-click.
            GridView2_DoubleClick(sender, Nothing)
        End If

    End Sub

    ''' <summary>
    ''' Writes the same "code;price" file as the export button.
    ''' </summary>
    Private Sub btnTxt_Click(sender As Object, e As EventArgs)
        Using sfd As New SaveFileDialog
            sfd.Filter = "Text Files | *.txt"
            If sfd.ShowDialog = Windows.Forms.DialogResult.OK Then
                Using sw As New StreamWriter(sfd.FileName)
                    For Each it As FiyatDegisikligi In EvrakItemList
                        If it.StokKodu <> "" Then
                            sw.WriteLine(String.Format("{0};{1}", it.StokKodu, it.YeniFiyat))
                        End If

                    Next

                End Using
            End If
        End Using
    End Sub

    Private Sub btnExcel_Click(sender As Object, e As EventArgs) Handles btnExcel.Click
        Using sfd As New SaveFileDialog
            sfd.Filter = "Excel Files | *.xls"
            If sfd.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' Exports the entry grid as currently displayed, in its current layout.
                GridView1.ExportToXls(sfd.FileName)
            End If
        End Using
    End Sub

    Private Sub XtraTabControl1_SelectedPageChanged(sender As Object, e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles XtraTabControl1.SelectedPageChanged
        ' Going back to the entry tab drops the search filters, so the lookup grid shows
        ' everything next time.
        If XtraTabControl1.SelectedTabPageIndex = 0 Then
            GridView2.Columns("Barkod").ClearFilter()
            GridView2.Columns("StokKodu").ClearFilter()
            GridView2.Columns("StokAdi").ClearFilter()
        End If
    End Sub

    Private Sub GörünümSaklaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GörünümSaklaToolStripMenuItem.Click
        ' Saved next to the executable, where the load handler looks for it.
        GridView1.SaveLayoutToXml(Application.StartupPath & "\FiyatDegistir.xlm")
    End Sub


    Private Sub SatırSilToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SatırSilToolStripMenuItem.Click
        If GridView1.RowCount > 0 Then
            Dim rsp As FiyatDegisikligi = GridView1.GetRow(GridView1.FocusedRowHandle)
            If rsp IsNot Nothing Then
                ' The blank entry row stays; any other focused row is removed.
                If Not (rsp.StokKodu = "" Or rsp.Barkod = "" Or rsp.StokAdi = "") Then
                    EvrakItemList.Remove(rsp)
                End If
            End If
            ' The list object is unchanged, so a refresh is enough and no rebind is needed.
            GridControl1.RefreshDataSource()
        End If

    End Sub

    Private Sub GridView1_KeyDown(sender As Object, e As KeyEventArgs) Handles GridView1.KeyDown
        ' Delete in the entry grid runs the same removal as the context menu.
        If e.KeyCode = Keys.Delete Then
            SatırSilToolStripMenuItem.PerformClick()

            Exit Sub
        End If

    End Sub
End Class
