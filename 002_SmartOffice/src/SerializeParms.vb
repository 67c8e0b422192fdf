Imports System
Module SerializeParms
    ''' <summary>
    ''' The Serializable attribute lets BinaryFormatter write and read KasaTanim objects. The
    ''' formatter stores the private fields by name, so renaming a field can stop files that were
    ''' saved earlier from loading.
    ''' </summary>
    <Serializable()> _
    Public Class KasaTanim
        Private _kasaTip As Byte
        Public Property KasaTipi As Byte
            Get
                Return _kasaTip
            End Get
            Set(value As Byte)
                _kasaTip = value
            End Set
        End Property

        Private _kasaNo As String
        Public Property KasaNo As String
            Get
                Return _kasaNo
            End Get
            Set(value As String)
                _kasaNo = value
            End Set
        End Property

        Private _satisYolu As String
        Public Property SatisYolu As String
            Get
                Return _satisYolu
            End Get
            Set(value As String)
                _satisYolu = value
            End Set
        End Property
        Private _stokYolu As String
        Public Property StokYolu As String
            Get
                Return _stokYolu
            End Get
            Set(value As String)
                _stokYolu = value
            End Set
        End Property

        Private _yardimciProgram As String
        Public Property YardimciProgram As String
            Get
                Return _yardimciProgram
            End Get
            Set(value As String)
                _yardimciProgram = value
            End Set
        End Property

        ''' <summary>
        ''' Two objects are equal when KasaNo and KasaTipi match. SatisYolu, StokYolu and
        ''' YardimciProgram are ignored.
        ''' </summary>
        Public Overrides Function Equals(obj As Object) As Boolean
            If obj Is Nothing Then
                Return (False)
            End If
            ' TryCast gives Nothing for any object that is not a KasaTanim, so comparing with
            ' another type returns False instead of throwing.
            Dim tanim As KasaTanim = TryCast(obj, KasaTanim)
            If tanim Is Nothing Then
                Return (False)
            End If
            ' VB string "=" treats Nothing and "" as equal. For example, KasaNo Nothing and KasaNo
            ' "" with the same KasaTipi 1 compare equal, as do two "01"/1 objects whose paths
            ' differ.
            If tanim.KasaNo = KasaNo And tanim.KasaTipi = KasaTipi Then
                Return True
            End If
            Return (False)
        End Function
    End Class
End Module
