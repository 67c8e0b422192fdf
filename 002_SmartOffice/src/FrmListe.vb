''' <summary>
''' Picker dialog. It lists the branch's products or the responsibility centres through the
''' service, narrowed by the caller's StartWith clause, and on a pick closes with DialogResult.Yes
''' and Tag = "codeænameæbarcode" (products) or "codeæname" (responsibility centres).
''' </summary>
Public Class FrmListe

    Public Enum ListeTipleri As Integer
        SubeUrunListe = 1
        SorumlulukMerkezi = 2
    End Enum

    Public Property ListeTipi As ListeTipleri
    ''' <summary>
    ''' The depot whose stock on hand the product list shows (Depo_Kod).
    ''' </summary>
    Public Property Filtre As String
    ''' <summary>
    ''' A WHERE clause over STOKLAR/BARKOD_TANIMLARI (products) or SORUMLULUK_MERKEZLERI, built by
    ''' the caller; empty lists every row.
    ''' </summary>
    Public Property StartWith As String

    Private Sub FrmListe_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strSql As String
        If ListeTipi = ListeTipleri.SorumlulukMerkezi Then
            Me.Text = "Sorumluluk Merkezleri"
            strSql = "SELECT som_kod AS Kod, som_isim AS [Adı] FROM SORUMLULUK_MERKEZLERI " & StartWith & " ORDER BY som_kod"
        Else
            Me.Text = "Ürünler"
            Dim depo As Integer
            Integer.TryParse(Filtre, depo)
            strSql = String.Format("SELECT STOKLAR.sto_kod AS [Stok Kodu], STOKLAR.sto_isim AS [Stok Adı], BARKOD_TANIMLARI.bar_kodu AS Barkod, dbo.fn_DepodakiMiktar(STOKLAR.sto_kod, {0}, '') AS [Eldeki Miktar] FROM STOKLAR LEFT JOIN BARKOD_TANIMLARI ON STOKLAR.sto_kod = BARKOD_TANIMLARI.bar_stokkodu {1} ORDER BY STOKLAR.sto_isim", depo, StartWith)
        End If
        Try
            DataGridView1.DataSource = UzakServis.ExecuteSql(Sql_Server, Database_Name, strSql).Tables(0)
        Catch ex As Exception
            MessageBox.Show("Uzak Sucunuya Bağlantı kurulamadı" & Environment.NewLine & ex.Message)
        End Try
    End Sub

    Private Sub Sec() Handles btnSec.Click, DataGridView1.DoubleClick
        If DataGridView1.CurrentRow Is Nothing Then Return
        Dim satir As DataRowView = DataGridView1.CurrentRow.DataBoundItem
        Dim alanlar As New List(Of String)
        For i = 0 To If(ListeTipi = ListeTipleri.SorumlulukMerkezi, 1, 2)
            alanlar.Add(Convert.ToString(satir.Item(i)))
        Next
        Me.Tag = String.Join("æ", alanlar)
        Me.DialogResult = DialogResult.Yes
    End Sub

    Private Sub FrmListe_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            Sec()
        ElseIf e.KeyCode = Keys.Escape Then
            Me.DialogResult = DialogResult.Cancel
        End If
    End Sub
End Class
