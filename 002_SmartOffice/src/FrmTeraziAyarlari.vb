' Keeps a list of scale definitions that is loaded from and saved to "Terazi.bin" through
' BinarySerialization, and shows it in a DevExpress grid. On load, the file is read into
' teraziList. The add and remove buttons both call EkleCikar, which changes the list, writes the
' whole list back and rebinds the grid. Clicking a grid row copies that row's values back into the
' editors. BinarySerialization.DosyaAdi is set before every read or write because the file name is
' held on that class rather than passed to each call.
Imports SerializeParmss
Public Class FrmTeraziAyarlari
    Dim teraziList As New List(Of TeraziTanim)

    ''' <summary>
    ''' Builds a definition from the editors. When cikar is True it removes the matching entry;
    ''' otherwise it updates or appends one. It then saves and refreshes the grid.
    ''' </summary>
    Public Sub EkleCikar(cikar As Boolean)
        If cmbTeraziTipi.SelectedIndex < 0 Then
            MessageBox.Show("Terazi Tipi Seçiniz")
            Exit Sub
        End If
        Dim yeniTeraziTanim As New TeraziTanim
        yeniTeraziTanim.Tip = cmbTeraziTipi.SelectedIndex
        yeniTeraziTanim.DosyaYolu = txtDosyaYolu.Text
        yeniTeraziTanim.YardimciProgram = txtYardimciProgram.Text
        yeniTeraziTanim.IP = txtIp.Text


        If cikar Then
            teraziList.Remove(yeniTeraziTanim)
        Else
            ' Contains and Remove match using TeraziTanim equality, but the update loop below
            ' matches only by Tip, so every entry with the same Tip receives the new values.
            If teraziList.Contains(yeniTeraziTanim) Then
                For i As Integer = 0 To teraziList.Count - 1
                    If teraziList(i).Tip = yeniTeraziTanim.Tip Then
                        teraziList(i).DosyaYolu = yeniTeraziTanim.DosyaYolu
                        teraziList(i).YardimciProgram = yeniTeraziTanim.YardimciProgram
                        teraziList(i).IP = yeniTeraziTanim.IP
                    End If
                Next
            Else
                teraziList.Add(yeniTeraziTanim)
            End If

        End If

        BinarySerialization.DosyaAdi = "Terazi.bin"
        BinarySerialization.Serialization(teraziList)
        ' Clearing DataSource first makes the grid re-read the same list instance.
        GridControl1.DataSource = Nothing
        GridControl1.DataSource = teraziList
        GridView1.Columns(0).Visible = False
        txtDosyaYolu.Text = ""
        txtYardimciProgram.Text = ""
    End Sub

    Private Sub btnEkle_Click(sender As Object, e As EventArgs) Handles btnEkle.Click
        EkleCikar(False)
    End Sub

    Private Sub bnCikar_Click(sender As Object, e As EventArgs) Handles bnCikar.Click
        EkleCikar(True)
    End Sub

    Private Sub FrmTeraziAyarlari_Load(sender As Object, e As EventArgs) Handles Me.Load
        BinarySerialization.DosyaAdi = "Terazi.bin"
        teraziList = BinarySerialization.Deserialize()
        ' If Deserialize returns Nothing, an empty list is used so that later Add calls and grid
        ' binding still work.
        If teraziList Is Nothing Then teraziList = New List(Of TeraziTanim)
        GridControl1.DataSource = teraziList
        GridView1.Columns(0).Visible = False

    End Sub

    Private Sub GridView1_Click(sender As Object, e As EventArgs) Handles GridView1.Click


        Dim secenTerazi As TeraziTanim = GridView1.GetRow(GridView1.FocusedRowHandle)
        If Not secenTerazi Is Nothing Then
            txtDosyaYolu.Text = secenTerazi.DosyaYolu
            txtYardimciProgram.Text = secenTerazi.YardimciProgram
            cmbTeraziTipi.SelectedIndex = secenTerazi.Tip

        End If
    End Sub

    Private Sub txtDosyaYolu_ButtonClick(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles txtDosyaYolu.ButtonClick
        Dim dylg As New OpenFileDialog
        dylg.ShowDialog()
        txtDosyaYolu.Text = dylg.FileName
    End Sub

    Private Sub txtYardimciProgram_ButtonClick(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles txtYardimciProgram.ButtonClick
        Dim dylg As New OpenFileDialog
        dylg.ShowDialog()
        txtYardimciProgram.Text = dylg.FileName
    End Sub

    Private Sub cmbTeraziTipi_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTeraziTipi.SelectedIndexChanged
        ' Index 1 is the only type that shows the IP label and editor.
        If cmbTeraziTipi.SelectedIndex = 1 Then
            lblip.Visible = True
            txtIp.Visible = True
        Else
            lblip.Visible = False
            txtIp.Visible = False

        End If
    End Sub
End Class
