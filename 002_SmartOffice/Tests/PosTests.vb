Imports System.IO
Imports System.Text
Imports Mono.Data.Sqlite

' The register-side jobs of SmartOffice: customers and cashiers to Inter registers, sales to head office,
' shelf labels and the store's price change, each through the form or class that Frm_Main opens, on a
' local database made from the shipped schema. Sales upload needs the web-service stand-in on 127.0.0.1:8090.
Public Class PosTests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets its own folder, so tests share no database or register files.
    ''' </summary>
    Private ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "pos-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly Mdb As String = Path.Combine(Dir, "SmartOffice.mdb")
    ''' <summary>
    ''' Code page 857 is used to build and compare the register and label files byte for byte.
    ''' </summary>
    Private Shared ReadOnly Ibm857 As Encoding = Encoding.GetEncoding("ibm857")

    Public Sub New()
        Directory.CreateDirectory(Dir)
        Dim sema As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "DATA", "SmartOffice.sql")
        ' The schema is copied beside the database under the same name with a .sql extension.
        File.Copy(sema, Path.ChangeExtension(Mdb, ".sql"))
        ' BinarySerialization.Path sends Kasa.bin and Terazi.bin into the test folder. Dispose
        ' sets it back to Nothing before the folder is deleted.
        BinarySerialization.Path = Dir
        ' Opening the label window on the empty store makes the database from the schema.
        Using f As Frm_Etiket = Etiket(New DataTable)
            f.Show()
            f.Close()
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        BinarySerialization.Path = Nothing
        Directory.Delete(Dir, True)
    End Sub

    Private Function Sql(ByVal komut As String, ParamArray degerler() As Object) As DataTable
        Using cnn As New SqliteConnection("Data Source=" & Mdb & ";Version=3")
            cnn.Open()
            Dim cmd As SqliteCommand = cnn.CreateCommand()
            cmd.CommandText = komut
            For i As Integer = 0 To degerler.Length - 1
                cmd.Parameters.Add(New SqliteParameter("@p" & i, degerler(i)))
            Next
            Dim dt As New DataTable
            dt.Load(cmd.ExecuteReader())
            Return dt
        End Using
    End Function

    ''' <summary>
    ''' The label form works on depot "1" with VAT order "0,1,8,18". It writes temp.etk and
    ''' YAZICI.PRN under Dir and sends each print twice.
    ''' </summary>
    Private Function Etiket(ByVal layout As DataTable) As Frm_Etiket
        Dim f As New Frm_Etiket
        f._Depo_No = "1"
        f.EtiketDs = layout
        f.KdvSiralamasi = "0,1,8,18"
        f.exePath = Dir
        f._Temp_etk_file_path = Path.Combine(Dir, "temp.etk")
        f._Etiket_Yol = "YAZICI.PRN"
        f._Yazdirma_Miktari = 2
        f._Database_File = Mdb
        Return f
    End Function

    ''' <summary>
    ''' Replaces Kasa.bin with exactly the given registers.
    ''' </summary>
    Private Sub Kasalar(ParamArray kasalar() As SerializeParms.KasaTanim)
        BinarySerialization.DosyaAdi = "Kasa.bin"
        BinarySerialization.Serialization(kasalar.ToList())
    End Sub

    ''' <summary>
    ''' Creates the POSGENEL and POSKON folders an Inter register is written to. Sales and stock
    ''' share one folder.
    ''' </summary>
    Private Function Inter(ByVal no As String, ByVal yol As String) As SerializeParms.KasaTanim
        Directory.CreateDirectory(Path.Combine(yol, "POSGENEL"))
        Directory.CreateDirectory(Path.Combine(yol, "POSKON"))
        Return New SerializeParms.KasaTanim With {.KasaTipi = KasaTipi.Inter, .KasaNo = no, .SatisYolu = yol, .StokYolu = yol}
    End Function

    <Fact>
    Public Sub KasaAyarlari_RefusesARegisterWithoutTypeAndKeepsTheOthers()
        Using f As New FrmKasaAyarlari
            f.Show()
            Dim kontrol = Function(ad As String) CObj(f.Controls.Find(ad, True)(0))
            kontrol("txtKasaNo").Text = "4"
            ' Adding without a register type is expected to open a message, which Pencereler
            ' closes. The second add, with type Inter, is the only one kept.
            Pencereler(f, Sub() kontrol("btnEkle").PerformClick())
            kontrol("cmbKasaTipi").SelectedIndex = KasaTipi.Inter
            kontrol("txtKasaNo").Text = "4"
            kontrol("btnEkle").PerformClick()
        End Using
        BinarySerialization.DosyaAdi = "Kasa.bin"
        Dim kasalar As List(Of SerializeParms.KasaTanim) = BinarySerialization.Deserialize()
        Assert.Equal({"4"}, kasalar.Select(Function(k) k.KasaNo).ToArray())
        ' KasaTipi is stored as a Byte, hence the CByte on the expected value.
        Assert.Equal(CByte(KasaTipi.Inter), kasalar(0).KasaTipi)
    End Sub

    <Fact>
    Public Sub CariGonder_WritesCustomerFileAndIndexesForInter()
        ' ID 7 holds code M002 and ID 12 holds M001, so ID order and code order differ in the two
        ' index files.
        Sql("INSERT INTO CARI (ID, kod, adi, adres, vergidairesi, verginumarasi, indirimorani, fiyatno) VALUES (7, 'M002', 'şule gıda', 'Çarşı 5', 'KADIKÖY', '1234567890', 5, 3)")
        Sql("INSERT INTO CARI (ID, kod, adi, adres, vergidairesi, verginumarasi, indirimorani, fiyatno) VALUES (12, 'M001', 'Ali', NULL, '', '', 0, 10)")
        Dim yol As String = Path.Combine(Dir, "kasa")
        Inter("5", yol)
        ' Kasa_Kod names the message file: "5" gives MESAJ.005.
        Kasa_Kod = "5"
        Dim cari As New KasaCariSend With {.Cnn_String = Mdb, .Path = yol, .Poskon = yol}

        Assert.Equal(2, cari.Cari_Exports())

        Dim satirlar() As String = File.ReadAllLines(Path.Combine(yol, "POSGENEL", "CARI.DAT"), Ibm857)
        Assert.Equal(2, satirlar.Length)
        ' "1" + ID 6 + code 20 + name and address 80 + tax office 15 + tax number 15 + discount 2 + price list 2 + 20.
        Assert.All(satirlar, Sub(s) Assert.Equal(161, s.Length))
        ' The name is upper-cased with Turkish letters folded ("şule gıda" becomes "SULE GIDA"),
        ' while the address stays as typed. Discount 5 and price list 3 are written as "05" and
        ' "03".
        Assert.Equal("1000007M002".PadRight(27) & "SULE GIDA Çarşı 5".PadRight(80) & "KADIKÖY".PadRight(15) & "1234567890".PadRight(15) & "05" & "03" & Space(20), satirlar(0))
        Assert.Equal("1000012", satirlar(1).Substring(0, 7))
        ' Offsets: 1+6+20+80+15+15 = 137. Characters 137 to 140 are therefore discount "00" and
        ' price list "10".
        Assert.Equal("0010", satirlar(1).Substring(137, 4))
        ' Turkish letters are written in code page 857 (Ç = 0x80, ş = 0x9F).
        Dim bytes() As Byte = File.ReadAllBytes(Path.Combine(yol, "POSGENEL", "CARI.DAT"))
        ' One byte per character: the field starts at 27, and "SULE GIDA " is 10 long, so Ç is at
        ' 37 and ş, three letters later, at 40.
        Assert.Equal(CByte(&H80), bytes(37))
        Assert.Equal(CByte(&H9F), bytes(40))

        ' Each line is the ID in six digits followed by the record number: ID 7 is record 1 and ID
        ' 12 is record 2.
        Assert.Equal({"000007000001", "000012000002"}, File.ReadAllLines(Path.Combine(yol, "POSGENEL", "CARINO.IDX")))
        ' Sorted by code, so M001 (record 2) comes before M002 (record 1).
        Assert.Equal({"M001".PadRight(20) & "000002", "M002".PadRight(20) & "000001"}, File.ReadAllLines(Path.Combine(yol, "POSGENEL", "CARIKOD.IDX")))
        Assert.Equal("108100000000000", File.ReadAllText(Path.Combine(yol, "POSKON", "MESAJ.005")).Trim())
    End Sub

    <Fact>
    Public Sub KasiyerTanim_WritesCashierFileAndSendsItToInterRegisters()
        Dim yol As String = Path.Combine(Dir, "kasa")
        ' An NCR register is listed too. Its folder must not be created, so only the Inter
        ' register receives the file.
        Kasalar(Inter("12", yol), New SerializeParms.KasaTanim With {.KasaTipi = KasaTipi.NCR, .KasaNo = "3", .SatisYolu = Path.Combine(Dir, "ncr")})
        ' KASIYER.DAT in the program folder is removed before and after, so the check reads only
        ' this run's file.
        Dim dat As String = Path.Combine(Application.StartupPath, "KASIYER.DAT")
        If File.Exists(dat) Then File.Delete(dat)
        Try
            Using f As New FrmKasiyerTanim
                f.Show()
                f.txtKasiyerNo.Text = "7"
                f.txtKasiyerAdSoyad.Text = "Şükrü Çelik"
                ' Password "42" is padded to "000042", and the chosen type "Z" closes the record.
                f.txtSifre.Text = "42"
                f.cmbTip.SelectedItem = "Z"
                f.btnEkle.PerformClick()
                f.txtKasiyerNo.Text = "12"
                f.txtKasiyerAdSoyad.Text = "ayşe"
                f.txtSifre.Text = "123456"
                f.cmbTip.SelectedItem = "X"
                f.btnEkle.PerformClick()
                Pencereler(f, Sub() f.btnKasayaGonder.PerformClick())
            End Using
            ' "1" + number 4 + name 20 (upper case, Turkish capitals folded) + password 6 + authority 1.
            Dim beklenen() As String = {"10007" & "SUKRU CELIK".PadRight(20) & "000042Z", "10012" & "AYSE".PadRight(20) & "123456X"}
            Assert.Equal(beklenen, File.ReadAllLines(dat))
            Assert.Equal(beklenen, File.ReadAllLines(Path.Combine(yol, "POSGENEL", "KASIYER.DAT")))
            ' The message file is named after register number 12.
            Assert.Equal("109000000000000", File.ReadAllText(Path.Combine(yol, "POSKON", "MESAJ.012")).Trim())
            Assert.False(Directory.Exists(Path.Combine(Dir, "ncr")))
        Finally
            File.Delete(dat)
        End Try
    End Sub

    ' Timer1's automatic send (A22): the sales window sends by itself and closes.
    <Fact>
    Public Sub SatisGonder_OnTheTimer_UploadsTheDaysInterSalesFilesToTheService()
        Dim yol As String = Path.Combine(Dir, "satis")
        Kasalar(Inter("3", yol))
        ' The file carries today's date as ddMMyy, which the timer's send picks up.
        Dim ad As String = "HR" & Date.Today.ToString("ddMMyy") & ".004"
        File.WriteAllText(Path.Combine(yol, "POSGENEL", ad), "satis 004")
        Servis_Url = "http://127.0.0.1:8090/SmartOffice/Service.asmx"
        UzakServis.Url = Servis_Url
        ' A unique remote folder per run. The trailing backslash is needed because names are
        ' appended by concatenation.
        Uzak_kasa_yol = "pos-" & Guid.NewGuid().ToString("N") & "\"
        ' Where the service keeps what it is sent.
        Dim ornek As String = UzakServis.UploadFile(Uzak_kasa_yol & "ornek.txt", {1})
        Dim hedef As String = Path.GetDirectoryName(Path.GetFullPath(ornek))
        Try
            Using f As New Frm_Main()
                ' An empty result means Pencereler had no window of its own to close.
                Assert.Equal("", Pencereler(f, Sub() GetType(Frm_Main).GetMethod("Timer1_Tick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {f, EventArgs.Empty})))
            End Using
            Assert.Equal("satis 004", File.ReadAllText(Path.Combine(hedef, ad)))
        Finally
            ' Removes the whole remote folder, sample included.
            If Directory.Exists(hedef) Then Directory.Delete(hedef, True)
        End Try
    End Sub

    ''' <summary>
    ''' Each stock gets barcode "86900" followed by its id (id 2 gives "869002"). The price goes in
    ''' as a Double, and etiket_bas marks the label as due.
    ''' </summary>
    Private Sub Stok(ByVal id As Integer, ByVal kod As String, ByVal ad As String, ByVal fiyat As Decimal, ByVal kdv As Integer, ByVal etiketBas As Integer)
        Sql("INSERT INTO TBL_STOK (stokid, stokkod, stokad, anagrupkod, birim1ad, genelfiyat1, perakendekdv, etiket_bas, kasaya_gonder) VALUES (@p0, @p1, @p2, 'MNV', 'KG', @p3, @p4, @p5, 0)", id, kod, ad, CDbl(fiyat), kdv, etiketBas)
        Sql("INSERT INTO TBL_BARKOD (stokid, barkod) VALUES (@p0, @p1)", id, "86900" & id)
    End Sub

    <Fact>
    Public Sub EtiketBasim_WritesLabelsOfDueStocksSendsThemAndClearsTheFlags()
        ' The VAT value indexes "0,1,8,18" from zero, so stock 1's value 2 prints as %8.
        Stok(1, "S1", "Elma", 10D, 2, 0)
        Stok(2, "S2", "Çilek", 20D, 12, 1)
        Stok(3, "S3", "Armut", 30D, 1, 0)
        ' Only depot 1 matches the form's depot, so stock 2's price of 99 in depot 2 is ignored.
        ' Stock 1's history row is unprinted (0) and stock 3's printed (-1).
        Sql("INSERT INTO TBL_STOKDEPO (stokid, depoid, depofiyat1) VALUES (1, '1', 12.5)")
        Sql("INSERT INTO TBL_STOKDEPO (stokid, depoid, depofiyat1) VALUES (2, '2', 99)")
        Sql("INSERT INTO TBL_HISTORY (stokid, Fiyat, yazdirildi) VALUES (1, 12.5, 0)")
        Sql("INSERT INTO TBL_HISTORY (stokid, Fiyat, yazdirildi) VALUES (3, 30, -1)")
        Dim layout As New DataTable("ETIKET")
        layout.Columns.Add("Satir")
        ' The layout's rows are repeated for each due stock, with the {…} fields filled in.
        layout.Rows.Add("A10,10,""{STOKAD}"" {BIRIM}")
        layout.Rows.Add("B{BARKOD} {FIYAT} %{KDV} {STOKKOD}")

        Using f As Frm_Etiket = Etiket(layout)
            f.Show()
            f.btnYazdir.PerformClick()
            f.Close()
        End Using

        ' Stock 1 (price changed, depot price) and stock 2 (marked, general price; 12 is not a position in
        ' the VAT list, so it is the rate itself); stock 3 was printed already.
        Dim beklenen As String = "A10,10,""Elma"" KG" & vbCrLf & "B869001 " & Format(12.5D, "0.00") & " %8 S1" & vbCrLf &
                               "A10,10,""Çilek"" KG" & vbCrLf & "B869002 " & Format(20D, "0.00") & " %12 S2" & vbCrLf
        ' temp.etk holds one copy, and YAZICI.PRN gets it twice because _Yazdirma_Miktari is 2.
        Assert.Equal(Ibm857.GetBytes(beklenen), File.ReadAllBytes(Path.Combine(Dir, "temp.etk")))
        Assert.Equal(beklenen & beklenen, File.ReadAllText(Path.Combine(Dir, "YAZICI.PRN"), Ibm857))
        ' Printing must clear both the unprinted history rows and the stock marks.
        Assert.Equal(0L, Sql("SELECT COUNT(*) FROM TBL_HISTORY WHERE yazdirildi = 0").Rows(0)(0))
        Assert.Equal(0L, Sql("SELECT COUNT(*) FROM TBL_STOK WHERE etiket_bas <> 0").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub FiyatDegistir_StoresTheNewPriceAndMarksTheLabelDue()
        Stok(1, "S1", "Elma", 10D, 2, 0)
        Stok(2, "S2", "Armut", 20D, 2, 0)
        Sql("INSERT INTO TBL_STOKDEPO (stokid, depoid, depofiyat1) VALUES (1, '1', 11)")
        Sql("INSERT INTO TBL_HISTORY (stokid, Fiyat, yazdirildi) VALUES (1, 11, -1)")
        Dim eskiDb As String = Local_Database_Name
        ' The form reads these globals. Only Local_Database_Name is put back in Finally.
        Local_Database_Name = Mdb
        ManavGrup = "MNV"
        Depo_Kod = "1"
        Try
            Using f As New FrmFiyatDegistir
                f.Show()
                Dim liste = CType(GetType(FrmFiyatDegistir).GetField("Liste", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f), List(Of FiyatDegisikligi))
                ' Old prices: 11 for stock 1 from its depot price, and 20 for stock 2 from its
                ' general price.
                Assert.Equal({11D, 20D}, liste.OrderBy(Function(x) x.StokID).Select(Function(x) x.EskiFiyat).ToArray())
                ' The rows picked from the list get their new prices, as typed into the document grid.
                Dim evrak = CType(GetType(FrmFiyatDegistir).GetField("EvrakItemList", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f), List(Of FiyatDegisikligi))
                For Each item As FiyatDegisikligi In liste
                    ' New prices become 11+1.25 = 12.25 and 20+1.25 = 21.25.
                    item.YeniFiyat = item.EskiFiyat + 1.25D
                    evrak.Insert(0, item)
                Next
                Pencereler(f, Sub() f.btnKaydet.PerformClick())
            End Using
        Finally
            Local_Database_Name = eskiDb
        End Try

        ' Stock 1 has a depot price, which changes; stock 2 has none, so its general price changes.
        Assert.Equal(12.25D, Convert.ToDecimal(Sql("SELECT depofiyat1 FROM TBL_STOKDEPO WHERE stokid = 1").Rows(0)(0)))
        ' Stock 1's general price stays 10, because only its depot price changes.
        Assert.Equal(10D, Convert.ToDecimal(Sql("SELECT genelfiyat1 FROM TBL_STOK WHERE stokid = 1").Rows(0)(0)))
        Assert.Equal(21.25D, Convert.ToDecimal(Sql("SELECT genelfiyat1 FROM TBL_STOK WHERE stokid = 2").Rows(0)(0)))
        Dim gecmis As DataTable = Sql("SELECT stokid, Fiyat, yazdirildi FROM TBL_HISTORY ORDER BY stokid")
        ' Stock 1's existing history row is updated rather than added to, so two rows remain, both
        ' unprinted.
        Assert.Equal(2, gecmis.Rows.Count)
        Assert.Equal({12.25D, 21.25D}, gecmis.Rows.Cast(Of DataRow).Select(Function(r) Convert.ToDecimal(r("Fiyat"))).ToArray())
        Assert.All(gecmis.Rows.Cast(Of DataRow), Sub(r) Assert.Equal(0L, Convert.ToInt64(r("yazdirildi"))))
    End Sub

    ' Delete on a document row: the blank entry row stays, any other row goes, whichever is deleted first.
    <Fact>
    Public Sub FiyatDegistir_DeleteRemovesTheFocusedRowAndKeepsTheBlankOne()
        Stok(1, "S1", "Elma", 10D, 2, 0)
        Dim eskiDb As String = Local_Database_Name
        Local_Database_Name = Mdb
        ManavGrup = "MNV"
        Try
            Using f As New FrmFiyatDegistir
                f.Show()
                Dim liste = CType(GetType(FrmFiyatDegistir).GetField("Liste", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f), List(Of FiyatDegisikligi))
                Dim evrak = CType(GetType(FrmFiyatDegistir).GetField("EvrakItemList", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f), List(Of FiyatDegisikligi))
                ' The document now has stock 1 at row 0 and the blank entry row at row 1.
                evrak.Insert(0, liste(0))
                f.GridControl1.RefreshDataSource()
                f.GridView1.FocusedRowHandle = 1
                ' Deleting row 1 must leave the blank row. Deleting row 0 then removes stock 1,
                ' leaving only the blank row.
                f.SatırSilToolStripMenuItem.PerformClick()
                f.GridView1.FocusedRowHandle = 0
                f.SatırSilToolStripMenuItem.PerformClick()
                Assert.True(evrak.Count = 1 AndAlso evrak(0).StokKodu = "")
            End Using
        Finally
            Local_Database_Name = eskiDb
        End Try
    End Sub

    ' The automatic scale send after the unattended receive (AKTARIM, Settings.ini) to a scale whose
    ' folder is missing: the store stays marked for the scales, with Terazi.bin and without it.
    <Fact>
    Public Sub TeraziGonder_Unattended_ThatFails_KeepsTheStoreMarkedForTheScales()
        ProgramFolder.Hazirla()
        Dim kasa = Settings.Instance.GetSqlConnKasa()
        ' Runs a scalar command on the register connection that Settings gives.
        Dim aktarim = Function(sql As String)
                          Using cnn As New SqlClient.SqlConnection(kasa), cmd As New SqlClient.SqlCommand(sql, cnn)
                              cnn.Open()
                              Return cmd.ExecuteScalar()
                          End Using
                      End Function
        Dim eskiDb As String = Local_Database_Name
        Local_Database_Name = Mdb
        Depo_Kod = "1"
        TeraziTipi = TeraziTip.cas
        ' A folder under Dir that is never created, so the scale send fails.
        Terazi_Yolu = Path.Combine(Dir, "yok", "TERAZI")
        Try
            ' First without Terazi.bin, since the folder is fresh, then with it listing the same
            ' missing path.
            For Each kayitli In {False, True}
                If kayitli Then
                    BinarySerialization.DosyaAdi = "Terazi.bin"
                    BinarySerialization.Serialization(New List(Of SerializeParmss.TeraziTanim) From {New SerializeParmss.TeraziTanim With {.Tip = TeraziTip.cas, .DosyaYolu = Terazi_Yolu}})
                End If
                aktarim("DELETE FROM AKTARIM")
                ' TeraziyeBilgiGonder is stored as 0, and the test expects it to still be 0 after
                ' the failed send.
                aktarim("INSERT INTO AKTARIM (MagazaNo, KasaBilgiGonder, TeraziyeBilgiGonder, TumBilgi, EtiketBasildi, Tarih) VALUES ('1', 1, 0, 1, 0, '2000-01-01')")
                Using f As New Frm_Main(), t As New Timer With {.Interval = 300}
                    ' The scale window stays open on an error until it is closed.
                    AddHandler t.Tick, Sub()
                                           ' Only scale windows that report an error are closed.
                                           For Each w In Application.OpenForms.OfType(Of SmartOfficeEngine.Frm_Scale_Send)().Where(Function(x) x.HataVerdi).ToList()
                                               w.Close()
                                           Next
                                       End Sub
                    t.Start()
                    ' Called as the unattended receive would, with True and today's date.
                    GetType(Frm_Main).GetMethod("AsenkronTeraziyeBilgiGonder", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {True, Date.Today})
                End Using
                Assert.False(CBool(aktarim("SELECT TeraziyeBilgiGonder FROM AKTARIM")))
            Next
        Finally
            Local_Database_Name = eskiDb
        End Try
    End Sub

    ' Kasaya Gönder as the button runs it: messages are closed and their titles returned; each register
    ' window closes itself when its send is done.
    Private Function KasayaGonder() As String
        ' birak leaves FrmInterSend windows alone. Each one closes itself, and only the other
        ' windows' titles come back.
        Using f As New Frm_Main()
            Return Pencereler(f, Sub() GetType(Frm_Main).GetMethod("btnKasayaBilgiGonder_ItemClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {Nothing, Nothing}),
                              birak:=Function(x) TypeOf x Is SmartOfficeEngine.FrmInterSend)
        End Using
    End Function

    ' The register send's log cannot reach head office: the user is told.
    <Fact>
    Public Sub KasayaGonder_WithoutTheService_ShowsTheError()
        Kasalar(Inter("3", Path.Combine(Dir, "kasa")))
        ' Port 1 on the local host is meant to refuse the connection. Both service addresses and
        ' the database name are restored in Finally.
        Dim eskiDb As String = Local_Database_Name, eskiServis As String = Servis_Url, eskiUrl As String = UzakServis.Url
        Servis_Url = "http://127.0.0.1:1/SmartOffice/Service.asmx"
        Local_Database_Name = Mdb
        Try
            ' "SmartOffice" is expected in a closed message's title.
            Assert.Contains("SmartOffice", KasayaGonder())
        Finally
            Local_Database_Name = eskiDb
            Servis_Url = eskiServis
            UzakServis.Url = eskiUrl
        End Try
    End Sub

    ' A register that cannot be sent (an Inter register numbered "K1") is shown; the next one, in the
    ' same folder, still gets the stock file and the send is logged at head office.
    <Fact>
    Public Sub KasayaGonder_ARegisterThatFails_IsShownAndTheNextIsSentAndLogged()
        Dim yol As String = Path.Combine(Dir, "kasa")
        ' K1 and 3 share one folder, so URUN.DAT and MESAJ.003 show that register 3 was sent after
        ' K1.
        Kasalar(Inter("K1", yol), Inter("3", yol))
        ProgramFolder.Hazirla()
        Ayar_Oku()
        Dim eskiDb As String = Local_Database_Name
        Local_Database_Name = Mdb
        Dim erp As String = "Data Source=" & Sql_Server & ";Initial Catalog=" & Database_Name & ";User ID=sa;Password=sa"
        ' Counts head office's log rows with islem_tipi 1 before and after. The send must add
        ' exactly one.
        Dim kayitlar = Function() CInt(ReceiveTests.Merkez(erp, "SELECT COUNT(*) FROM SMARTOFFICE_AKTARIM_BILGISI WHERE islem_tipi = 1"))
        Dim once As Integer = kayitlar()
        Try
            Assert.Contains("SmartOffice", KasayaGonder())
            Assert.True(File.Exists(Path.Combine(yol, "POSGENEL", "URUN.DAT")))
            Assert.True(File.Exists(Path.Combine(yol, "POSKON", "MESAJ.003")))
            Assert.Equal(once + 1, kayitlar())
        Finally
            Local_Database_Name = eskiDb
            ' Rereads the settings that Ayar_Oku loaded for this test.
            Ayar_Oku()
        End Try
    End Sub
End Class
