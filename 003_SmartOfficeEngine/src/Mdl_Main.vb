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
End Module
