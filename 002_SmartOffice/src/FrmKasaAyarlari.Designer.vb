<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmKasaAyarlari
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.btnEkle = New DevExpress.XtraEditors.SimpleButton()
        Me.btnSil = New DevExpress.XtraEditors.SimpleButton()
        Me.labelControl11 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.txtYardimciProgram = New DevExpress.XtraEditors.ButtonEdit()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.txtStokDosyaYolu = New DevExpress.XtraEditors.ButtonEdit()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.txtSatisYolu = New DevExpress.XtraEditors.ButtonEdit()
        Me.cmbKasaTipi = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.txtKasaNo = New DevExpress.XtraEditors.TextEdit()
        Me.GroupControl2 = New DevExpress.XtraEditors.GroupControl()
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.txtYardimciProgram.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtStokDosyaYolu.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSatisYolu.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbKasaTipi.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKasaNo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl2.SuspendLayout()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 5.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 5.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.GroupControl1, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.GroupControl2, 1, 3)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 5
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 5.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 160.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 5.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 5.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(506, 414)
        Me.TableLayoutPanel1.TabIndex = 10
        '
        'GroupControl1
        '
        Me.GroupControl1.Controls.Add(Me.btnEkle)
        Me.GroupControl1.Controls.Add(Me.btnSil)
        Me.GroupControl1.Controls.Add(Me.labelControl11)
        Me.GroupControl1.Controls.Add(Me.LabelControl1)
        Me.GroupControl1.Controls.Add(Me.txtYardimciProgram)
        Me.GroupControl1.Controls.Add(Me.LabelControl3)
        Me.GroupControl1.Controls.Add(Me.txtStokDosyaYolu)
        Me.GroupControl1.Controls.Add(Me.LabelControl2)
        Me.GroupControl1.Controls.Add(Me.txtSatisYolu)
        Me.GroupControl1.Controls.Add(Me.cmbKasaTipi)
        Me.GroupControl1.Controls.Add(Me.txtKasaNo)
        Me.GroupControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupControl1.Location = New System.Drawing.Point(8, 8)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.Size = New System.Drawing.Size(490, 154)
        Me.GroupControl1.TabIndex = 0
        Me.GroupControl1.Text = "Kasa Bilgileri"
        '
        'btnEkle
        '
        Me.btnEkle.Location = New System.Drawing.Point(387, 124)
        Me.btnEkle.Name = "btnEkle"
        Me.btnEkle.Size = New System.Drawing.Size(75, 23)
        Me.btnEkle.TabIndex = 5
        Me.btnEkle.Text = "Ekle"
        '
        'btnSil
        '
        Me.btnSil.Location = New System.Drawing.Point(306, 124)
        Me.btnSil.Name = "btnSil"
        Me.btnSil.Size = New System.Drawing.Size(75, 23)
        Me.btnSil.TabIndex = 6
        Me.btnSil.Text = "Sil"
        '
        'labelControl11
        '
        Me.labelControl11.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.labelControl11.Location = New System.Drawing.Point(28, 32)
        Me.labelControl11.Name = "labelControl11"
        Me.labelControl11.Size = New System.Drawing.Size(106, 13)
        Me.labelControl11.TabIndex = 4
        Me.labelControl11.Text = "Kasa Tipi / Kasa No"
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.LabelControl1.Location = New System.Drawing.Point(28, 55)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(93, 13)
        Me.LabelControl1.TabIndex = 4
        Me.LabelControl1.Text = "Satış Dosya Yolu"
        '
        'txtYardimciProgram
        '
        Me.txtYardimciProgram.EnterMoveNextControl = True
        Me.txtYardimciProgram.Location = New System.Drawing.Point(145, 98)
        Me.txtYardimciProgram.Name = "txtYardimciProgram"
        Me.txtYardimciProgram.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.txtYardimciProgram.Size = New System.Drawing.Size(317, 20)
        Me.txtYardimciProgram.TabIndex = 4
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.LabelControl3.Location = New System.Drawing.Point(29, 102)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(101, 13)
        Me.LabelControl3.TabIndex = 4
        Me.LabelControl3.Text = "Yardımcı Program"
        '
        'txtStokDosyaYolu
        '
        Me.txtStokDosyaYolu.EnterMoveNextControl = True
        Me.txtStokDosyaYolu.Location = New System.Drawing.Point(145, 74)
        Me.txtStokDosyaYolu.Name = "txtStokDosyaYolu"
        Me.txtStokDosyaYolu.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.txtStokDosyaYolu.Size = New System.Drawing.Size(317, 20)
        Me.txtStokDosyaYolu.TabIndex = 3
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.LabelControl2.Location = New System.Drawing.Point(28, 78)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(91, 13)
        Me.LabelControl2.TabIndex = 4
        Me.LabelControl2.Text = "Stok Dosya Yolu"
        '
        'txtSatisYolu
        '
        Me.txtSatisYolu.EnterMoveNextControl = True
        Me.txtSatisYolu.Location = New System.Drawing.Point(145, 51)
        Me.txtSatisYolu.Name = "txtSatisYolu"
        Me.txtSatisYolu.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.txtSatisYolu.Size = New System.Drawing.Size(317, 20)
        Me.txtSatisYolu.TabIndex = 2
        '
        'cmbKasaTipi
        '
        Me.cmbKasaTipi.EnterMoveNextControl = True
        Me.cmbKasaTipi.Location = New System.Drawing.Point(145, 28)
        Me.cmbKasaTipi.Name = "cmbKasaTipi"
        Me.cmbKasaTipi.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbKasaTipi.Properties.Items.AddRange(New Object() {"NCR", "Genius", "Inter", "NCR ASR"})
        Me.cmbKasaTipi.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbKasaTipi.Size = New System.Drawing.Size(120, 20)
        Me.cmbKasaTipi.TabIndex = 0
        '
        'txtKasaNo
        '
        Me.txtKasaNo.EnterMoveNextControl = True
        Me.txtKasaNo.Location = New System.Drawing.Point(271, 28)
        Me.txtKasaNo.Name = "txtKasaNo"
        Me.txtKasaNo.Size = New System.Drawing.Size(110, 20)
        Me.txtKasaNo.TabIndex = 1
        '
        'GroupControl2
        '
        Me.GroupControl2.Controls.Add(Me.GridControl1)
        Me.GroupControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupControl2.Location = New System.Drawing.Point(8, 173)
        Me.GroupControl2.Name = "GroupControl2"
        Me.GroupControl2.Size = New System.Drawing.Size(490, 233)
        Me.GroupControl2.TabIndex = 1
        Me.GroupControl2.Text = "Kasa Listesi"
        '
        'GridControl1
        '
        Me.GridControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControl1.Location = New System.Drawing.Point(2, 21)
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.Size = New System.Drawing.Size(486, 210)
        Me.GridControl1.TabIndex = 0
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsBehavior.Editable = False
        Me.GridView1.OptionsView.ShowGroupPanel = False
        '
        'FrmKasaAyarlari
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(506, 414)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "FrmKasaAyarlari"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Kasa Tanımları"
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        Me.GroupControl1.PerformLayout()
        CType(Me.txtYardimciProgram.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtStokDosyaYolu.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSatisYolu.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbKasaTipi.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKasaNo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl2.ResumeLayout(False)
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents btnEkle As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnSil As DevExpress.XtraEditors.SimpleButton
    Private WithEvents labelControl11 As DevExpress.XtraEditors.LabelControl
    Private WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtStokDosyaYolu As DevExpress.XtraEditors.ButtonEdit
    Private WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtSatisYolu As DevExpress.XtraEditors.ButtonEdit
    Private WithEvents cmbKasaTipi As DevExpress.XtraEditors.ComboBoxEdit
    Private WithEvents txtKasaNo As DevExpress.XtraEditors.TextEdit
    Friend WithEvents GroupControl2 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents txtYardimciProgram As DevExpress.XtraEditors.ButtonEdit
    Private WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
End Class
