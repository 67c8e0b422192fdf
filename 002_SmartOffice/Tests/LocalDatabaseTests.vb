Imports System.IO
Imports Mono.Data.Sqlite

' Start-up maintenance of the local database: Mdl_Main.ImportData copies DATA\IMPORT.mdb, as head office
' sends it, into DATA\SmartOffice.mdb, which is made from the shipped schema on its first open. (CompactDB
' works under the program's own folder, Application.StartupPath\DATA, which is the test host's here.)
Public Class LocalDatabaseTests
    Implements IDisposable

    Private ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "localdb-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly EskiYerel As String = Local_Database_Name
    Private ReadOnly EskiImport As String = Imported_Database_Name

    Public Sub New()
        Directory.CreateDirectory(Dir)
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "DATA", "SmartOffice.sql"), Path.Combine(Dir, "SmartOffice.sql"))
        Local_Database_Name = Dir & "\SmartOffice.mdb"
        Imported_Database_Name = Dir & "\IMPORT.mdb"
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Local_Database_Name = EskiYerel
        Imported_Database_Name = EskiImport
        Directory.Delete(Dir, True)
    End Sub

    Private Function Sql(ByVal dosya As String, ByVal komut As String) As DataTable
        Using cnn As New SqliteConnection("Data Source=" & Path.Combine(Dir, dosya) & ";Version=3")
            cnn.Open()
            Dim cmd As SqliteCommand = cnn.CreateCommand()
            cmd.CommandText = komut
            Dim dt As New DataTable
            dt.Load(cmd.ExecuteReader())
            Return dt
        End Using
    End Function

    ' An import file holding the three stock tables, with a price and a date in their own column types.
    Private Sub ImportDosyasi()
        Sql("IMPORT.mdb", "CREATE TABLE TBL_STOK (stokid INT, tarih DATETIME, stokkod TEXT(50), stokad TEXT(255), genelfiyat1 CURRENCY, SatisDursun YESNO);" &
            "CREATE TABLE TBL_BARKOD (stokid INT, barkod TEXT(50));" &
            "CREATE TABLE TBL_STOKDEPO (stokid INT, depoid INT, depofiyat1 CURRENCY);" &
            "INSERT INTO TBL_STOK VALUES (10, '2026-12-01 08:30:00', 'STK10', 'ÇİLEK', 42.75, -1), (11, '2026-12-02 00:00:00', 'STK11', 'ELMA', 9.5, 0);" &
            "INSERT INTO TBL_BARKOD VALUES (10, '0027010'), (11, '8690000000111');" &
            "INSERT INTO TBL_STOKDEPO VALUES (10, 1, 39.9)")
    End Sub

    <Fact>
    Public Sub ImportData_ReplacesTheStockTablesWithTheImportFile()
        ImportDosyasi()
        ImportData()
        Sql("SmartOffice.mdb", "INSERT INTO TBL_BARKOD (stokid, barkod) VALUES (99, 'ESKI')")

        ImportData()

        Dim stok As DataTable = Sql("SmartOffice.mdb", "SELECT stokid, tarih, stokad, genelfiyat1, SatisDursun FROM TBL_STOK ORDER BY stokid")
        Assert.Equal(2, stok.Rows.Count)
        Assert.Equal(New Date(2026, 12, 1, 8, 30, 0), stok.Rows(0)("tarih"))
        Assert.Equal("ÇİLEK", stok.Rows(0)("stokad"))
        Assert.Equal(42.75D, stok.Rows(0)("genelfiyat1"))
        Assert.Equal(True, stok.Rows(0)("SatisDursun"))
        Assert.Equal(False, stok.Rows(1)("SatisDursun"))
        Dim barkod As DataTable = Sql("SmartOffice.mdb", "SELECT barkod FROM TBL_BARKOD ORDER BY stokid")
        Assert.Equal(2, barkod.Rows.Count)
        Assert.Equal("0027010", barkod.Rows(0)(0))
        Assert.Equal(39.9D, Sql("SmartOffice.mdb", "SELECT depofiyat1 FROM TBL_STOKDEPO WHERE stokid = 10 AND depoid = 1").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub ImportData_ThatFailsPartWay_KeepsTheOldRows()
        ImportDosyasi()
        ImportData()
        ' A barcode table with a column the local table lacks fails after the stock table was emptied.
        Sql("IMPORT.mdb", "DELETE FROM TBL_STOK; DROP TABLE TBL_BARKOD; CREATE TABLE TBL_BARKOD (stokid INT, barkod TEXT(50), fazla INT);" &
            "INSERT INTO TBL_BARKOD VALUES (12, '8690000000222', 1)")

        Assert.ThrowsAny(Of Exception)(Sub() ImportData())

        Assert.Equal(2L, Sql("SmartOffice.mdb", "SELECT COUNT(*) FROM TBL_STOK").Rows(0)(0))
    End Sub

    ' The backup at start fails on a locked database while a temp file of an earlier run is left:
    ' the database stays as it is.
    <Fact>
    Public Sub CompactDB_ThatCannotBackUpTheDatabase_KeepsIt()
        Dim tmp As String = Path.Combine(Application.StartupPath, "DATA", "tmp.mdb")
        Directory.CreateDirectory(Path.GetDirectoryName(tmp))
        File.WriteAllText(tmp, "eski")
        File.WriteAllText(Local_Database_Name, "guncel")
        Try
            Using kilit As New FileStream(Local_Database_Name, FileMode.Open, FileAccess.ReadWrite, FileShare.None)
                Assert.NotEqual("", Pencereler(Nothing, AddressOf CompactDB))
            End Using
            Assert.Equal("guncel", File.ReadAllText(Local_Database_Name))
        Finally
            File.Delete(tmp)
        End Try
    End Sub
End Class
