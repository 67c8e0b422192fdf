<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_Parametre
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
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnKaydet = New DevExpress.XtraEditors.SimpleButton
        Me.btnKasalar = New DevExpress.XtraEditors.SimpleButton
        Me.btnTeraziler = New DevExpress.XtraEditors.SimpleButton
        Me.dgvAyarlar = New System.Windows.Forms.DataGridView
        Me.colKod = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colAyar = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colDeger = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.dgvEtiket = New System.Windows.Forms.DataGridView
        Me.Panel1.SuspendLayout()
        CType(Me.dgvAyarlar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvEtiket, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnKaydet)
        Me.Panel1.Controls.Add(Me.btnKasalar)
        Me.Panel1.Controls.Add(Me.btnTeraziler)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(560, 35)
        '
        'btnKaydet
        '
        Me.btnKaydet.Location = New System.Drawing.Point(6, 6)
        Me.btnKaydet.Name = "btnKaydet"
        Me.btnKaydet.Size = New System.Drawing.Size(110, 23)
        Me.btnKaydet.Text = "Kaydet"
        '
        'btnKasalar
        '
        Me.btnKasalar.Location = New System.Drawing.Point(122, 6)
        Me.btnKasalar.Name = "btnKasalar"
        Me.btnKasalar.Size = New System.Drawing.Size(110, 23)
        Me.btnKasalar.Text = "Kasa Tanımları"
        '
        'btnTeraziler
        '
        Me.btnTeraziler.Location = New System.Drawing.Point(238, 6)
        Me.btnTeraziler.Name = "btnTeraziler"
        Me.btnTeraziler.Size = New System.Drawing.Size(110, 23)
        Me.btnTeraziler.Text = "Terazi Tanımları"
        '
        'dgvAyarlar
        '
        Me.dgvAyarlar.AllowUserToAddRows = False
        Me.dgvAyarlar.AllowUserToDeleteRows = False
        Me.dgvAyarlar.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colKod, Me.colAyar, Me.colDeger})
        Me.dgvAyarlar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvAyarlar.Name = "dgvAyarlar"
        '
        'colKod
        '
        Me.colKod.HeaderText = "Kod"
        Me.colKod.Name = "colKod"
        Me.colKod.ReadOnly = True
        Me.colKod.Visible = False
        '
        'colAyar
        '
        Me.colAyar.HeaderText = "Ayar"
        Me.colAyar.Name = "colAyar"
        Me.colAyar.ReadOnly = True
        Me.colAyar.Width = 200
        '
        'colDeger
        '
        Me.colDeger.HeaderText = "Değer"
        Me.colDeger.Name = "colDeger"
        Me.colDeger.Width = 300
        '
        'dgvEtiket
        '
        Me.dgvEtiket.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.dgvEtiket.Name = "dgvEtiket"
        Me.dgvEtiket.Size = New System.Drawing.Size(560, 150)
        '
        'Frm_Parametre
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(560, 600)
        Me.Controls.Add(Me.dgvAyarlar)
        Me.Controls.Add(Me.dgvEtiket)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "Frm_Parametre"
        Me.Text = "Genel Tanımlar"
        Me.Panel1.ResumeLayout(False)
        CType(Me.dgvAyarlar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvEtiket, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnKaydet As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnKasalar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnTeraziler As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents dgvAyarlar As System.Windows.Forms.DataGridView
    Friend WithEvents colKod As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAyar As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDeger As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvEtiket As System.Windows.Forms.DataGridView
End Class
