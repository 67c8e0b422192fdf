' Stands in for the OLE DB provider for Microsoft Jet 4.0 (Access .mdb files) under System.Data.OleDb,
' which Mono does not implement. The ".mdb" file is a SQLite database reached through Mono.Data.Sqlite;
' JetSql.vb rewrites the Jet SQL the code sends. Only the members the code calls are here. A database
' file that does not exist yet is made on first open from the schema script of the same name (".sql").
Imports System.IO
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Friend Enum OleDbType
        Empty = 0
        [Integer] = 3
        Currency = 6
        [Date] = 7
        [Boolean] = 11
        [Decimal] = 14
        Numeric = 131
        VarChar = 200
    End Enum

    Friend Class OleDbParameter
        Public Property ParameterName As String
        Public Property OleDbType As OleDbType
        Public Property Value As Object

        Public Sub New(name As String, type As OleDbType)
            ParameterName = name
            OleDbType = type
        End Sub

        ''' <summary>
        ''' OleDbType stays Empty in this stub, whereas the real constructor infers the OleDbType
        ''' from the type of the value.
        ''' </summary>
        Public Sub New(name As String, value As Object)
            ParameterName = name
            Me.Value = value
        End Sub
    End Class

    Friend Class OleDbParameterCollection
        Private ReadOnly Liste As New List(Of OleDbParameter)

        Public Function Add(p As OleDbParameter) As OleDbParameter
            Liste.Add(p)
            Return p
        End Function

        Public Function Add(name As String, type As OleDbType) As OleDbParameter
            Return Add(New OleDbParameter(name, type))
        End Function

        Public Function AddWithValue(name As String, value As Object) As OleDbParameter
            Return Add(New OleDbParameter(name, value))
        End Function

        Default Public ReadOnly Property Item(index As Integer) As OleDbParameter
            Get
                Return Liste(index)
            End Get
        End Property

        Default Public ReadOnly Property Item(name As String) As OleDbParameter
            Get
                ' A name that is not in the list gives Nothing in this stub, unlike the real
                ' collection, which throws IndexOutOfRangeException.
                Return Liste.Find(Function(p) String.Equals(p.ParameterName, name, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return Liste.Count
            End Get
        End Property

        Public Sub Clear()
            Liste.Clear()
        End Sub
    End Class

    Friend Class OleDbConnection
        Implements IDisposable
        Public Property ConnectionString As String
        Friend Db As SqliteConnection
        ' Saved queries (MSysQueries) and column types, read per open connection.
        Friend Queries As New Dictionary(Of String, String())(StringComparer.OrdinalIgnoreCase)
        Friend Columns As New Dictionary(Of String, Dictionary(Of String, String))(StringComparer.OrdinalIgnoreCase)

        Public Sub New()
        End Sub

        Public Sub New(connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        Public ReadOnly Property State As ConnectionState
            Get
                Return If(Db Is Nothing, ConnectionState.Closed, ConnectionState.Open)
            End Get
        End Property

        ''' <summary>
        ''' Calling Open on a connection that is already open replaces Db with a new SQLite
        ''' connection here, whereas the real OleDbConnection throws InvalidOperationException.
        ''' </summary>
        Public Sub Open()
            Dim dosya As String = JetSql.LocalPath(JetSql.DataSource(ConnectionString))
            Dim sema As String = Path.ChangeExtension(dosya, ".sql")
            Dim yeni As Boolean = Not File.Exists(dosya)
            If yeni AndAlso Not File.Exists(sema) Then Throw New FileNotFoundException("Could not find file '" & dosya & "'.", dosya)
            Db = New SqliteConnection("Data Source=" & dosya & ";Version=3")
            Db.Open()
            ' Jet writes its file lazily too: without this every row inserted on its own waits for the disk.
            JetSql.Exec(Db, "PRAGMA synchronous=OFF")
            If yeni Then JetSql.RunScript(Me, File.ReadAllText(sema))
            JetSql.LoadQueries(Me)
        End Sub

        Public Function BeginTransaction() As OleDbTransaction
            Return New OleDbTransaction(Db.BeginTransaction())
        End Function

        Public Sub Close()
            If Db IsNot Nothing Then Db.Dispose()
            Db = Nothing
            Columns.Clear()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub
    End Class

    Friend Class OleDbTransaction
        Implements IDisposable
        Friend ReadOnly Tx As SqliteTransaction

        Friend Sub New(tx As SqliteTransaction)
            Me.Tx = tx
        End Sub

        Public Sub Commit()
            Tx.Commit()
        End Sub

        Public Sub Rollback()
            Tx.Rollback()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Tx.Dispose()
        End Sub
    End Class

    Friend Class OleDbCommand
        Implements IDisposable
        Public Property CommandText As String
        Public Property CommandType As CommandType = CommandType.Text
        Public Property Connection As OleDbConnection
        Public Property Transaction As OleDbTransaction
        ''' <summary>
        ''' The value is stored but never passed to the SQLite command, so unlike OleDb no command
        ''' timeout is enforced.
        ''' </summary>
        Public Property CommandTimeout As Integer = 30
        Public ReadOnly Property Parameters As New OleDbParameterCollection

        Public Sub New()
        End Sub

        Public Sub New(sql As String)
            CommandText = sql
        End Sub

        Public Sub New(sql As String, cnn As OleDbConnection)
            CommandText = sql
            Connection = cnn
        End Sub

        Private Ceviri As JetSql
        Private CeviriMetni As String

        ' The SQLite command for CommandText, its parameters bound by position as Jet binds them.
        Private Function Hazirla() As SqliteCommand
            If Connection Is Nothing OrElse Connection.Db Is Nothing Then Throw New InvalidOperationException("The connection is not open.")
            Dim sql As String = If(CommandType = CommandType.StoredProcedure, "SELECT * FROM [" & CommandText & "]", CommandText)
            If Ceviri Is Nothing OrElse sql <> CeviriMetni OrElse Ceviri.Cnn IsNot Connection Then
                Ceviri = New JetSql(Connection)
                Ceviri.Sql = Ceviri.Translate(sql)
                CeviriMetni = sql
            End If
            Dim j As JetSql = Ceviri
            Dim c As SqliteCommand = Connection.Db.CreateCommand()
            c.CommandText = j.Sql
            If j.Slots.Count > Parameters.Count Then Throw New InvalidOperationException("No value given for one or more required parameters.")
            For k As Integer = 0 To j.Slots.Count - 1
                c.Parameters.Add(New SqliteParameter("@p" & (k + 1), JetSql.ToDb(Parameters(k), j.SlotTypes(k))))
            Next
            If Transaction IsNot Nothing Then c.Transaction = Transaction.Tx
            Return c
        End Function

        Public Function ExecuteNonQuery() As Integer
            If JetSql.SaveQuery(Connection, CommandText) Then Return 0
            Using c As SqliteCommand = Hazirla()
                Return c.ExecuteNonQuery()
            End Using
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Dim dt As New DataTable
            Using c As SqliteCommand = Hazirla()
                JetSql.Fill(c, dt)
            End Using
            Return New OleDbDataReader(dt)
        End Function

        Public Function ExecuteScalar() As Object
            Dim r As OleDbDataReader = ExecuteReader()
            Return If(r.Read(), r(0), Nothing)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    ' The rows are read at once, so no SQLite statement stays open behind the reader.
    Friend Class OleDbDataReader
        Implements IDisposable
        Private ReadOnly Okuyucu As DataTableReader

        Friend Sub New(dt As DataTable)
            Okuyucu = dt.CreateDataReader()
        End Sub

        Public Function Read() As Boolean
            Return Okuyucu.Read()
        End Function

        Default Public ReadOnly Property Item(index As Integer) As Object
            Get
                Return Okuyucu(index)
            End Get
        End Property

        Default Public ReadOnly Property Item(name As String) As Object
            Get
                Return Okuyucu(name)
            End Get
        End Property

        Public ReadOnly Property FieldCount As Integer
            Get
                Return Okuyucu.FieldCount
            End Get
        End Property

        Public Function GetSchemaTable() As DataTable
            Return Okuyucu.GetSchemaTable()
        End Function

        Public Sub Close()
            Okuyucu.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub
    End Class

    Friend Class OleDbDataAdapter
        Implements IDisposable
        Public Property SelectCommand As OleDbCommand

        Public Sub New(cmd As OleDbCommand)
            SelectCommand = cmd
        End Sub

        Public Sub New(sql As String, cnn As OleDbConnection)
            SelectCommand = New OleDbCommand(sql, cnn)
        End Sub

        ' Like DbDataAdapter.Fill: opens a closed connection for the call and closes it again.
        Public Function Fill(dt As DataTable) As Integer
            Dim acildi As Boolean = SelectCommand.Connection.State = ConnectionState.Closed
            If acildi Then SelectCommand.Connection.Open()
            Try
                Dim r As OleDbDataReader = SelectCommand.ExecuteReader()
                Dim sayi As Integer = 0
                Dim sema As DataTable = r.GetSchemaTable()
                For Each s As DataRow In sema.Rows
                    If Not dt.Columns.Contains(CStr(s("ColumnName"))) Then dt.Columns.Add(CStr(s("ColumnName")), CType(s("DataType"), Type))
                Next
                While r.Read()
                    Dim satir As DataRow = dt.NewRow()
                    For i As Integer = 0 To r.FieldCount - 1
                        satir(CStr(sema.Rows(i)("ColumnName"))) = r(i)
                    Next
                    ' The rows stay in the Added state. The real DbDataAdapter.Fill accepts
                    ' changes by default, so its filled rows end up Unchanged.
                    dt.Rows.Add(satir)
                    sayi += 1
                End While
                Return sayi
            Finally
                If acildi Then SelectCommand.Connection.Close()
            End Try
        End Function

        Public Function Fill(ds As DataSet) As Integer
            If Not ds.Tables.Contains("Table") Then ds.Tables.Add("Table")
            Return Fill(ds.Tables("Table"))
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

End Namespace
