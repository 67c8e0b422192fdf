Imports System.IO
Imports System.Text

Public Class FrmSaleSend
    ''' <summary>
    ''' Set only by the constructor and cleared by the Activated/Shown handler, so an automatic send
    ''' runs at most once for each form.
    ''' </summary>
    Private AutoSend As Boolean = False

    ''' <summary>
    ''' Holds the status text of the latest send step. Each send method overwrites it, so after
    ''' several registers it holds the outcome of the last one.
    ''' </summary>
    Private _mesaj As String
    Public Property Mesaj() As String
        Get
            Return _mesaj
        End Get
        Set(ByVal value As String)
            _mesaj = value
        End Set
    End Property
    ''' <summary>
    ''' Passing True makes the form start the send by itself as soon as it appears, and then close.
    ''' </summary>
    Public Sub New(Optional ByVal sendAuto As Boolean = False)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        AutoSend = sendAuto
    End Sub

    ''' <summary>
    ''' Runs the Genius export program for the picked date, then uploads the DDMMYYYY.GTF file that
    ''' program wrote at the root of the startup drive.
    ''' </summary>
    Private Sub GeniusGonder()
        Button1.Enabled = False
        DateTimePicker1.Enabled = False

        Dim gftDosyaAdi As String
        Dim gftFileName As String


        With DateTimePicker1.Value
            ' Only the name part of this string matters: its FileInfo name becomes the remote name
            ' after Uzak_kasa_yol.
            gftDosyaAdi = Format(.Day, "00") & Format(.Month, "00") & Format(.Year, "0000") & ".GTF"
            ' The root comes from the startup path, so a program on D: reads D:\ followed
            ' by DDMMYYYY.GTF.
            gftFileName = Path.GetPathRoot(Application.StartupPath) & Format(.Day, "00") & Format(.Month, "00") & Format(.Year, "0000") & ".GTF"
        End With


        ' The export program is run and waited for before the file check, so the check sees the
        ' file it has just written. When the program is missing, nothing further happens here.
        If GeniusOpa_Run() Then
            If File.Exists(gftFileName) Then
                Dim FileStrm As New FileStream(gftFileName, FileMode.Open)
                ' The buffer is sized from the stream length, so an empty file gives an empty
                ' array and is still uploaded.
                Dim DliStrmByte(FileStrm.Length - 1) As Byte
                FileStrm.Read(DliStrmByte, 0, FileStrm.Length)
                FileStrm.Close()

                Dim fi As New IO.FileInfo(gftDosyaAdi)
                UzakServis.Url = Servis_Url
                UzakServis.UploadFile(Uzak_kasa_yol & fi.Name, DliStrmByte)
                Me.Mesaj = "Genius Satışları Gönderildi!"

            Else
                MsgBox("Satış Dosyası Mevcut Değil")
                Me.Mesaj = "Genius Satış Dosyası Mevcut Değil! "
                Button1.Enabled = True
                DateTimePicker1.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True once the export program has been started and has exited, and False when Opa_Yol
    ''' does not exist.
    ''' </summary>
    Private Function GeniusOpa_Run() As Boolean
        Dim SatisDefteri As String
        Dim IniStr As String = ""
        With DateTimePicker1.Value
            SatisDefteri = Path.GetPathRoot(Application.StartupPath) & Format(.Day, "00") & Format(.Month, "00") & Format(.Year, "0000") & ".GTF"
        End With

        GeniusOpa_Run = False
        If File.Exists(Opa_Yol) Then
            Dim fi As New FileInfo(Opa_Yol)

            'Genius Opa Çağırılıyor
            IniStr = "[Gn:DetailedSales]" & vbCrLf & "FileName=" & SatisDefteri & vbCrLf & _
                "TransferMode = 1" & vbCrLf & _
            "Today=0" & vbCrLf & _
                "FromDate=" & DateTimePicker1.Text & vbCrLf & _
             "ToDate=" & DateTimePicker1.Text

            ' SATIS.INI is written beside the executable and overwritten on each run. It names the
            ' same GTF path that GeniusGonder later reads, and it uses the picker text as both
            ' FromDate and ToDate, so one day is exported.
            Dim fs As New IO.StreamWriter(fi.DirectoryName & "\SATIS.INI", False, Encoding.Default)
            fs.Write(IniStr)
            fs.Close()

            ' Wait is True, so this call blocks until the export program exits.
            Shell(fi.FullName & " /I:" & fi.DirectoryName & "\SATIS.INI", AppWinStyle.NormalFocus, True)
            GeniusOpa_Run = True
        Else
            MsgBox("Genius Opa Bulunamadı !")
            Me.Mesaj = "Genius Opa Bulunamadı !"
        End If
    End Function

    ''' <summary>
    ''' Reads the saved register list and sends for each entry in turn. The global register fields
    ''' set below are what the send methods read.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        BinarySerialization.DosyaAdi = "Kasa.bin"
        Dim KasaList As List(Of SerializeParms.KasaTanim) = BinarySerialization.Deserialize()
        ' A Nothing result (no file saved yet) starts an empty list, as the settings forms do.
        If KasaList Is Nothing Then KasaList = New List(Of SerializeParms.KasaTanim)

        If KasaList.Count > 0 Then
            For i As Integer = 0 To KasaList.Count - 1
                Kasa_Tipi = KasaList(i).KasaTipi
                Kasa_yolu = KasaList(i).StokYolu

                Kasa_Kod = KasaList(i).KasaNo

                SatisDosyaAdi = KasaList(i).SatisYolu
                ' Register types other than these three send nothing, but the helper program below
                ' still runs.
                If Kasa_Tipi = KasaTipi.Genius Then
                    GeniusGonder()
                ElseIf Kasa_Tipi = KasaTipi.NCR Then
                    NCRGonder()
                ElseIf Kasa_Tipi = KasaTipi.Inter Then
                    InterGonder()
                End If
                'Yardımcı program varsa çalıştır
                If File.Exists(KasaList(i).YardimciProgram) Then
                    ' The helper is started without waiting, so the next register is handled while
                    ' it runs.
                    System.Diagnostics.Process.Start(KasaList(i).YardimciProgram)
                End If

            Next
        Else
            ' With no saved registers, the send uses whatever register globals are already set.
            If Kasa_Tipi = KasaTipi.Genius Then
                GeniusGonder()
            ElseIf Kasa_Tipi = KasaTipi.NCR Then
                NCRGonder()
            ElseIf Kasa_Tipi = KasaTipi.Inter Then
                InterGonder()
            End If
        End If
    End Sub

    Private Sub InterGonder()
        Dim GonderimAdet As Integer
        Button1.Enabled = False
        DateTimePicker1.Enabled = False

        Dim DosyaAdi As String = ""

        With DateTimePicker1.Value

            ' Tries twelve consecutive extensions from the register code upward; for Kasa_Kod "5"
            ' that is .005 through .016. A non-numeric code makes Integer.Parse throw.
            For i As Integer = Integer.Parse(Kasa_Kod) To Integer.Parse(Kasa_Kod) + 11
                ' The name is HR plus the two-digit day, the two-digit month and the last two
                ' digits of the year, under POSGENEL in the sales folder.
                DosyaAdi = SatisDosyaAdi & "\POSGENEL\HR" & .Day.ToString("00") & .Month.ToString("00") & .Year.ToString.Substring(2, 2) & "." & i.ToString("000")

                If File.Exists(DosyaAdi) Then

                    Dim FileStrm As New FileStream(DosyaAdi, FileMode.Open)
                    Dim DliStrmByte(FileStrm.Length - 1) As Byte
                    FileStrm.Read(DliStrmByte, 0, FileStrm.Length)
                    FileStrm.Close()

                    Dim fi As New IO.FileInfo(DosyaAdi)
                    UzakServis.Url = Servis_Url
                    UzakServis.UploadFile(Uzak_kasa_yol & fi.Name, DliStrmByte)
                    ' Missing files are skipped without a message; only the files found are
                    ' counted.
                    GonderimAdet += 1

                End If
            Next
        End With

        ' The form closes even when the count is zero.
        Me.Mesaj = String.Format("Inter Satışları Gönderildi! Gönderim Adeti={0}", GonderimAdet)
        Me.Close()
    End Sub

    Private Sub NCRGonder()
        Button1.Enabled = False
        DateTimePicker1.Enabled = False

        Dim DosyaAdi As String

        With DateTimePicker1.Value
            ' For NCR the configured sales path is the file itself, so the picked date does not
            ' change which file is sent.
            DosyaAdi = SatisDosyaAdi

            If File.Exists(DosyaAdi) Then

                Dim FileStrm As New FileStream(DosyaAdi, FileMode.Open)
                Dim DliStrmByte(FileStrm.Length - 1) As Byte
                FileStrm.Read(DliStrmByte, 0, FileStrm.Length)
                FileStrm.Close()

                Dim fi As New IO.FileInfo(DosyaAdi)
                UzakServis.Url = Servis_Url
                UzakServis.UploadFile(Uzak_kasa_yol & fi.Name, DliStrmByte)

                Me.Mesaj = "NCR Satışları Gönderildi! "
                Me.Close()
            Else
                MsgBox("Satış Dosyası Mevcut Değil")
                Me.Mesaj = "NCR Satış Dosyası Mevcut Değil! "
                ' The date can be changed and the send tried again.
                Button1.Enabled = True
                DateTimePicker1.Enabled = True
            End If
        End With
    End Sub

    ''' <summary>
    ''' Handles both Activated and Shown, so the automatic send starts from whichever event arrives
    ''' first.
    ''' </summary>
    Private Sub FrmSaleSend_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated, Me.Shown
        If AutoSend Then
            ' Cleared before sending, because Activated fires again whenever focus returns, for
            ' example after a message box or the helper program closes, and would otherwise send a
            ' second time. Shown starts the send where no window is ever activated (Mono under Xvfb).
            AutoSend = False
            ' After the click handler returns, the form closes whatever each send reported, and
            ' the outcome stays in Mesaj for the caller.
            Call Button1_Click(sender, e)
            Me.Close()
        End If
    End Sub

End Class
