' Imports a prepared DataSet of price history, stock, barcode, stock-depot and customer tables
' into a local Jet database, with a progress bar tracking the work. The constructor stores the
' DataSet, builds the connection string and immediately replaces the stored exchange rates. The
' button click, or Load when Asenkron is set, totals the row counts and starts the
' BackgroundWorker. On the worker thread the history pass runs first, then four numbered steps
' write stock, barcode, stock-depot and customer rows, mostly by deleting the matching local row
' and inserting a fresh one. Every handled row adds one to prgpercent, and the completion handler
' and FormClosed turn the outcome into the dialog result; step 2 reads ids collected by step 0, so
' the steps must keep their order.
Imports System.IO
Imports System.Globalization
Imports System.ComponentModel

Public Class Frm_Update
    ''' <summary>
    ''' Source tables looked up by name: KURLAR, HISTORY, STOK, BARKOD, STOKDEPO and CARI. Any
    ''' import table may be absent; its pass is then skipped and adds nothing to the progress total.
    ''' </summary>
    Dim WorkData As New DataSet
    ''' <summary>
    ''' Shared connection used by the history pass and by GetStokBilgi and Insert_Row, which rely on
    ''' V10_History_Update having opened it. V10_Start declares its own local connection with the
    ''' same name, so the steps never touch this field.
    ''' </summary>
    Dim Db_Cnn As New OleDb.OleDbConnection
    ''' <summary>
    ''' Runs dowork on a thread-pool thread. Its ProgressChanged and RunWorkerCompleted events are
    ''' raised on the UI thread, so only those handlers touch the progress bar and the label.
    ''' </summary>
    Public WithEvents bgworker As New BackgroundWorker
    ''' <summary>
    ''' Set by worker_complete when the worker ends with an exception; FormClosed then returns
    ''' Abort.
    ''' </summary>
    Public HataVerdi As Boolean = False
    ''' <summary>
    ''' Read by the main-group checks in steps 0 and 2. An empty value turns off both checks.
    ''' </summary>
    Public anaGrupKodu As String = ""
    ''' <summary>
    ''' Becomes True only after the worker finishes without an error. Together with a full bar and
    ''' no error flag, FormClosed needs it to return OK.
    ''' </summary>
    Dim Tamamlandi As Boolean = False

    ''' <summary>
    ''' Exchange rates for currency types 1 to 5, taken from rows 0 to 4, column 1 of KURLAR in the
    ''' constructor. They stay 0 when KURLAR is absent, so DovizTLCevir would then turn any foreign
    ''' price into 0.
    ''' </summary>
    Dim Doviz1Kur As Decimal
    Dim Doviz2Kur As Decimal
    Dim Doviz3Kur As Decimal
    Dim Doviz4Kur As Decimal
    Dim Doviz5Kur As Decimal

    ''' <summary>
    ''' Backing field of Asenkron. When it is True the import starts on Load and the form closes
    ''' itself after a successful run.
    ''' </summary>
    Dim _asenkron As Boolean
    ''' <summary>
    ''' Receives the ids of STOK rows that step 0 skips because the stock already exists locally
    ''' under anaGrupKodu.
    ''' </summary>
    Private stokIdList As New List(Of Integer)
    ''' <summary>
    ''' Collects the ids of stock rows written in step 0, whose depot rows step 2 always imports.
    ''' </summary>
    Private yazilanStokIdleri As New HashSet(Of Integer)

    ''' <summary>
    ''' Running count of handled rows across every pass, sent with each ReportProgress call. It is
    ''' reset to 0 when the worker completes.
    ''' </summary>
    Private prgpercent As Integer = 0
    ''' <summary>
    ''' Sum of the row counts of the five import tables, computed in the button click. The bar
    ''' maximum is this value minus one.
    ''' </summary>
    Private prgmax As Integer = 0

    ''' <summary>
    ''' String-typed wrapper over the Boolean field. Each get and set goes through VB's
    ''' String/Boolean conversion, so an assigned text must convert to a Boolean, such as "True" or
    ''' "False".
    ''' </summary>
    Public Property Asenkron As String
        Get
            Return _asenkron
        End Get
        Set(value As String)
            _asenkron = value
        End Set
    End Property

    ''' <summary>
    ''' Worker entry point. It runs the history pass first, then the four import steps in order. Any
    ''' exception not caught inside them ends the work and reaches worker_complete as e.Error.
    ''' </summary>
    Private Sub dowork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgworker.DoWork
        StartImports(0, 0)
        StartImports(0, 1)
    End Sub

    Private Sub bgworker_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgworker.ProgressChanged
        ' An exception while updating the controls is swallowed, so a progress update never
        ' interrupts the import.
        Try
            ' The last row reports prgmax while the bar maximum is prgmax - 1, so the value is
            ' clamped. Example: with 5 rows in total the maximum is 4; the fifth report of 5 sets
            ' the bar to 4.
            If e.ProgressPercentage > ProgressBar1.Maximum Then
                ProgressBar1.Value = ProgressBar1.Maximum
            Else
                ProgressBar1.Value = e.ProgressPercentage
            End If

            ' Shows the clamped value against prgmax - 1, so both sides read the same, for example
            ' 4/4, once every row is done.
            Label1.Text = "Aktarım devam ediyor... " & ProgressBar1.Value & "/" & prgmax - 1

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Runs on the UI thread after dowork returns or throws. On success it marks the import
    ''' complete and, in Asenkron mode, closes the form, which runs the FormClosed result logic. On
    ''' failure it flags the error and leaves the form open with a red message.
    ''' </summary>
    Private Sub worker_complete(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgworker.RunWorkerCompleted
        If e.Error Is Nothing Then
            Label1.Text = "Aktarım Tamamlandı."
            ' The counters are reset in both branches, so a later run would count from zero.
            prgmax = 0
            prgpercent = 0
            Tamamlandi = True
            ' An Asenkron form closes by itself only on success; after an error it stays open to
            ' show the message.
            If Asenkron Then
                Me.Close()
            End If

        Else
            HataVerdi = True
            Label1.Text = "Aktarılamadı Hata oluştu.Yeniden deneyiniz !"
            Label1.BackColor = Color.Red
            prgmax = 0
            prgpercent = 0
        End If

    End Sub

    ''' <summary>
    ''' Dispatches by program number and operation number, and only program 0 is handled. Operation
    ''' 0 is the history comparison. Operation 1 runs steps 0 to 3 in order, and step 2 depends on
    ''' that order because it reads the ids that step 0 wrote.
    ''' </summary>
    Private Sub StartImports(ByVal programid As Integer, ByVal islemid As Integer)
        Select Case programid
            Case 0
                Select Case islemid
                    Case 0
                        V10_History_Update()
                    Case 1
                        V10_Start(0)
                        V10_Start(1)
                        V10_Start(2)
                        V10_Start(3)
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Receives the data to import and the database path, picks the depot code from the checkbox,
    ''' and, when KURLAR is present, writes its rates to the database at once, before the form is
    ''' shown. KURLAR must then have at least five rows whose second column converts to Decimal;
    ''' otherwise reading Rows(4) or the conversion throws here.
    ''' </summary>
    Public Sub New(ByVal ds As DataSet, ByVal Db_file As String, ByVal depokod As String, ByVal halk_depo As String, ByVal halkgunu As Boolean)
        ' This call is required by the designer.
        InitializeComponent()
        WorkData = ds
        Database_File = Db_file
        ' The checkbox mirrors halkgunu and decides whether halk_depo or depokod becomes
        ' Merkez_Depo_Kodu.
        CheckBox1.Checked = halkgunu
        If CheckBox1.Checked Then
            Merkez_Depo_Kodu = halk_depo
        Else
            Merkez_Depo_Kodu = depokod
        End If

        ' Every connection opened in this form, including those on the worker thread, is built
        ' from this string.
        Cnn_String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Db_file
        If WorkData.Tables.Contains("KURLAR") Then
            Doviz1Kur = WorkData.Tables("KURLAR").Rows(0)(1)
            Doviz2Kur = WorkData.Tables("KURLAR").Rows(1)(1)
            Doviz3Kur = WorkData.Tables("KURLAR").Rows(2)(1)
            Doviz4Kur = WorkData.Tables("KURLAR").Rows(3)(1)
            Doviz5Kur = WorkData.Tables("KURLAR").Rows(4)(1)
            ' Must follow the five reads above, because DovizAktar writes the rate fields they
            ' fill.
            DovizAktar()
        End If
    End Sub


    ''' <summary>
    ''' Converts a price of currency type 1 to 5 into local currency by multiplying it by that
    ''' type's rate. Any other type, including 0, returns the price unchanged. Example: type 2,
    ''' price 10 and Doviz2Kur 30 give 300.
    ''' </summary>
    Private Function DovizTLCevir(dovizTip As Integer, dovizFiyati As Decimal) As Decimal
        Select Case dovizTip
            Case 1 ' euro
                Return dovizFiyati * Doviz1Kur
            Case 2 ' dolar
                Return dovizFiyati * Doviz2Kur
            Case 3 ' sterlin
                Return dovizFiyati * Doviz3Kur
            Case 4
                Return dovizFiyati * Doviz4Kur
            Case 5
                Return dovizFiyati * Doviz5Kur
            Case Else
                Return dovizFiyati
        End Select
    End Function

    '<Stok Fiyat Güncelleme>
    Private Sub V10_History_Update()
        ' Compares each HISTORY row with the locally stored stock. When the name or any compared
        ' price differs, or the stock is not found, it appends a history entry and marks the stock
        ' for sending. It runs on the worker thread, opens the shared Db_Cnn for GetStokBilgi and
        ' Insert_Row, and reports one progress step per row.
        If WorkData.Tables.Contains("HISTORY") Then

            Db_Cnn.ConnectionString = Cnn_String
            Db_Cnn.Open()

            ' The date and time start at Now and are declared outside the loop, so a null date or
            ' time keeps the value from the previous row.
            Dim tarih1 As Date = Now
            Dim tarih2 As Date = Now
            Dim tarihOzel As Date = Now
            Dim stokad As String = ""
            Dim masterIskontoFiyat As Decimal = 0
            Dim f2_fiyat As Decimal = 0
            Dim f4_fiyat As Decimal = 0

            Dim StokId As String
            Dim f1Doviz As Integer
            For s = 0 To WorkData.Tables("HISTORY").Rows.Count - 1
                StokId = WorkData.Tables("HISTORY").Rows(s)("sto_RECno") 'merkez ile sube stok recno eşit olmak zorunda
                stokad = WorkData.Tables("HISTORY").Rows(s)("sto_isim")
                If Not WorkData.Tables("HISTORY").Rows(s)("sto_lastup_date") Is DBNull.Value Then
                    tarih1 = WorkData.Tables("HISTORY").Rows(s)("sto_lastup_date")
                End If

                ' When the table has no time column, the clock time is taken from the date value
                ' itself.
                If WorkData.Tables("HISTORY").Columns.Contains("sto_lastup_time") Then
                    If Not WorkData.Tables("HISTORY").Rows(s)("sto_lastup_time") Is DBNull.Value Then
                        tarih2 = WorkData.Tables("HISTORY").Rows(s)("sto_lastup_time")
                    End If
                Else
                    tarih2 = tarih1
                End If

                ' Combines the day of tarih1 with the clock time of tarih2. Example: a date value
                ' of day D at midnight and a time value of 14:30:05 give day D at 14:30:05.
                tarihOzel = New Date(tarih1.Year, tarih1.Month, tarih1.Day, tarih2.Hour, tarih2.Minute, tarih2.Second)

                ' f1 to f5 and f1doviz are read without DBNull checks, so a null in any of them
                ' throws and ends the whole worker run as failed.
                Dim f1 As Decimal = WorkData.Tables("HISTORY").Rows(s)("f1")
                Dim perakendeFiyat As Decimal = WorkData.Tables("HISTORY").Rows(s)("f2")
                masterIskontoFiyat = WorkData.Tables("HISTORY").Rows(s)("f3")
                f2_fiyat = WorkData.Tables("HISTORY").Rows(s)("f4")
                f4_fiyat = WorkData.Tables("HISTORY").Rows(s)("f5")
                f1Doviz = WorkData.Tables("HISTORY").Rows(s)("f1doviz")
                ' Only f1 is converted to local currency; the other prices are compared as stored.
                ' Example: f1 = 10 in type 1 with Doviz1Kur 35 becomes 350.
                If f1Doviz > 0 Then
                    f1 = DovizTLCevir(f1Doviz, f1)
                End If

                ' A discount price equal to the converted base price counts as no discount and is
                ' replaced by the retail price. Example: f1 10, f2 12 and f3 10 give 12, which
                ' then equals f2, so the second branch runs.
                If masterIskontoFiyat = f1 Then
                    masterIskontoFiyat = perakendeFiyat
                End If

                ' Both branches pass the converted f1 as the base price to GetStokBilgi, and the
                ' history row stores only that f1.
                If Not masterIskontoFiyat = perakendeFiyat Then
                    If GetStokBilgi(StokId, stokad, f1, masterIskontoFiyat, f2_fiyat, f4_fiyat) Then
                        Insert_Row(tarihOzel, StokId, f1)
                    End If
                Else
                    If GetStokBilgi(StokId, stokad, f1, perakendeFiyat, f2_fiyat, f4_fiyat) Then
                        Insert_Row(tarihOzel, StokId, f1)
                    End If
                End If


                ' One step per HISTORY row, matching how the button click counts HISTORY into
                ' prgmax.
                prgpercent += 1
                bgworker.ReportProgress(prgpercent)
            Next

            Db_Cnn.Close()
        End If
    End Sub

    ''' <summary>
    ''' Runs the saved query Q_StokBilgi with the stock id as a positional parameter. Returns True
    ''' when no row comes back, or when the name, column 1 or any of columns 3, 4 or 5 differs from
    ''' the given values. Null stored prices count as 0, so a null equals an incoming 0. Db_Cnn must
    ''' already be open.
    ''' </summary>
    Private Function GetStokBilgi(ByVal stokid As Integer, ByVal stokad As String, fiyat As Decimal, depoFiyat As Decimal, fiyat2 As Decimal, depoFiyat2 As Decimal) As Boolean
        Dim Olustur As New OleDb.OleDbCommand
        Olustur.Connection = Db_Cnn
        Olustur.CommandText = "SELECT * FROM Q_StokBilgi"
        Olustur.Parameters.Add("@stok", OleDb.OleDbType.Integer).Value = stokid
        Olustur.ExecuteNonQuery()
        Dim Stoklar As New OleDb.OleDbDataAdapter(Olustur)
        Dim St_dt As New DataTable
        Stoklar.Fill(St_dt)
        Dim Stok_Ad As String
        Dim Stok_Fiyat As Decimal = 0
        Dim Stok_Fiyat2 As Decimal = 0
        Dim Stok_Fiyat4 As Decimal = 0
        Dim Stok_Fiyat5 As Decimal = 0

        Dim Farkli As Boolean = False

        ' Only the first returned row is compared.
        If St_dt.Rows.Count > 0 Then
            Stok_Ad = St_dt.Rows(0).Item(0)
            Stok_Fiyat = St_dt.Rows(0).Item(1)
            If Not St_dt.Rows(0).Item(3) Is DBNull.Value Then
                Stok_Fiyat2 = St_dt.Rows(0).Item(3)
            Else
                Stok_Fiyat2 = 0
            End If

            If Not St_dt.Rows(0).Item(4) Is DBNull.Value Then
                Stok_Fiyat4 = St_dt.Rows(0).Item(4)
            Else
                Stok_Fiyat4 = 0
            End If
            If Not St_dt.Rows(0).Item(5) Is DBNull.Value Then
                Stok_Fiyat5 = St_dt.Rows(0).Item(5)
            Else
                Stok_Fiyat5 = 0
            End If

            ' Each comparison can only set the flag, so the result is True if at least one of the
            ' five values differs. Example: same name and prices except column 4 stored as 5
            ' against an incoming 6 returns True.
            If Not Stok_Ad = stokad Then
                Farkli = True
            End If
            If Not Stok_Fiyat = fiyat Then
                Farkli = True
            End If
            If Not Stok_Fiyat2 = depoFiyat Then
                Farkli = True
            End If
            If Not Stok_Fiyat4 = fiyat2 Then
                Farkli = True
            End If
            If Not Stok_Fiyat5 = depoFiyat2 Then
                Farkli = True
            End If
        Else
            Farkli = True
        End If
        Return Farkli
    End Function

    ''' <summary>
    ''' Appends a history entry with the combined date, the stock id and the local-currency price,
    ''' then sets kasaya_gonder to 1 on that stock in TBL_STOK. One command object serves both
    ''' statements. Its parameters are cleared before the update because OleDb binds them by
    ''' position, and the first old value would otherwise fill the update's single placeholder.
    ''' </summary>
    Private Sub Insert_Row(ByVal tarih As DateTime, ByVal stokid As String, ByVal fiyat As Decimal)
        Dim Olustur As New OleDb.OleDbCommand
        Olustur.Connection = Db_Cnn
        Olustur.CommandText = "INSERT INTO TBL_HISTORY (Tarih,stokid,Fiyat) VALUES (@A,@B,@C)"
        Olustur.Parameters.Add("@A", OleDb.OleDbType.Date).Value = tarih
        Olustur.Parameters.Add("@B", OleDb.OleDbType.Integer).Value = stokid
        Olustur.Parameters.Add("@C", OleDb.OleDbType.Decimal).Value = fiyat
        Olustur.ExecuteNonQuery()
        Olustur.Parameters.Clear()

        Olustur.CommandText = "update TBL_STOK set kasaya_gonder=1 where stokid=@B"
        Olustur.Parameters.Add("@B", OleDb.OleDbType.Integer).Value = stokid
        Olustur.ExecuteNonQuery()
    End Sub

    ''' <summary>
    ''' Holds a copy of the installed UI culture's number format; FiyatCevir replaces it on each
    ''' call.
    ''' </summary>
    Private Shared NI As NumberFormatInfo = Nothing
    ''' <summary>
    ''' Formats the price as text, swaps the decimal separator between point and comma according to
    ''' the installed UI culture, and parses the result back with CDec.
    ''' </summary>
    Private Function FiyatCevir(ByVal fiyat As Decimal) As Decimal
        Dim cult As CultureInfo = CultureInfo.InstalledUICulture
        NI = DirectCast(cult.NumberFormat.Clone(), NumberFormatInfo)
        Dim prc As String = fiyat

        Select Case NI.NumberDecimalSeparator
            Case "."
                prc = prc.Replace(".", ",")
            Case ","
                prc = prc.Replace(",", ".")
        End Select

        Return CDec(prc)
    End Function

    ''' <summary>
    ''' Replaces the whole TBL_DOVIZKURLARI table with five rows, types 1 to 5 with their rates, on
    ''' its own connection. One insert command is reused: after the first execution only the two
    ''' parameter values change, and their positions stay fixed.
    ''' </summary>
    Private Sub DovizAktar()
        Dim _Db_Cnn = New System.Data.OleDb.OleDbConnection(Cnn_String)
        _Db_Cnn.Open()
        Dim Cmd As New OleDb.OleDbCommand()
        Cmd.Connection = _Db_Cnn

        ' Deleting first leaves the table with exactly the five rows below after each run.
        Cmd.CommandText = "delete from TBL_DOVIZKURLARI"
        Cmd.ExecuteNonQuery()

        Cmd.CommandText = "insert into TBL_DOVIZKURLARI (doviz_tipi,doviz_kuru) values(@tip,@kur)"

        Cmd.Parameters.Add("@tip", OleDb.OleDbType.Integer).Value = 1
        Cmd.Parameters.Add("@kur", OleDb.OleDbType.Currency).Value = Doviz1Kur
        Cmd.ExecuteNonQuery()

        Cmd.Parameters(0).Value = 2
        Cmd.Parameters(1).Value = Doviz2Kur
        Cmd.ExecuteNonQuery()

        Cmd.Parameters(0).Value = 3
        Cmd.Parameters(1).Value = Doviz3Kur
        Cmd.ExecuteNonQuery()

        Cmd.Parameters(0).Value = 4
        Cmd.Parameters(1).Value = Doviz4Kur
        Cmd.ExecuteNonQuery()

        Cmd.Parameters(0).Value = 5
        Cmd.Parameters(1).Value = Doviz5Kur
        Cmd.ExecuteNonQuery()


        _Db_Cnn.Close()
    End Sub

    ''' <summary>
    ''' Returns True when the local TBL_STOK already holds the stock id under the given main group
    ''' code. It opens and closes its own connection on every call, so step 2 opens one connection
    ''' per row it checks. A Nothing code is sent as an empty string.
    ''' </summary>
    Private Function AnaGrupKontrol(ByVal stokid As Integer, ByVal anaGrupKodu As String) As Boolean
        Dim _Db_Cnn = New System.Data.OleDb.OleDbConnection(Cnn_String)
        _Db_Cnn.Open()
        Dim cmd As New OleDb.OleDbCommand
        cmd.Connection = _Db_Cnn
        cmd.CommandText = "select count(*) from TBL_STOK WHERE stokid=@stokid and anagrupkod=@anagrupkod"
        cmd.Parameters.Add("@stokid", OleDb.OleDbType.Integer).Value = stokid
        cmd.Parameters.Add("@anagrupkod", OleDb.OleDbType.VarChar).Value = If(anaGrupKodu, "")
        Dim adet As Integer = cmd.ExecuteScalar()
        _Db_Cnn.Close()
        If adet > 0 Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Runs one import step chosen by islem_tipi: 0 stock, 1 barcode, 2 stock-depot, 3 customer
    ''' accounts; any other value does nothing. A step runs only when the DataSet contains its
    ''' table, and it uses a local connection that shadows the Db_Cnn field. Steps 0, 1 and 3 log
    ''' failing rows and continue; step 2 has no per-row handler. Returns True whenever it finishes.
    ''' </summary>
    Private Function V10_Start(ByVal islem_tipi As Integer) As Boolean
        Dim Db_Cnn = New System.Data.OleDb.OleDbConnection(Cnn_String)
        Db_Cnn.Open()

        ' General prices are held as strings. Numeric column values are converted by VB's implicit
        ' conversion on assignment and are later sent as VarChar parameters.
        Dim db_Genelfiyat1 As String
        Dim db_Genelfiyat2 As String
        Dim db_Genelfiyat3 As String
        Dim db_Genelfiyat4 As String
        Dim db_Genelfiyat5 As String

        Select Case islem_tipi

            Case 0

                If WorkData.Tables.Contains("STOK") Then
                    Dim cmd As New OleDb.OleDbCommand
                    cmd.Connection = Db_Cnn
                    Dim sil As New OleDb.OleDbCommand
                    sil.Connection = Db_Cnn

                    Dim stokid As Integer
                    Dim db_stokkod As String
                    Dim db_stokad As String
                    Dim db_anagrupkod As String
                    Dim db_anagrupad As String
                    Dim db_altgrupad As String
                    Dim db_altgrupkod As String
                    Dim db_reyonkod As String
                    Dim db_reyonad As String
                    Dim db_fiyat1Doviz As String
                    Dim db_fiyat2Doviz As String
                    Dim db_fiyat3Doviz As String
                    Dim db_fiyat4Doviz As String
                    Dim db_fiyat5Doviz As String

                    Dim db_birim1agirlik As String
                    Dim db_birim1katsayi As String
                    Dim db_birim2agirlik As String
                    Dim db_birim2katsayi As String
                    Dim db_birim3agirlik As String
                    Dim db_birim3katsayi As String
                    Dim db_toptankdv As Integer
                    Dim db_perakendekdv As Integer
                    Dim db_teminci As String

                    Dim db_birim1ad As String
                    Dim db_birim2ad As String
                    Dim db_birim3ad As String
                    Dim db_SatisDursun As Boolean

                    ' All fields are declared once outside the row loop. A field without an Else
                    ' branch keeps the previous row's value when its column is null. The currency
                    ' types, SatisDursun, muhteviyat and rafOmru are reset to their defaults on
                    ' null.
                    stokid = 0
                    db_stokkod = ""
                    db_stokad = ""
                    db_anagrupkod = ""
                    db_anagrupad = ""
                    db_altgrupad = ""
                    db_altgrupkod = ""
                    db_reyonkod = ""
                    db_reyonad = ""
                    db_Genelfiyat1 = 0
                    db_Genelfiyat2 = 0
                    db_Genelfiyat3 = 0
                    db_Genelfiyat4 = 0
                    db_Genelfiyat5 = 0
                    db_fiyat1Doviz = 0
                    db_fiyat2Doviz = 0
                    db_fiyat3Doviz = 0
                    db_fiyat4Doviz = 0
                    db_fiyat5Doviz = 0

                    db_birim1ad = ""
                    db_birim1agirlik = 0
                    db_birim1katsayi = 0
                    db_birim2ad = ""
                    db_birim2agirlik = 0
                    db_birim2katsayi = 0
                    db_birim3ad = ""
                    db_birim3agirlik = 0
                    db_birim3katsayi = 0
                    db_toptankdv = 0
                    db_perakendekdv = 0
                    db_teminci = ""

                    Dim tarih1 As Date = Now
                    Dim tarih2 As Date = Now

                    Dim db_muhteviyati As String = ""
                    Dim db_RafOmru As Integer = 0

                    For s = 0 To WorkData.Tables("STOK").Rows.Count - 1
                        ' Reset for each row, so only this row's group check can skip it.
                        Dim stokKayitVarmi As Integer = 0

                        ' Clearing is needed because the 37 insert parameters are added again
                        ' further down on every row; without it the collection would grow with
                        ' each row.
                        cmd.Parameters.Clear()
                        If Not WorkData.Tables("STOK").Rows(s)("sto_lastup_date") Is DBNull.Value Then
                            tarih1 = WorkData.Tables("STOK").Rows(s)("sto_lastup_date")
                        End If
                        If WorkData.Tables("STOK").Columns.Contains("sto_lastup_time") Then
                            If Not WorkData.Tables("STOK").Rows(s)("sto_lastup_time") Is DBNull.Value Then
                                tarih2 = WorkData.Tables("STOK").Rows(s)("sto_lastup_time")
                            End If
                        Else
                            tarih2 = tarih1
                        End If


                        ' sto_RECno becomes the local stokid, the key that links the TBL_STOK,
                        ' TBL_BARKOD and TBL_STOKDEPO rows written by these steps.
                        If Not WorkData.Tables("STOK").Rows(s)("sto_RECno") Is DBNull.Value Then
                            stokid = WorkData.Tables("STOK").Rows(s)("sto_RECno")
                        End If

                        If Not WorkData.Tables("STOK").Rows(s)("sto_kod") Is DBNull.Value Then
                            db_stokkod = WorkData.Tables("STOK").Rows(s)("sto_kod")
                        End If

                        If Not WorkData.Tables("STOK").Rows(s)("sto_isim") Is DBNull.Value Then
                            db_stokad = WorkData.Tables("STOK").Rows(s)("sto_isim")
                        End If

                        If Not WorkData.Tables("STOK").Rows(s)("san_kod") Is DBNull.Value Then
                            db_anagrupkod = WorkData.Tables("STOK").Rows(s)("san_kod")
                        End If

                        If Not WorkData.Tables("STOK").Rows(s)("san_isim") Is DBNull.Value Then
                            db_anagrupad = WorkData.Tables("STOK").Rows(s)("san_isim")
                        End If

                        If Not WorkData.Tables("STOK").Rows(s)("sta_kod") Is DBNull.Value Then
                            db_altgrupkod = WorkData.Tables("STOK").Rows(s)("sta_kod")
                        End If
                        If Not WorkData.Tables("STOK").Rows(s)("sta_isim") Is DBNull.Value Then
                            db_altgrupad = WorkData.Tables("STOK").Rows(s)("sta_isim")
                        End If

                        If Not WorkData.Tables("STOK").Rows(s)("ryn_kod") Is DBNull.Value Then
                            db_reyonkod = WorkData.Tables("STOK").Rows(s)("ryn_kod")
                        End If

                        If Not WorkData.Tables("STOK").Rows(s)("ryn_ismi") Is DBNull.Value Then
                            db_reyonad = WorkData.Tables("STOK").Rows(s)("ryn_ismi")
                        End If


                        If Not WorkData.Tables("STOK").Rows(s)("f1") Is DBNull.Value Then
                            db_Genelfiyat1 = WorkData.Tables("STOK").Rows(s)("f1")
                        End If
                        If Not WorkData.Tables("STOK").Rows(s)("f2") Is DBNull.Value Then
                            db_Genelfiyat2 = WorkData.Tables("STOK").Rows(s)("f2")
                        End If
                        If Not WorkData.Tables("STOK").Rows(s)("f3") Is DBNull.Value Then
                            db_Genelfiyat3 = WorkData.Tables("STOK").Rows(s)("f3")
                        End If
                        If Not WorkData.Tables("STOK").Rows(s)("f4") Is DBNull.Value Then
                            db_Genelfiyat4 = WorkData.Tables("STOK").Rows(s)("f4")
                        End If
                        If Not WorkData.Tables("STOK").Rows(s)("f5") Is DBNull.Value Then
                            db_Genelfiyat5 = WorkData.Tables("STOK").Rows(s)("f5")
                        End If

                        If Not WorkData.Tables("STOK").Rows(s)("sto_birim1_ad") Is DBNull.Value Then
                            db_birim1ad = WorkData.Tables("STOK").Rows(s)("sto_birim1_ad")
                        End If
                        If Not WorkData.Tables("STOK").Rows(s)("b1a") Is DBNull.Value Then
                            db_birim1agirlik = WorkData.Tables("STOK").Rows(s)("b1a")
                        End If

                        If Not WorkData.Tables("STOK").Rows(s)("b1k") Is DBNull.Value Then
                            db_birim1katsayi = WorkData.Tables("STOK").Rows(s)("b1k")
                        End If

                        If Not WorkData.Tables("STOK").Rows(s)("sto_birim2_ad") Is DBNull.Value Then
                            db_birim2ad = WorkData.Tables("STOK").Rows(s)("sto_birim2_ad")
                        End If
                        If Not WorkData.Tables("STOK").Rows(s)("b2a") Is DBNull.Value Then
                            db_birim2agirlik = WorkData.Tables("STOK").Rows(s)("b2a")
                        End If

                        If Not WorkData.Tables("STOK").Rows(s)("b2k") Is DBNull.Value Then
                            db_birim2katsayi = WorkData.Tables("STOK").Rows(s)("b2k")
                        End If

                        If Not WorkData.Tables("STOK").Rows(s)("sto_birim3_ad") Is DBNull.Value Then
                            db_birim3ad = WorkData.Tables("STOK").Rows(s)("sto_birim3_ad")
                        End If
                        If Not WorkData.Tables("STOK").Rows(s)("b3a") Is DBNull.Value Then
                            db_birim3agirlik = WorkData.Tables("STOK").Rows(s)("b3a")
                        End If

                        If Not WorkData.Tables("STOK").Rows(s)("b3k") Is DBNull.Value Then
                            db_birim3katsayi = WorkData.Tables("STOK").Rows(s)("b3k")
                        End If
                        If Not WorkData.Tables("STOK").Rows(s)("sto_toptan_vergi") Is DBNull.Value Then
                            db_toptankdv = WorkData.Tables("STOK").Rows(s)("sto_toptan_vergi")
                        End If

                        If Not WorkData.Tables("STOK").Rows(s)("sto_perakende_vergi") Is DBNull.Value Then
                            db_perakendekdv = WorkData.Tables("STOK").Rows(s)("sto_perakende_vergi")
                        End If
                        If Not WorkData.Tables("STOK").Rows(s)("sto_sat_cari_kod") Is DBNull.Value Then
                            db_teminci = WorkData.Tables("STOK").Rows(s)("sto_sat_cari_kod")
                        End If

                        If Not WorkData.Tables("STOK").Rows(s)("f1doviz") Is DBNull.Value Then
                            db_fiyat1Doviz = WorkData.Tables("STOK").Rows(s)("f1doviz")
                        Else
                            db_fiyat1Doviz = 0
                        End If

                        If Not WorkData.Tables("STOK").Rows(s)("f2doviz") Is DBNull.Value Then
                            db_fiyat2Doviz = WorkData.Tables("STOK").Rows(s)("f2doviz")
                        Else
                            db_fiyat2Doviz = 0
                        End If

                        If Not WorkData.Tables("STOK").Rows(s)("f3doviz") Is DBNull.Value Then
                            db_fiyat3Doviz = WorkData.Tables("STOK").Rows(s)("f3doviz")
                        Else
                            db_fiyat3Doviz = 0
                        End If

                        If Not WorkData.Tables("STOK").Rows(s)("f4doviz") Is DBNull.Value Then
                            db_fiyat4Doviz = WorkData.Tables("STOK").Rows(s)("f4doviz")
                        Else
                            db_fiyat4Doviz = 0
                        End If

                        If Not WorkData.Tables("STOK").Rows(s)("f5doviz") Is DBNull.Value Then
                            db_fiyat5Doviz = WorkData.Tables("STOK").Rows(s)("f5doviz")
                        Else
                            db_fiyat5Doviz = 0
                        End If

                        If Not WorkData.Tables("STOK").Rows(s)("SatisDursun") Is DBNull.Value Then
                            db_SatisDursun = WorkData.Tables("STOK").Rows(s)("SatisDursun")
                        Else
                            db_SatisDursun = False
                        End If

                        If Not WorkData.Tables("STOK").Rows(s)("muhteviyat") Is DBNull.Value Then
                            db_muhteviyati = WorkData.Tables("STOK").Rows(s)("muhteviyat")
                        Else
                            db_muhteviyati = ""
                        End If

                        If Not WorkData.Tables("STOK").Rows(s)("rafOmru") Is DBNull.Value Then
                            db_RafOmru = WorkData.Tables("STOK").Rows(s)("rafOmru")
                        Else
                            db_RafOmru = 0
                        End If


                        ' When anaGrupKodu is not empty and equals this row's group code, checks
                        ' whether the stock already exists locally under that group. Example:
                        ' anaGrupKodu "X", row group "X" and a matching TBL_STOK row give a count
                        ' of 1, so the row is counted, its id goes into stokIdList and nothing is
                        ' written. A row with a different group code is never skipped.
                        If Not anaGrupKodu = "" And anaGrupKodu = db_anagrupkod Then
                            sil.Parameters.Clear()
                            sil.CommandText = "SELECT COUNT(*) FROM TBL_STOK where stokid =@stokid and anagrupkod=@anagrupkod"
                            sil.Parameters.Add("@stokid", OleDb.OleDbType.Integer).Value = stokid
                            sil.Parameters.Add("@anagrupkod", OleDb.OleDbType.VarChar).Value = anaGrupKodu
                            stokKayitVarmi = Convert.ToInt32(sil.ExecuteScalar())
                        End If
                        If stokKayitVarmi > 0 Then
                            prgpercent += 1
                            bgworker.ReportProgress(prgpercent)
                            stokIdList.Add(stokid)
                            Continue For
                        End If

                        ' The Jet OleDb provider binds parameters by position, so the Add order
                        ' below must follow the VALUES list exactly. The names serve only the
                        ' lookups that set values, which is why @muhteviyat can differ from
                        ' @muhtevit in the SQL.
                        cmd.CommandText = "INSERT INTO TBL_STOK ( stokid, tarih, stokkod, stokad, anagrupkod, anagrupad, altgrupad, altgrupkod, reyonkod, reyonad, genelfiyat1, genelfiyat2, genelfiyat3, genelfiyat4, genelfiyat5, birim1ad, birim1agirlik, birim1katsayi, birim2ad, birim2agirlik, birim2katsayi, birim3ad, birim3agirlik, birim3katsayi, toptankdv, perakendekdv,etiket_bas,kasaya_gonder,temincikodu,fiyat1_doviz_cinsi,fiyat2_doviz_cinsi,fiyat3_doviz_cinsi,fiyat4_doviz_cinsi,fiyat5_doviz_cinsi,SatisDursun,muhteviyati,raf_omru) VALUES ( @stokid, @tarih, @stokkod, @stokad, @anagrupkod, @anagrupad, @altgrupad, @altgrupkod, @reyonkod, @reyonad, @genelfiyat1, @genelfiyat2, @genelfiyat3, @genelfiyat4, @genelfiyat5, @birim1ad, @birim1agirlik, @birim1katsayi, @birim2ad, @birim2agirlik, @birim2katsayi, @birim3ad, @birim3agirlik, @birim3katsayi, @toptankdv, @perakendekdv,@etiket_bas,@kasaya_gonder,@teminci,@dovizcins1,@dovizcins2,@dovizcins3,@dovizcins4,@dovizcins5,@SatisDursun,@muhtevit,@rafOmru)"
                        cmd.Parameters.Add("@stokid", OleDb.OleDbType.Integer)
                        cmd.Parameters.Add("@tarih", OleDb.OleDbType.Date)
                        cmd.Parameters.Add("@stokkod", OleDb.OleDbType.VarChar)
                        cmd.Parameters.Add("@stokad", OleDb.OleDbType.VarChar)
                        cmd.Parameters.Add("@anagrupkod", OleDb.OleDbType.VarChar)
                        cmd.Parameters.Add("@anagrupad", OleDb.OleDbType.VarChar)
                        cmd.Parameters.Add("@altgrupad", OleDb.OleDbType.VarChar)
                        cmd.Parameters.Add("@altgrupkod", OleDb.OleDbType.VarChar)
                        cmd.Parameters.Add("@reyonkod", OleDb.OleDbType.VarChar)
                        cmd.Parameters.Add("@reyonad", OleDb.OleDbType.VarChar)
                        ' Prices, unit weights and unit factors are sent as VarChar, matching the
                        ' String variables that hold them.
                        cmd.Parameters.Add("@genelfiyat1", OleDb.OleDbType.VarChar)
                        cmd.Parameters.Add("@genelfiyat2", OleDb.OleDbType.VarChar)
                        cmd.Parameters.Add("@genelfiyat3", OleDb.OleDbType.VarChar)
                        cmd.Parameters.Add("@genelfiyat4", OleDb.OleDbType.VarChar)
                        cmd.Parameters.Add("@genelfiyat5", OleDb.OleDbType.VarChar)
                        cmd.Parameters.Add("@birim1ad", OleDb.OleDbType.VarChar)
                        cmd.Parameters.Add("@birim1agirlik", OleDb.OleDbType.VarChar)
                        cmd.Parameters.Add("@birim1katsayi", OleDb.OleDbType.VarChar)
                        cmd.Parameters.Add("@birim2ad", OleDb.OleDbType.VarChar)
                        cmd.Parameters.Add("@birim2agirlik", OleDb.OleDbType.VarChar)
                        cmd.Parameters.Add("@birim2katsayi", OleDb.OleDbType.VarChar)
                        cmd.Parameters.Add("@birim3ad", OleDb.OleDbType.VarChar)
                        cmd.Parameters.Add("@birim3agirlik", OleDb.OleDbType.VarChar)
                        cmd.Parameters.Add("@birim3katsayi", OleDb.OleDbType.VarChar)
                        cmd.Parameters.Add("@toptankdv", OleDb.OleDbType.Integer)
                        cmd.Parameters.Add("@perakendekdv", OleDb.OleDbType.Integer)
                        cmd.Parameters.Add("@etiket_bas", OleDb.OleDbType.Integer)
                        cmd.Parameters.Add("@kasaya_gonder", OleDb.OleDbType.Integer)
                        cmd.Parameters.Add("@teminci", OleDb.OleDbType.VarChar)

                        cmd.Parameters.Add("@dovizcins1", OleDb.OleDbType.Integer)
                        cmd.Parameters.Add("@dovizcins2", OleDb.OleDbType.Integer)
                        cmd.Parameters.Add("@dovizcins3", OleDb.OleDbType.Integer)
                        cmd.Parameters.Add("@dovizcins4", OleDb.OleDbType.Integer)
                        cmd.Parameters.Add("@dovizcins5", OleDb.OleDbType.Integer)

                        cmd.Parameters.Add("@SatisDursun", OleDb.OleDbType.Boolean)
                        cmd.Parameters.Add("@muhteviyat", OleDb.OleDbType.VarChar)
                        cmd.Parameters.Add("@rafOmru", OleDb.OleDbType.Integer)


                        ' The delete and the insert replace any existing local row with the same
                        ' stock id. If either statement throws, the row is logged and the loop
                        ' goes on. When the delete succeeded and the insert failed, the stock has
                        ' no local row and its id is not added to yazilanStokIdleri.
                        Try
                            sil.Parameters.Clear()
                            sil.CommandText = "DELETE FROM TBL_STOK where stokid =@stokid"
                            sil.Parameters.Add("@stokid", OleDb.OleDbType.Integer).Value = stokid
                            sil.ExecuteNonQuery()

                            cmd.Parameters("@stokid").Value = stokid
                            ' The same day-plus-clock combination as in the history pass.
                            cmd.Parameters("@tarih").Value = New Date(tarih1.Year, tarih1.Month, tarih1.Day, tarih2.Hour, tarih2.Minute, tarih2.Second)
                            cmd.Parameters("@stokkod").Value = db_stokkod
                            cmd.Parameters("@stokad").Value = db_stokad
                            cmd.Parameters("@anagrupkod").Value = db_anagrupkod
                            cmd.Parameters("@anagrupad").Value = db_anagrupad
                            cmd.Parameters("@altgrupad").Value = db_altgrupad
                            cmd.Parameters("@altgrupkod").Value = db_altgrupkod
                            cmd.Parameters("@reyonkod").Value = db_reyonkod
                            cmd.Parameters("@reyonad").Value = db_reyonad
                            cmd.Parameters("@genelfiyat1").Value = db_Genelfiyat1
                            cmd.Parameters("@genelfiyat2").Value = db_Genelfiyat2
                            cmd.Parameters("@genelfiyat3").Value = db_Genelfiyat3
                            cmd.Parameters("@genelfiyat4").Value = db_Genelfiyat4
                            cmd.Parameters("@genelfiyat5").Value = db_Genelfiyat5
                            cmd.Parameters("@birim1ad").Value = db_birim1ad
                            cmd.Parameters("@birim1agirlik").Value = db_birim1agirlik
                            cmd.Parameters("@birim1katsayi").Value = db_birim1katsayi
                            cmd.Parameters("@birim2ad").Value = db_birim2ad
                            cmd.Parameters("@birim2agirlik").Value = db_birim2agirlik
                            cmd.Parameters("@birim2katsayi").Value = db_birim2katsayi
                            cmd.Parameters("@birim3ad").Value = db_birim3ad
                            cmd.Parameters("@birim3agirlik").Value = db_birim3agirlik
                            cmd.Parameters("@birim3katsayi").Value = db_birim3katsayi
                            cmd.Parameters("@toptankdv").Value = db_toptankdv
                            cmd.Parameters("@perakendekdv").Value = db_perakendekdv
                            ' New rows always start with etiket_bas 0 and kasaya_gonder 1.
                            cmd.Parameters("@etiket_bas").Value = 0
                            cmd.Parameters("@kasaya_gonder").Value = 1
                            cmd.Parameters("@teminci").Value = db_teminci

                            cmd.Parameters("@dovizcins1").Value = db_fiyat1Doviz
                            cmd.Parameters("@dovizcins2").Value = db_fiyat2Doviz
                            cmd.Parameters("@dovizcins3").Value = db_fiyat3Doviz
                            cmd.Parameters("@dovizcins4").Value = db_fiyat4Doviz
                            cmd.Parameters("@dovizcins5").Value = db_fiyat5Doviz

                            cmd.Parameters("@SatisDursun").Value = db_SatisDursun
                            cmd.Parameters("@muhteviyat").Value = db_muhteviyati
                            cmd.Parameters("@rafOmru").Value = db_RafOmru

                            cmd.ExecuteNonQuery()
                            ' Reached only after a successful insert. Step 2 reads this set to
                            ' import depot rows for stocks written here, even when their group
                            ' matches anaGrupKodu.
                            yazilanStokIdleri.Add(stokid)

                        Catch ex As Exception
                            ' The log is opened in append mode on a relative path, so it is
                            ' written in the process's current directory. Each entry ends with a
                            ' dashed separator line.
                            Dim fs As New StreamWriter("hatalikayitlar.txt", True)
                            fs.WriteLine("Hatalı Kayıt=" & db_stokkod & vbNewLine & db_stokad & vbNewLine & ex.Message & vbNewLine & "--------------------------------------")
                            fs.Close()
                        End Try

                        ' Written rows and failed rows both count one step.
                        prgpercent += 1
                        bgworker.ReportProgress(prgpercent)

                    Next
                End If

            Case 1
                ' Replaces local barcodes one by one. Each barcode is deleted by its text and then
                ' inserted again with the stock id, type, unit number and content from the row.
                If WorkData.Tables.Contains("BARKOD") Then

                    Dim cmd2 As New OleDb.OleDbCommand
                    cmd2.Connection = Db_Cnn
                    Dim sil As New OleDb.OleDbCommand
                    sil.Connection = Db_Cnn

                    Dim barkod As String = ""
                    Dim barkodtipi As Integer = 0
                    Dim barkodbirimno As Integer = 0
                    Dim barkodicerigi As Integer = 0
                    ' stokid starts at -1, so a first row with a null sto_RECno is stored under
                    ' -1. After that, a null field keeps the previous row's value.
                    Dim stokid As Integer = -1

                    ' The command text and parameters are set up once, in VALUES order; the loop
                    ' only changes their values.
                    cmd2.CommandText = "INSERT INTO TBL_BARKOD ( stokid, barkod, barkodtipi, barkodbirimno, barkodicerik ) VALUES ( @stokid, @barkod, @barkodtipi, @barkodbirimno, @bar_icerigi )"
                    cmd2.Parameters.Add("@stokid", OleDb.OleDbType.Integer)
                    cmd2.Parameters.Add("@barkod", OleDb.OleDbType.VarChar)
                    cmd2.Parameters.Add("@barkodtipi", OleDb.OleDbType.Integer)
                    cmd2.Parameters.Add("@barkodbirimno", OleDb.OleDbType.Integer)
                    cmd2.Parameters.Add("@bar_icerigi", OleDb.OleDbType.Integer)

                    For s = 0 To WorkData.Tables("BARKOD").Rows.Count - 1

                        If Not WorkData.Tables("BARKOD").Rows(s)("bar_kodu") Is DBNull.Value Then
                            barkod = WorkData.Tables("BARKOD").Rows(s)("bar_kodu")
                        End If

                        If Not WorkData.Tables("BARKOD").Rows(s)("bar_barkodtipi") Is DBNull.Value Then
                            barkodtipi = WorkData.Tables("BARKOD").Rows(s)("bar_barkodtipi")
                        End If

                        If Not WorkData.Tables("BARKOD").Rows(s)("bar_birimpntr") Is DBNull.Value Then
                            barkodbirimno = WorkData.Tables("BARKOD").Rows(s)("bar_birimpntr")
                        End If

                        If Not WorkData.Tables("BARKOD").Rows(s)("sto_RECno") Is DBNull.Value Then
                            stokid = WorkData.Tables("BARKOD").Rows(s)("sto_RECno")
                        End If

                        If Not WorkData.Tables("BARKOD").Rows(s)("bar_icerigi") Is DBNull.Value Then
                            barkodicerigi = WorkData.Tables("BARKOD").Rows(s)("bar_icerigi")
                        End If

                        ' Deleting by barcode text before the insert means a barcode now listed
                        ' under another stock ends up only under the new stock id.
                        Try
                            sil.Parameters.Clear()
                            sil.CommandText = "DELETE FROM TBL_BARKOD where barkod=@barkod"
                            sil.Parameters.Add("@barkod", OleDb.OleDbType.VarChar).Value = barkod
                            sil.ExecuteNonQuery()
                            cmd2.Parameters("@stokid").Value = stokid
                            cmd2.Parameters("@barkod").Value = barkod
                            cmd2.Parameters("@barkodtipi").Value = barkodtipi
                            cmd2.Parameters("@barkodbirimno").Value = barkodbirimno
                            cmd2.Parameters("@bar_icerigi").Value = barkodicerigi
                            cmd2.ExecuteNonQuery()
                        Catch ex As Exception
                            Dim fs As New StreamWriter("hatalikayitlar.txt", True)
                            fs.WriteLine("Hatalı Kayıt=" & barkod & vbNewLine & stokid & vbNewLine & ex.Message & vbNewLine & "--------------------------------------")
                            fs.Close()
                        End Try

                        prgpercent += 1
                        bgworker.ReportProgress(prgpercent)
                    Next
                End If

            Case 2
                ' Writes depot prices for each STOKDEPO row. There is no per-row handler in this
                ' step, so a database error ends the worker and the run is reported as failed.
                If WorkData.Tables.Contains("STOKDEPO") Then

                    Dim cmd3 As New OleDb.OleDbCommand
                    cmd3.Connection = Db_Cnn

                    Dim sil As New OleDb.OleDbCommand
                    sil.Connection = Db_Cnn
                    ' Declared outside the loop, so a null field keeps the previous row's value,
                    ' starting from -1 for the ids and 0 for the prices. The currency types reset
                    ' to 0 on null.
                    Dim stokid As Integer = -1
                    Dim db_depokod As Integer = -1
                    Dim db_depofiyat1 As String = 0
                    Dim db_depofiyat2 As String = 0
                    Dim db_depofiyat3 As String = 0
                    Dim db_depofiyat4 As String = 0
                    Dim db_depofiyat5 As String = 0

                    Dim db_depofiyat1Doviz As String = 0
                    Dim db_depofiyat2Doviz As String = 0
                    Dim db_depofiyat3Doviz As String = 0
                    Dim db_depofiyat4Doviz As String = 0
                    Dim db_depofiyat5Doviz As String = 0

                    Dim tarih1 As Date = Now
                    Dim tarih2 As Date = Now

                    For s = 0 To WorkData.Tables("STOKDEPO").Rows.Count - 1
                        ' Skips depot rows for stocks that were already stored locally under
                        ' anaGrupKodu before this import, as step 0 skips their stock rows; a
                        ' skipped row still reports progress. The list of stocks written in step 0
                        ' is looked at before the local table is queried. The raw sto_RECno is
                        ' used before its DBNull check, so a null here throws.
                        If Not anaGrupKodu = "" AndAlso Not yazilanStokIdleri.Contains(WorkData.Tables("STOKDEPO").Rows(s)("sto_RECno")) AndAlso AnaGrupKontrol(WorkData.Tables("STOKDEPO").Rows(s)("sto_RECno"), anaGrupKodu) Then
                            prgpercent += 1
                            bgworker.ReportProgress(prgpercent)
                            Continue For
                        End If

                        cmd3.CommandText = "INSERT INTO TBL_STOKDEPO ( stokid, depoid, depofiyat1, depofiyat2, depofiyat3, depofiyat4, depofiyat5, tarih,fiyat1_doviz_cinsi,fiyat2_doviz_cinsi,fiyat3_doviz_cinsi,fiyat4_doviz_cinsi,fiyat5_doviz_cinsi) VALUES ( @stokid, @depoid, @depofiyat1, @depofiyat2, @depofiyat3, @depofiyat4, @depofiyat5, @tarih,@dovizcins1,@dovizcins2,@dovizcins3,@dovizcins4,@dovizcins5 )"

                        If Not WorkData.Tables("STOKDEPO").Rows(s)("sdp_lastup_date") Is DBNull.Value Then
                            tarih1 = WorkData.Tables("STOKDEPO").Rows(s)("sdp_lastup_date")
                        End If
                        If WorkData.Tables("STOKDEPO").Columns.Contains("sdp_lastup_time") Then
                            If Not WorkData.Tables("STOKDEPO").Rows(s)("sdp_lastup_time") Is DBNull.Value Then
                                tarih2 = WorkData.Tables("STOKDEPO").Rows(s)("sdp_lastup_time")
                            End If
                        Else
                            tarih2 = tarih1
                        End If

                        If Not WorkData.Tables("STOKDEPO").Rows(s)("sto_RECno") Is DBNull.Value Then
                            stokid = WorkData.Tables("STOKDEPO").Rows(s)("sto_RECno")
                        End If
                        If Not WorkData.Tables("STOKDEPO").Rows(s)("sdp_depo_no") Is DBNull.Value Then
                            db_depokod = WorkData.Tables("STOKDEPO").Rows(s)("sdp_depo_no")
                        End If
                        If Not WorkData.Tables("STOKDEPO").Rows(s)("f1") Is DBNull.Value Then
                            db_depofiyat1 = WorkData.Tables("STOKDEPO").Rows(s)("f1")
                        End If
                        If Not WorkData.Tables("STOKDEPO").Rows(s)("f2") Is DBNull.Value Then
                            db_depofiyat2 = WorkData.Tables("STOKDEPO").Rows(s)("f2")
                        End If
                        If Not WorkData.Tables("STOKDEPO").Rows(s)("f3") Is DBNull.Value Then
                            db_depofiyat3 = WorkData.Tables("STOKDEPO").Rows(s)("f3")
                        End If
                        If Not WorkData.Tables("STOKDEPO").Rows(s)("f4") Is DBNull.Value Then
                            db_depofiyat4 = WorkData.Tables("STOKDEPO").Rows(s)("f4")
                        End If
                        If Not WorkData.Tables("STOKDEPO").Rows(s)("f5") Is DBNull.Value Then
                            db_depofiyat5 = WorkData.Tables("STOKDEPO").Rows(s)("f5")
                        End If

                        If Not WorkData.Tables("STOKDEPO").Rows(s)("f1doviz") Is DBNull.Value Then
                            db_depofiyat1Doviz = WorkData.Tables("STOKDEPO").Rows(s)("f1doviz")
                        Else
                            db_depofiyat1Doviz = 0
                        End If
                        If Not WorkData.Tables("STOKDEPO").Rows(s)("f2doviz") Is DBNull.Value Then
                            db_depofiyat2Doviz = WorkData.Tables("STOKDEPO").Rows(s)("f2doviz")
                        Else
                            db_depofiyat2Doviz = 0
                        End If
                        If Not WorkData.Tables("STOKDEPO").Rows(s)("f3doviz") Is DBNull.Value Then
                            db_depofiyat3Doviz = WorkData.Tables("STOKDEPO").Rows(s)("f3doviz")
                        Else
                            db_depofiyat3Doviz = 0
                        End If
                        If Not WorkData.Tables("STOKDEPO").Rows(s)("f4doviz") Is DBNull.Value Then
                            db_depofiyat4Doviz = WorkData.Tables("STOKDEPO").Rows(s)("f4doviz")
                        Else
                            db_depofiyat4Doviz = 0
                        End If
                        If Not WorkData.Tables("STOKDEPO").Rows(s)("f5doviz") Is DBNull.Value Then
                            db_depofiyat5Doviz = WorkData.Tables("STOKDEPO").Rows(s)("f5doviz")
                        Else
                            db_depofiyat5Doviz = 0
                        End If

                        ' Removes every local depot row of the stock, for all depots, before this
                        ' row's depot is inserted.
                        sil.Parameters.Clear()
                        sil.CommandText = "DELETE FROM TBL_STOKDEPO where stokid =@stokid"
                        sil.Parameters.Add("@stokid", OleDb.OleDbType.Integer).Value = stokid
                        sil.ExecuteNonQuery()

                        ' Parameters are rebuilt on each row in VALUES order, because binding is
                        ' positional.
                        cmd3.Parameters.Clear()
                        cmd3.Parameters.Add("@stokid", OleDb.OleDbType.Integer)
                        cmd3.Parameters.Add("@depoid", OleDb.OleDbType.VarChar)
                        cmd3.Parameters.Add("@depofiyat1", OleDb.OleDbType.VarChar)
                        cmd3.Parameters.Add("@depofiyat2", OleDb.OleDbType.VarChar)
                        cmd3.Parameters.Add("@depofiyat3", OleDb.OleDbType.VarChar)
                        cmd3.Parameters.Add("@depofiyat4", OleDb.OleDbType.VarChar)
                        cmd3.Parameters.Add("@depofiyat5", OleDb.OleDbType.VarChar)
                        cmd3.Parameters.Add("@tarih", OleDb.OleDbType.Date)

                        cmd3.Parameters.Add("@dovizcins1", OleDb.OleDbType.Integer)
                        cmd3.Parameters.Add("@dovizcins2", OleDb.OleDbType.Integer)
                        cmd3.Parameters.Add("@dovizcins3", OleDb.OleDbType.Integer)
                        cmd3.Parameters.Add("@dovizcins4", OleDb.OleDbType.Integer)
                        cmd3.Parameters.Add("@dovizcins5", OleDb.OleDbType.Integer)

                        cmd3.Parameters("@stokid").Value = stokid
                        cmd3.Parameters("@depoid").Value = db_depokod
                        cmd3.Parameters("@depofiyat1").Value = db_depofiyat1
                        cmd3.Parameters("@depofiyat2").Value = db_depofiyat2
                        cmd3.Parameters("@depofiyat3").Value = db_depofiyat3
                        cmd3.Parameters("@depofiyat4").Value = db_depofiyat4
                        cmd3.Parameters("@depofiyat5").Value = db_depofiyat5
                        ' The same day-plus-clock combination as in the other passes, using the
                        ' sdp_ date and time columns.
                        cmd3.Parameters("@tarih").Value = New Date(tarih1.Year, tarih1.Month, tarih1.Day, tarih2.Hour, tarih2.Minute, tarih2.Second)

                        cmd3.Parameters("@dovizcins1").Value = db_depofiyat1Doviz
                        cmd3.Parameters("@dovizcins2").Value = db_depofiyat2Doviz
                        cmd3.Parameters("@dovizcins3").Value = db_depofiyat3Doviz
                        cmd3.Parameters("@dovizcins4").Value = db_depofiyat4Doviz
                        cmd3.Parameters("@dovizcins5").Value = db_depofiyat5Doviz
                        cmd3.ExecuteNonQuery()
                        prgpercent += 1
                        bgworker.ReportProgress(prgpercent)
                    Next
                End If

            Case 3

                ' Imports customer accounts, replacing each local CARI row that has the same ID.
                If WorkData.Tables.Contains("CARI") Then

                    Dim cmd4 As New OleDb.OleDbCommand
                    cmd4.Connection = Db_Cnn
                    Dim sil As New OleDb.OleDbCommand
                    sil.Connection = Db_Cnn

                    ' A null field keeps the previous row's value; on the first row it falls back
                    ' to 0 or an empty string.
                    Dim cariRecNo As Integer = 0
                    Dim cariKodu As String = ""
                    Dim cariAdi As String = ""
                    Dim cariGrup As String = ""
                    Dim cariAdres As String = ""
                    Dim cariVergiDairesi As String = ""
                    Dim cariVergiNumarasi As String = ""
                    Dim cariIndirimOrani As Integer = 0
                    Dim cariFiyatNumarasi As Integer = 0

                    ' The parameter named @grup fills the @grupkodu placeholder, because binding
                    ' goes by position.
                    cmd4.CommandText = "INSERT INTO CARI ( ID, kod, adi, grupkodu, adres,vergidairesi,verginumarasi,indirimorani,fiyatno) VALUES ( @ID, @kod, @adi, @grupkodu, @adres,@vergidairesi,@verginumarasi,@indirimorani,@fiyatno)"
                    cmd4.Parameters.Add("@ID", OleDb.OleDbType.Integer)
                    cmd4.Parameters.Add("@kod", OleDb.OleDbType.VarChar)
                    cmd4.Parameters.Add("@adi", OleDb.OleDbType.VarChar)
                    cmd4.Parameters.Add("@grup", OleDb.OleDbType.VarChar)
                    cmd4.Parameters.Add("@adres", OleDb.OleDbType.VarChar)
                    cmd4.Parameters.Add("@vergidairesi", OleDb.OleDbType.VarChar)
                    cmd4.Parameters.Add("@verginumarasi", OleDb.OleDbType.VarChar)
                    cmd4.Parameters.Add("@indirimorani", OleDb.OleDbType.Integer)
                    cmd4.Parameters.Add("@fiyatno", OleDb.OleDbType.Integer)

                    For s = 0 To WorkData.Tables("CARI").Rows.Count - 1

                        If Not WorkData.Tables("CARI").Rows(s)("id") Is DBNull.Value Then
                            cariRecNo = WorkData.Tables("CARI").Rows(s)("id")
                        End If
                        If Not WorkData.Tables("CARI").Rows(s)("kod") Is DBNull.Value Then
                            cariKodu = WorkData.Tables("CARI").Rows(s)("kod")
                        End If
                        If Not WorkData.Tables("CARI").Rows(s)("adi") Is DBNull.Value Then
                            cariAdi = WorkData.Tables("CARI").Rows(s)("adi")
                        End If

                        If Not WorkData.Tables("CARI").Rows(s)("grup") Is DBNull.Value Then
                            cariGrup = WorkData.Tables("CARI").Rows(s)("grup")
                        End If

                        If Not WorkData.Tables("CARI").Rows(s)("adres") Is DBNull.Value Then
                            cariAdres = WorkData.Tables("CARI").Rows(s)("adres")
                        End If
                        If Not WorkData.Tables("CARI").Rows(s)("vergidairesi") Is DBNull.Value Then
                            cariVergiDairesi = WorkData.Tables("CARI").Rows(s)("vergidairesi")
                        End If
                        If Not WorkData.Tables("CARI").Rows(s)("vergino") Is DBNull.Value Then
                            cariVergiNumarasi = WorkData.Tables("CARI").Rows(s)("vergino")
                        End If
                        If Not WorkData.Tables("CARI").Rows(s)("indirim") Is DBNull.Value Then
                            cariIndirimOrani = WorkData.Tables("CARI").Rows(s)("indirim")
                        End If
                        If Not WorkData.Tables("CARI").Rows(s)("fiyatno") Is DBNull.Value Then
                            cariFiyatNumarasi = WorkData.Tables("CARI").Rows(s)("fiyatno")
                        End If

                        ' The delete and the insert share one handler, so a failing row is logged
                        ' with its ID, code and name and the loop continues.
                        Try
                            sil.Parameters.Clear()
                            sil.CommandText = "DELETE FROM CARI where ID=@ID"
                            sil.Parameters.Add("@ID", OleDb.OleDbType.Integer).Value = cariRecNo
                            sil.ExecuteNonQuery()

                            cmd4.Parameters("@ID").Value = cariRecNo
                            cmd4.Parameters("@kod").Value = cariKodu
                            cmd4.Parameters("@adi").Value = cariAdi
                            cmd4.Parameters("@grup").Value = cariGrup
                            cmd4.Parameters("@adres").Value = cariAdres
                            cmd4.Parameters("@vergidairesi").Value = cariVergiDairesi
                            cmd4.Parameters("@verginumarasi").Value = cariVergiNumarasi
                            cmd4.Parameters("@indirimorani").Value = cariIndirimOrani
                            cmd4.Parameters("@fiyatno").Value = cariFiyatNumarasi

                            cmd4.ExecuteNonQuery()
                        Catch ex As Exception
                            Dim fs As New StreamWriter("hatalikayitlar.txt", True)
                            fs.WriteLine("Hatalı Kayıt=" & cariRecNo & vbNewLine & cariKodu & vbNewLine & cariAdi & vbNewLine & ex.Message & vbNewLine & "--------------------------------------")
                            fs.Close()
                        End Try

                        prgpercent += 1
                        bgworker.ReportProgress(prgpercent)
                    Next
                End If

        End Select

        ' Closes the step's connection after the selected step has finished.
        Db_Cnn.Close()
        Return True
    End Function


    ''' <summary>
    ''' Starts the import. It disables the button so the worker starts once, totals the rows of the
    ''' five tables the worker walks (KURLAR is handled by the constructor and not counted), then
    ''' either closes the form when there is nothing to import or sizes the bar and runs the worker.
    ''' Example: HISTORY 10 rows, STOK 20, the rest absent: prgmax 30 and a bar range of 0 to 29.
    ''' </summary>
    Private Sub SimpleButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton1.Click
        Try
            SimpleButton1.Enabled = False
            If WorkData.Tables.Contains("HISTORY") Then
                prgmax += WorkData.Tables("HISTORY").Rows.Count
            End If
            If WorkData.Tables.Contains("STOK") Then
                prgmax += WorkData.Tables("STOK").Rows.Count
            End If
            If WorkData.Tables.Contains("STOKDEPO") Then
                prgmax += WorkData.Tables("STOKDEPO").Rows.Count
            End If
            If WorkData.Tables.Contains("BARKOD") Then
                prgmax += WorkData.Tables("BARKOD").Rows.Count
            End If
            If WorkData.Tables.Contains("CARI") Then
                prgmax += WorkData.Tables("CARI").Rows.Count
            End If

            ' With no rows the form closes at once. Tamamlandi stays False, so FormClosed returns
            ' Abort.
            If prgmax <= 0 Then
                MsgBox("Aktarılacak Kayıt Yok !")
                Me.Close()
                Exit Sub
            End If

            ProgressBar1.Minimum = 0
            ' The maximum is one less than the number of progress reports; ProgressChanged clamps
            ' the final report.
            ProgressBar1.Maximum = prgmax - 1
            ProgressBar1.Value = 0

            ' Progress reporting must be switched on before RunWorkerAsync, because ReportProgress
            ' throws on the worker thread while WorkerReportsProgress is False.
            bgworker.WorkerReportsProgress = True
            bgworker.WorkerSupportsCancellation = True
            bgworker.RunWorkerAsync()
        Catch ex As Exception
            ' An error while counting or starting is shown in a message box, and the button stays
            ' disabled.
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the dialog result the caller sees. OK requires a full bar, no error flag and a
    ''' completed worker; closing early, after an error or with nothing to import gives Abort.
    ''' Example: 5 rows all reported, the bar at 4 of 4 and Tamamlandi True give OK.
    ''' </summary>
    Private Sub Frm_Update_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If ProgressBar1.Maximum = ProgressBar1.Value And Not HataVerdi And Tamamlandi Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Else
            Me.DialogResult = System.Windows.Forms.DialogResult.Abort
        End If
    End Sub

    Private Sub Frm_Update_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' In Asenkron mode the import starts as soon as the form loads, by calling the click
        ' handler directly; worker_complete then closes the form after a successful run.
        If Asenkron Then
            SimpleButton1_Click(SimpleButton1, Nothing)
        End If
    End Sub


End Class
