<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSifre
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblMakineKodu = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtFirma = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtLisans = New System.Windows.Forms.TextBox
        Me.lblDurum = New System.Windows.Forms.Label
        Me.btnTamam = New DevExpress.XtraEditors.SimpleButton
        Me.btnCikis = New DevExpress.XtraEditors.SimpleButton
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 13)
        Me.Label1.Text = "Makine Kodu"
        '
        'lblMakineKodu
        '
        Me.lblMakineKodu.Location = New System.Drawing.Point(118, 15)
        Me.lblMakineKodu.Name = "lblMakineKodu"
        Me.lblMakineKodu.Size = New System.Drawing.Size(200, 13)
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 13)
        Me.Label2.Text = "Firma Adı"
        '
        'txtFirma
        '
        Me.txtFirma.Location = New System.Drawing.Point(118, 38)
        Me.txtFirma.Name = "txtFirma"
        Me.txtFirma.Size = New System.Drawing.Size(200, 20)
        Me.txtFirma.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(12, 67)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 13)
        Me.Label3.Text = "Lisans Anahtarı"
        '
        'txtLisans
        '
        Me.txtLisans.Location = New System.Drawing.Point(118, 64)
        Me.txtLisans.Name = "txtLisans"
        Me.txtLisans.Size = New System.Drawing.Size(200, 20)
        Me.txtLisans.TabIndex = 1
        '
        'lblDurum
        '
        Me.lblDurum.ForeColor = System.Drawing.Color.Red
        Me.lblDurum.Location = New System.Drawing.Point(12, 101)
        Me.lblDurum.Name = "lblDurum"
        Me.lblDurum.Size = New System.Drawing.Size(144, 13)
        '
        'btnTamam
        '
        Me.btnTamam.Location = New System.Drawing.Point(162, 96)
        Me.btnTamam.Name = "btnTamam"
        Me.btnTamam.Size = New System.Drawing.Size(75, 23)
        Me.btnTamam.TabIndex = 2
        Me.btnTamam.Text = "Tamam"
        '
        'btnCikis
        '
        Me.btnCikis.DialogResult = System.Windows.Forms.DialogResult.Abort
        Me.btnCikis.Location = New System.Drawing.Point(243, 96)
        Me.btnCikis.Name = "btnCikis"
        Me.btnCikis.Size = New System.Drawing.Size(75, 23)
        Me.btnCikis.TabIndex = 3
        Me.btnCikis.Text = "Çıkış"
        '
        'FrmSifre
        '
        Me.AcceptButton = Me.btnTamam
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(334, 131)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblMakineKodu)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtFirma)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtLisans)
        Me.Controls.Add(Me.lblDurum)
        Me.Controls.Add(Me.btnTamam)
        Me.Controls.Add(Me.btnCikis)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmSifre"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Lisans Girişi"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblMakineKodu As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtFirma As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtLisans As System.Windows.Forms.TextBox
    Friend WithEvents lblDurum As System.Windows.Forms.Label
    Friend WithEvents btnTamam As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCikis As DevExpress.XtraEditors.SimpleButton
End Class
