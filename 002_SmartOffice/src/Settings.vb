''' <summary>
''' Keeps program settings as Information-to-string pairs in one shared instance and saves them to a
''' text file of Name:value lines. GetValue, Update and RemoveItem first call ItemControl, which
''' loads the file when the dictionary is empty. AddItems and those three only change memory until
''' Save rewrites the whole file. GetSqlConnKasa stands apart: it reads a separate
''' semicolon-separated file and builds a database connection string from it.
''' </summary>
Public Class Settings
    Private Shared _instance As Settings
    Private allValue As Dictionary(Of Information, String) = Nothing

    ReadOnly Property _Path() As String
        Get
            ' Resolved against the program folder, so a file dialog that changes the working
            ' directory does not move the file.
            Return IO.Path.Combine(Application.StartupPath, "Smartoffice.ini")
        End Get
    End Property

    Public Sub New()
        allValue = New Dictionary(Of Information, String)
    End Sub

    Public Shared ReadOnly Property Instance As Settings
        Get
            If _instance Is Nothing Then
                _instance = New Settings
            End If
            Return _instance
        End Get
    End Property

    ''' <summary>
    ''' Read or Load before adding. ItemControl loads the file only while the dictionary is empty,
    ''' so once this adds an entry the file's entries are no longer read in automatically.
    ''' </summary>
    Sub AddItems(ByVal item As Information, ByVal value As String)
        If _instance.allValue.ContainsKey(item) Then
            _instance.allValue.Item(item) = value
        Else
            _instance.allValue.Add(item, value)
        End If
    End Sub

    ''' <summary>
    ''' Returns an empty string when the name has no entry, so a missing setting looks the same as
    ''' one saved as empty.
    ''' </summary>
    Function GetValue(ByVal info As Information) As String
        ItemControl()
        Dim value As String = String.Empty
        If _instance.allValue.ContainsKey(info) Then
            value = _instance.allValue.Item(info)
        End If
        Return value
    End Function

    Sub RemoveItem(ByVal info As Information)
        ItemControl()
        If _instance.allValue.ContainsKey(info) Then
            _instance.allValue.Remove(info)
        End If
    End Sub

    ''' <summary>
    ''' Writes one Name:value line per entry, taking the name from the Information value's ToString,
    ''' which is what Load parses back. For example, a value a:b is written as Name:a:b and read
    ''' back as a:b.
    ''' </summary>
    Sub Save()
        Using writer As New IO.StreamWriter(_instance._Path)
            For Each onekey As KeyValuePair(Of Information, String) In _instance.allValue
                writer.WriteLine(String.Format("{0}:{1}", onekey.Key, onekey.Value))
            Next
        End Using
    End Sub

    Sub Update(ByVal info As Information, ByVal value As String)
        ItemControl()
        If _instance.allValue.ContainsKey(info) Then
            _instance.allValue.Item(info) = value
        End If
    End Sub

    Sub Load()
        ' A missing file leaves the settings empty; a line with no colon or an unknown name is
        ' skipped.
        Try
            _instance.allValue.Clear()
            Using reader As New IO.StreamReader(_instance._Path)
                While reader.Peek <> -1
                    Dim readValue As String = reader.ReadLine
                    Dim LSplit As String() = readValue.Split(New Char() {":"c}, 2)
                    ' A count of 2 keeps later colons in the value.
                    Dim bilgi As Information
                    If LSplit.Length = 2 AndAlso [Enum].TryParse(LSplit(0), bilgi) Then _instance.AddItems(bilgi, LSplit(1))
                End While
            End Using
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Loads only when the dictionary exists but is empty. After a load that yields entries, reads
    ''' stay in memory; a file that yields none is reread on each call.
    ''' </summary>
    Private Sub ItemControl()
        If Not (allValue Is Nothing OrElse allValue.Count > 0) Then
            Load()
        End If
    End Sub

    ''' <summary>
    ''' Returns an empty string when Settings.ini does not exist next to the program.
    ''' </summary>
    Public Function GetSqlConnKasa() As String
        Dim TempKonum As String = ""
        If IO.File.Exists(Application.StartupPath & "\\Settings.ini") Then
            Dim DataSource As String = ""
            Dim SqlDatabase As String = ""
            Dim SqlPassword As String = ""
            Dim SqlUserId As String = ""
            Dim ConnectionType As String = ""

            Dim Lines As String() = IO.File.ReadAllLines(Application.StartupPath & "\\Settings.ini")
            Dim LSplit() As String
            For Each Line As String In Lines
                ' Only the text between the first and second semicolon becomes the value. Lines
                ' without a semicolon and unknown keys are ignored, and a repeated key keeps its
                ' last value.
                LSplit = Line.Split(";")
                If LSplit.Length > 1 Then
                    If LSplit(0) = "DataSource" Then
                        DataSource = LSplit(1)
                    ElseIf LSplit(0) = "Database" Then
                        SqlDatabase = LSplit(1)
                    ElseIf LSplit(0) = "UserID" Then
                        SqlUserId = LSplit(1)
                    ElseIf LSplit(0) = "Password" Then
                        SqlPassword = LSplit(1)
                    ElseIf LSplit(0) = "Authentication" Then
                        ConnectionType = LSplit(1)
                    End If
                End If
            Next
            ' Authentication must be exactly Sql for the user and password to be used; any other
            ' value, or none, gives integrated security. For example, DataSource;SRV and
            ' Database;DB with no Authentication line yield Data Source=SRV;Initial
            ' Catalog=DB;Integrated Security=True.
            If ConnectionType = "Sql" Then
                TempKonum = String.Format("Data Source={0};Initial Catalog={1};User ID={2};password={3}", DataSource, SqlDatabase, SqlUserId, SqlPassword)
            Else
                TempKonum = String.Format("Data Source={0};Initial Catalog={1};Integrated Security=True", DataSource, SqlDatabase)
            End If
        End If

        Return TempKonum
    End Function

End Class
