' Holds one line item: a line number, stock and barcode strings, Decimal quantities and prices,
' byte codes and a note. Equality uses only the line number, stock code and barcode. Both price
' setters round to two decimals, and Tutar is recomputed from quantity and unit price on each
' read, so it cannot drift from them. The import lets the setters call Round without
' qualification.
Imports System.Math

''' <summary>
''' Serializable covers all backing fields, including the rounded prices. Tutar has no field and is
''' rebuilt from the restored values.
''' </summary>
<Serializable()> _
Public Class SiparisHareketBilgi


    ''' <summary>
    ''' Two lines are equal when Barkod, StokKodu and Satir all match; quantities, prices and the
    ''' other fields are ignored. VB string comparison treats Nothing as empty, so a missing code
    ''' equals an empty one.
    ''' </summary>
    Public Overloads Overrides Function Equals(ByVal obj As Object) As Boolean
        If obj Is Nothing Then Return False
        Dim other As SiparisHareketBilgi = DirectCast(obj, SiparisHareketBilgi)
        If other Is Nothing Then
            Return False
        Else
            If other.Barkod = Me.Barkod And other.StokKodu = Me.StokKodu And other.Satir = Me.Satir Then
                Return True
            Else
                Return False
            End If
        End If
    End Function

    Private _satir As Integer
    Public Property Satir() As Integer
        Get
            Return _satir
        End Get
        Set(ByVal value As Integer)
            _satir = value
        End Set
    End Property

    Private _stokKodu As String
    Public Property StokKodu() As String
        Get
            Return _stokKodu
        End Get
        Set(ByVal value As String)
            _stokKodu = value
        End Set
    End Property

    Private _stokAdi As String
    Public Property StokAdi() As String
        Get
            Return _stokAdi
        End Get
        Set(ByVal value As String)
            _stokAdi = value
        End Set
    End Property

    Private _barkod As String
    Public Property Barkod() As String
        Get
            Return _barkod
        End Get
        Set(ByVal value As String)
            _barkod = value
        End Set
    End Property

    Private _satisMiktari As Decimal
    Public Property SatisMiktari() As Decimal
        Get
            Return _satisMiktari
        End Get
        Set(ByVal value As Decimal)
            _satisMiktari = value
        End Set
    End Property

    Private _depoMiktari As Decimal
    Public Property DepoMiktari() As Decimal
        Get
            Return _depoMiktari
        End Get
        Set(ByVal value As Decimal)
            _depoMiktari = value
        End Set
    End Property


    Private _miktar As Decimal
    Public Property Miktar() As Decimal
        Get
            Return _miktar
        End Get
        Set(ByVal value As Decimal)
            _miktar = value
        End Set
    End Property

    Private _birim As String
    Public Property Birim() As String
        Get
            Return _birim
        End Get
        Set(ByVal value As String)
            _birim = value
        End Set
    End Property

    Private _birmFiyat As Decimal
    Public Property BirimFiyat() As Decimal
        Get
            Return _birmFiyat
        End Get
        Set(ByVal value As Decimal)
            ' Stored rounded to two places with Decimal's default banker's rounding, so 1.335
            ' becomes 1.34 and 1.345 also becomes 1.34.
            _birmFiyat = Round(value, 2)
        End Set
    End Property

    Private _kdvDahilFiyat As Decimal
    Public Property KdvDahilFiyat() As Decimal
        Get
            Return _kdvDahilFiyat
        End Get
        Set(ByVal value As Decimal)
            ' Rounded the same way but independently of BirimFiyat; nothing here derives one price
            ' from the other.
            _kdvDahilFiyat = Round(value, 2)
        End Set
    End Property

    ''' <summary>
    ''' Uses the already rounded BirimFiyat and rounds the product to even again. For example,
    ''' Miktar 2.5 times BirimFiyat 1.25 is 3.125, which becomes 3.12.
    ''' </summary>
    Public ReadOnly Property Tutar() As Decimal
        Get
            Return Math.Round(Me.Miktar * Me.BirimFiyat, 2)
        End Get
    End Property


    Private _katSayi As Decimal
    Public Property Katsayi() As Decimal
        Get
            Return _katSayi
        End Get
        Set(ByVal value As Decimal)
            ' Only the sign is dropped, so -2 is stored as 2 and the property never returns a
            ' negative value.
            If value < 0 Then
                value = value * -1
            End If
            _katSayi = value
        End Set
    End Property

    Private _netAgirlik As Decimal
    Public Property NetAgirlik() As Decimal
        Get
            Return _netAgirlik
        End Get
        Set(ByVal value As Decimal)
            _netAgirlik = value
        End Set
    End Property

    Private _kdvOran As Decimal
    Public Property KdvOran() As Decimal
        Get
            Return _kdvOran
        End Get
        Set(ByVal value As Decimal)
            _kdvOran = value
        End Set
    End Property

    Private _birimpntr As Byte
    Public Property BirimPntr() As Byte
        Get
            Return _birimpntr
        End Get
        Set(ByVal value As Byte)
            _birimpntr = value
        End Set
    End Property

    Private _envanter As Decimal
    Public Property Envanter() As Decimal
        Get
            Return _envanter
        End Get
        Set(ByVal value As Decimal)
            _envanter = value
        End Set
    End Property

    Private _kdvNo As Byte
    Public Property KdvNo() As Byte
        Get
            Return _kdvNo
        End Get
        Set(ByVal value As Byte)
            _kdvNo = value
        End Set
    End Property

    Private _fiyatListeNo As Integer
    ''' <summary>
    ''' Only this Byte setter writes the Integer field, so reading it back as a Byte stays within 0
    ''' to 255.
    ''' </summary>
    Public Property FiyatListeNo() As Byte
        Get
            Return _fiyatListeNo
        End Get
        Set(ByVal value As Byte)
            _fiyatListeNo = value
        End Set
    End Property

    Private _aciklama As String
    Public Property Aciklama() As String
        Get
            Return _aciklama
        End Get
        Set(ByVal value As String)
            _aciklama = value
        End Set
    End Property

End Class
