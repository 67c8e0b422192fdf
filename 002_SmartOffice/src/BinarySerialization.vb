Imports System
Imports System.IO
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Binary
''' <summary>
''' A shared helper that cannot be instantiated. Set DosyaAdi, and optionally Path, before calling
''' Serialization or Deserialize, because both methods build the file location from that shared
''' state.
''' </summary>
Public NotInheritable Class BinarySerialization
    Shared _dosyaName As String
    Private Sub New()
    End Sub

    Public Shared Property DosyaAdi() As String
        Get
            Return _dosyaName
        End Get
        Set(value As String)
            _dosyaName = value
        End Set
    End Property
    Shared _path As String
    Public Shared Property Path() As String
        Get
            ' In VB a Nothing string compares equal to "", so an unset _path falls back to
            ' Application.StartupPath. For example, with _path "C:\data" and DosyaAdi "kasa.bin",
            ' the result is "C:\data" & "\\" & "kasa.bin".
            If _path = "" Or _path = Nothing Then
                Return Application.StartupPath & "\\" & DosyaAdi
            Else
                Return _path & "\\" & DosyaAdi
            End If
        End Get
        Set(value As String)
            _path = value
        End Set
    End Property
    
    Public Shared Sub Serialization(value As Object)
        Try
            ' FileMode.Create overwrites any existing file. Only IOException is caught and shown
            ' to the user, so serialization errors reach the caller.
            Using stream As Stream = New FileStream(Path, FileMode.Create, FileAccess.ReadWrite, FileShare.ReadWrite)
                Dim formatter As BinaryFormatter = New BinaryFormatter
                formatter.Serialize(stream, value)
            End Using
        Catch ioException As IOException
            MessageBox.Show(ioException.Message)
        End Try
    End Sub

    Public Shared Function Deserialize() As Object
        Dim retrunValue As Object = Nothing
        Try
            ' When the file is missing, Nothing is returned without a message, so callers must
            ' handle Nothing before casting the result.
            If (File.Exists(Path)) Then
                Using stream As Stream = New FileStream(Path, FileMode.Open, FileAccess.Read, FileShare.Read)
                    Dim formatter As BinaryFormatter = New BinaryFormatter
                    retrunValue = formatter.Deserialize(stream)
                End Using
            End If
        Catch ioException As IOException
            MessageBox.Show(ioException.Message)
        End Try
        Return retrunValue
    End Function
End Class
