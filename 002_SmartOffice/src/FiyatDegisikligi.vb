''' <summary>
''' Holds one stock item's price change: its identifiers, name, unit, and old and new Decimal
''' prices. Two records count as equal when barcode and stock code match, so collection lookups that
''' use Equals find an item whatever its prices.
''' </summary>
Public Class FiyatDegisikligi

    Private _stokID As String
    Private _barkod As String
    Private _stokKodu As String
    Private _stokAdi As String
    Private _Birim As String
    ''' <summary>
    ''' Prices before and after the change; Decimal keeps money values exact.
    ''' </summary>
    Private _eskiFiyat As Decimal
    Private _yeniFiyat As Decimal

    Public Property StokID() As Integer
        Get
            Return _stokID
        End Get
        Set(ByVal value As Integer)
            _stokID = value
        End Set
    End Property
    Public Property Barkod() As String
        Get
            Return _barkod
        End Get
        Set(ByVal value As String)
            _barkod = value
        End Set
    End Property
    Public Property StokKodu() As String
        Get
            Return _stokKodu
        End Get
        Set(ByVal value As String)
            _stokKodu = value
        End Set
    End Property
    Public Property StokAdi() As String
        Get
            Return _stokAdi
        End Get
        Set(ByVal value As String)
            _stokAdi = value
        End Set
    End Property
    Public Property Birim() As String
        Get
            Return _Birim
        End Get
        Set(ByVal value As String)
            _Birim = value
        End Set
    End Property
    Public Property EskiFiyat() As Decimal
        Get
            Return _eskiFiyat
        End Get
        Set(ByVal value As Decimal)
            _eskiFiyat = value
        End Set
    End Property
    Public Property YeniFiyat() As Decimal
        Get
            Return _yeniFiyat
        End Get
        Set(ByVal value As Decimal)
            _yeniFiyat = value
        End Set
    End Property

    ''' <summary>
    ''' Only Barkod and StokKodu are compared: records with prices 10 and 12 for the same barcode
    ''' and code are equal.
    ''' </summary>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean

        If obj Is Nothing Then Return False
        Dim details As FiyatDegisikligi = obj
        If details Is Nothing Then Return False
        ' Visual Basic string "=" treats Nothing and an empty string as equal, so an unset barcode
        ' matches an empty one.
        If (details.Barkod = Barkod And details.StokKodu = StokKodu) Then Return True
        Return False


    End Function

End Class
