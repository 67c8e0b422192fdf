''' <summary>
''' Holds one cashier's record, treats records with matching numbers as equal, and renders it as a
''' fixed-width line.
''' </summary>
Public Class KasiyerBilgisi
    Public Property KasiyerNo As String
    Public Property AdiSoyadi As String
    Public Property Sifre As String
    Public Property Yetki As String

    Public Overrides Function Equals(obj As Object) As Boolean
        If obj Is Nothing Then Return False
        Dim py As KasiyerBilgisi = TryCast(obj, KasiyerBilgisi)

        If py Is Nothing Then Return False
        ' Only the number is compared, so differing names or passwords still match.
        If py.KasiyerNo = Me.KasiyerNo Then Return True

        Return False
    End Function

    Public Overrides Function ToString() As String
        ' Padding never truncates; number "7" becomes "0007". A Nothing property throws here.
        Return String.Format("1{0}{1}{2}{3}", KasiyerNo.PadLeft(4, "0"c), AdiSoyadi.PadRight(20, " "c), Sifre.PadLeft(6, "0"c), Yetki)
    End Function
End Class
