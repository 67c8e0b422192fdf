Imports System.IO

''' <summary>
''' Under dotnet test the program folder (Application.StartupPath) is the test host's, not this
''' output folder. The files shipped beside SmartOffice.exe are copied there, as an install would.
''' </summary>
Friend Module ProgramFolder
    Private hazir As Boolean

    Public Sub Hazirla()
        If hazir Then Return
        For Each dosya In {"Ayarlar.xml", "Settings.ini", "Smartoffice.ini", Path.Combine("DATA", "SmartOffice.sql")}
            Dim hedef = Path.Combine(Application.StartupPath, dosya)
            Directory.CreateDirectory(Path.GetDirectoryName(hedef))
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, dosya), hedef, True)
        Next
        hazir = True
    End Sub
End Module
