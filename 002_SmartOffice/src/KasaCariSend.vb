Imports System.IO

''' <summary>
''' Cari_Exports reads every CARI row through the Jet connection, writes CARI.DAT and two index
''' files under Path\POSGENEL, then calls MesajYaz to write a message file under Poskon\POSKON, so
''' Path, Poskon and Cnn_String must all be set before calling it.
''' </summary>
Public Class KasaCariSend
    Private _path As String
    Private _poskon As String
    Private _cnn_String As String

    Public Property Path() As String
        Get
            Return _path
        End Get
        Set(ByVal value As String)
            _path = value
        End Set
    End Property

    Public Property Poskon() As String
        Get
            Return _poskon
        End Get
        Set(ByVal value As String)
            _poskon = value
        End Set
    End Property

    ''' <summary>
    ''' Only the database file path is stored, and the getter prepends the Jet 4.0 provider, e.g.
    ''' setting "C:\data\db.mdb" reads back as "Provider=Microsoft.Jet.OLEDB.4.0;Data
    ''' Source=C:\data\db.mdb".
    ''' </summary>
    Public Property Cnn_String() As String
        Get
            Return "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _cnn_String
        End Get
        Set(ByVal value As String)
            _cnn_String = value
        End Set
    End Property

    ''' <summary>
    ''' Uppercasing first means only the six uppercase Turkish letters need mapping, e.g. "Şeker"
    ''' becomes "ŞEKER" and then "SEKER".
    ''' </summary>
    Private Function TurkceReplace(ByVal value As String)
        Dim TurkceKarakter() As String = {"İ", "Ğ", "Ş", "Ö", "Ç", "Ü"}
        Dim Eng() As String = {"I", "G", "S", "O", "C", "U"}
        value = value.ToUpper()
        Dim i As Integer
        For i = 0 To TurkceKarakter.Length - 1
            value = value.Replace(TurkceKarakter(i), Eng(i))
        Next
        Return value
    End Function

    ''' <summary>
    ''' Returns the number of records written only when MesajYaz succeeds; a missing Path, a failed
    ''' message file or any exception (shown in a message box) ends with the Integer default of 0.
    ''' </summary>
    Public Function Cari_Exports() As Integer
        Try
            If Directory.Exists(Path) Then
                Dim Cnn As New OleDb.OleDbConnection(Cnn_String)
                Cnn.Open()
                Dim Cmd As New OleDb.OleDbCommand
                Cmd.Connection = Cnn

                Dim Ds_Data As New DataSet
                Dim Kod As String
                Dim KisaAd As String
                Dim Adi As String
                Dim Adres As String
                Dim VerginoVD As String
                Dim Iskonto As String
                Dim SatisFiyat As String
                Cmd.CommandText = "SELECT CARI.ID, CARI.kod, CARI.adi, CARI.adres, CARI.vergidairesi, CARI.verginumarasi, CARI.indirimorani, CARI.fiyatno FROM CARI ORDER BY CARI.ID;"

                Dim Rd As OleDb.OleDbDataReader
                Rd = Cmd.ExecuteReader

                Dim Sayac As Integer = 0

                ' All three files are overwritten rather than appended, in single-byte code page
                ' 857, so each padded character takes exactly one byte in the file.
                Dim IdxKod As New StreamWriter(Path & "\POSGENEL\CARIKOD.IDX", False, System.Text.Encoding.GetEncoding("ibm857"))
                Dim IdxNo As New StreamWriter(Path & "\POSGENEL\CARINO.IDX", False, System.Text.Encoding.GetEncoding("ibm857"))

                Dim sw As New StreamWriter(Path & "\POSGENEL\CARI.DAT", False, System.Text.Encoding.GetEncoding("ibm857"))
                Dim Satir As String
                ' Counts rows starting at 1, so after the loop index - 1 equals the number of rows
                ' read.
                Dim index As String = 1
                ' Collects each padded code with its row number so CARIKOD.IDX can be written
                ' sorted by code after the data pass; the ID column holds the code, not CARI.ID.
                Dim DsIndex As New DataSet
                DsIndex.Tables.Add("CARI")
                DsIndex.Tables("CARI").Columns.Add("ID", GetType(String))
                DsIndex.Tables("CARI").Columns.Add("SIRANO", GetType(String))
                index = 1
                While Rd.Read
                    ' CARI.ID is zero-padded to six digits, e.g. 57 becomes "000057".
                    Dim CariKodu As String = Format(Val(Rd.Item(0)), "000000")

                    Kod = ""
                    ' The code is cut to 20 characters, its line breaks are replaced one for one,
                    ' and it is then right-padded to exactly 20.
                    Kod = Mid(Rd.Item(1).ToString, 1, 20)
                    Kod = Kod.Replace(vbCr, " ")
                    Kod = Kod.Replace(vbLf, " ")
                    SatisFiyat = Format(Val(Rd.Item("fiyatno")), "00")

                    If Len(Kod) < 20 Then
                        Kod = Kod & Space(20 - Len(Kod))
                    End If


                    Dim Unvan As String = TurkceReplace(Rd.Item(2).ToString)

                    If Not Rd.Item(3) Is DBNull.Value Then
                        Adres = Rd.Item(3)
                    Else
                        Adres = ""
                    End If
                    Adi = Unvan & " " & Adres

                    ' Name and address together always take exactly 80 characters, padded or
                    ' truncated.
                    If Len(Adi) < 80 Then
                        Adi = Adi & Space(80 - Len(Adi))
                    Else
                        Adi = Mid(Adi, 1, 80)
                    End If

                    VerginoVD = (Mid(Rd.Item(4).ToString, 1, 15))
                    If Len(VerginoVD) < 15 Then
                        VerginoVD = VerginoVD & Space(15 - Len(VerginoVD))
                    End If

                    Dim VerginoID As String = (Mid(Rd.Item(5).ToString, 1, 15))
                    If Len(VerginoID) < 15 Then
                        VerginoID = VerginoID & Space(15 - Len(VerginoID))
                    End If

                    ' Discount and price number are two digits each, e.g. 5 becomes "05".
                    Iskonto = Format(Val(Rd.Item(6).ToString), "00")

                    DsIndex.Tables("CARI").Rows.Add(Kod, Format(Val(index), "000000"))
                    ' Record layout: "1", a 6-digit ID, a 20-character code, 80 for name and
                    ' address, 15 for tax office, 15 for tax number, 2 for discount, 2 for price
                    ' number and 20 spaces, 161 characters in all.
                    Satir = "1" & CariKodu & Kod & Adi & VerginoVD & VerginoID & Iskonto & SatisFiyat & Space(20)

                    ' Removes line breaks left in the address or tax fields so each record stays
                    ' on one line.
                    Satir = Satir.Replace(vbCr, " ")
                    Satir = Satir.Replace(vbLf, " ")

                    sw.WriteLine(Satir)

                    ' CARINO.IDX pairs each ID with its record position, e.g. a second row with ID
                    ' 57 writes "000057000002".
                    IdxNo.WriteLine(CariKodu & Format(Val(index), "000000"))
                    index += 1

                End While

                sw.Close()
                IdxNo.Close()

                Cnn.Close()
                '-------------------------------------------------------------------------------------'

                Dim dv As New DataView(DsIndex.Tables("CARI"))
                ' Ascending text order on the padded codes, so CARIKOD.IDX lists code plus row
                ' number sorted by code.
                dv.Sort = "ID ASC"

                For j As Integer = 0 To DsIndex.Tables("CARI").Rows.Count - 1
                    IdxKod.WriteLine(dv(j)("ID").ToString + dv(j)("SIRANO").ToString)
                Next

                IdxKod.Close()
                If MesajYaz(Poskon, Mdl_Main.Kasa_Kod) Then ' 0.18 - kullanıcı kayıt eklendiğinde, hemen gitmesi için

                    Return index - 1
                End If
            Else
                MessageBox.Show(Path & " Bulunamadı.")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Writes a fixed line to POSKON\MESAJ.nnn, with kasaNo left-padded to three digits, e.g. "7"
    ''' gives MESAJ.007; it returns False if the folder is missing or the write throws, because
    ''' exceptions are swallowed.
    ''' </summary>
    Private Function MesajYaz(ByVal path As String, ByVal kasaNo As String)
        Dim result As Boolean = False
        Try
            If Directory.Exists(path) = True Then
                Using sw As New StreamWriter(path & "\POSKON\MESAJ." & kasaNo.PadLeft(3, "0"c), False)
                    sw.WriteLine("108100000000000")
                    result = True
                End Using
            End If
        Catch ex As Exception
        End Try
        Return result
    End Function

End Class
