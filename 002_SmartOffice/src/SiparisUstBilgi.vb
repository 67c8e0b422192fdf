''' <summary>
''' Holds a set of flags, codes, names, numbers and a date, and keeps one derived flag,
''' EksikGirisVarmi, current. Eleven setters call EqualsValue after storing their value, so the flag
''' is recomputed from DepoNo, HedefDepo, MusteriKodu and Sira in whatever order they are assigned.
''' OzelSiparis, SiparisiOlusturaninAdi, SrmMerkezIsmi and IsIade do not call it. Two getters
''' replace a missing value with a default on first read.
''' </summary>
<Serializable()> _
Public Class SiparisUstBilgi
    Private _ozelSiparis As Boolean
    Public Property OzelSiparis() As Boolean
        Get
            Return _ozelSiparis
        End Get
        Set(ByVal value As Boolean)
            _ozelSiparis = value
        End Set
    End Property

    Private _siparisiOlusturaninAdi As String
    Public Property SiparisiOlusturaninAdi() As String
        Get
            Return _siparisiOlusturaninAdi
        End Get
        Set(ByVal value As String)
            _siparisiOlusturaninAdi = value
        End Set
    End Property


    Private _srmMerkez As String
    Public Property SrmMerkez() As String
        Get
            Return _srmMerkez
        End Get
        Set(ByVal value As String)
            _srmMerkez = value
            ' Recomputes the flag even though SrmMerkez is not one of its inputs. The other
            ' setters whose fields EqualsValue does not read behave the same way.
            EqualsValue()
        End Set
    End Property

    Private _srmMerkezIsmi As String
    Public Property SrmMerkezIsmi() As String
        Get
            Return _srmMerkezIsmi
        End Get
        Set(ByVal value As String)
            _srmMerkezIsmi = value
        End Set
    End Property

    Private _evrakTarihi As DateTime
    Public Property EvrakTarihi() As DateTime
        Get
            Return _evrakTarihi
        End Get
        Set(ByVal value As DateTime)
            _evrakTarihi = value
            EqualsValue()
        End Set
    End Property

    Private _seri As String
    Public Property Seri() As String
        Get
            ' VB's = treats Nothing and an empty string alike, so an unset series is stored as an
            ' empty string on first read and the getter never returns Nothing.
            If _seri = Nothing Then
                _seri = ""
            End If
            Return _seri
        End Get
        Set(ByVal value As String)
            _seri = value
            EqualsValue()
        End Set
    End Property


    Private _sira As Integer
    Public Property Sira() As Integer
        Get
            Return _sira
        End Get
        Set(ByVal value As Integer)
            _sira = value
            EqualsValue()
        End Set
    End Property

    Private _belgeNo As String
    Public Property BelgeNo() As String
        Get
            Return _belgeNo
        End Get
        Set(ByVal value As String)
            _belgeNo = value
            EqualsValue()
        End Set
    End Property


    Private _musteriKodu As String
    Public Property MusteriKodu() As String
        Get
            Return _musteriKodu
        End Get
        Set(ByVal value As String)
            _musteriKodu = value
            EqualsValue()
        End Set
    End Property

    Private _musteriAdi As String
    Public Property MusteriAdi() As String
        Get
            Return _musteriAdi
        End Get
        Set(ByVal value As String)
            _musteriAdi = value
            EqualsValue()
        End Set
    End Property

    Private _musteriSatisFk As String
    Public Property MusteriSatisFk() As String
        Get
            ' The same comparison catches both Nothing and empty, so an unset or cleared value
            ' reads as 0 and is stored that way until a later set replaces it.
            If _musteriSatisFk = "" Then _musteriSatisFk = "0"

            Return _musteriSatisFk
        End Get
        Set(ByVal value As String)
            _musteriSatisFk = value
            EqualsValue()
        End Set
    End Property

    Private _depoNo As Integer
    Public Property DepoNo() As Integer
        Get
            Return _depoNo
        End Get
        Set(ByVal value As Integer)
            _depoNo = value
            EqualsValue()
        End Set
    End Property

    Private _hedefDepo As Integer
    Public Property HedefDepo() As Integer
        Get
            Return _hedefDepo
        End Get
        Set(ByVal value As Integer)
            _hedefDepo = value
            EqualsValue()
        End Set
    End Property

    Private _siparisGun As Integer
    Public Property SiparisGun() As Integer
        Get
            Return _siparisGun
        End Get
        Set(ByVal value As Integer)
            _siparisGun = value
            EqualsValue()
        End Set
    End Property

    Private _eksikGirisVarmi As Boolean
    Public Property EksikGirisVarmi() As Boolean
        Get
            Return _eksikGirisVarmi
        End Get
        Set(ByVal value As Boolean)
            ' Can be set directly, but the next setter that calls EqualsValue overwrites it with
            ' the computed value.
            _eksikGirisVarmi = value
        End Set
    End Property

    Private _iade As Boolean
    Public Property IsIade() As Boolean
        Get
            Return _iade
        End Get
        Set(ByVal value As Boolean)
            _iade = value
        End Set
    End Property

    ''' <summary>
    ''' Sets the flag when DepoNo is positive, MusteriKodu is non-empty, Sira is positive and DepoNo
    ''' differs from HedefDepo. For example, DepoNo 1, HedefDepo 2, MusteriKodu M1 and Sira 5 give
    ''' True; setting HedefDepo to 1 then gives False.
    ''' </summary>
    Public Sub EqualsValue()
        ' And evaluates every operand. Comparing a Nothing MusteriKodu with an empty string is a
        ' VB string comparison, which yields False without throwing.
        If DepoNo > 0 And (MusteriKodu IsNot Nothing And MusteriKodu <> "") And Sira > 0 And DepoNo <> HedefDepo Then
            EksikGirisVarmi = True
        Else
            EksikGirisVarmi = False
        End If
    End Sub


End Class
