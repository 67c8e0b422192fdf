Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite
Imports SmartOfficeEngine

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The engine's senders as SmartOffice's Frm_Main opens them, on a local database made from the
''' shipped schema (DATA\SmartOffice.sql) and filled through Frm_Update.
''' </summary>
Public Class EngineSendTests
    Implements IDisposable
    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets its own temp folder and a
    ''' freshly imported database.
    ''' </summary>
    Private ReadOnly Klasor As String = Path.Combine(Path.GetTempPath(), "engine_" & Guid.NewGuid().ToString("N"))
    Private ReadOnly Db As String

    ''' <summary>
    ''' Every column is typed Object, so any value goes in unconverted. Names are split on commas
    ''' and trimmed, and each row array must follow the column order.
    ''' </summary>
    Private Shared Function Tablo(ad As String, kolonlar As String, ParamArray satirlar()() As Object) As DataTable
        Dim dt As New DataTable(ad)
        For Each k As String In kolonlar.Split(","c)
            dt.Columns.Add(k.Trim(), GetType(Object))
        Next
        For Each r As Object() In satirlar
            dt.Rows.Add(r)
        Next
        Return dt
    End Function

    ''' <summary>
    ''' Builds a row in StokKolonlari order. The sub group code is the group plus "1", so group "01"
    ''' gives "011". f1 is the price and f2 is the price plus 1, for example 12.5 and 13.5. Both VAT
    ''' rates are 8 and the shelf life is 7.
    ''' </summary>
    Private Shared Function Stok(id As Integer, kod As String, ad As String, grup As String, birim As String, fiyat As Decimal, tarih As Date) As Object()
        Return New Object() {tarih, id, kod, ad, grup, "GRUP " & grup, grup & "1", "ALT GRUP " & grup, "R1", "REYON", fiyat, fiyat + 1, 0, 0, 0,
                             birim, 1, 1, "", 0, 0, "", 0, 0, 8, 8, "", 0, 0, 0, 0, 0, False, "Menşei Türkiye", 7}
    End Function

    ''' <summary>
    ''' The order here must match Stok's array position for position, since rows are added by index.
    ''' </summary>
    Private Const StokKolonlari As String = "sto_lastup_date, sto_RECno, sto_kod, sto_isim, san_kod, san_isim, sta_kod, sta_isim, ryn_kod, ryn_ismi, f1, f2, f3, f4, f5, " &
                                            "sto_birim1_ad, b1a, b1k, sto_birim2_ad, b2a, b2k, sto_birim3_ad, b3a, b3k, sto_toptan_vergi, sto_perakende_vergi, sto_sat_cari_kod, " &
                                            "f1doviz, f2doviz, f3doviz, f4doviz, f5doviz, SatisDursun, muhteviyat, rafOmru"
    Private Const DepoKolonlari As String = "sto_RECno, sdp_lastup_date, sdp_depo_no, f1, f2, f3, f4, f5, f1doviz, f2doviz, f3doviz, f4doviz, f5doviz"

    ''' <summary>
    ''' The database path sits in the DATA folder beside the copied schema. Only stock 101 gets a
    ''' depot row, priced 11.75. Stock 103 carries the old 2020 date, and the "27" barcodes belong
    ''' to 102 and 104.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(Path.Combine(Klasor, "DATA"))
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "DATA", "SmartOffice.sql"), Path.Combine(Klasor, "DATA", "SmartOffice.sql"))
        Db = Path.Combine(Klasor, "DATA", "SmartOffice.mdb")
        Dim yeni As New Date(2026, 1, 10), eski As New Date(2020, 1, 1)
        Dim ds As New DataSet
        ds.Tables.Add(Tablo("STOK", StokKolonlari,
                            Stok(101, "S101", "Çay Şekerli", "01", "KG", 12.5D, yeni), Stok(102, "S102", "Domates", "02", "ADET", 7.25D, yeni),
                            Stok(103, "S103", "Eski Ürün", "03", "AD", 3D, eski), Stok(104, "S104", "Biber", "02", "KG", 9D, yeni)))
        ds.Tables.Add(Tablo("BARKOD", "bar_kodu, bar_barkodtipi, bar_birimpntr, sto_RECno, bar_icerigi",
                            New Object() {"8680000000011", 0, 1, 101, 0}, New Object() {"2700123", 0, 1, 102, 1},
                            New Object() {"8690000000012", 0, 1, 103, 0}, New Object() {"2700456", 0, 1, 104, 2}))
        ds.Tables.Add(Tablo("STOKDEPO", DepoKolonlari,
                            New Object() {101, yeni, 1, 11.75D, 0, 0, 0, 0, 0, 0, 0, 0, 0}))
        ds.Tables.Add(Tablo("CARI", "id, kod, adi, grup, adres, vergidairesi, vergino, indirim, fiyatno",
                            New Object() {1, "C001", "Müşteri", "G1", "Adres", "VD", "123", 0, 1}))
        ' With Asenkron set, the import runs without user input, and ShowDialog must still return
        ' OK.
        Dim f As New Frm_Update(ds, Db, "1", "1", False)
        f.Asenkron = True
        Assert.Equal(DialogResult.OK, f.ShowDialog())
    End Sub

    ''' <summary>
    ''' Each query opens its own connection and returns the first column of the first row. COUNT
    ''' comes back as Long, which is why the tests compare with 4L.
    ''' </summary>
    Private Function Sorgu(sql As String) As Object
        Using cnn As New SqliteConnection("Data Source=" & Db & ";Version=3")
            cnn.Open()
            Using cmd As New SqliteCommand(sql, cnn)
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Deletes the whole folder recursively, including the database and every exported file.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Klasor, True)
    End Sub

    ''' <summary>
    ''' Creates the subfolder first, so sends that need an existing folder can write. The failure
    ''' tests use "yok", which is never created.
    ''' </summary>
    Private Function Klasor_(ad As String) As String
        Dim yol As String = Path.Combine(Klasor, ad)
        Directory.CreateDirectory(yol)
        Return yol
    End Function

    ' A send by hand: the choice, the date 2025-01-01, "Gönder" (tiklama times), then the result
    ' (30 s at most).
    Private Shared Sub ElleGonder(f As Form, secim As String, tarihKutusu As String, Optional tiklama As Integer = 1)
        ' Show is used instead of ShowDialog, so the test keeps control and can set the controls
        ' itself. Find with True also searches nested containers.
        f.Show()
        CType(f.Controls.Find(secim, True)(0), RadioButton).Checked = True
        CType(f.Controls.Find(tarihKutusu, True)(0), DateTimePicker).Value = New Date(2025, 1, 1)
        For i As Integer = 1 To tiklama
            CType(f.Controls.Find("Button1", True)(0), Button).PerformClick()
        Next
        Dim sinir As Date = Now.AddSeconds(30)
        ' The Genius form shows "Devam" once a run ends that leaves it open.
        While f.DialogResult <> DialogResult.OK AndAlso CType(f.Controls.Find("Button1", True)(0), Button).Text <> "Devam" AndAlso Now < sinir
            ' Pumps messages so the form's background work and completion handlers can run while
            ' the test waits.
            Application.DoEvents()
        End While
        f.Close()
    End Sub

    <Fact>
    Public Sub Update_KeepsSubGroupCodeAndNameApart()
        ' All four imported stocks start flagged for sending.
        Assert.Equal(4L, Sorgu("SELECT COUNT(*) FROM TBL_STOK WHERE kasaya_gonder = 1"))
        Assert.Equal("011", Sorgu("SELECT altgrupkod FROM TBL_STOK WHERE stokid = 101"))
        Assert.Equal("ALT GRUP 01", Sorgu("SELECT altgrupad FROM TBL_STOK WHERE stokid = 101"))
    End Sub

    ' The main group (the one whose depot prices the store sets itself): only a stock stored under
    ' it before this import keeps its depot price, and a skipped row still counts for the result.
    ' A stock new to the group gets its depot price; with no group set nothing is skipped.
    <Theory>
    <InlineData("02", "103:6.5")>
    <InlineData("", "102:6.25 103:6.5 104:6.75")>
    Public Sub Update_SkipsOnlyTheDepotPricesKeptUnderTheGroup(grup As String, depoFiyatlari As String)
        ' Leaves 103 with an empty main group code. In the empty-group case this checks that an
        ' empty stored code is not taken as a match.
        Sorgu("UPDATE TBL_STOK SET anagrupkod = '' WHERE stokid = 103")
        Dim ds As New DataSet
        ds.Tables.Add(Tablo("STOK", StokKolonlari, Stok(105, "S105", "Maydanoz", "02", "ADET", 4D, New Date(2026, 1, 11))))
        ds.Tables.Add(Tablo("STOKDEPO", DepoKolonlari, New Object() {105, New Date(2026, 1, 11), 1, 5.5D, 0, 0, 0, 0, 0, 0, 0, 0, 0},
                            New Object() {102, New Date(2026, 1, 11), 1, 6.25D, 0, 0, 0, 0, 0, 0, 0, 0, 0},
                            New Object() {103, New Date(2026, 1, 11), 1, 6.5D, 0, 0, 0, 0, 0, 0, 0, 0, 0},
                            New Object() {104, New Date(2026, 1, 11), 1, 6.75D, 0, 0, 0, 0, 0, 0, 0, 0, 0}))
        Dim f As New Frm_Update(ds, Db, "1", "1", False)
        f.anaGrupKodu = grup
        f.Asenkron = True
        Assert.Equal(DialogResult.OK, f.ShowDialog())
        Assert.Equal(5.5, CDbl(Sorgu("SELECT depofiyat1 FROM TBL_STOKDEPO WHERE stokid = 105")))
        ' Builds "id:price" pairs ordered by stokid. With group 02, stocks 102 and 104 are skipped
        ' and have no depot row, since the constructor gave one only to 101. A NULL result becomes
        ' "" through & "".
        Assert.Equal(depoFiyatlari, Sorgu("SELECT group_concat(d, ' ') FROM (SELECT stokid || ':' || depofiyat1 AS d FROM TBL_STOKDEPO WHERE stokid IN (102, 103, 104) ORDER BY stokid)") & "")
    End Sub

    ' 78-character NCR records: barcode 4-16 (weighable ones padded to 12 with an EAN check digit),
    ' group 17-20, unit 27-28 ("KG" kept), price in cents 70-78 (the depot price when positive).
    <Fact>
    Public Sub Ncr_WritesTheStockFile()
        Dim dosya As String = Path.Combine(Klasor_("ncr"), "PLU.DAT")
        Dim f As New Frm_CashSend(Db, dosya, "1")
        f.Asenkron = True
        f.TumBilgi = True
        Assert.Equal(DialogResult.OK, f.ShowDialog())
        ' Offsets below are zero-based. For example, Substring(69, 9) is characters 70 to 78.
        Dim satirlar() As String = File.ReadAllLines(dosya, Encoding.GetEncoding("ibm857"))
        Assert.Equal(4, f.GonderilenKayitSayisi)
        Assert.All(satirlar, Sub(s) Assert.Equal(78, s.Length))
        Dim cay As String = satirlar.Single(Function(s) s.Substring(3, 13) = "8680000000011")
        Assert.Equal("KG", cay.Substring(26, 2))
        ' Çay takes its depot price of 11.75 rather than f1's 12.5, giving 1175 cents. Domates has
        ' no depot row, so it takes f1's 7.25.
        Assert.Equal("000001175", cay.Substring(69, 9))
        Assert.Equal("0100", cay.Substring(16, 4))
        Assert.Equal("000000725", satirlar.Single(Function(s) s.Contains("Domates")).Substring(69, 9))
        Assert.Equal("Çay Şekerli".PadRight(20), cay.Substring(36, 20))
        ' 2700123 is padded to 270012300000. Its EAN sum is 2+21+0+0+1+6+3 = 33, so the check
        ' digit is 7.
        Assert.Contains(satirlar, Function(s) s.Substring(3, 13) = "2700123000007" AndAlso s.Substring(20, 2) = "21")
    End Sub

    <Fact>
    Public Sub Ncr_ReportsAFailedExport()
        ' The "yok" folder does not exist, so writing the file fails.
        Dim f As New Frm_CashSend(Db, Path.Combine(Klasor, "yok", "PLU.DAT"), "1")
        f.Asenkron = True
        f.TumBilgi = True
        Dim sonuc As DialogResult
        Assert.NotEqual("", Pencereler(f, Sub() sonuc = f.ShowDialog()))
        Assert.NotEqual(DialogResult.OK, sonuc)
        Assert.True(f.HataVerdi)
    End Sub

    ' A row that fails the length check (a factor above 999) fails the send, and the file is
    ' closed all the same: the next send writes it.
    <Fact>
    Public Sub Ncr_FailedSendLeavesTheFileFree()
        Dim dosya As String = Path.Combine(Klasor_("kilit"), "PLU.DAT")
        ' A factor of 1000 fails the length check on the first pass. The reset after that pass
        ' lets the second pass, on the same file, return OK.
        Sorgu("UPDATE TBL_STOK SET birim1katsayi = 1000 WHERE stokid = 102")
        For Each ikinci As Boolean In {False, True}
            Dim f As New Frm_CashSend(Db, dosya, "1")
            f.Asenkron = True
            f.TumBilgi = True
            Dim sonuc As DialogResult
            Pencereler(f, Sub() sonuc = f.ShowDialog())
            Assert.Equal(ikinci, sonuc = DialogResult.OK)
            Sorgu("UPDATE TBL_STOK SET birim1katsayi = 1 WHERE stokid = 102")
        Next
    End Sub

    ' A second click on "Gönder" while the send runs starts nothing more.
    <Theory>
    <InlineData(0)>
    <InlineData(1)>
    <InlineData(2)>
    Public Sub Send_IgnoresASecondClickWhileRunning(form As Integer)
        Dim kasa As String = Klasor_("iki")
        ' Covers the NCR, NCR ASR and Ishida scale forms. Each is clicked twice by ElleGonder.
        Dim formlar() As Func(Of Form) = {Function() New Frm_CashSend(Db, Path.Combine(kasa, "PLU.DAT"), "1"), Function() New Frm_NcrAsr_Cash_Send(Db, kasa, "1"),
                                          Function() New Frm_Scale_Send(Db, Path.Combine(kasa, "terazi.txt"), "1", Frm_Scale_Send.TeraziTip.ishida, "27")}
        Dim f As Form = formlar(form)()
        ElleGonder(f, "RadioButton1", "DateTimePicker1", 2)
        Assert.Equal(DialogResult.OK, f.DialogResult)
    End Sub

    ' Sent by hand ("Değişen Ürünler" from 2025): only the stocks exported lose their send flag.
    <Fact>
    Public Sub Ncr_MarksOnlyTheExportedStocksAsSent()
        Dim f As New Frm_CashSend(Db, Path.Combine(Klasor_("ncr2"), "PLU.DAT"), "1")
        ' Stock 103 is dated 2020, before the chosen 2025-01-01, so three stocks go out and only
        ' 103 keeps its flag.
        ElleGonder(f, "RadioButton2", "DateTimePicker1")
        Assert.Equal(3, f.GonderilenKayitSayisi)
        Assert.Equal(1L, Sorgu("SELECT COUNT(*) FROM TBL_STOK WHERE kasaya_gonder = 1"))
        Assert.Equal(1L, Sorgu("SELECT kasaya_gonder FROM TBL_STOK WHERE stokid = 103"))
    End Sub

    <Fact>
    Public Sub NcrAsr_WritesSMntPlu()
        Dim f As New Frm_NcrAsr_Cash_Send(Db, Klasor_("asr"), "1")
        f.Asenkron = True
        f.TumBilgi = True
        Assert.Equal(DialogResult.OK, f.ShowDialog())
        Dim satirlar() As String = File.ReadAllLines(Path.Combine(Klasor, "asr", "S_MNTPLU.DAT"), Encoding.GetEncoding("ibm857"))
        Assert.Equal(4, satirlar.Length)
        ' Character 70 is "3" on every line.
        Assert.All(satirlar, Sub(s) Assert.Equal("3", s.Substring(69, 1)))
        Assert.All(satirlar, Sub(s) Assert.Equal(78, s.Length))
        Assert.Equal("KG", satirlar.Single(Function(s) s.Contains("8680000000011")).Substring(26, 2))
        ' 270045600000 has the EAN sum 2+21+4+15+6 = 48, giving check digit 2.
        Assert.Contains(satirlar, Function(s) s.Substring(3, 13) = "2700456000002")
    End Sub

    ' Genius: GNDPLUF.GTF from the local rows of depot 1 that the choice selects (S101 at its depot
    ' price), then Genius OPA (the stand-in program) and degisenler.bat; the count is the records
    ' written. "Değişen Bilgiler" runs unattended, as Frm_Main opens it; the other two by hand, which
    ' also clears the send flag of the stocks sent.
    <Theory>
    <InlineData("Rd_Tum", "S101 S102 S103 S104", "")>
    <InlineData("RadioButton2", "S101 S102 S104", "S103")>
    <InlineData("RadioButton1", "S101 S102 S103", "S101 S102 S103")>
    Public Sub Genius_SendsTheDepotsLocalRowsOfTheChoice(secim As String, gonderilen As String, bekleyen As String)
        ' Stock 104's flag is cleared, so a flag-based choice leaves it out. Rd_Tum sends all
        ' four, and RadioButton2 drops the 2020-dated 103.
        Sorgu("UPDATE TBL_STOK SET kasaya_gonder = 0 WHERE stokid = 104")
        Dim opa As String = Klasor_("genius_office")
        For Each ad As String In {"geniusopa.exe", "degisenler.bat"}
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, ad), Path.Combine(opa, ad))
        Next
        Dim f As New Frm_Genius_Send(Db, Klasor_("genius"), "1", Path.Combine(opa, "geniusopa.exe"))
        ' RadioButton1 runs unattended, so no flags are cleared and S101 to S103 stay pending.
        If secim = "RadioButton1" Then
            f.Asenkron = True
            Assert.Equal(DialogResult.OK, f.ShowDialog())
        Else
            ElleGonder(f, secim, "Dte_Start")
        End If
        Assert.False(f.HataVerdi)
        ' The first line is skipped before the records are read.
        Dim kayitlar() As String = File.ReadAllLines(Path.Combine(Klasor, "genius", "GNDPLUF.GTF")).Skip(1).ToArray()
        Assert.Equal(gonderilen, String.Join(" ", kayitlar.Select(Function(s) s.Substring(58, 24).Trim()).OrderBy(Function(s) s)))
        ' Format uses the current culture on both sides, so the decimal separator matches on any
        ' locale.
        Assert.Equal(Format(11.75D, "000000.00"), kayitlar.Single(Function(s) s.Contains("S101")).Substring(112, 9))
        Assert.Equal(Format(7.25D, "000000.00"), kayitlar.Single(Function(s) s.Contains("S102")).Substring(112, 9))
        Assert.Equal(kayitlar.Length, f.GonderilenKayitSayisi)
        Dim log As String = File.ReadAllText(Path.Combine(opa, "AKTARIM.LOG"))
        Assert.Contains(kayitlar.Length & " kayit gonderildi", log)
        Assert.Contains("degisenler.ini", log)
        Assert.Equal(bekleyen, Sorgu("SELECT group_concat(stokkod, ' ') FROM (SELECT stokkod FROM TBL_STOK WHERE kasaya_gonder = 1 ORDER BY stokkod)") & "")
    End Sub

    ' Genius sent by hand ("Değişen Ürünler" from 2025): without degisenler.bat the transfer fails,
    ' no stock is marked as sent and the form does not close with OK (the caller's sign of a send);
    ' a batch file that writes more than a pipe holds is waited for.
    <Theory>
    <InlineData("", "S101 S102 S103 S104")>
    <InlineData("timeout 20 head -c 100000 /dev/zero && echo tamam >> AKTARIM.LOG", "S103")>
    Public Sub Genius_MarksSentOnlyAfterTheTransfer(bat As String, bekleyen As String)
        Dim opa As String = Klasor_("genius_office")
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "geniusopa.exe"), Path.Combine(opa, "geniusopa.exe"))
        If bat <> "" Then
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "degisenler.bat"), Path.Combine(opa, "degisenler.bat"))
            ' Replaces the batch file with a shell script with LF line endings. It writes 100000
            ' bytes to standard output, then appends "tamam" to the log.
            File.WriteAllText(Path.Combine(opa, "degisenler.bat"), "#!/bin/sh" & vbLf & bat & vbLf)
        End If
        Dim f As New Frm_Genius_Send(Db, Klasor_("genius"), "1", Path.Combine(opa, "geniusopa.exe"))
        ElleGonder(f, "RadioButton2", "Dte_Start")
        ' Without the batch file the form must not close with OK. All four stocks stay flagged,
        ' since 104 is not reset in this test.
        Assert.Equal(bat <> "", f.DialogResult = DialogResult.OK)
        Assert.Equal(bekleyen, Sorgu("SELECT group_concat(stokkod, ' ') FROM (SELECT stokkod FROM TBL_STOK WHERE kasaya_gonder = 1 ORDER BY stokkod)") & "")
        If bat <> "" Then Assert.Contains("tamam", File.ReadAllText(Path.Combine(opa, "AKTARIM.LOG")))
    End Sub

    <Fact>
    Public Sub Inter_WritesUrunDatAndTheReloadMessage()
        Dim kasa As String = Klasor_("inter")
        ' Both folders must exist beforehand, because URUN.DAT goes into POSGENEL and the message
        ' file into POSKON.
        Directory.CreateDirectory(Path.Combine(kasa, "POSGENEL"))
        Directory.CreateDirectory(Path.Combine(kasa, "POSKON"))
        Dim f As New FrmInterSend(Db, kasa, "1", 3)
        f.Asenkron = True
        f.IsCreateUrundat = True
        f.KasaNo = "3"
        f.TumBilgi = True
        Assert.Equal(DialogResult.OK, f.ShowDialog())
        Dim satirlar() As String = File.ReadAllLines(Path.Combine(kasa, "POSGENEL", "URUN.DAT"), Encoding.GetEncoding("ibm857"))
        Assert.Equal(4, f.GonderilenKayitSayisi)
        Assert.All(satirlar, Sub(s) Assert.Equal(83, s.Length))
        ' The name is upper-cased without Turkish letters. It is followed by 0000001175 (depot
        ' price 11.75) and 0000001350 (f2, 12.5 plus 1).
        Assert.Contains(satirlar, Function(s) s.StartsWith("18680000000011       CAY SEKERLI                   00000011750000001350"))
        ' The file extension is the till number 3, padded to three digits.
        Assert.Equal("107100000000000", File.ReadAllText(Path.Combine(kasa, "POSKON", "MESAJ.003")).Trim())
    End Sub

    ' Each scale format, for the two items with a "27" barcode (102 at 7.25, 104 at 9).
    <Theory>
    <InlineData(Frm_Scale_Send.TeraziTip.ishida, 1, "^2700123Domates {18}01230000072501000010070Menşei Türkiye$")>
    <InlineData(Frm_Scale_Send.TeraziTip.cas, 1, "^0123\tDomates {21}\tDomates {21}\t0725 {4}\t7  \t0   \t00123 \t27\t0  \t$")>
    <InlineData(Frm_Scale_Send.TeraziTip.caslp, 1, "^0123\tDomates {21}\tDomates {21}\t7\.?25 +\t  0\t0   \t00123 \t 0\t0  \t$")>
    <InlineData(Frm_Scale_Send.TeraziTip.caslpII, 1, "^0123\tDomates {21}\tDomates {21}\t00725 {3}\t007\t\0{4}\t00123 \t1 \t   \t$")>
    <InlineData(Frm_Scale_Send.TeraziTip.preBaskul, 2, "^WHFA00123\tB000725\tC17\tE5\tF27001230000001\tG997\tH000\tK000\tQ7400\t$")>
    <InlineData(Frm_Scale_Send.TeraziTip.Zebra, 1, "^000000002700123000000000030000000725Domates {11}0010103000000000$")>
    Public Sub Scale_WritesItsFormat(tip As Frm_Scale_Send.TeraziTip, satirBasina As Integer, ilkSatir As String)
        Dim dosya As String = Path.Combine(Klasor_("terazi"), "terazi.txt")
        Dim f As New Frm_Scale_Send(Db, dosya, "1", tip, "27")
        f.Asenkron = True
        f.TumBilgi = True
        ' Only stocks whose barcodes start with the given "27" are sent, so 102 and 104 count as
        ' two.
        Assert.Equal(DialogResult.OK, f.ShowDialog())
        Assert.False(f.HataVerdi)
        Assert.Equal(2, f.GonderilenKayitSayisi)
        ' Ishida, Zebra and preBaskul are read with the default encoding, and the other formats
        ' with ibm857.
        Dim satirlar() As String = File.ReadAllLines(dosya, If(tip = Frm_Scale_Send.TeraziTip.ishida OrElse tip = Frm_Scale_Send.TeraziTip.Zebra OrElse tip = Frm_Scale_Send.TeraziTip.preBaskul, Encoding.Default, Encoding.GetEncoding("ibm857")))
        ' preBaskul writes two lines per item, and every other format writes one.
        Assert.Equal(2 * satirBasina, satirlar.Length)
        Assert.Matches(New Regex(ilkSatir), satirlar(0))
    End Sub

    ' A scale item with neither price gets 0, not the price of the item before it.
    <Theory>
    <InlineData(Frm_Scale_Send.TeraziTip.ishida, "2700456", 36, "00000000")>
    <InlineData(Frm_Scale_Send.TeraziTip.preBaskul, "WHFA00456", 11, "000000")>
    <InlineData(Frm_Scale_Send.TeraziTip.Zebra, "000000002700456", 26, "0000000000")>
    Public Sub Scale_ItemWithoutPricesGetsZero(tip As Frm_Scale_Send.TeraziTip, satir As String, sira As Integer, fiyat As String)
        ' Stock 104 has no depot row, so clearing genelfiyat1 leaves it with no price at all.
        Sorgu("UPDATE TBL_STOK SET genelfiyat1 = NULL WHERE stokid = 104")
        Dim dosya As String = Path.Combine(Klasor_("terazi"), "terazi.txt")
        Dim f As New Frm_Scale_Send(Db, dosya, "1", tip, "27")
        f.Asenkron = True
        f.TumBilgi = True
        Assert.Equal(DialogResult.OK, f.ShowDialog())
        ' Reads the fixed-width price field at offset sira of that item's line.
        Assert.Equal(fiyat, File.ReadAllLines(dosya).Single(Function(s) s.StartsWith(satir)).Substring(sira, fiyat.Length))
    End Sub

    ' A scale send that fails (its folder is missing) is reported as failed, and the unattended
    ' form closes.
    <Theory>
    <InlineData(Frm_Scale_Send.TeraziTip.ishida)>
    <InlineData(Frm_Scale_Send.TeraziTip.preBaskul)>
    <InlineData(Frm_Scale_Send.TeraziTip.Zebra)>
    Public Sub Scale_ReportsAFailedSend(tip As Frm_Scale_Send.TeraziTip)
        ' The target folder is never created, so the write fails.
        Dim f As New Frm_Scale_Send(Db, Path.Combine(Klasor, "yok", "terazi.txt"), "1", tip, "27")
        f.Asenkron = True
        f.TumBilgi = True
        Dim sonuc As DialogResult
        Pencereler(f, Sub() sonuc = f.ShowDialog())
        Assert.NotEqual(DialogResult.OK, sonuc)
        Assert.True(f.HataVerdi)
    End Sub
End Class
