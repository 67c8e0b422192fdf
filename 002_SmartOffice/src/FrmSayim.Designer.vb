<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSayim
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSayim))
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl
        Me.btnOnceki = New DevExpress.XtraEditors.SimpleButton
        Me.btnKaydet = New DevExpress.XtraEditors.SimpleButton
        Me.PanelControl2 = New DevExpress.XtraEditors.PanelControl
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.btnUrun = New DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit
        Me.GridView2 = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.btnExcelAktar = New DevExpress.XtraEditors.SimpleButton
        Me.btnYazdir = New DevExpress.XtraEditors.SimpleButton
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl2.SuspendLayout()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnUrun, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.btnYazdir)
        Me.PanelControl1.Controls.Add(Me.btnExcelAktar)
        Me.PanelControl1.Controls.Add(Me.btnOnceki)
        Me.PanelControl1.Controls.Add(Me.btnKaydet)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelControl1.Location = New System.Drawing.Point(0, 628)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(932, 49)
        Me.PanelControl1.TabIndex = 0
        '
        'btnOnceki
        '
        Me.btnOnceki.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.btnOnceki.Appearance.Options.UseFont = True
        Me.btnOnceki.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnOnceki.Image = CType(resources.GetObject("btnOnceki.Image"), System.Drawing.Image)
        Me.btnOnceki.Location = New System.Drawing.Point(699, 2)
        Me.btnOnceki.Name = "btnOnceki"
        Me.btnOnceki.Size = New System.Drawing.Size(144, 45)
        Me.btnOnceki.TabIndex = 1
        Me.btnOnceki.Text = "Sayım Dosyası Aç"
        '
        'btnKaydet
        '
        Me.btnKaydet.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.btnKaydet.Appearance.Options.UseFont = True
        Me.btnKaydet.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnKaydet.Image = CType(resources.GetObject("btnKaydet.Image"), System.Drawing.Image)
        Me.btnKaydet.Location = New System.Drawing.Point(843, 2)
        Me.btnKaydet.Name = "btnKaydet"
        Me.btnKaydet.Size = New System.Drawing.Size(87, 45)
        Me.btnKaydet.TabIndex = 0
        Me.btnKaydet.Text = "Kaydet"
        '
        'PanelControl2
        '
        Me.PanelControl2.Controls.Add(Me.GridControl1)
        Me.PanelControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelControl2.Location = New System.Drawing.Point(0, 0)
        Me.PanelControl2.Name = "PanelControl2"
        Me.PanelControl2.Size = New System.Drawing.Size(932, 628)
        Me.PanelControl2.TabIndex = 1
        '
        'GridControl1
        '
        Me.GridControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControl1.Location = New System.Drawing.Point(2, 2)
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.btnUrun})
        Me.GridControl1.Size = New System.Drawing.Size(928, 624)
        Me.GridControl1.TabIndex = 0
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1, Me.GridView2})
        '
        'GridView1
        '
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsView.ShowGroupPanel = False
        '
        'btnUrun
        '
        Me.btnUrun.AutoHeight = False
        Me.btnUrun.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.btnUrun.Name = "btnUrun"
        '
        'GridView2
        '
        Me.GridView2.GridControl = Me.GridControl1
        Me.GridView2.Name = "GridView2"
        '
        'btnExcelAktar
        '
        Me.btnExcelAktar.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.btnExcelAktar.Appearance.Options.UseFont = True
        Me.btnExcelAktar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnExcelAktar.Image = CType(resources.GetObject("btnExcelAktar.Image"), System.Drawing.Image)
        Me.btnExcelAktar.Location = New System.Drawing.Point(571, 2)
        Me.btnExcelAktar.Name = "btnExcelAktar"
        Me.btnExcelAktar.Size = New System.Drawing.Size(128, 45)
        Me.btnExcelAktar.TabIndex = 2
        Me.btnExcelAktar.Text = "Excele Aktar"
        '
        'btnYazdir
        '
        Me.btnYazdir.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.btnYazdir.Appearance.Options.UseFont = True
        Me.btnYazdir.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnYazdir.Image = CType(resources.GetObject("btnYazdir.Image"), System.Drawing.Image)
        Me.btnYazdir.Location = New System.Drawing.Point(472, 2)
        Me.btnYazdir.Name = "btnYazdir"
        Me.btnYazdir.Size = New System.Drawing.Size(99, 45)
        Me.btnYazdir.TabIndex = 3
        Me.btnYazdir.Text = "Yazdır"
        '
        'FrmSayim
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(932, 677)
        Me.Controls.Add(Me.PanelControl2)
        Me.Controls.Add(Me.PanelControl1)
        Me.Name = "FrmSayim"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sayım Giriş Kartı"
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl2.ResumeLayout(False)
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnUrun, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PanelControl2 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridView2 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents btnKaydet As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnUrun As DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit
    Friend WithEvents btnOnceki As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnExcelAktar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnYazdir As DevExpress.XtraEditors.SimpleButton
End Class
