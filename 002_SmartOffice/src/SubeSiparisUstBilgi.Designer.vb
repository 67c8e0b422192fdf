<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SubeSiparisUstBilgi
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtBelgeNo = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.txtSeri = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.dtEvrakTarihi = New DevExpress.XtraEditors.DateEdit()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.cmbKaynakDepo = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.txtSrmMerkez = New DevExpress.XtraEditors.ButtonEdit()
        Me.lblKaynakDepo = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl()
        Me.lblHedefDepo = New DevExpress.XtraEditors.LabelControl()
        Me.cmbHedefDepo = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.txtSiparisGun = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl8 = New DevExpress.XtraEditors.LabelControl()
        Me.chkOzelSiparis = New DevExpress.XtraEditors.CheckEdit()
        Me.txtSiparisiOlusturanAdi = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl9 = New DevExpress.XtraEditors.LabelControl()
        Me.txtSira = New DevExpress.XtraEditors.TextEdit()
        CType(Me.txtBelgeNo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSeri.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtEvrakTarihi.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtEvrakTarihi.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbKaynakDepo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSrmMerkez.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbHedefDepo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSiparisGun.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOzelSiparis.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSiparisiOlusturanAdi.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSira.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtBelgeNo
        '
        Me.txtBelgeNo.EnterMoveNextControl = True
        Me.txtBelgeNo.Location = New System.Drawing.Point(112, 39)
        Me.txtBelgeNo.Name = "txtBelgeNo"
        Me.txtBelgeNo.Properties.MaxLength = 20
        Me.txtBelgeNo.Size = New System.Drawing.Size(204, 20)
        Me.txtBelgeNo.TabIndex = 3
        Me.txtBelgeNo.Tag = "3"
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.LabelControl2.Location = New System.Drawing.Point(38, 43)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(48, 13)
        Me.LabelControl2.TabIndex = 8
        Me.LabelControl2.Text = "Belge No"
        '
        'txtSeri
        '
        Me.txtSeri.EnterMoveNextControl = True
        Me.txtSeri.Location = New System.Drawing.Point(112, 13)
        Me.txtSeri.Name = "txtSeri"
        Me.txtSeri.Properties.MaxLength = 6
        Me.txtSeri.Size = New System.Drawing.Size(68, 20)
        Me.txtSeri.TabIndex = 1
        Me.txtSeri.Tag = "1"
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.LabelControl1.Location = New System.Drawing.Point(38, 17)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(49, 13)
        Me.LabelControl1.TabIndex = 0
        Me.LabelControl1.Text = "Evrak No"
        '
        'dtEvrakTarihi
        '
        Me.dtEvrakTarihi.EditValue = Nothing
        Me.dtEvrakTarihi.EnterMoveNextControl = True
        Me.dtEvrakTarihi.Location = New System.Drawing.Point(112, 65)
        Me.dtEvrakTarihi.Name = "dtEvrakTarihi"
        Me.dtEvrakTarihi.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtEvrakTarihi.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.dtEvrakTarihi.Size = New System.Drawing.Size(131, 20)
        Me.dtEvrakTarihi.TabIndex = 4
        Me.dtEvrakTarihi.Tag = "4"
        '
        'LabelControl5
        '
        Me.LabelControl5.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.LabelControl5.Location = New System.Drawing.Point(38, 69)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(67, 13)
        Me.LabelControl5.TabIndex = 9
        Me.LabelControl5.Text = "Evrak Tarihi"
        '
        'cmbKaynakDepo
        '
        Me.cmbKaynakDepo.EnterMoveNextControl = True
        Me.cmbKaynakDepo.Location = New System.Drawing.Point(525, 39)
        Me.cmbKaynakDepo.Name = "cmbKaynakDepo"
        Me.cmbKaynakDepo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbKaynakDepo.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cmbKaynakDepo.Size = New System.Drawing.Size(159, 20)
        Me.cmbKaynakDepo.TabIndex = 6
        Me.cmbKaynakDepo.Tag = "6"
        '
        'txtSrmMerkez
        '
        Me.txtSrmMerkez.EnterMoveNextControl = True
        Me.txtSrmMerkez.Location = New System.Drawing.Point(525, 13)
        Me.txtSrmMerkez.Name = "txtSrmMerkez"
        Me.txtSrmMerkez.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.txtSrmMerkez.Size = New System.Drawing.Size(131, 20)
        Me.txtSrmMerkez.TabIndex = 5
        Me.txtSrmMerkez.Tag = "5"
        '
        'lblKaynakDepo
        '
        Me.lblKaynakDepo.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.lblKaynakDepo.Location = New System.Drawing.Point(387, 43)
        Me.lblKaynakDepo.Name = "lblKaynakDepo"
        Me.lblKaynakDepo.Size = New System.Drawing.Size(111, 13)
        Me.lblKaynakDepo.TabIndex = 11
        Me.lblKaynakDepo.Text = "Sipariş Verilen Şube"
        '
        'LabelControl6
        '
        Me.LabelControl6.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.LabelControl6.Location = New System.Drawing.Point(387, 17)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(68, 13)
        Me.LabelControl6.TabIndex = 10
        Me.LabelControl6.Text = "Sorum Mrkz"
        '
        'lblHedefDepo
        '
        Me.lblHedefDepo.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.lblHedefDepo.Location = New System.Drawing.Point(387, 69)
        Me.lblHedefDepo.Name = "lblHedefDepo"
        Me.lblHedefDepo.Size = New System.Drawing.Size(105, 13)
        Me.lblHedefDepo.TabIndex = 12
        Me.lblHedefDepo.Text = "Sipariş Veren Şube"
        '
        'cmbHedefDepo
        '
        Me.cmbHedefDepo.EnterMoveNextControl = True
        Me.cmbHedefDepo.Location = New System.Drawing.Point(525, 65)
        Me.cmbHedefDepo.Name = "cmbHedefDepo"
        Me.cmbHedefDepo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbHedefDepo.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cmbHedefDepo.Size = New System.Drawing.Size(159, 20)
        Me.cmbHedefDepo.TabIndex = 7
        Me.cmbHedefDepo.Tag = "7"
        '
        'txtSiparisGun
        '
        Me.txtSiparisGun.EnterMoveNextControl = True
        Me.txtSiparisGun.Location = New System.Drawing.Point(189, 120)
        Me.txtSiparisGun.Name = "txtSiparisGun"
        Me.txtSiparisGun.Properties.Mask.EditMask = "d"
        Me.txtSiparisGun.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.txtSiparisGun.Properties.MaxLength = 20
        Me.txtSiparisGun.Size = New System.Drawing.Size(62, 20)
        Me.txtSiparisGun.TabIndex = 8
        Me.txtSiparisGun.Tag = "8"
        Me.txtSiparisGun.Visible = False
        '
        'LabelControl8
        '
        Me.LabelControl8.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.LabelControl8.Location = New System.Drawing.Point(51, 124)
        Me.LabelControl8.Name = "LabelControl8"
        Me.LabelControl8.Size = New System.Drawing.Size(63, 13)
        Me.LabelControl8.TabIndex = 13
        Me.LabelControl8.Text = "Sipariş Gün"
        Me.LabelControl8.Visible = False
        '
        'chkOzelSiparis
        '
        Me.chkOzelSiparis.Location = New System.Drawing.Point(36, 93)
        Me.chkOzelSiparis.Name = "chkOzelSiparis"
        Me.chkOzelSiparis.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.chkOzelSiparis.Properties.Appearance.Options.UseFont = True
        Me.chkOzelSiparis.Properties.Caption = "Özel Sipariş"
        Me.chkOzelSiparis.Size = New System.Drawing.Size(280, 23)
        Me.chkOzelSiparis.TabIndex = 16
        Me.chkOzelSiparis.Visible = False
        '
        'txtSiparisiOlusturanAdi
        '
        Me.txtSiparisiOlusturanAdi.EnterMoveNextControl = True
        Me.txtSiparisiOlusturanAdi.Location = New System.Drawing.Point(525, 92)
        Me.txtSiparisiOlusturanAdi.Name = "txtSiparisiOlusturanAdi"
        Me.txtSiparisiOlusturanAdi.Properties.MaxLength = 100
        Me.txtSiparisiOlusturanAdi.Size = New System.Drawing.Size(131, 20)
        Me.txtSiparisiOlusturanAdi.TabIndex = 15
        Me.txtSiparisiOlusturanAdi.Tag = "9"
        '
        'LabelControl9
        '
        Me.LabelControl9.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.LabelControl9.Location = New System.Drawing.Point(387, 96)
        Me.LabelControl9.Name = "LabelControl9"
        Me.LabelControl9.Size = New System.Drawing.Size(130, 13)
        Me.LabelControl9.TabIndex = 14
        Me.LabelControl9.Text = "Siparişi Oluşturanın Adı"
        '
        'txtSira
        '
        Me.txtSira.EnterMoveNextControl = True
        Me.txtSira.Location = New System.Drawing.Point(182, 13)
        Me.txtSira.Name = "txtSira"
        Me.txtSira.Size = New System.Drawing.Size(100, 20)
        Me.txtSira.TabIndex = 2
        Me.txtSira.Tag = "2"
        '
        'SubeSiparisUstBilgi
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.chkOzelSiparis)
        Me.Controls.Add(Me.txtSiparisiOlusturanAdi)
        Me.Controls.Add(Me.LabelControl9)
        Me.Controls.Add(Me.txtSeri)
        Me.Controls.Add(Me.txtBelgeNo)
        Me.Controls.Add(Me.dtEvrakTarihi)
        Me.Controls.Add(Me.cmbHedefDepo)
        Me.Controls.Add(Me.cmbKaynakDepo)
        Me.Controls.Add(Me.lblHedefDepo)
        Me.Controls.Add(Me.txtSrmMerkez)
        Me.Controls.Add(Me.lblKaynakDepo)
        Me.Controls.Add(Me.LabelControl6)
        Me.Controls.Add(Me.LabelControl5)
        Me.Controls.Add(Me.LabelControl2)
        Me.Controls.Add(Me.LabelControl1)
        Me.Controls.Add(Me.txtSiparisGun)
        Me.Controls.Add(Me.LabelControl8)
        Me.Controls.Add(Me.txtSira)
        Me.Name = "SubeSiparisUstBilgi"
        Me.Size = New System.Drawing.Size(721, 151)
        CType(Me.txtBelgeNo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSeri.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtEvrakTarihi.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtEvrakTarihi.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbKaynakDepo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSrmMerkez.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbHedefDepo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSiparisGun.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOzelSiparis.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSiparisiOlusturanAdi.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSira.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtBelgeNo As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtSeri As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents dtEvrakTarihi As DevExpress.XtraEditors.DateEdit
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmbKaynakDepo As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents txtSrmMerkez As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents lblKaynakDepo As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblHedefDepo As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmbHedefDepo As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents txtSiparisGun As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl8 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkOzelSiparis As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents txtSiparisiOlusturanAdi As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl9 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtSira As DevExpress.XtraEditors.TextEdit

End Class
