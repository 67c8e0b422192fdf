' Lets a user edit the print layout for one document type in an embedded FastReport designer and
' save it back to disk. The caller sets FormType before the form loads. Load then resolves the
' layout path with RaporYolu and opens that file, or a blank report. It registers an empty
' PrintItem as the "Invoice" data source, so its fields and nested HareketSatiri lines show in the
' designer's data tree, and passes the report to the designer control. The designer's save command
' is sent to cmd_Save, which works out the same path again from FormType.
Imports System.ComponentModel
Imports FastReport
Imports FastReport.Data
Imports FastReport.Design
Imports System.Windows.Forms
Imports System.IO

Public Class FrmDizayn

    ''' <summary>
    ''' Only Load and cmd_Save read this, so it must be set before the form is shown; changing it
    ''' afterwards makes a save target a different file from the one that was opened.
    ''' </summary>
    Private _formType As EvrakTipi
    Public Property FormType() As EvrakTipi
        Get
            Return _formType
        End Get
        Set(ByVal value As EvrakTipi)
            _formType = value
        End Set
    End Property

    ''' <summary>
    ''' Hooking CustomAction on the designer's save command makes FastReport run cmd_Save in place
    ''' of its own save handling, so the layout goes to the per-type path.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        AddHandler DesignerControl1.cmdSave.CustomAction, AddressOf cmd_Save

    End Sub

    ''' <summary>
    ''' Each document type maps to its own .repx file in the application folder: the layout that
    ''' this form opens and saves, and that the order form prints with. For a type not listed, the
    ''' path stays the folder itself, File.Exists is false for it, and a blank report opens.
    ''' </summary>
    Friend Shared Function RaporYolu(ByVal tip As EvrakTipi) As String
        Dim reportPath As String = Application.StartupPath

        ' VB string literals have no escape sequences, so each branch appends two backslash
        ' characters; Windows path handling reads the doubled separator as one.
        If tip = EvrakTipi.BayiSiparis Then
            reportPath += "\\Bayi.repx"
        ElseIf tip = EvrakTipi.BayiIadeSiparis Then
            reportPath += "\\BayiIadeSiparis.repx"
        ElseIf tip = EvrakTipi.SubeSiparis Then
            reportPath += "\\Sube.repx"
        ElseIf tip = EvrakTipi.DepoSevkIade Then
            reportPath += "\\DepoSevkIade.repx"
        ElseIf tip = EvrakTipi.AlisIrsaliyesi Then
            reportPath += "\\AlisIrsaliyesi.repx"
        ElseIf tip = EvrakTipi.AlisIadeIrsaliyesi Then
            reportPath += "\\AlisIadeIrsaliyesi.repx"
        ElseIf tip = EvrakTipi.SatisIrsaliyesi Then
            reportPath += "\\SatisIrsaliyesi.repx"
        End If
        Return reportPath
    End Function

    Private Sub FrmDizayn_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim rapor As Report
        Dim reportPath As String = RaporYolu(FormType)

        If File.Exists(reportPath) Then

            rapor = Report.FromFile(reportPath)

        Else

            rapor = New Report()

        End If

        If rapor IsNot Nothing Then

            ' A single empty PrintItem gives the designer only the schema: its public properties
            ' become columns, and the nested Lines list becomes a child source.
            Dim bs As BindingSource = New BindingSource
            bs.DataSource = New PrintItem
            ' The third argument limits how many levels of nested properties are turned into data
            ' sources; Lines sits one level below the root.
            rapor.RegisterData(bs, "Invoice", 10)
            ' Registered sources start out disabled and are not listed or usable in the designer
            ' until they are enabled.
            rapor.GetDataSource("Invoice").Enabled = True

            ' Without this, a blank report has no file name; setting it ties the report to the
            ' per-type path it will be saved under.
            rapor.FileName = reportPath
            DesignerControl1.Report = rapor
            DesignerControl1.RefreshLayout()
        End If

    End Sub

    ''' <summary>
    ''' Saves the layout to the file it was opened from.
    ''' </summary>
    Private Sub cmd_Save(sender As Object, e As EventArgs)
        ' The path is worked out again from FormType, so it matches the file Load opened while
        ' FormType is unchanged; a missing file is created.
        DesignerControl1.Report.Save(RaporYolu(Me.FormType))
    End Sub

End Class

''' <summary>
''' This is the shape of the data the layouts bind to; the DisplayName values are exposed through
''' the component model as the captions of the source and its columns.
''' </summary>
<DisplayName("Siparis")>
Public Class PrintItem
    Private _tarih As Date
    <DisplayName("Evrak Tarihi")>
    Public Property Tarih() As Date
        Get
            Return _tarih
        End Get
        Set(ByVal value As Date)
            _tarih = value
        End Set
    End Property

    Private _sorumlulukMerkezi As String
    <DisplayName("Sorumluluk Merkezi")>
    Public Property SorumlulukMerkezi() As String
        Get
            Return _sorumlulukMerkezi
        End Get
        Set(ByVal value As String)
            _sorumlulukMerkezi = value
        End Set
    End Property

    Private _kaynakDepo As String
    <DisplayName("Kaynak Depo")>
    Public Property KaynakDepo() As String
        Get
            Return _kaynakDepo
        End Get
        Set(ByVal value As String)
            _kaynakDepo = value
        End Set
    End Property

    Private _hedefDepo As String
    <DisplayName("Hedef Depo")>
    Public Property HedefDepo() As String
        Get
            Return _hedefDepo
        End Get
        Set(ByVal value As String)
            _hedefDepo = value
        End Set
    End Property

    Private _cariKodu As String
    <DisplayName("Müşteri Kodu")>
    Public Property CariKodu() As String
        Get
            Return _cariKodu
        End Get
        Set(ByVal value As String)
            _cariKodu = value
        End Set
    End Property

    Private _cariUnvani As String
    <DisplayName("Müşteri Ünvanı")>
    Public Property CariUnvani() As String
        Get
            Return _cariUnvani
        End Get
        Set(ByVal value As String)
            _cariUnvani = value
        End Set
    End Property

    Private _seri As String
    <DisplayName("Evrak Seri")>
    Public Property Seri() As String
        Get
            Return _seri
        End Get
        Set(ByVal value As String)
            _seri = value
        End Set
    End Property

    Private _sira As Integer
    <DisplayName("Evrak Sıra")>
    Public Property Sira() As Integer
        Get
            Return _sira
        End Get
        Set(ByVal value As Integer)
            _sira = value
        End Set
    End Property

    ''' <summary>
    ''' Unlike its neighbours it has no DisplayName, so it is exposed under its property name,
    ''' SiparisIsmiYazan, which differs from its field name.
    ''' </summary>
    Private _siparisiYazanIsmi As String
    Public Property SiparisIsmiYazan() As String
        Get
            Return _siparisiYazanIsmi
        End Get
        Set(ByVal value As String)
            _siparisiYazanIsmi = value
        End Set
    End Property

    ''' <summary>
    ''' Being list-typed, it is registered as a child source of "Invoice" whose rows are
    ''' HareketSatiri items; in the empty PrintItem it is Nothing, and the schema comes from its
    ''' type.
    ''' </summary>
    Private _hareketLines As BindingList(Of HareketSatiri)
    <DisplayName("Hareket Bilgileri")>
    Public Property Lines() As BindingList(Of HareketSatiri)
        Get
            Return _hareketLines
        End Get
        Set(ByVal value As BindingList(Of HareketSatiri))
            _hareketLines = value
        End Set
    End Property


End Class

''' <summary>
''' One line of a document; its properties form the columns of the nested Lines source.
''' </summary>
<DisplayName("Hareket Satırları")>
Public Class HareketSatiri

    Private _barkod As String
    <DisplayName("Barkod")>
    Public Property Barkodu() As String
        Get
            Return _barkod
        End Get
        Set(ByVal value As String)
            _barkod = value
        End Set
    End Property

    Private _stokKodu As String
    <DisplayName("Ürün Kodu")>
    Public Property StokKodu() As String
        Get
            Return _stokKodu
        End Get
        Set(ByVal value As String)
            _stokKodu = value
        End Set
    End Property

    Private _stokAdi As String
    <DisplayName("Ürün Adı")>
    Public Property StokAdi() As String
        Get
            Return _stokAdi
        End Get
        Set(ByVal value As String)
            _stokAdi = value
        End Set
    End Property

    Private _aciklama As String
    <DisplayName("Açıklama Satırı")>
    Public Property Aciklama() As String
        Get
            Return _aciklama
        End Get
        Set(ByVal value As String)
            _aciklama = value
        End Set
    End Property

    Private _birim As String
    <DisplayName("Birim")>
    Public Property Birim() As String
        Get
            Return _birim
        End Get
        Set(ByVal value As String)
            _birim = value
        End Set
    End Property

    Private _miktar As Decimal
    <DisplayName("Miktar")>
    Public Property Miktar() As Decimal
        Get
            Return _miktar
        End Get
        Set(ByVal value As Decimal)
            _miktar = value
        End Set
    End Property

    Private _netAgirlik As Decimal
    <DisplayName("Net Ağırlık")>
    Public Property NetAgirlik() As Decimal
        Get
            Return _netAgirlik
        End Get
        Set(ByVal value As Decimal)
            _netAgirlik = value
        End Set
    End Property


End Class
