Imports System.Data.OleDb

''' <summary>
''' The engine's shared values: every form's constructor sets them before its work starts.
''' </summary>
Friend Module Mdl_Main
    Public Cnn_String As String
    Public Database_File As String
    Public Merkez_Depo_Kodu As String

    ''' <summary>
    ''' Appends the EAN check digit (SmartOfficeMerkez's KasaBilgiGonder.CreateChecksum).
    ''' </summary>
    Public Function CreateChecksum(ByVal ean As String) As String
        Return New SmartOfficeMerkez.KasaBilgiGonder().CreateChecksum(ean)
    End Function

    ''' <summary>
    ''' Clears kasaya_gonder on the stocks whose barcodes (column barkod) were sent to a register.
    ''' </summary>
    Public Sub Gonderildi(ByVal Tbl As DataTable)

        Dim bagla As New OleDbConnection(Cnn_String)
        Dim komut As OleDbCommand

        bagla.Open()
        komut = New OleDbCommand
        komut.Connection = bagla
        komut.CommandText = "UPDATE TBL_STOK SET TBL_STOK.kasaya_gonder = 0 WHERE stokid IN (SELECT stokid FROM TBL_BARKOD WHERE barkod = @barkod)"
        komut.Parameters.Add("@barkod", OleDbType.VarChar)
        For Each satir As DataRow In Tbl.Rows
            komut.Parameters("@barkod").Value = satir("barkod")
            komut.ExecuteNonQuery()
        Next

        bagla.Close()

    End Sub
End Module
