<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmTeraziAyarlari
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
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.txtIp = New DevExpress.XtraEditors.TextEdit()
        Me.bnCikar = New DevExpress.XtraEditors.SimpleButton()
        Me.btnEkle = New DevExpress.XtraEditors.SimpleButton()
        Me.txtYardimciProgram = New DevExpress.XtraEditors.ButtonEdit()
        Me.txtDosyaYolu = New DevExpress.XtraEditors.ButtonEdit()
        Me.cmbTeraziTipi = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.lblip = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridView2 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.txtIp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtYardimciProgram.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDosyaYolu.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbTeraziTipi.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 5.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 5.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.PanelControl1, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.GridControl1, 1, 2)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 5.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 130.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 5.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(494, 482)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.txtIp)
        Me.PanelControl1.Controls.Add(Me.bnCikar)
        Me.PanelControl1.Controls.Add(Me.btnEkle)
        Me.PanelControl1.Controls.Add(Me.txtYardimciProgram)
        Me.PanelControl1.Controls.Add(Me.txtDosyaYolu)
        Me.PanelControl1.Controls.Add(Me.cmbTeraziTipi)
        Me.PanelControl1.Controls.Add(Me.LabelControl3)
        Me.PanelControl1.Controls.Add(Me.LabelControl2)
        Me.PanelControl1.Controls.Add(Me.lblip)
        Me.PanelControl1.Controls.Add(Me.LabelControl1)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelControl1.Location = New System.Drawing.Point(8, 8)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(478, 124)
        Me.PanelControl1.TabIndex = 0
        '
        'txtIp
        '
        Me.txtIp.Location = New System.Drawing.Point(341, 12)
        Me.txtIp.Name = "txtIp"
        Me.txtIp.Size = New System.Drawing.Size(100, 20)
        Me.txtIp.TabIndex = 6
        Me.txtIp.Visible = False
        '
        'bnCikar
        '
        Me.bnCikar.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.bnCikar.Appearance.Options.UseFont = True
        Me.bnCikar.Location = New System.Drawing.Point(286, 90)
        Me.bnCikar.Name = "bnCikar"
        Me.bnCikar.Size = New System.Drawing.Size(75, 23)
        Me.bnCikar.TabIndex = 5
        Me.bnCikar.Text = "Çıkar"
        '
        'btnEkle
        '
        Me.btnEkle.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.btnEkle.Appearance.Options.UseFont = True
        Me.btnEkle.Location = New System.Drawing.Point(367, 90)
        Me.btnEkle.Name = "btnEkle"
        Me.btnEkle.Size = New System.Drawing.Size(75, 23)
        Me.btnEkle.TabIndex = 4
        Me.btnEkle.Text = "Ekle"
        '
        'txtYardimciProgram
        '
        Me.txtYardimciProgram.EnterMoveNextControl = True
        Me.txtYardimciProgram.Location = New System.Drawing.Point(161, 64)
        Me.txtYardimciProgram.Name = "txtYardimciProgram"
        Me.txtYardimciProgram.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.txtYardimciProgram.Size = New System.Drawing.Size(280, 20)
        Me.txtYardimciProgram.TabIndex = 3
        '
        'txtDosyaYolu
        '
        Me.txtDosyaYolu.EnterMoveNextControl = True
        Me.txtDosyaYolu.Location = New System.Drawing.Point(161, 38)
        Me.txtDosyaYolu.Name = "txtDosyaYolu"
        Me.txtDosyaYolu.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.txtDosyaYolu.Size = New System.Drawing.Size(280, 20)
        Me.txtDosyaYolu.TabIndex = 2
        '
        'cmbTeraziTipi
        '
        Me.cmbTeraziTipi.EditValue = "Ishida"
        Me.cmbTeraziTipi.EnterMoveNextControl = True
        Me.cmbTeraziTipi.Location = New System.Drawing.Point(161, 12)
        Me.cmbTeraziTipi.Name = "cmbTeraziTipi"
        Me.cmbTeraziTipi.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbTeraziTipi.Properties.Items.AddRange(New Object() {"Ishida", "Cas", "Digism80", "BiZerba", "CasLP500", "CasLPII"})
        Me.cmbTeraziTipi.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbTeraziTipi.Size = New System.Drawing.Size(123, 20)
        Me.cmbTeraziTipi.TabIndex = 1
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.LabelControl3.Location = New System.Drawing.Point(37, 68)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(101, 13)
        Me.LabelControl3.TabIndex = 0
        Me.LabelControl3.Text = "Yardımcı Program"
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.LabelControl2.Location = New System.Drawing.Point(37, 42)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(100, 13)
        Me.LabelControl2.TabIndex = 0
        Me.LabelControl2.Text = "Terazi Dosya Yolu"
        '
        'lblip
        '
        Me.lblip.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.lblip.Location = New System.Drawing.Point(306, 16)
        Me.lblip.Name = "lblip"
        Me.lblip.Size = New System.Drawing.Size(12, 13)
        Me.lblip.TabIndex = 0
        Me.lblip.Text = "İp"
        Me.lblip.Visible = False
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.LabelControl1.Location = New System.Drawing.Point(37, 16)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(58, 13)
        Me.LabelControl1.TabIndex = 0
        Me.LabelControl1.Text = "Terazi Tipi"
        '
        'GridControl1
        '
        Me.GridControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControl1.Location = New System.Drawing.Point(8, 138)
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.Size = New System.Drawing.Size(478, 336)
        Me.GridControl1.TabIndex = 1
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1, Me.GridView2})
        '
        'GridView1
        '
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsBehavior.Editable = False
        Me.GridView1.OptionsView.ShowGroupPanel = False
        '
        'GridView2
        '
        Me.GridView2.GridControl = Me.GridControl1
        Me.GridView2.Name = "GridView2"
        '
        'FrmTeraziAyarlari
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(494, 482)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "FrmTeraziAyarlari"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Terazi Ayarları"
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        CType(Me.txtIp.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtYardimciProgram.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDosyaYolu.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbTeraziTipi.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridView2 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents cmbTeraziTipi As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtYardimciProgram As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents txtDosyaYolu As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents bnCikar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnEkle As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtIp As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblip As DevExpress.XtraEditors.LabelControl
End Class
