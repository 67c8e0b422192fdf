<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDizayn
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmDizayn))
        Me.DesignerControl1 = New FastReport.Design.StandardDesigner.DesignerControl()
        CType(Me.DesignerControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DesignerControl1
        '
        Me.DesignerControl1.AskSave = True
        Me.DesignerControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DesignerControl1.LayoutState = resources.GetString("DesignerControl1.LayoutState")
        Me.DesignerControl1.Location = New System.Drawing.Point(0, 0)
        Me.DesignerControl1.Name = "DesignerControl1"
        Me.DesignerControl1.Size = New System.Drawing.Size(710, 570)
        Me.DesignerControl1.TabIndex = 0
        Me.DesignerControl1.UIStyle = CType(4, FastReport.Utils.UIStyle)
        '
        'FrmDizayn
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(710, 570)
        Me.Controls.Add(Me.DesignerControl1)
        Me.Name = "FrmDizayn"
        Me.Text = "FrmDizayn"
        CType(Me.DesignerControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DesignerControl1 As FastReport.Design.StandardDesigner.DesignerControl
End Class
