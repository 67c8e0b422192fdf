Imports System.IO

''' <summary>
''' Looks for a file by name on every ready drive; each match's full path is a row of the
''' returned table (column 0). tumDizinler also searches the subfolders.
''' </summary>
Public Class Cls_File_Search
    Public Function Dosya_Bul(ByVal dosyaAdi As String, ByVal tumDizinler As Boolean) As DataTable
        Dim Dt As New DataTable
        Dt.Columns.Add("Yol", GetType(String))
        For Each surucu As DriveInfo In DriveInfo.GetDrives()
            If surucu.IsReady Then Ara(surucu.RootDirectory.FullName, dosyaAdi, tumDizinler, Dt)
        Next
        Return Dt
    End Function

    Private Sub Ara(ByVal dizin As String, ByVal dosyaAdi As String, ByVal altDizinler As Boolean, ByVal Dt As DataTable)
        Try
            For Each dosya As String In Directory.GetFiles(dizin, dosyaAdi)
                Dt.Rows.Add(dosya)
            Next
            If altDizinler Then
                For Each altDizin As String In Directory.GetDirectories(dizin)
                    Ara(altDizin, dosyaAdi, True, Dt)
                Next
            End If
        Catch ex As Exception
            ' A folder that cannot be read is skipped.
        End Try
    End Sub
End Class
