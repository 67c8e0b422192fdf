' Maintains a list of register ("kasa") definitions, each holding a type, number, sales path,
' stock path and helper program, and keeps it in the file Kasa.bin through BinarySerialization.
' Load reads the file into kasaList and binds it to the grid. The add and delete buttons both go
' through EkleCikar, which changes the list, writes the whole list back and rebinds the grid.
' Clicking a grid row copies it back into the editors.
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors
Imports System.Data.SqlClient
Imports SerializeParms

Public Class FrmKasaAyarlari

    ''' <summary>
    ''' The single in-memory copy of the definitions; it is the grid's data source and is what gets
    ''' serialized.
    ''' </summary>
    Dim kasaList As New List(Of KasaTanim)

    Sub EkleCikar(ByVal cikar As Boolean)
        If cmbKasaTipi.SelectedIndex < 0 Then
            MessageBox.Show("Kasa Tipi Seçiniz")
            Exit Sub
        End If
        Dim kasa As New KasaTanim
        ' Stores the list position, not the text, so reordering the combo items changes the
        ' meaning of saved entries.
        kasa.KasaTipi = cmbKasaTipi.SelectedIndex
        kasa.KasaNo = txtKasaNo.Text
        kasa.SatisYolu = txtSatisYolu.Text
        kasa.StokYolu = txtStokDosyaYolu.Text
        kasa.YardimciProgram = txtYardimciProgram.Text

        ' Remove and Contains match through KasaTanim's equality, while the update loop below
        ' matches by KasaNo alone.
        If (cikar) Then
            kasaList.Remove(kasa)
        Else
            If (kasaList.Contains(kasa)) Then
                ' Every entry with the same KasaNo gets the new paths, but KasaTipi is not copied.
                For ii As Integer = 0 To kasaList.Count - 1
                    If (kasaList(ii).KasaNo = kasa.KasaNo) Then
                        kasaList(ii).SatisYolu = kasa.SatisYolu
                        kasaList(ii).StokYolu = kasa.StokYolu
                        kasaList(ii).YardimciProgram = kasa.YardimciProgram
                    End If
                Next
            Else
                kasaList.Add(kasa)
            End If
        End If

        ' The file name is set before each call because BinarySerialization holds it as shared
        ' state.
        BinarySerialization.DosyaAdi = "Kasa.bin"
        Call BinarySerialization.Serialization(kasaList)

        ' Clearing DataSource first forces the grid to rebind to the same list instance; column 0
        ' must then be hidden again.
        GridControl1.DataSource = Nothing
        GridControl1.DataSource = kasaList
        GridView1.Columns(0).Visible = False

        'Temizle
        txtKasaNo.Text = ""
        txtSatisYolu.Text = ""
        txtStokDosyaYolu.Text = ""
        txtYardimciProgram.Text = ""
    End Sub

    Private Sub FrmKasaAyarlari_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        BinarySerialization.DosyaAdi = "Kasa.bin"
        kasaList = BinarySerialization.Deserialize
        ' A Nothing result falls back to an empty list, so later adds and binding still work.
        If (kasaList Is Nothing) Then
            kasaList = New List(Of KasaTanim)
        End If

        GridControl1.DataSource = kasaList
        GridView1.Columns(0).Visible = False
    End Sub

    Private Sub btnEkle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEkle.Click
        ' An empty register number silently does nothing.
        If (txtKasaNo.Text <> "") Then
            EkleCikar(False)
        End If
    End Sub

    Private Sub btnSil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSil.Click
        If (txtKasaNo.Text <> "") Then
            If (MessageBox.Show("Silmek İstediğinize Eminmisiniz", "Uyarı", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes) Then
                EkleCikar(True)
            End If
        End If
    End Sub

    Private Sub txtSatisYolu_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles txtStokDosyaYolu.ButtonClick, txtSatisYolu.ButtonClick
        ' Both path editors share this handler, so the chosen folder goes into whichever one was
        ' clicked.
        Dim k As DevExpress.XtraEditors.ButtonEdit = TryCast(sender, DevExpress.XtraEditors.ButtonEdit)
        Using fbd As FolderBrowserDialog = New FolderBrowserDialog
            If (fbd.ShowDialog = Windows.Forms.DialogResult.OK) Then
                k.Text = fbd.SelectedPath
            End If
        End Using
    End Sub

    Private Sub txtYardimciProgram_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles txtYardimciProgram.ButtonClick
        Using k As New OpenFileDialog
            If (k.ShowDialog() = Windows.Forms.DialogResult.OK) Then
                txtYardimciProgram.Text = k.FileName
            End If
        End Using
    End Sub

    Private Sub GridView1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridView1.Click
        ' GetRow gives Nothing when no data row is focused, which the check below skips.
        Dim row As KasaTanim = GridView1.GetRow(GridView1.FocusedRowHandle)
        If (Not row Is Nothing) Then
            txtKasaNo.Text = row.KasaNo
            txtStokDosyaYolu.Text = row.StokYolu
            txtYardimciProgram.Text = row.YardimciProgram
            txtSatisYolu.Text = row.SatisYolu
            ' The stored position selects the combo item again.
            cmbKasaTipi.SelectedIndex = row.KasaTipi
        End If
    End Sub
End Class
