' A dialog for choosing a change date. The date starts at now, or at the first line of
' lastupdate.txt when that file exists. The picker stays locked unless the settings password is
' given through the S key. Confirming by button or Enter stores the date in
' Frm_Main.Degisim_Tarihi and returns DialogResult OK, which is what the caller reads.
Imports System.IO
Imports DevExpress.XtraEditors

Public Class Frm_Tarihgir

    Private Sub Frm_Tarihgir_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DateTimePicker1.DateTime = Now
        DateTimePicker1.Enabled = False

        If File.Exists(Application.StartupPath & "\lastupdate.txt") Then
            Dim srOkuyucu = New StreamReader(Application.StartupPath & "\lastupdate.txt")
            ' The line is turned into a date by VB's implicit string-to-date conversion, so the
            ' file text must be in a form that conversion accepts.
            DateTimePicker1.DateTime = srOkuyucu.ReadLine
            srOkuyucu.Close()
        End If

        If Mdl_Main.CalismaSekli = Mdl_Main.CalismaTipi.Dosya Then
            DateTimePicker1.Enabled = False
        End If
    End Sub

    Private Sub SimpleButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton1.Click
        ' The value goes through Frm_Main's default instance, so the caller reads it there after
        ' OK.
        Frm_Main.Degisim_Tarihi = DateTimePicker1.DateTime
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub DateTimePicker1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DateTimePicker1.KeyDown
        ' Enter in the picker confirms exactly as SimpleButton1 does.
        If e.KeyCode = Keys.Enter Then
            Frm_Main.Degisim_Tarihi = DateTimePicker1.DateTime
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub Frm_Tarihgir_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' The S key asks for the settings password, A34 of Ayarlar.xml. Only the matching code
        ' enables the picker.
        If e.KeyCode = Keys.S Then
            Dim USERSIFRE = InputBox("Program Ayarlarına erişebilmek için şifreyi girmelisiniz !", "Şifreyi Giriniz", "")
            If AyarSifresiDogru(USERSIFRE) Then
                DateTimePicker1.Enabled = True
                DateTimePicker1.Focus()
            Else
                MsgBox("Şifre Hatalı")
            End If
        End If
    End Sub
End Class
