' Keeps a list of cashiers in KASIYER.DAT beside the executable and sends that file to the sales
' registers. ReadWriteKasiyer handles every change. It applies an add, update or delete to the
' in-memory Liste and rewrites the whole file from it. It reloads from the file only while Liste
' is empty, then clears the editors and rebinds the grid. Load passes Nothing, so only the
' read-and-bind half runs, and clicking a grid row fills the editors so an existing cashier can be
' updated or deleted.
Imports System.IO
Imports DevExpress.XtraEditors

Public Class FrmKasiyerTanim
    ''' <summary>
    ''' Shared in-memory copy of the file; the grid is bound to this same instance.
    ''' </summary>
    Dim Liste As New List(Of KasiyerBilgisi)
    Dim _path As String = Application.StartupPath & "\KASIYER.DAT"
    ''' <summary>
    ''' Serves both the add and delete buttons; the button's Tag chooses the action, 1 meaning
    ''' delete and anything else add-or-update. All four fields must be filled even for a delete,
    ''' and the first empty one stops the handler.
    ''' </summary>
    Private Sub btnEkle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEkle.Click, btnSil.Click
        If String.IsNullOrWhiteSpace(txtKasiyerNo.Text) Then
            DxErrorProvider1.SetError(txtKasiyerNo, "Boş Geçemezsiniz")
            Exit Sub
        End If
        If String.IsNullOrWhiteSpace(txtKasiyerAdSoyad.Text) Then
            DxErrorProvider1.SetError(txtKasiyerAdSoyad, "Boş Geçemezsiniz")
            Exit Sub
        End If
        If String.IsNullOrWhiteSpace(txtSifre.Text) Then
            DxErrorProvider1.SetError(txtSifre, "Boş Geçemezsiniz")
            Exit Sub
        End If
        If String.IsNullOrWhiteSpace(cmbTip.Text) Then
            DxErrorProvider1.SetError(cmbTip, "Boş Geçemezsiniz")
            Exit Sub
        End If

        Dim Kasiyer As New KasiyerBilgisi
        Kasiyer.AdiSoyadi = TurkceReplace(txtKasiyerAdSoyad.Text)

        ' Numbers shorter than four characters gain leading zeros, e.g. "7" becomes "0007"; longer
        ' input stays as typed.
        Kasiyer.KasiyerNo = txtKasiyerNo.Text.PadLeft(4, CChar("0"))

        Kasiyer.Sifre = txtSifre.Text
        Kasiyer.Yetki = cmbTip.Text
        Dim tip As Byte = CByte(CType(sender, SimpleButton).Tag)
        If tip = 1 Then 'Kasiyer Silme işlemi
            If (XtraMessageBox.Show("Silmek istediğinize emin misiniz?", "Uyarı", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Yes) Then
                ReadWriteKasiyer(Kasiyer, tip)
            End If
        Else
            ReadWriteKasiyer(Kasiyer, tip)
        End If
    End Sub

    ''' <summary>
    ''' A non-Nothing cashier is applied and the file rewritten from Liste; Nothing skips straight
    ''' to loading and binding.
    ''' </summary>
    Private Sub ReadWriteKasiyer(ByVal kasiyer As KasiyerBilgisi, ByVal tip As Byte)

        If kasiyer IsNot Nothing Then
            If tip = 1 Then 'Sil
                ' Remove and Contains use the type's equality, so which entry matches depends on
                ' KasiyerBilgisi.Equals.
                Liste.Remove(kasiyer)
            Else
                If Liste.Contains(kasiyer) Then
                    Dim sifirla As KasiyerBilgisi = Liste.Find(Function(c) c.KasiyerNo = kasiyer.KasiyerNo)
                    sifirla.AdiSoyadi = kasiyer.AdiSoyadi
                    sifirla.Sifre = kasiyer.Sifre
                    sifirla.Yetki = kasiyer.Yetki
                Else
                    Liste.Add(kasiyer)
                End If
            End If
            ' False overwrites the file, so after each change it holds exactly Liste, in list
            ' order.
            Using sw As New StreamWriter(_path, False)
                For i As Integer = 0 To Liste.Count - 1
                    sw.WriteLine(Liste(i).ToString())
                Next
            End Using
        End If

        ' Reading runs only when Liste holds nothing, as on the first load or after the last
        ' cashier was deleted.
        If Liste.Count <= 0 Then
            If File.Exists(_path) Then
                Using sr As New StreamReader(_path)
                    While sr.Peek() <> -1
                        Dim line As String = sr.ReadLine()
                        If line IsNot Nothing Then
                            Kasiyer = New KasiyerBilgisi
                            ' Lines are parsed by fixed columns: character 0 skipped, 1-4 number,
                            ' 5-24 name (trimmed), 25-30 password, 31 type; a line shorter than 32
                            ' characters makes Substring throw.
                            Kasiyer.KasiyerNo = line.Substring(1, 4)
                            Kasiyer.AdiSoyadi = line.Substring(5, 20)
                            Kasiyer.AdiSoyadi = Kasiyer.AdiSoyadi.Trim()
                            Kasiyer.Sifre = line.Substring(25, 6)
                            Kasiyer.Yetki = line.Substring(31, 1)
                            Liste.Add(Kasiyer)
                        End If
                    End While
                End Using
            End If
        End If
        txtKasiyerAdSoyad.Text = ""
        txtKasiyerNo.Text = ""
        txtSifre.Text = ""
        cmbTip.SelectedItem = "X"
        
        ' Clearing DataSource first makes the grid re-read the same List instance after it
        ' changed.
        GridControl1.DataSource = Nothing
        GridControl1.DataSource = Liste
        
        ' Set after each rebind so the password column keeps its dedicated editor.
        GridView1.Columns("Sifre").ColumnEdit = txtGridSifre
    End Sub

    Private Sub FrmKasiyerTanim_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ReadWriteKasiyer(Nothing, 0)
    End Sub

    Private Sub GridView1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridView1.Click
        If GridView1.RowCount > 0 Then
            ' Copies the focused row into the editors so a following add updates that cashier by
            ' number or a delete targets it.
            Dim Kasiyer As KasiyerBilgisi = CType(GridView1.GetRow(GridView1.FocusedRowHandle), KasiyerBilgisi)
            If Kasiyer IsNot Nothing Then
                txtKasiyerAdSoyad.Text = Kasiyer.AdiSoyadi
                txtKasiyerNo.Text = Kasiyer.KasiyerNo
                txtSifre.Text = Kasiyer.Sifre
                cmbTip.SelectedItem = Kasiyer.Yetki
            End If
        End If
    End Sub

    ''' <summary>
    ''' An edit in any of the four fields clears every validation error at once.
    ''' </summary>
    Private Sub cmbTip_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtKasiyerAdSoyad.TextChanged, txtKasiyerNo.TextChanged, txtSifre.TextChanged, cmbTip.TextChanged
        DxErrorProvider1.ClearErrors()
    End Sub

    Private Sub btnKasayaGonder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKasayaGonder.Click
        Me.Cursor = Cursors.WaitCursor
        If Liste.Count > 0 Then
            ' DosyaAdi must be set before Deserialize, which reads the register definitions from
            ' that file.
            BinarySerialization.DosyaAdi = "Kasa.bin"
            Dim liste_ As List(Of SerializeParms.KasaTanim) = CType(BinarySerialization.Deserialize(), List(Of SerializeParms.KasaTanim))
            ' A Nothing result (no file saved yet) starts an empty list, as the settings forms do.
            If liste_ Is Nothing Then liste_ = New List(Of SerializeParms.KasaTanim)
            Dim ErrMessageIret As String = ""
            If liste_.Count > 0 Then
                Try
                    Me.Cursor = Cursors.WaitCursor
                    For i As Integer = 0 To liste_.Count - 1
                        Kasa_Tipi = CType(liste_(i).KasaTipi, KasaTipi)
                        ' Only Inter registers receive the file; the others are skipped.
                        If Kasa_Tipi = KasaTipi.Inter Then
                            Dim kasaNo As String = liste_(i).KasaNo
                            ' An exception here ends the loop, so later registers are not updated;
                            ' its message is shown by Finally.
                            File.Copy(_path, liste_(i).SatisYolu & "\POSGENEL\KASIYER.DAT", True)
                            If Not MesajYaz(liste_(i).SatisYolu, liste_(i).KasaNo) Then ErrMessageIret &= kasaNo & " No'lu Kasaya Mesaj Yazılamadı" & vbCrLf
                        End If
                    Next
                Catch ex As Exception
                    ErrMessageIret &= ex.Message
                Finally
                    MessageBox.Show(If(ErrMessageIret = "", "İşlem Tamamlandı", ErrMessageIret))
                End Try
            Else
                MessageBox.Show("Tanımlı Kasa Bulunamadı")
            End If
        End If
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Returns True only when the register directory exists and the message file was written;
    ''' errors are swallowed and give False. The number is padded to three digits, e.g. "7" gives
    ''' MESAJ.007.
    ''' </summary>
    Private Function MesajYaz(ByVal path As String, ByVal kasaNo As String) ' ---  kasa tanimlarin icindeki kasa numarasini kullan.
        Dim Status As Boolean = False
        Try
            If Directory.Exists(path) Then
                Using sw As New StreamWriter(path & "\\POSKON\\MESAJ." & kasaNo.PadLeft(3, "0"), False)
                    sw.WriteLine("109000000000000")
                    Status = True
                End Using
            End If
        Catch ex As Exception

        End Try
        Return Status
    End Function
    ''' <summary>
    ''' Upper-cases with the current culture, then maps Turkish capitals to ASCII; under a Turkish
    ''' culture "çiğdem" becomes "ÇİĞDEM" then "CIGDEM".
    ''' </summary>
    Private Function TurkceReplace(ByVal value As String)
        Dim str() As String = {"İ", "Ğ", "Ş", "Ö", "Ç", "Ü"}
        Dim rep() As String = {"I", "G", "S", "O", "C", "U"}
        value = value.ToUpper()
        For i As Integer = 0 To str.Length - 1
            value = value.Replace(str(i), rep(i))
        Next
        Return value
    End Function
End Class
