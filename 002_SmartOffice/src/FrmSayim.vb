' A stock-count entry form that keeps counted rows (barcode, stock code, stock name, quantity) in
' an in-memory list bound to a grid. Rows are filled in two ways: by typing a barcode or name and
' pressing Enter, which runs a remote SQL lookup, or by picking an item from a FrmListe dialog
' through the cell button or F10. NewLine keeps a single blank row for entry at the end of the
' list. Counts are saved to and reloaded from text files with one "barcode;quantity" line per row,
' and the grid can be exported to XLS or printed.
Imports System.IO
Imports DevExpress.Utils

Public Class FrmSayim

    ''' <summary>
    ''' The grid is bound to this list. A sorted or filtered view's row handles are not list indexes,
    ''' so the code takes the focused row's item from the view and a list item's row from GetRowHandle.
    ''' </summary>
    Private Liste As New List(Of GridItem)

    ''' <summary>
    ''' One counted row. The code finds grid columns by these property names ("Barkod", "StokAdi",
    ''' "StokKodu", "Miktar"), so renaming a property breaks those lookups.
    ''' </summary>
    Public Class GridItem

        Public Sub New()

        End Sub

        Public Sub New(ByVal barkod As String, ByVal miktar As Decimal, ByVal stokadi As String, ByVal stokkodu As String)
            Me.Barkod() = barkod
            Me.Miktar() = miktar
            Me.StokAdi = stokadi
            Me.StokKodu = stokkodu
        End Sub

        Public Property Barkod As String
        Public Property StokKodu As String
        Public Property StokAdi As String
        Public Property Miktar As Decimal

    End Class

    ''' <summary>
    ''' Each line must split on ';' into exactly two fields, barcode and quantity; any other line is
    ''' skipped. For example, "ABC;5" becomes a row with barcode "ABC" and quantity 5. Name and code
    ''' stay "" when the barcode is not found. Rows are appended to Liste, which is not cleared
    ''' first.
    ''' </summary>
    Private Sub ReadFile(ByVal _path As String)
        Dim sArrTextFile As String() = System.IO.File.ReadAllLines(_path, System.Text.Encoding.Default) 'text dosyasını okutarak "File.ReadAllLines" ile bir string dizisine yüklüyoruz.
        If sArrTextFile.Length > 0 Then 'eğer satır varsa
            For i As Integer = 0 To sArrTextFile.Length - 1 'enson satır sayısına kadar for ile döner.
                Dim sCutLine As String() = sArrTextFile(i).Split(";"c) 'temp değişkene satır satır okuduğu değeri atar. kesilecek olan yerlerindeki değerleri dizide toplar bu komut
                If sCutLine.Length = 2 Then
                    Dim barkod As String = sCutLine(0)
                    Dim stokadi As String = ""
                    Dim stokkodu As String = ""
                    ' Convert.ToDecimal uses the current culture and throws on a non-numeric
                    ' quantity, which stops the rest of the file from loading.
                    Dim miktar As Decimal = Convert.ToDecimal(sCutLine(1))
                    ' Apostrophes are doubled so the barcode stays inside the N'...' literal. Only
                    ' the first matching row is used.
                    Dim dt As DataTable = UzakServis.ExecuteSql(Sql_Server, Database_Name, String.Format("SELECT  STOKLAR.sto_isim AS [Stok Adı],sto_kod FROM STOKLAR left JOIN BARKOD_TANIMLARI ON STOKLAR.sto_kod = BARKOD_TANIMLARI.bar_stokkodu WHERE BARKOD_TANIMLARI.bar_kodu =N'{0}' ", barkod.Replace("'", "''"))).Tables(0)
                    If dt.Rows.Count > 0 Then
                        stokadi = dt.Rows(0).Item(0)
                        stokkodu = dt.Rows(0).Item(1)
                    End If
                    Liste.Add(New GridItem(barkod, miktar, stokadi, stokkodu))
                End If
            Next
        End If
        Me.GridControl1.RefreshDataSource()
    End Sub

    ''' <summary>
    ''' Only rows with a positive quantity are written, in the same "barcode;quantity" form that
    ''' ReadFile parses. Name and code are not stored; they are looked up again on load.
    ''' </summary>
    Private Sub SaveFile(ByVal _path As String)
        Dim sb As New System.Text.StringBuilder
        For Each item In Liste.Where(Function(x) x.Miktar > 0)
            sb.Append(String.Format("{0};{1}{2}", item.Barkod, item.Miktar, Environment.NewLine))
        Next
        ' If no row qualifies, no file is created and an existing file is left untouched.
        If sb.ToString() <> "" Then
            Dim dosya As New FileStream(_path, FileMode.Create, FileAccess.ReadWrite, FileShare.ReadWrite)
            Dim yaz As New StreamWriter(dosya, System.Text.Encoding.Default)
            ' WriteLine adds a newline after the last row's own newline, so the file ends with an
            ' empty line. ReadFile skips that line because it splits into one field.
            yaz.WriteLine(sb.ToString())
            yaz.Close()
            dosya.Close()
        End If
    End Sub

    ''' <summary>
    ''' A blank row is added only when every existing row has a name, code, barcode and non-zero
    ''' quantity, so at most one incomplete row exists at a time.
    ''' </summary>
    Private Sub NewLine()
        Dim ekle As Boolean = True
        For i = 0 To Liste.Count - 1
            ' A new GridItem has Nothing strings, which VB's = "" comparison treats as empty, and
            ' a zero quantity, so the blank row itself counts as incomplete.
            If Liste.Item(i).StokAdi = "" Or Liste.Item(i).StokKodu = "" Or Liste.Item(i).Barkod = "" Or Liste.Item(i).Miktar = 0 Then
                ekle = False
                Exit For
            End If
        Next
        If ekle Or Liste.Count = 0 Then
            Liste.Add(New GridItem())
            Me.GridControl1.RefreshDataSource()
            Me.GridView1.FocusedColumn = Me.GridView1.Columns("Barkod")
            ' The new item's row handle comes from GetRowHandle, because a sorted view does not
            ' place it at handle Count - 1.
            Me.GridView1.FocusedRowHandle = Me.GridView1.GetRowHandle(Liste.Count - 1)
        End If
    End Sub

    ''' <summary>
    ''' PostEditor runs first so the text typed in the focused cell is in the row before its value
    ''' becomes the prefix filter sent to FrmListe.
    ''' </summary>
    Private Sub btnUrun_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles btnUrun.ButtonClick
        Using listeForm As New FrmListe
            listeForm.Filtre = Depo_Kod
            listeForm.ListeTipi = FrmListe.ListeTipleri.SubeUrunListe
            Me.GridView1.PostEditor()
            If Me.GridView1.FocusedColumn Is Me.GridView1.Columns("StokKodu") Then
                listeForm.StartWith = String.Format("WHERE STOKLAR.sto_kod LIKE N'{0}%'", Convert.ToString(Me.GridView1.GetRowCellValue(Me.GridView1.FocusedRowHandle, Me.GridView1.FocusedColumn)).Replace("'", "''"))
            ElseIf Me.GridView1.FocusedColumn Is Me.GridView1.Columns("StokAdi") Then
                listeForm.StartWith = String.Format("WHERE STOKLAR.sto_isim LIKE N'{0}%'", Convert.ToString(Me.GridView1.GetRowCellValue(Me.GridView1.FocusedRowHandle, Me.GridView1.FocusedColumn)).Replace("'", "''"))
            ElseIf Me.GridView1.FocusedColumn Is Me.GridView1.Columns("Barkod") Then
                listeForm.StartWith = String.Format("WHERE BARKOD_TANIMLARI.bar_kodu LIKE N'{0}%'", Convert.ToString(Me.GridView1.GetRowCellValue(Me.GridView1.FocusedRowHandle, Me.GridView1.FocusedColumn)).Replace("'", "''"))
            End If
            If listeForm.ShowDialog() = DialogResult.Yes Then
                If listeForm.Tag <> Nothing Then
                    ' The dialog returns its choice in Tag as stock code, name and barcode,
                    ' separated by 'æ', in that order.
                    Dim selecteditem() As String = listeForm.Tag.ToString.Split("æ")
                    ' GetRow returns the same GridItem instance that Liste holds, so the
                    ' assignments below change the list directly.
                    Dim Satir As GridItem = Me.GridView1.GetRow(Me.GridView1.FocusedRowHandle)
                    Satir.StokKodu = selecteditem(0)
                    Satir.StokAdi = selecteditem(1)
                    Satir.Barkod = selecteditem(2)
                    Me.GridView1.FocusedColumn = Me.GridView1.Columns("Miktar")
                End If
            End If
        End Using
    End Sub

    ''' <summary>
    ''' The service URL must be set before any query runs. NewLine then adds the first blank row
    ''' after binding.
    ''' </summary>
    Private Sub FrmSayim_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim myKeyShortcut As New KeyShortcut(Keys.F10)
        Me.btnUrun.Buttons(0).Shortcut = myKeyShortcut
        UzakServis.Url = Servis_Url
        Me.GridControl1.DataSource = Liste
        Me.GridView1.Columns("Barkod").ColumnEdit = btnUrun
        Me.GridView1.Columns("StokAdi").ColumnEdit = btnUrun
        Me.GridView1.Columns("StokKodu").ColumnEdit = btnUrun
        Me.NewLine()
    End Sub

    Private Sub btnKaydet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKaydet.Click
        Using _saveDialog As New SaveFileDialog
            _saveDialog.Filter = "Sayım Dosyası  (*.sym)|*.sym"
            If _saveDialog.ShowDialog() = DialogResult.OK Then
                SaveFile(_saveDialog.FileName)
            End If
        End Using
    End Sub


    ''' <summary>
    ''' Before loading, the first incomplete row is removed, which is normally the blank entry row.
    ''' Exit For stops after one removal, so the shifted indexes after RemoveAt are never read. This
    ''' check omits StokKodu, unlike NewLine's.
    ''' </summary>
    Private Sub btnOnceki_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOnceki.Click
        Using _openDialog As New OpenFileDialog
            _openDialog.Filter = "Sayım Dosyası (*.sym)|*.sym"
            If _openDialog.ShowDialog() = DialogResult.OK Then
                For i As Integer = 0 To Liste.Count - 1
                    If Liste.Item(i).StokAdi = "" Or Liste.Item(i).Barkod = "" Or Liste.Item(i).Miktar = 0 Then
                        Liste.RemoveAt(i)
                        Exit For
                    End If
                Next
                ' No blank row is added after loading. Pressing Down, or Enter in Miktar, later
                ' calls NewLine to add one.
                ReadFile(_openDialog.FileName)
            End If
        End Using
    End Sub

    Private Sub GridView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridView1.KeyDown
        Dim Where As String = ""
        ' The row comes from the view by focused handle, because view handles differ from list
        ' indexes when the view is sorted or filtered.
        Dim Satir As GridItem = Me.GridView1.GetRow(Me.GridView1.FocusedRowHandle)
        If e.KeyCode = Keys.Down Then
            Me.GridView1.PostEditor()
            Me.NewLine()
        ElseIf e.Control And e.KeyCode = Keys.D Then
            Me.GridView1.PostEditor()
            Liste.Remove(Satir)
            Me.GridControl1.RefreshDataSource()
            ' Deleting can remove the blank row or empty the list. NewLine then restores an entry
            ' row.
            Me.NewLine()
        ElseIf e.KeyCode = Keys.Enter Then
            Me.GridView1.PostEditor()
            ' Enter in the quantity column finishes the row. Enter in name or barcode does an
            ' exact-match lookup instead.
            If Me.GridView1.FocusedColumn Is Me.GridView1.Columns("Miktar") Then
                Me.NewLine()
            Else
                Me.GridView1.PostEditor()
                If Me.GridView1.FocusedColumn Is Me.GridView1.Columns("StokAdi") Then
                    If Satir.StokAdi <> "" Then
                        Where = String.Format("STOKLAR.sto_isim =N'{0}'", Satir.StokAdi.Replace("'", "''"))
                    End If
                ElseIf Me.GridView1.FocusedColumn Is Me.GridView1.Columns("Barkod") Then
                    If Satir.Barkod <> "" Then
                        Where = String.Format("BARKOD_TANIMLARI.bar_kodu =N'{0}'", Satir.Barkod.Replace("'", "''"))
                    End If
                End If
                If Where <> "" Then
                    ' Only the first result fills the row. Convert.ToString turns a DBNull barcode
                    ' into "". Focus then moves to Miktar so the count can be typed next.
                    Dim dt As DataTable = UzakServis.ExecuteSql(Sql_Server, Database_Name, String.Format("SELECT  STOKLAR.sto_isim AS [Stok Adı], BARKOD_TANIMLARI.bar_kodu AS Barkodu, STOKLAR.sto_kod FROM STOKLAR left JOIN BARKOD_TANIMLARI ON STOKLAR.sto_kod = BARKOD_TANIMLARI.bar_stokkodu WHERE {0} ", Where)).Tables(0)
                    If dt.Rows.Count > 0 Then
                        Satir.StokAdi = dt.Rows(0).Item(0)
                        Satir.Barkod = Convert.ToString(dt.Rows(0).Item(1))
                        Satir.StokKodu = dt.Rows(0).Item(2)
                        Me.GridControl1.RefreshDataSource()
                        Me.GridView1.FocusedColumn = Me.GridView1.Columns("Miktar")
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub btnExcelAktar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExcelAktar.Click
        Using sfd As New SaveFileDialog
            sfd.Filter = "Excel Files | *.xls"
            If sfd.ShowDialog() = DialogResult.OK Then
                Me.GridView1.ExportToXls(sfd.FileName)
            End If
        End Using
    End Sub

    Private Sub btnYazdir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYazdir.Click
        ' Printing is offered only when the view shows at least one row.
        If Me.GridView1.RowCount > 0 Then
            Me.GridView1.PrintDialog()
        End If
    End Sub

End Class
