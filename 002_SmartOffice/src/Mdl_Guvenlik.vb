Imports System.Text
Imports System.Security.Cryptography

Module Mdl_Guvenlik

    ''' <summary>
    ''' Imports Win32 GetVolumeInformationA under another name; only the volume serial output is
    ''' used here.
    ''' </summary>
    Private Declare Function GetVolumeSerialNumber Lib "kernel32" Alias _
    "GetVolumeInformationA" (ByVal lpRootPathName As String, _
    ByVal lpVolumeNameBuffer As String, ByVal nVolumeNameSize As Integer, _
    ByRef lpVolumeSerialNumber As Integer, _
    ByRef lpMaximumComponentLength As Integer, _
    ByRef lpFileSystemFlags As Integer, _
    ByVal lpFileSystemNameBuffer As String, _
    ByVal nFileSystemNameSize As Integer) As Integer

    ''' <summary>
    ''' Returns the volume serial of RootPath (e.g. "C:\") as eight hex characters followed by "#";
    ''' a failed call yields "00000000#".
    ''' </summary>
    Public Function Disk_Serial(ByVal RootPath As String) As String
        Dim lpVolumeSerialNumber As Integer, MaxLength As Integer
        Dim VolName As String = Nothing
        Dim FSName As String = Nothing
        Dim Flags As Integer
        Dim rVal As Boolean
        Dim result As String
        Dim v1 As Integer

        Dim lpFileSystemFlags As Integer

        ' The name and file-system buffers are Nothing with size zero, so only the numeric outputs
        ' are requested; a nonzero API result converts to True.
        rVal = GetVolumeSerialNumber _
            (RootPath, VolName, v1, lpVolumeSerialNumber, MaxLength, _
            Flags, FSName, lpFileSystemFlags)

        If rVal = True Then

            ' Hex of a negative Integer already gives eight digits, while shorter values are
            ' right-padded with spaces, e.g. &H1A2B becomes "1A2B    #".
            result = Hex(lpVolumeSerialNumber)

            If result.Length < 8 Then result = result & Space(8 - result.Length) _
                Else If result.Length > 8 Then result = Mid(result, 1, 8)

            result = result & "#"

            Disk_Serial = result
        Else
            Disk_Serial = "00000000#"
        End If

    End Function


    ''' <summary>
    ''' Derives a key string from a name (a string, a TextBox, a collection of controls or a string
    ''' array) and a password; kType 1 gives 16 digits, kType 2 gives 16 letters and digits, and any
    ''' other value gives "XXXX-XXXX-XXXX-XXXX" in hex.
    ''' </summary>
    Public Function KeyGen(ByRef kNamev As Object, ByRef kPass As String, ByRef kType As Short) As String

        ' Any failing statement is skipped and execution continues, so errors never reach the
        ' caller; for example, an all-empty list leaves vName empty when Left fails on length -1.
        On Error Resume Next
        Dim i As Short
        Dim ctl As Windows.Forms.Control
        Dim tmp As Short
        Dim UpFlag As Boolean
        Dim cNums(512) As Short
        Dim sKey As String
        Dim keyLen As Short
        Dim vName As String
        Dim nameLen As Short
        Dim cPos As Short
        Dim tablePos As Short
        Dim tempOne As Short
        Dim nums(16) As Short
        Dim tempA As Short, tempB As Short
        Dim nametot As Short
        Dim passtot As Short
        Dim temp As Short
        Dim tX As Short, tY As Short
        Dim Code(512) As Short
        Dim KeyNums1(16) As Short
        Dim KeyNums2(16) As Short
        Dim total As Short

        keyLen = 0
        vName = ""


        Dim ss As String = TypeName(kNamev)
        Select Case ss
            Case "String"
                vName = kNamev
            Case "TextBox"
                vName = kNamev
            Case "Object"
                ' Non-empty texts are joined with "|" and the trailing separator is removed, e.g.
                ' "Ali" and "Veli" give "Ali|Veli".
                For Each ctl In kNamev
                    If ctl.Text <> "" Then
                        vName = vName & ctl.Text & "|"
                    End If

                Next
                vName = Left(vName, Len(vName) - 1)
            Case "String()"
                For i = LBound(kNamev) To UBound(kNamev)
                    If kNamev(i) <> "" Then
                        vName = vName & kNamev(i) & "|"
                    End If

                Next
                vName = Left(vName, Len(vName) - 1)
            Case Else
                MsgBox((ss & " is an unsupported type to be passed to KeyGen"))
        End Select


        nameLen = Len(vName)
        keyLen = Len(kPass)


        '*************************************
        'Main operation...

        'Set some values
        nums(1) = 46
        nums(2) = 89
        nums(3) = 142
        nums(4) = 63
        nums(5) = 231
        nums(6) = 32
        nums(7) = 129
        nums(8) = 51
        nums(9) = 28
        nums(10) = 97
        nums(11) = 248
        nums(12) = 41
        nums(13) = 136
        nums(14) = 53
        nums(15) = 78
        nums(16) = 164

        'Swaps
        total = 0
        ' Builds a permutation of 0..512 that does not depend on the inputs; total is a running
        ' sum of i mod 256, e.g. at i = 2 total is 3, so entries 2 and 3 swap.
        For i = 0 To 512
            cNums(i) = i
        Next i
        For i = 0 To 512
            total = (0 + total + i) Mod 256
            temp = cNums(i)
            cNums(i) = cNums(total)
            cNums(total) = temp
        Next i
        ' Gives each permuted slot a character cycling through "0"-"9", so later table lookups
        ' yield digits only.
        If kType = 1 Then
            tempOne = 0
            passtot = 16
            sKey = New String(" "c, 16)
            For i = 0 To 512
                Code(cNums(i)) = 48 + tempOne
                tempOne = tempOne + 1
                If tempOne = 10 Then tempOne = 0
            Next i
        ElseIf kType = 2 Then
            tempOne = 0
            cPos = 0
            passtot = 16
            sKey = New String(" "c, 16)
            UpFlag = False
            ' Alternates letters A-Z and digits, starting with a letter, so the key mixes both.
            For i = 0 To 512
                If UpFlag Then
                    Code(cNums(i)) = 48 + tempOne
                    tempOne = tempOne + 1
                    If tempOne = 10 Then tempOne = 0
                    UpFlag = False
                Else
                    Code(cNums(i)) = 65 + cPos
                    cPos = cPos + 1
                    If cPos = 26 Then cPos = 0
                    UpFlag = True
                End If
            Next i
        Else
            ' Eight two-character hex pairs plus three dashes fill the 19-character buffer.
            passtot = 8 'Default key length
            sKey = New String(" "c, 19)
        End If

        tX = 1

        For i = 1 To nameLen
            ' Xor binds looser than +, so this is (sum + character code) Xor 18; tX cycles over
            ' slots 1-8, and the password loop continues from where the name loop stopped.
            KeyNums1(tX) = KeyNums1(tX) + Asc(Mid(vName, i, 1)) Xor 18
            tempA = tempA + KeyNums1(tX)
            tX = tX + 1
            If tX = 9 Then tX = 1
        Next i

        For i = 1 To keyLen
            KeyNums2(tX) = KeyNums2(tX) + Asc(Mid(kPass, i, 1)) Xor 25
            tempB = tempB + KeyNums2(tX)
            tX = tX + 1
            If tX = 9 Then tX = 1
        Next i

        ' Combines the name and password totals into 0..511 when the sum is non-negative; the
        ' result is used as an offset below.
        tablePos = (tempA + tempB) Mod 512

        tX = 1    'Counter for string position
        tY = 1    'Counter for span

        ' For kType 1 and 2, passtot is 16 but only slots 1-8 receive input, so slots 9-16 depend
        ' only on nums and tablePos.
        For i = 1 To passtot
            KeyNums2(i) = KeyNums2(i) Xor nums(i)
            tmp = Math.Abs(((KeyNums1(i) Xor KeyNums2(i)) Mod 512) - tablePos)
            If kType = 3 Then
                If tmp < 16 Then
                    ' Values under 16 get a leading zero so each pair has two characters; Mid
                    ' writes only two characters, so a longer hex value keeps its first two.
                    Mid(sKey, tX, 2) = "0" & Hex(tmp)
                Else
                    Mid(sKey, tX, 2) = Hex(tmp)
                End If
                ' Trace: pairs are written at positions 1, 3, 6, 8, 11, 13, 16 and 18, with dashes
                ' at 5, 10 and 15; the tX < 18 test stops a dash after the last pair.
                If tY = 2 And tX < 18 Then
                    tX = tX + 1
                    Mid(sKey, tX + 1, 1) = "-"
                End If
                tX = tX + 2
                tY = tY + 1
                If tY = 3 Then tY = 1
            Else
                ' Looks up the character chosen for tmp in the Code table built for kType 1 or 2.
                Mid(sKey, i, 1) = Chr(Code((tmp)))
            End If
        Next i
        KeyGen = sKey

    End Function

    ''' <summary>
    ''' Returns the Base64 form of Data's ASCII bytes, which DecryptSHA turns back into text.
    ''' </summary>
    Public Function EncryptSHA(ByVal Data As String) As String
        Dim h1 As New SHA1Managed
        Dim EncryptedBytes() As Byte
        Dim SourceBytes() As Byte

        EncryptedBytes = h1.ComputeHash(System.Text.Encoding.ASCII.GetBytes(Data))
        Convert.ToBase64String(EncryptedBytes)
        SourceBytes = System.Text.Encoding.ASCII.GetBytes(Data)
        Return (Convert.ToBase64String(SourceBytes))
    End Function

    ''' <summary>
    ''' Trims, decodes Base64 and reads ASCII; invalid input returns the exception message as the
    ''' result instead of throwing.
    ''' </summary>
    Public Function DecryptSHA(ByVal Data As String) As String

        Try
            Dim DecryptedBytes() As Byte
            DecryptedBytes = Convert.FromBase64String(Trim(Data))
            Dim SourceBytes As String
            SourceBytes = System.Text.Encoding.ASCII.GetString(DecryptedBytes)
            Return (SourceBytes)
        Catch ex As Exception
            Return (ex.Message)
        End Try

    End Function
End Module
