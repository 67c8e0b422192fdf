' Holds the program's settings as shared module fields, loads them from Ayarlar.xml beside the
' executable, and maintains the local Access database. Until Ayar_Oku runs, every field keeps its
' initializer; after that the other routines read the fields directly, for example GunKontrol
' picks today's warehouse code from HalkGunu and HalkDepoKod. CompactDB backs up and compacts
' SmartOffice.mdb through DAO and then calls ImportData. ImportData replaces the local stock,
' barcode and stock-warehouse tables with the contents of IMPORT.mdb, using INSERT commands that
' Generate_insert builds from each source table's schema, with parameter types from DataType2.
Imports System.IO
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid
Imports DevExpress.Utils
Imports DevExpress.LookAndFeel
Imports DevExpress.XtraEditors.Controls

Imports System.Resources
Module Mdl_Main
    Public UzakServis As New SmartOfficeService.Service
    Public Sql_Server, Database_Name, Depo_Kod, Servis_Url As String
    ''' <summary>
    ''' Both database paths are fixed under StartupPath\DATA, and CompactDB also keeps its backup
    ''' copy yedek.mdb and its work file tmp.mdb in that folder.
    ''' </summary>
    Public Local_Database_Name As String = System.Windows.Forms.Application.StartupPath & "\DATA\SmartOffice.mdb"
    Public Imported_Database_Name As String = System.Windows.Forms.Application.StartupPath & "\DATA\IMPORT.mdb"
    Public Yazici_Yolu, Terazi_Yolu, Kasa_yolu As String
    Public Etiket_Miktari As Integer
    ''' <summary>
    ''' Ayar_Oku reads this enum with Enum.Parse, so setting A12 may hold either a member name or
    ''' its number; "Genius" and "1" both give Genius.
    ''' </summary>
    Public Enum KasaTipi
        NCR = 0
        Genius = 1
        Inter = 2
        NCRASR = 3
    End Enum
    Public Enum ProgramTipleri
        MikroV10
        MikroV12
        MikroV15
    End Enum
    Public Enum TeraziTip
        ishida
        cas
        digism80
        Zebra
        caslp
        caslpII
    End Enum
    ''' <summary>
    ''' Servis is 0 and Dosya is 1, and GeniusOpen is set to 3. An A19 of "2" still parses, because
    ''' Enum.Parse accepts any numeric text, but it gives a value with no member name.
    ''' </summary>
    Public Enum CalismaTipi
        Servis
        Dosya
        GeniusOpen = 3
    End Enum
    Public Kasa_Tipi As KasaTipi
    Public Pasif_Stok_Aktarilsin As Boolean = False
    Public Opa_Yol As String = "c:\genius\office\geniusopa.exe"
    Public Kasa_Kod As String = ""
    Public Uzak_kasa_yol As String = ""
    Public AyarDs As New DataSet
    Public SatisDosyaAdi As String = ""
    Public SatisDepoKod As String = ""
    Public HalkDepoKod As String = ""
    Public HalkGunu As String
    Public ProgramTipi As ProgramTipleri
    ''' <summary>
    ''' Ayar_Oku also resets this to Servis when the settings file has no A19 column, so a reload
    ''' never keeps an earlier value.
    ''' </summary>
    Public CalismaSekli As CalismaTipi = CalismaTipi.Servis
    Public ImportsFile As String = ""
    Public TeraziTipi As TeraziTip = TeraziTip.ishida
    Public otoSendTime As String
    Public KdvSiralamasi As String
    Public SiparisFiyatGirilsinmi As Boolean
    Public SiparisBilgiSabit As Boolean
    Public BayiSrmKod As String

    Public Enum ProgramAyarlari
        Sql_Server
        Database_Name
        Local_Database_Name
        Imported_Database_Name
        Depo_Kod
        Servis_Url
        Yazici_Yolu
        Terazi_Yolu
        Kasa_yolu
        Etiket_Miktari

        Kasa_Tipi
        Pasif_Stok_Aktarilsin
        Opa_Yol
        Kasa_Kod
        Uzak_kasa_yol
        SatisDosyaAdi
        SatisDepoKod
        HalkDepoKod
        HalkGunu
        ProgramTipi
        CalismaSekli
        ImportsFile
        TeraziTipi
        otosendTime
        KdvSiralamasi
        SiparisiFiyatGirilsinmi
        SiparisBilgiSabit
        BayiSrmKod
        SubeSrmKod
        SubeMenu
        OtoStokCek
        SiparisSaveFolder
        BarkodMaskesi
        ManavGrup
        SiparisTipi
    End Enum
    Public SubeSrmKod As String
    Public SubeMenu As String = ""
    Public OtoStokCek As String
    ''' <summary>
    ''' Monday is 1 and Sunday is 7, unlike DayOfWeek, where Sunday is 0 and Monday is 1. BugunNo
    ''' returns these numbers.
    ''' </summary>
    Public Enum Gunler
        Pazartesi = 1
        Salı = 2
        Çarşamba = 3
        Perşembe = 4
        Cuma = 5
        Cumartesi = 6
        Pazar = 7
    End Enum
    Public LookAndFeel As New DefaultLookAndFeel
    Public SiparisSaveFolder As String
    Public BarkodMaskesi As String
    Public ManavGrup As String
    Public SiparisTipi As String
    ''' <summary>
    ''' The password of the settings dialog, A34. Empty or missing, no password opens it.
    ''' </summary>
    Public AyarSifresi As String

    ''' <summary>
    ''' True when the typed text matches the settings password A34 exactly, case included. An empty
    ''' text, which a cancelled InputBox gives, never matches, so an empty or missing A34 opens nothing.
    ''' </summary>
    Function AyarSifresiDogru(ByVal sifre As String) As Boolean
        Return sifre <> "" AndAlso sifre = AyarSifresi
    End Function

    ''' <summary>
    ''' Returns today's name in Turkish, spelled like the Gunler members. GunKontrol compares this
    ''' name against the entries of HalkGunu. Every DayOfWeek value has its own case, so the empty
    ''' result is not reached through Now.
    ''' </summary>
    Function BugunAdi() As String
        Dim _bugun As DayOfWeek = Now.DayOfWeek
        Select Case _bugun
            Case DayOfWeek.Friday
                Return "Cuma"
            Case DayOfWeek.Monday
                Return "Pazartesi"
            Case DayOfWeek.Saturday
                Return "Cumartesi"
            Case DayOfWeek.Sunday
                Return "Pazar"
            Case DayOfWeek.Thursday
                Return "Perşembe"
            Case DayOfWeek.Tuesday
                Return "Salı"
            Case DayOfWeek.Wednesday
                Return "Çarşamba"
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Converting the enum member to the String return type gives its number as text, so "Salı"
    ''' returns "2". An unknown or empty name falls to Case Else and returns "1", the Monday value.
    ''' </summary>
    Function BugunNo(ByVal gunAdi As String) As String


        Select Case gunAdi
            Case "Cuma"
                Return Gunler.Cuma
            Case "Pazartesi"
                Return Gunler.Pazartesi
            Case "Cumartesi"
                Return Gunler.Cumartesi
            Case "Pazar"
                Return Gunler.Pazar
            Case "Perşembe"
                Return Gunler.Perşembe
            Case "Salı"
                Return Gunler.Salı
            Case "Çarşamba"
                Return Gunler.Çarşamba
            Case Else
                Return Gunler.Pazartesi
        End Select

    End Function

    ''' <summary>
    ''' Returns the warehouse code for today. Example: HalkGunu "Salı, Cuma" and HalkDepoKod "5,7".
    ''' On a Friday, "Cuma" matches at index 1 after trimming and lowercasing, so the result is 7.
    ''' On any unlisted day the result is Depo_Kod. HalkDepoKod needs an entry at every index that
    ''' HalkGunu can match.
    ''' </summary>
    Public Function GunKontrol() As Integer
        Dim bugun As String
        ' Depo_Kod is a String and is converted to Integer here, so the fallback code must be
        ' numeric text.
        Dim result As Integer = Depo_Kod
        Dim halkGunleri As String()
        Dim halkDepolar As String()
        Dim index As Integer = -1
        bugun = BugunAdi()
        ' Comparing a String with Nothing in VB treats Nothing as an empty string, so both an
        ' unset HalkGunu and an empty one skip the lookup.
        If HalkGunu <> Nothing Then
            halkGunleri = HalkGunu.Split(",")
            For i As Integer = 0 To halkGunleri.Length - 1
                If halkGunleri(i).Trim.ToLower() = bugun.Trim.ToLower Then
                    index = i
                    Exit For
                End If
            Next
            If index > -1 Then
                halkDepolar = HalkDepoKod.Split(",")
                result = halkDepolar(index).Trim()
            End If
        End If
        Return result
    End Function

    ''' <summary>
    ''' Copies the first row of the AYARLAR table in Ayarlar.xml into the module fields. If the file
    ''' is absent, nothing changes.
    ''' </summary>
    Public Sub Ayar_Oku()

        ' With this, a statement that throws is skipped and its field keeps its previous value.
        ' For example, a non-numeric A8 leaves Etiket_Miktari as it was, and so does a missing A1
        ' to A14 column.
        On Error Resume Next
        If File.Exists(System.Windows.Forms.Application.StartupPath & "\Ayarlar.xml") Then
            ' ReadXml merges into tables that already exist, so clearing them first makes a
            ' repeated call read only the current file.
            AyarDs.Tables.Clear()
            AyarDs.ReadXml(System.Windows.Forms.Application.StartupPath & "\Ayarlar.xml")
            ' The row count is taken from the first table, while the values come from AYARLAR.
            ' Rows after the first are ignored.
            If AyarDs.Tables(0).Rows.Count > 0 Then
                Sql_Server = CStr(AyarDs.Tables("AYARLAR").Rows(0).Item("A1"))
                Database_Name = CStr(AyarDs.Tables("AYARLAR").Rows(0).Item("A2"))
                Depo_Kod = CStr(AyarDs.Tables("AYARLAR").Rows(0).Item("A3"))
                Servis_Url = CStr(AyarDs.Tables("AYARLAR").Rows(0).Item("A4"))
                Kasa_yolu = CStr(AyarDs.Tables("AYARLAR").Rows(0).Item("A5"))
                Terazi_Yolu = CStr(AyarDs.Tables("AYARLAR").Rows(0).Item("A6"))
                Yazici_Yolu = CStr(AyarDs.Tables("AYARLAR").Rows(0).Item("A7"))
                Etiket_Miktari = CInt(AyarDs.Tables("AYARLAR").Rows(0).Item("A8"))
                Kasa_Kod = CStr(AyarDs.Tables("AYARLAR").Rows(0).Item("A9"))
                Uzak_kasa_yol = CStr(AyarDs.Tables("AYARLAR").Rows(0).Item("A10"))
                SatisDosyaAdi = CStr(AyarDs.Tables("AYARLAR").Rows(0).Item("A11"))
                ' Enum.Parse accepts a member name or a number string. The same holds for
                ' ProgramTipleri, CalismaTipi and TeraziTip below.
                Kasa_Tipi = [Enum].Parse(GetType(KasaTipi), CStr(AyarDs.Tables("AYARLAR").Rows(0).Item("A12")))
                Pasif_Stok_Aktarilsin = CBool(AyarDs.Tables("AYARLAR").Rows(0).Item("A13"))
                Opa_Yol = CStr(AyarDs.Tables("AYARLAR").Rows(0).Item("A14"))
                ' Columns from A15 onward are read only when present. A file that lacks them
                ' leaves those fields at their initializers, or at the values of an earlier call.
                If AyarDs.Tables("AYARLAR").Columns.Contains("A15") Then
                    SatisDepoKod = CStr(AyarDs.Tables("AYARLAR").Rows(0).Item("A15"))
                End If
                If AyarDs.Tables("AYARLAR").Columns.Contains("A16") Then
                    HalkDepoKod = CStr(AyarDs.Tables("AYARLAR").Rows(0).Item("A16"))
                End If
                If AyarDs.Tables("AYARLAR").Columns.Contains("A17") Then
                    HalkGunu = CStr(AyarDs.Tables("AYARLAR").Rows(0).Item("A17"))
                End If

                If AyarDs.Tables("AYARLAR").Columns.Contains("A18") Then
                    ProgramTipi = [Enum].Parse(GetType(ProgramTipleri), CStr(AyarDs.Tables("AYARLAR").Rows(0).Item("A18")))
                End If
                If AyarDs.Tables("AYARLAR").Columns.Contains("A19") Then
                    CalismaSekli = [Enum].Parse(GetType(CalismaTipi), CStr(AyarDs.Tables("AYARLAR").Rows(0).Item("A19")))
                Else
                    CalismaSekli = CalismaTipi.Servis
                End If
                If AyarDs.Tables("AYARLAR").Columns.Contains("A20") Then
                    ImportsFile = CStr(AyarDs.Tables("AYARLAR").Rows(0).Item("A20"))
                End If
                If AyarDs.Tables("AYARLAR").Columns.Contains("A21") Then
                    TeraziTipi = [Enum].Parse(GetType(TeraziTip), CStr(AyarDs.Tables("AYARLAR").Rows(0).Item("A21")))
                End If
                If AyarDs.Tables("AYARLAR").Columns.Contains("A22") Then
                    otoSendTime = CStr(AyarDs.Tables("AYARLAR").Rows(0).Item("A22"))
                End If
                If AyarDs.Tables("AYARLAR").Columns.Contains("A23") Then
                    KdvSiralamasi = CStr(AyarDs.Tables("AYARLAR").Rows(0).Item("A23"))
                End If
                If AyarDs.Tables("AYARLAR").Columns.Contains("A24") Then
                    SiparisFiyatGirilsinmi = CBool(AyarDs.Tables("AYARLAR").Rows(0).Item("A24"))
                End If
                If AyarDs.Tables("AYARLAR").Columns.Contains("A25") Then
                    SiparisBilgiSabit = CBool(AyarDs.Tables("AYARLAR").Rows(0).Item("A25"))
                End If
                If AyarDs.Tables("AYARLAR").Columns.Contains("A26") Then
                    BayiSrmKod = CStr(AyarDs.Tables("AYARLAR").Rows(0).Item("A26"))
                End If
                If AyarDs.Tables("AYARLAR").Columns.Contains("A27") Then
                    SubeSrmKod = CStr(AyarDs.Tables("AYARLAR").Rows(0).Item("A27"))
                End If
                If AyarDs.Tables("AYARLAR").Columns.Contains("A28") Then
                    SubeMenu = CStr(AyarDs.Tables("AYARLAR").Rows(0).Item("A28"))
                End If
                If AyarDs.Tables("AYARLAR").Columns.Contains("A29") Then
                    OtoStokCek = CStr(AyarDs.Tables("AYARLAR").Rows(0).Item("A29"))
                End If
                If AyarDs.Tables("AYARLAR").Columns.Contains("A30") Then
                    SiparisSaveFolder = CStr(AyarDs.Tables("AYARLAR").Rows(0).Item("A30"))
                End If
                If AyarDs.Tables("AYARLAR").Columns.Contains("A31") Then
                    BarkodMaskesi = CStr(AyarDs.Tables("AYARLAR").Rows(0).Item("A31"))
                End If
                If AyarDs.Tables("AYARLAR").Columns.Contains("A32") Then
                    ManavGrup = CStr(AyarDs.Tables("AYARLAR").Rows(0).Item("A32"))
                End If
                If AyarDs.Tables("AYARLAR").Columns.Contains("A33") Then
                    SiparisTipi = CStr(AyarDs.Tables("AYARLAR").Rows(0).Item("A33"))
                End If
                If AyarDs.Tables("AYARLAR").Columns.Contains("A34") Then
                    AyarSifresi = CStr(AyarDs.Tables("AYARLAR").Rows(0).Item("A34"))
                End If
            End If
        End If
    End Sub


#Region "Main"
    ''' <summary>
    ''' Saves yedek.mdb as a copy of the live database, compacts the live database into tmp.mdb,
    ''' then swaps tmp.mdb in place of the original. After that it imports any pending data, and it
    ''' shows the wait cursor for the whole operation.
    ''' </summary>
    Sub CompactDB()
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Dim MyDBEngine As DAO.DBEngine, MyDatabaseName As String, MyTempDatabaseName As String
        MyDatabaseName = Local_Database_Name
        MyTempDatabaseName = System.Windows.Forms.Application.StartupPath & "\DATA\tmp.mdb"
        MyDBEngine = New DAO.DBEngine
        Dim sikistirildi As Boolean = False
        Try
            ' The backup is replaced on each run, so yedek.mdb always holds the database as it was
            ' just before this compaction.
            If File.Exists(System.Windows.Forms.Application.StartupPath & "\DATA\yedek.mdb") Then
                File.Delete(System.Windows.Forms.Application.StartupPath & "\DATA\yedek.mdb")
            End If
            File.Copy(MyDatabaseName, System.Windows.Forms.Application.StartupPath & "\DATA\yedek.mdb")
            ' DAO's CompactDatabase does not overwrite an existing destination, so a leftover
            ' tmp.mdb has to be removed first.
            If File.Exists(System.Windows.Forms.Application.StartupPath & "\DATA\tmp.mdb") Then
                File.Delete(System.Windows.Forms.Application.StartupPath & "\DATA\tmp.mdb")
            End If
            MyDBEngine.CompactDatabase(MyDatabaseName, MyTempDatabaseName)
            sikistirildi = True
        Catch ex As Exception
            ' After any failure sikistirildi stays False, so the Finally block leaves the live
            ' file in place.
            MsgBox(ex.Message)
            System.Windows.Forms.Cursor.Current = Cursors.Default
        Finally
            ' The compacted copy replaces the live file only if compaction produced tmp.mdb, not
            ' when a tmp.mdb of an earlier run is left after a failed backup.
            If sikistirildi AndAlso File.Exists(MyTempDatabaseName) Then
                File.Delete(MyDatabaseName)
                File.Move(MyTempDatabaseName, MyDatabaseName)
            End If

            ' The import runs whether or not compaction succeeded. It runs after the swap, so its
            ' rows go into the compacted file.
            ImportData()
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Runs only when IMPORT.mdb exists. It empties TBL_STOK, TBL_BARKOD and TBL_STOKDEPO in the
    ''' local database, then copies every row of the same-named tables from the import file.
    ''' </summary>
    Sub ImportData()
        Dim dosya As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Imported_Database_Name
        Dim strConnection As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Local_Database_Name
        If File.Exists(Imported_Database_Name) Then
            Dim dd As New OleDbConnection(dosya)
            dd.Open()
            Dim cc As New OleDbConnection(strConnection)
            cc.Open()
            ' All deletes and inserts share this transaction. The emptied and refilled tables
            ' therefore become visible together at Commit, and a thrown error leaves them
            ' uncommitted.
            Dim mTransaction As OleDbTransaction = cc.BeginTransaction
            Dim delComm As New OleDbCommand
            delComm.Connection = cc
            delComm.Transaction = mTransaction
            delComm.CommandText = "DELETE FROM TBL_STOK"
            delComm.ExecuteNonQuery()

            delComm.CommandText = "DELETE FROM TBL_BARKOD"
            delComm.ExecuteNonQuery()

            delComm.CommandText = "DELETE FROM TBL_STOKDEPO"
            delComm.ExecuteNonQuery()


            Dim sc As New OleDbCommand
            sc.Connection = dd

            sc.CommandText = "SELECT * FROM TBL_STOK"
            Dim dr As OleDbDataReader = sc.ExecuteReader
            Dim ikd As New OleDbCommand
            ' The INSERT is built from the reader's own schema table, so parameter Z lines up with
            ' field Z of each row read.
            ikd = Generate_insert(dr.GetSchemaTable, "TBL_STOK")
            ikd.Connection = cc
            ikd.Transaction = mTransaction
            Do While dr.Read
                For Z As Integer = 0 To dr.FieldCount - 1
                    ' Each value is passed through as read, DBNull included, so null fields stay
                    ' null in the copy.
                    ikd.Parameters(Z).Value = dr.Item(Z)
                Next
                ikd.ExecuteNonQuery()
            Loop
            dr.Close()

            sc.CommandText = "SELECT * FROM TBL_BARKOD"
            dr = sc.ExecuteReader
            Dim ikd1 As New OleDbCommand
            ikd1 = Generate_insert(dr.GetSchemaTable, "TBL_BARKOD")
            ikd1.Connection = cc
            ikd1.Transaction = mTransaction
            Do While dr.Read
                For Z As Integer = 0 To dr.FieldCount - 1
                    ikd1.Parameters(Z).Value = dr.Item(Z)
                Next
                ikd1.ExecuteNonQuery()
            Loop
            dr.Close()


            sc.CommandText = "SELECT * FROM TBL_STOKDEPO"
            dr = sc.ExecuteReader
            Dim ikd2 As New OleDbCommand
            ikd2 = Generate_insert(dr.GetSchemaTable, "TBL_STOKDEPO")
            ikd2.Connection = cc
            ikd2.Transaction = mTransaction
            Do While dr.Read
                For Z As Integer = 0 To dr.FieldCount - 1
                    ikd2.Parameters(Z).Value = dr.Item(Z)
                Next
                ikd2.ExecuteNonQuery()
            Loop


            dr.Close()
            ' Committing comes only after all three tables have been copied, so partial copies
            ' never commit on their own.
            mTransaction.Commit()
            cc.Close()
            dd.Close()
        End If
    End Sub
    Private Function Generate_insert(ByVal dt As DataTable, ByVal tablo_ad As String) As OleDbCommand
        Dim strSutunAdi As String = ""
        Dim strParam As String = ""
        Dim dbTur2 As OleDbType
        Dim cmm As New OleDbCommand
        Dim strSoru As String = "INSERT INTO " & tablo_ad & " ("
        Dim strCoklu As String = ""


        For Z As Integer = 0 To dt.Rows.Count - 1
            strSutunAdi = dt.Rows(Z).Item("ColumnName")
            Dim tipi As Type = dt.Rows(Z).Item("DataType")
            strParam = "@" & strSutunAdi
            dbTur2 = DataType2(tipi.ToString)
            strCoklu = strCoklu & strSutunAdi


            ' The last column closes the list with ")" instead of ",". The VALUES list below is
            ' closed the same way, and that is why the final text needs only " VALUES (" between
            ' them.
            If Z < dt.Rows.Count - 1 Then
                strCoklu = strCoklu & ","
            Else
                strCoklu = strCoklu & ")"
            End If
        Next

        Dim strYildiz As String = ""
        For Z As Integer = 0 To dt.Rows.Count - 1
            strSutunAdi = dt.Rows(Z).Item("ColumnName")
            Dim tipi As Type = dt.Rows(Z).Item("DataType")
            strParam = "@" & strSutunAdi
            dbTur2 = DataType2(tipi.ToString)

            strYildiz = strYildiz & strParam

            If Z < dt.Rows.Count - 1 Then
                strYildiz = strYildiz & ","
            Else
                strYildiz = strYildiz & ")"
            End If
        Next

        ' Joins the column list and the placeholder list. Both were built from the same schema
        ' rows in the same order.
        cmm.CommandText = strSoru & strCoklu & " VALUES (" & strYildiz


        ' Parameters are added in column order. The OLE DB provider binds parameters by position
        ' rather than by name, so this order must match the placeholders.
        For Z As Integer = 0 To dt.Rows.Count - 1
            strSutunAdi = dt.Rows(Z).Item("ColumnName")
            Dim tipi As Type = dt.Rows(Z).Item("DataType")
            strParam = "@" & strSutunAdi
            dbTur2 = DataType2(tipi.ToString)
            ' The parameter type comes from the full .NET type name of the column, such as
            ' "System.Int32".
            cmm.Parameters.Add(strParam, dbTur2)
        Next

        Return cmm
    End Function

    ''' <summary>
    ''' Takes a SQL type name or the name of the .NET type that Generate_insert passes. Unlisted type
    ''' names map to VarChar.
    ''' </summary>
    Private Function DataType2(ByVal ad As String) As OleDbType
        ' Int16, Byte, Int32 and "binary" all map to Integer. Double and Decimal both map to
        ' Decimal. Any other name, such as System.Guid, is sent as VarChar.
        Select Case ad
            Case "int", "System.Int32"
                Return OleDbType.Integer
            Case "smallint", "System.Int16"
                Return OleDbType.Integer
            Case "bit", "System.Boolean"
                Return OleDbType.Boolean
            Case "varchar", "System.String"
                Return OleDbType.VarChar
            Case "datetime", "System.DateTime"
                Return OleDbType.Date
            Case "binary"
                Return OleDbType.Integer
            Case "float", "System.Double"
                Return OleDbType.[Decimal]
            Case "tinyint", "System.Byte"
                Return OleDbType.Integer
            Case "decimal", "System.Decimal"
                Return OleDbType.[Decimal]
            Case Else
                Return OleDbType.VarChar
        End Select
    End Function
#End Region

End Module
