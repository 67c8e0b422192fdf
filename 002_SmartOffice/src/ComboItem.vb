''' <summary>
''' Pairs a key string with a display string. ToString returns only Value, so a list control that
''' shows items through ToString displays Value while Key stays on the selected object.
''' </summary>
Public Class ComboItem
    Public Sub New(ByVal key As String, ByVal value As String)
        Me.Key = key
        Me.Value = value
    End Sub

    Private _key As String
    Public Property Key() As String
        Get
            Return _key
        End Get
        Set(ByVal value As String)
            _key = value
        End Set
    End Property
    Private _value As String
    Public Property Value() As String
        Get
            Return _value
        End Get
        Set(ByVal value As String)
            _value = value
        End Set
    End Property

    Public Overloads Overrides Function ToString() As String
        Return Value
    End Function
End Class
