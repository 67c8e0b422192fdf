Imports System.IO
Imports System.Reflection
Imports Mono.Data.Sqlite

''' <summary>
''' Receiving from head office into DATA\SmartOffice.mdb, in each working mode, and the unattended
''' run, through Frm_Main as the program runs them. Needs the SQL Server and web-service stand-ins.
''' </summary>
Public Class ReceiveTests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets its own folder under the temp path, named with a GUID in "N" format
    ''' (32 hex digits, no hyphens), so the import files one test writes never meet another test's
    ''' files; Dispose deletes the folder and everything in it.
    ''' </summary>
    Private ReadOnly Klasor As String = Path.Combine(Path.GetTempPath(), "receive_" & Guid.NewGuid().ToString("N"))

    ''' <summary>
    ''' xUnit creates a new instance for every test, so this runs before each one. Hazirla copies
    ''' the program folder's files only on its first call, Ayar_Oku then reads the settings from
    ''' them, and the local database is deleted so that each receive starts from no file and the row
    ''' counts asserted are those of that receive alone.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(Klasor)
        ProgramFolder.Hazirla()
        Ayar_Oku()
        If File.Exists(Local_Database_Name) Then File.Delete(Local_Database_Name)
    End Sub

    ''' <summary>
    ''' Tests here assign shared module values such as CalismaSekli, ImportsFile and ProgramTipi, so
    ''' the settings are read again and the next test starts from the files rather than from those
    ''' values.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Ayar_Oku()
        Directory.Delete(Klasor, True)
    End Sub

    ''' <summary>Frm_Main.BilgiAl(True): receive without the date dialog, as the unattended run does.</summary>
    Private Shared Sub BilgiAl()
        ' The form is created and disposed on each call. Degisim_Tarihi is reached through the
        ' type, so it is shared and is set again before every receive rather than left from an
        ' earlier test.
        Using frm As New Frm_Main()
            frm.asenkronTumBilgiAktar = True
            Frm_Main.Degisim_Tarihi = New Date(2000, 1, 1)
            ' BilgiAl is not public, so it is found by reflection; the {Boolean} type array picks
            ' the overload taking one Boolean. Invoke wraps any exception thrown inside the
            ' receive in a TargetInvocationException.
            GetType(Frm_Main).GetMethod("BilgiAl", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Boolean)}, Nothing).Invoke(frm, {True})
        End Using
    End Sub

    ''' <summary>
    ''' Opens a new SQLite connection on each call and returns the first column of the first row, or
    ''' Nothing when there is no row. The Using blocks close the connection before a test deletes
    ''' the file. SQLite returns COUNT(*) as a 64-bit integer, hence the CLng calls in the asserts.
    ''' </summary>
    Private Shared Function Yerel(sql As String) As Object
        Using cnn As New SqliteConnection("Data Source=" & Local_Database_Name)
            cnn.Open()
            Using cmd As New SqliteCommand(sql, cnn)
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' The same single-value query against SQL Server with a caller-given connection string. It is
    ''' also used for DELETE and INSERT, where the returned value is ignored.
    ''' </summary>
    Friend Shared Function Merkez(connection As String, sql As String) As Object
        Using cnn As New SqlClient.SqlConnection(connection)
            cnn.Open()
            Using cmd As New SqlClient.SqlCommand(sql, cnn)
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    <Fact>
    Public Sub Servis_WritesTheCentreDataAndLogsTheReceive()
        Dim erp = "Data Source=" & Sql_Server & ";Initial Catalog=" & Database_Name & ";User ID=sa;Password=sa"
        ' The receive log is counted before the receive, so the later assert requires exactly one
        ' new row of islem_tipi 0, whatever earlier runs left in the table.
        Dim logOnce = CInt(Merkez(erp, "SELECT COUNT(*) FROM SMARTOFFICE_AKTARIM_BILGISI WHERE islem_tipi = 0"))
        BilgiAl()
        ' The local file was deleted in the constructor, so equal counts mean every centre STOKLAR
        ' row arrived as one TBL_STOK row.
        Assert.Equal(CLng(Merkez(erp, "SELECT COUNT(*) FROM STOKLAR")), CLng(Yerel("SELECT COUNT(*) FROM TBL_STOK")))
        Assert.True(CLng(Yerel("SELECT COUNT(*) FROM TBL_BARKOD WHERE barkod = '8690000000028'")) > 0)
        Assert.Equal(logOnce + 1, CInt(Merkez(erp, "SELECT COUNT(*) FROM SMARTOFFICE_AKTARIM_BILGISI WHERE islem_tipi = 0")))
        ' The expected date has no zero padding: on day 5 of month 3 it is "5/3/" followed by the
        ' four-digit year.
        Assert.Equal(Now.Day & "/" & Now.Month & "/" & Now.Year, File.ReadAllLines(Application.StartupPath & "\lastupdate.txt")(0))
    End Sub

    <Fact>
    Public Sub GeniusOpen_ImportsTheSurePosFileAndArchivesIt()
        CalismaSekli = CalismaTipi.GeniusOpen
        ImportsFile = Path.Combine(Klasor, "URUN.TXT")
        ' Every line starts with its record type and then the product code P100; the barcode
        ' asserted below is the third field of the type 3 line.
        File.WriteAllLines(ImportsFile, {"1;P100;ELMA;;;;;;;;2;2", "2;P100", "3;P100;8680000001001;;;1;KG", "4;P100;;1;12,50"})
        BilgiAl()
        Assert.Equal(1L, CLng(Yerel("SELECT COUNT(*) FROM TBL_STOK")))
        Assert.Equal(1L, CLng(Yerel("SELECT COUNT(*) FROM TBL_BARKOD WHERE barkod = '8680000001001'")))
        ' After the import the file is renamed: Path.ChangeExtension turns URUN.TXT into URUN.old.
        Assert.False(File.Exists(ImportsFile))
        Assert.True(File.Exists(Path.ChangeExtension(ImportsFile, "old")))
    End Sub

    <Fact>
    Public Sub Dosya_ImportsTheGeniusFileThroughTheCentreDetails()
        CalismaSekli = CalismaTipi.Dosya
        ImportsFile = Path.Combine(Klasor, "GENIUS.TXT")
        ' This is a fixed-width record. "01   " is 5 characters and the code padded to 24 brings
        ' it to 29; padding to 355 puts five right-aligned 15-character fields at offsets 355 to
        ' 429, so each line is 430 characters long.
        Dim urun = ("01   " & "S002".PadRight(24)).PadRight(355) & "12,50".PadLeft(15) & "0".PadLeft(15) & "0".PadLeft(15) & "0".PadLeft(15) & "0".PadLeft(15)
        ' "02" padded to 29 starts the barcode at the same offset as the product code in the
        ' product line, with the barcode padded to 24.
        Dim barkod = "02".PadRight(29) & "8690000000028".PadRight(24)
        File.WriteAllLines(ImportsFile, {"BASLIK", urun, barkod})
        BilgiAl()
        Assert.Equal(1L, CLng(Yerel("SELECT COUNT(*) FROM TBL_STOK")))
        ' The barcode is padded in the file, so trim lets the assert hold whether or not the
        ' padding was stored.
        Assert.Equal(1L, CLng(Yerel("SELECT COUNT(*) FROM TBL_BARKOD WHERE trim(barkod) = '8690000000028'")))
        Assert.True(File.Exists(Path.ChangeExtension(ImportsFile, "old")))
    End Sub

    <Fact>
    Public Sub Unattended_RunsWhenTheStoreIsMarkedAndClearsTheMark()
        ' AKTARIM is emptied so that the one row inserted next is the only row, which lets the
        ' later SELECTs without a WHERE clause read it.
        Dim kasa = Settings.Instance.GetSqlConnKasa()
        Merkez(kasa, "DELETE FROM AKTARIM")
        ' The row asks for all data (TumBilgi = 1) with both send flags at 0, so the asserts after
        ' the run show that the run set both flags.
        Merkez(kasa, "INSERT INTO AKTARIM (MagazaNo, KasaBilgiGonder, TeraziyeBilgiGonder, TumBilgi, EtiketBasildi, Tarih) VALUES ('" & Depo_Kod & "', 0, 0, 1, 0, '2000-01-01')")
        Using frm As New Frm_Main()
            ' AsenkronKasaBilgiGonder is non-public and takes no parameters, so it is invoked with
            ' Nothing.
            GetType(Frm_Main).GetMethod("AsenkronKasaBilgiGonder", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, Nothing)
        End Using
        Assert.True(CLng(Yerel("SELECT COUNT(*) FROM TBL_STOK")) > 0)
        Assert.True(CBool(Merkez(kasa, "SELECT KasaBilgiGonder FROM AKTARIM")))
        Assert.True(CBool(Merkez(kasa, "SELECT TeraziyeBilgiGonder FROM AKTARIM")))
        ' Nothing is asked for any more: a second run does nothing.
        File.Delete(Local_Database_Name)
        ' The local file was deleted just before this run. If this run received again, the file
        ' would be created again, so its absence shows that nothing ran.
        Using frm As New Frm_Main()
            GetType(Frm_Main).GetMethod("AsenkronKasaBilgiGonder", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, Nothing)
        End Using
        Assert.False(File.Exists(Local_Database_Name))
    End Sub

    ' The web service is down: the receive fails with a message, in the background run of the
    ' "Bilgi Al" button without opening the update dialog, and the head-office file stays for the
    ' next run.
    <Fact>
    Public Sub Receive_WithoutTheService_ShowsTheErrorAndKeepsTheImportFile()
        ' Both Servis_Url and UzakServis.Url are put back in Finally, so a failing assert cannot
        ' leave later tests pointed at the unreachable address.
        Dim eskiServis As String = Servis_Url
        ' This points at port 1 on the loopback address, which the receive is expected not to
        ' reach.
        Servis_Url = "http://127.0.0.1:1/SmartOffice/Service.asmx"
        Frm_Main.Degisim_Tarihi = New Date(2000, 1, 1)
        Try
            Using frm As New Frm_Main()
                ' The worker is read from the non-public _bgworker2 field. Progress reporting is
                ' switched on before RunWorkerAsync because BackgroundWorker.ReportProgress throws
                ' when WorkerReportsProgress is False.
                Dim worker = CType(GetType(Frm_Main).GetField("_bgworker2", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frm), ComponentModel.BackgroundWorker)
                Dim acilan = Pencereler(frm, Sub()
                                                 worker.WorkerReportsProgress = True
                                                 worker.RunWorkerAsync()
                                                 ' The worker posts its completion to this thread's
                                                 ' message loop, and IsBusy only turns False when
                                                 ' that post is handled; without DoEvents the loop
                                                 ' would never end.
                                                 While worker.IsBusy
                                                     Application.DoEvents()
                                                     Threading.Thread.Sleep(50)
                                                 End While
                                             End Sub)
                ' Some window must have opened, and its title text must not be the update
                ' dialog's.
                Assert.NotEqual("", acilan)
                Assert.DoesNotContain("Merkezden Bilgi Alımı", acilan)
            End Using

            ' In the second half, a Dosya-mode file like the one in the Dosya test is received
            ' with the service still unreachable; the file must stay under its own name rather
            ' than become GENIUS.old.
            CalismaSekli = CalismaTipi.Dosya
            ImportsFile = Path.Combine(Klasor, "GENIUS.TXT")
            File.WriteAllLines(ImportsFile, {"BASLIK", ("01   " & "S002".PadRight(24)).PadRight(355) & "12,50".PadLeft(15) & "0".PadLeft(15) & "0".PadLeft(15) & "0".PadLeft(15) & "0".PadLeft(15)})
            Assert.NotEqual("", Pencereler(Nothing, AddressOf BilgiAl))
            Assert.True(File.Exists(ImportsFile))
        Finally
            Servis_Url = eskiServis
            UzakServis.Url = eskiServis
        End Try
    End Sub

    ' A product's units come from its own barcode lines, which follow its "2" line.
    <Fact>
    Public Sub GeniusOpen_GivesEachProductTheUnitsOfItsOwnBarcodes()
        CalismaSekli = CalismaTipi.GeniusOpen
        ImportsFile = Path.Combine(Klasor, "URUN.TXT")
        ' P100 has two barcode lines (KG, KOLI) and P200 has one (ADET), each following its own
        ' type 2 line.
        File.WriteAllLines(ImportsFile, {"1;P100;ELMA;;;;;;;;2;2", "2;P100", "3;P100;8680000001001;;;1;KG", "3;P100;8680000001002;;;1;KOLI",
                                         "1;P200;SU;;;;;;;;2;2", "2;P200", "3;P200;8680000002001;;;1;ADET"})
        BilgiAl()
        Assert.Equal("KG KOLI", Yerel("SELECT birim1ad || ' ' || birim2ad FROM TBL_STOK WHERE stokkod = 'P100'"))
        ' In SQLite, || with NULL gives NULL, so IFNULL turns P200's missing second unit into ""
        ' and the result is "ADET " with a trailing space.
        Assert.Equal("ADET ", Yerel("SELECT birim1ad || ' ' || IFNULL(birim2ad, '') FROM TBL_STOK WHERE stokkod = 'P200'"))
    End Sub

    ' Program type A18 MikroV15 reads the centre as MikroV12 does, in the unattended receive too.
    <Fact>
    Public Sub Unattended_ReadsAMikroV15Centre()
        ' The Dispose method's Ayar_Oku call sets ProgramTipi again from the settings for the
        ' tests that follow.
        ProgramTipi = ProgramTipleri.MikroV15
        ' Messages are closed; the update window closes itself when its import is done.
        Pencereler(Nothing, AddressOf BilgiAl, birak:=Function(x) TypeOf x Is SmartOfficeEngine.Frm_Update)
        Dim erp = "Data Source=" & Sql_Server & ";Initial Catalog=" & Database_Name & ";User ID=sa;Password=sa"
        ' As in the Servis test, every STOKLAR row must arrive in TBL_STOK.
        Assert.Equal(CLng(Merkez(erp, "SELECT COUNT(*) FROM STOKLAR")), CLng(Yerel("SELECT COUNT(*) FROM TBL_STOK")))
    End Sub
End Class
