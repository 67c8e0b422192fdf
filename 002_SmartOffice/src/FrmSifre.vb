Public Class FrmSifre

    Private Sub FrmSifre_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            lblMakineKodu.Text = Disk_Serial("C:\")
        Catch ex As Exception
            ' Disk_Serial calls kernel32's GetVolumeInformationA, which only Windows has.
            lblMakineKodu.Text = "Okunamadı"
        End Try
    End Sub

    ''' <summary>
    ''' The key must be the KeyGen of the firm name with this disk's serial. Only then is it stored
    ''' in HKCU\SmartOffice\RegKey, which Frm_Main_Load reads, and the dialog closes with OK.
    ''' </summary>
    Private Sub btnTamam_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTamam.Click
        Dim anahtar As String
        Try
            anahtar = KeyGen(txtFirma.Text, Disk_Serial("C:\"), 3)
        Catch ex As Exception
            lblDurum.Text = "Disk seri numarası okunamadı"
            Return
        End Try
        If txtFirma.Text.Trim <> "" AndAlso txtLisans.Text.Trim.ToUpper = anahtar Then
            My.Computer.Registry.CurrentUser.CreateSubKey("SmartOffice").SetValue("RegKey", anahtar)
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Else
            lblDurum.Text = "Lisans Anahtarı Hatalı"
        End If
    End Sub
End Class
