''' <summary>
''' Pairs a public DataTable schema with a public StringBuilder for callers.
''' </summary>
Public Class SerializeClass
    Public schema As DataTable
    Public sb As New System.Text.StringBuilder()
End Class
