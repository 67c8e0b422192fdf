''' <summary>
''' Holds TeraziTanim, a serializable record of a type code, file path, helper program and IP, whose
''' Equals treats two instances as equal whenever their Tip values match, ignoring the other three
''' properties.
''' </summary>
Module SerializeParmss

    <System.Serializable()> _
    Public Class TeraziTanim

        Public Property Tip As Byte
        Public Property DosyaYolu As String
        Public Property YardimciProgram As String
        Public Property IP As String

        Public Overrides Function Equals(ByVal obj As Object) As Boolean

            If obj Is Nothing Then Return False

            Dim tt As TeraziTanim = TryCast(obj, TeraziTanim)

            If tt Is Nothing Then Return False

            If tt.Tip = Tip Then Return True

            Return False

        End Function

    End Class

End Module
