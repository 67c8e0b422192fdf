' Partial class of a DevExpress XtraForm holding its toolbar button fields, shared and
' per-instance state, two background workers, construction and disposal. The constructor builds
' the controls through InitializeComponent, and Dispose releases the component container before
' the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Frm_Main
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods attach to these bar items through Handles clauses.
    ''' </summary>
    Friend WithEvents btnBayiSiparisHeader As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents btnSubeSiparisHeader As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents btnIadeIrsaliyeHeader As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents btnDepoSevkIadeHeader As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents btnSubeSiparisDizayn As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnBayiSiparisDizayn As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnSatisAktarim As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnCariGonder As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents btnKasiyer As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents btnFiyatDegisiklik As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents btnToptanIrsaliye As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents btnSatisIrsaliyesi As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents btnAlisIadeIrsaliyesi As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents btnBayiIadeSiparis As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnDepoSevkIadePrint As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnAlisIrsaliyesiPrint As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnAlisIadeIrsaliyesiPrint As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnSatisIrsaliyesiPrint As DevExpress.XtraBars.BarButtonItem

    ''' <summary>
    ''' Shared, so one value is seen by every instance of this form.
    ''' </summary>
    Public Shared Degisim_Tarihi As Date
    ''' <summary>
    ''' Created as the object is built, before the constructor body runs.
    ''' </summary>
    Private WithEvents bgworker As New System.ComponentModel.BackgroundWorker
    Private WithEvents bgworker2 As New System.ComponentModel.BackgroundWorker
    Public asenkronTumBilgiAktar As Boolean = False
    Public devamEt As Boolean = False
    ''' <summary>
    ''' Each form instance starts with its own empty DataSet.
    ''' </summary>
    Dim dsx As New DataSet

    ''' <summary>
    ''' InitializeComponent must run before any control field is used, because it creates and wires
    ''' them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Disposing only when true skips this on finalizer calls, and the Nothing check covers a
        ' form with no designer components.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
End Class
