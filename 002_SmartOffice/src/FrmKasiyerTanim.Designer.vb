<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmKasiyerTanim
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmKasiyerTanim))
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.btnSil = New DevExpress.XtraEditors.SimpleButton()
        Me.btnKasayaGonder = New DevExpress.XtraEditors.SimpleButton()
        Me.btnEkle = New DevExpress.XtraEditors.SimpleButton()
        Me.txtSifre = New DevExpress.XtraEditors.TextEdit()
        Me.txtKasiyerAdSoyad = New DevExpress.XtraEditors.TextEdit()
        Me.txtKasiyerNo = New DevExpress.XtraEditors.TextEdit()
        Me.cmbTip = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.PanelControl2 = New DevExpress.XtraEditors.PanelControl()
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.txtGridSifre = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.DxErrorProvider1 = New DevExpress.XtraEditors.DXErrorProvider.DXErrorProvider(Me.components)
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.txtSifre.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKasiyerAdSoyad.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKasiyerNo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbTip.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl2.SuspendLayout()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGridSifre, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DxErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.btnSil)
        Me.PanelControl1.Controls.Add(Me.btnKasayaGonder)
        Me.PanelControl1.Controls.Add(Me.btnEkle)
        Me.PanelControl1.Controls.Add(Me.txtSifre)
        Me.PanelControl1.Controls.Add(Me.txtKasiyerAdSoyad)
        Me.PanelControl1.Controls.Add(Me.txtKasiyerNo)
        Me.PanelControl1.Controls.Add(Me.cmbTip)
        Me.PanelControl1.Controls.Add(Me.LabelControl4)
        Me.PanelControl1.Controls.Add(Me.LabelControl3)
        Me.PanelControl1.Controls.Add(Me.LabelControl2)
        Me.PanelControl1.Controls.Add(Me.LabelControl1)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelControl1.Location = New System.Drawing.Point(0, 0)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(438, 156)
        Me.PanelControl1.TabIndex = 0
        '
        'btnSil
        '
        Me.btnSil.Image = CType(resources.GetObject("btnSil.Image"), System.Drawing.Image)
        Me.btnSil.Location = New System.Drawing.Point(342, 95)
        Me.btnSil.Name = "btnSil"
        Me.btnSil.Size = New System.Drawing.Size(62, 20)
        Me.btnSil.TabIndex = 6
        Me.btnSil.Tag = "1"
        Me.btnSil.Text = "Sil"
        '
        'btnKasayaGonder
        '
        Me.btnKasayaGonder.Image = CType(resources.GetObject("btnKasayaGonder.Image"), System.Drawing.Image)
        Me.btnKasayaGonder.Location = New System.Drawing.Point(274, 131)
        Me.btnKasayaGonder.Name = "btnKasayaGonder"
        Me.btnKasayaGonder.Size = New System.Drawing.Size(130, 20)
        Me.btnKasayaGonder.TabIndex = 5
        Me.btnKasayaGonder.Tag = "0"
        Me.btnKasayaGonder.Text = "Kasaya Gönder"
        '
        'btnEkle
        '
        Me.btnEkle.Image = CType(resources.GetObject("btnEkle.Image"), System.Drawing.Image)
        Me.btnEkle.Location = New System.Drawing.Point(274, 95)
        Me.btnEkle.Name = "btnEkle"
        Me.btnEkle.Size = New System.Drawing.Size(62, 20)
        Me.btnEkle.TabIndex = 5
        Me.btnEkle.Tag = "0"
        Me.btnEkle.Text = "Ekle"
        '
        'txtSifre
        '
        Me.txtSifre.EnterMoveNextControl = True
        Me.txtSifre.Location = New System.Drawing.Point(150, 69)
        Me.txtSifre.Name = "txtSifre"
        Me.txtSifre.Properties.MaxLength = 6
        Me.txtSifre.Size = New System.Drawing.Size(108, 20)
        Me.txtSifre.TabIndex = 3
        '
        'txtKasiyerAdSoyad
        '
        Me.txtKasiyerAdSoyad.EnterMoveNextControl = True
        Me.txtKasiyerAdSoyad.Location = New System.Drawing.Point(150, 43)
        Me.txtKasiyerAdSoyad.Name = "txtKasiyerAdSoyad"
        Me.txtKasiyerAdSoyad.Properties.MaxLength = 20
        Me.txtKasiyerAdSoyad.Size = New System.Drawing.Size(207, 20)
        Me.txtKasiyerAdSoyad.TabIndex = 2
        '
        'txtKasiyerNo
        '
        Me.txtKasiyerNo.EnterMoveNextControl = True
        Me.txtKasiyerNo.Location = New System.Drawing.Point(150, 17)
        Me.txtKasiyerNo.Name = "txtKasiyerNo"
        Me.txtKasiyerNo.Properties.MaxLength = 4
        Me.txtKasiyerNo.Size = New System.Drawing.Size(108, 20)
        Me.txtKasiyerNo.TabIndex = 1
        '
        'cmbTip
        '
        Me.cmbTip.EditValue = "X"
        Me.cmbTip.EnterMoveNextControl = True
        Me.cmbTip.Location = New System.Drawing.Point(150, 95)
        Me.cmbTip.Name = "cmbTip"
        Me.cmbTip.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbTip.Properties.Items.AddRange(New Object() {"X", "R", "Z"})
        Me.cmbTip.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbTip.Size = New System.Drawing.Size(108, 20)
        Me.cmbTip.TabIndex = 4
        '
        'LabelControl4
        '
        Me.LabelControl4.Location = New System.Drawing.Point(34, 99)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(75, 13)
        Me.LabelControl4.TabIndex = 0
        Me.LabelControl4.Text = "Kasiyer Yetkisi :"
        '
        'LabelControl3
        '
        Me.LabelControl3.Location = New System.Drawing.Point(34, 73)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(74, 13)
        Me.LabelControl3.TabIndex = 0
        Me.LabelControl3.Text = "Kasiyer Şifresi :"
        '
        'LabelControl2
        '
        Me.LabelControl2.Location = New System.Drawing.Point(34, 49)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(91, 13)
        Me.LabelControl2.TabIndex = 0
        Me.LabelControl2.Text = "Kasiyer Ad Soyad :"
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(34, 21)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(58, 13)
        Me.LabelControl1.TabIndex = 0
        Me.LabelControl1.Text = "Kasiyer No :"
        '
        'PanelControl2
        '
        Me.PanelControl2.Controls.Add(Me.GridControl1)
        Me.PanelControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelControl2.Location = New System.Drawing.Point(0, 156)
        Me.PanelControl2.Name = "PanelControl2"
        Me.PanelControl2.Size = New System.Drawing.Size(438, 294)
        Me.PanelControl2.TabIndex = 1
        '
        'GridControl1
        '
        Me.GridControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControl1.Location = New System.Drawing.Point(2, 2)
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.txtGridSifre})
        Me.GridControl1.Size = New System.Drawing.Size(434, 290)
        Me.GridControl1.TabIndex = 0
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsBehavior.Editable = False
        Me.GridView1.OptionsView.ColumnAutoWidth = False
        Me.GridView1.OptionsView.ShowGroupPanel = False
        '
        'txtGridSifre
        '
        Me.txtGridSifre.AutoHeight = False
        Me.txtGridSifre.Name = "txtGridSifre"
        Me.txtGridSifre.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        '
        'DxErrorProvider1
        '
        Me.DxErrorProvider1.ContainerControl = Me
        '
        'FrmKasiyerTanim
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(438, 450)
        Me.Controls.Add(Me.PanelControl2)
        Me.Controls.Add(Me.PanelControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmKasiyerTanim"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Kasiyer Tanıtım Kartı"
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        CType(Me.txtSifre.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKasiyerAdSoyad.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKasiyerNo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbTip.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl2.ResumeLayout(False)
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGridSifre, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DxErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PanelControl2 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents cmbTip As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents txtKasiyerAdSoyad As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtKasiyerNo As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtSifre As DevExpress.XtraEditors.TextEdit
    Friend WithEvents btnSil As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnEkle As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents DxErrorProvider1 As DevExpress.XtraEditors.DXErrorProvider.DXErrorProvider
    Friend WithEvents txtGridSifre As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents btnKasayaGonder As DevExpress.XtraEditors.SimpleButton
End Class
