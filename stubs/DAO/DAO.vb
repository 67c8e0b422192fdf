' Stands in for DAO's DBEngine (the COM object library of Microsoft Jet) for the one call the code makes:
' CompactDatabase, here on the SQLite file behind the OleDb stand-in (stubs/OleDb).
Imports Mono.Data.Sqlite

Namespace Global.DAO

    Friend Class DBEngine
        ' Writes a compacted copy of SrcName to DstName, which must not exist yet.
        Public Sub CompactDatabase(SrcName As String, DstName As String)
            Dim kaynak As String = Global.System.Data.OleDb.JetSql.LocalPath(SrcName)
            If Not IO.File.Exists(kaynak) Then Throw New IO.FileNotFoundException("Could not find file '" & kaynak & "'.", kaynak)
            Using cnn As New SqliteConnection("Data Source=" & kaynak & ";Version=3")
                cnn.Open()
                Using cmd As SqliteCommand = cnn.CreateCommand()
                    cmd.CommandText = "VACUUM INTO @hedef"
                    cmd.Parameters.Add(New SqliteParameter("@hedef", Global.System.Data.OleDb.JetSql.LocalPath(DstName)))
                    cmd.ExecuteNonQuery()
                End Using
            End Using
        End Sub
    End Class

End Namespace
