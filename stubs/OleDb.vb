' Stand-in for System.Data.OleDb with the Jet (Access) provider, which Mono does not implement
' and which this machine does not have. The .mdb files that the program opens are SQLite files;
' these classes hand every call on to Mono.Data.Sqlite. Only the members that SM80 calls are here.
Imports System.Linq
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace OleDb

    ''' <summary>
    ''' One SQLite connection per file, shared by every OleDbConnection, adapter and connection
    ''' string that names the file: SQLite locks the whole file per connection, where Jet lets one
    ''' connection write while another holds a pending transaction. The connection is closed when
    ''' its last user lets it go.
    ''' </summary>
    Friend NotInheritable Class SharedFiles
        Private Shared ReadOnly Connections As New Dictionary(Of String, SqliteConnection)
        Private Shared ReadOnly Users As New Dictionary(Of String, Integer)

        ''' <summary>The file named by Data Source, in any of the program's connection strings.</summary>
        Friend Shared Function FileOf(ByVal ConnectionString As String) As String
            For Each part As String In ConnectionString.Split(";"c)
                Dim i As Integer = part.IndexOf("="c)
                If i > 0 AndAlso part.Substring(0, i).Trim().Equals("Data Source", StringComparison.OrdinalIgnoreCase) Then
                    Return IO.Path.GetFullPath(part.Substring(i + 1).Trim().Trim("'"c, """"c))
                End If
            Next
            Throw New ArgumentException("The connection string names no Data Source.")
        End Function

        Friend Shared Function Acquire(ByVal File As String) As SqliteConnection
            SyncLock Connections
                Dim cn As SqliteConnection = Nothing
                If Not Connections.TryGetValue(File, cn) Then
                    ' A missing file raises IO.FileNotFoundException in this stub, whereas the Jet
                    ' provider reports the same case as an OleDbException.
                    If Not IO.File.Exists(File) Then Throw New IO.FileNotFoundException("Could not find file '" & File & "'.", File)
                    cn = New SqliteConnection("Data Source=" & File)
                    cn.Open()
                    Connections(File) = cn
                    Users(File) = 0
                End If
                Users(File) += 1
                Return cn
            End SyncLock
        End Function

        Friend Shared Sub Release(ByVal File As String)
            SyncLock Connections
                If Not Users.ContainsKey(File) Then Return
                Users(File) -= 1
                If Users(File) <= 0 Then
                    Connections(File).Dispose()
                    Connections.Remove(File)
                    Users.Remove(File)
                End If
            End SyncLock
        End Sub
    End Class

    Public Class OleDbConnection
        Implements IDisposable
        Private File As String
        Friend Sqlite As SqliteConnection

        Public Property ConnectionString As String = ""

        Public Sub New()
        End Sub

        Public Sub New(ByVal ConnectionString As String)
            Me.ConnectionString = ConnectionString
        End Sub

        Public Sub Open()
            If Sqlite IsNot Nothing Then Throw New InvalidOperationException("The connection is already open.")
            File = SharedFiles.FileOf(ConnectionString)
            Sqlite = SharedFiles.Acquire(File)
        End Sub

        Public Sub Close()
            If Sqlite Is Nothing Then Return
            Sqlite = Nothing
            SharedFiles.Release(File)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub

        ''' <summary>
        ''' BEGIN runs on the file's shared SQLite connection. While one transaction is open, a
        ''' second BeginTransaction on any OleDbConnection to the same file fails in SQLite, whereas
        ''' under Jet each connection has a transaction of its own.
        ''' </summary>
        Public Function BeginTransaction() As OleDbTransaction
            If Sqlite Is Nothing Then Throw New InvalidOperationException("The connection is not open.")
            Return New OleDbTransaction(Me)
        End Function

        ''' <summary>Tables only: the rows carry TABLE_NAME and TABLE_TYPE, by name.</summary>
        Public Function GetOleDbSchemaTable(ByVal Schema As Guid, ByVal Restrictions As Object()) As DataTable
            If Schema <> OleDbSchemaGuid.Tables Then Throw New NotSupportedException("Only OleDbSchemaGuid.Tables is served.")
            If Sqlite Is Nothing Then Throw New InvalidOperationException("The connection is not open.")
            Dim dt As New DataTable("Tables")
            For Each c As String In {"TABLE_CATALOG", "TABLE_SCHEMA", "TABLE_NAME", "TABLE_TYPE"}
                dt.Columns.Add(c, GetType(String))
            Next
            Using cmd As New SqliteCommand("SELECT name FROM sqlite_master WHERE type='table' AND name NOT LIKE 'sqlite%' ORDER BY name", Sqlite)
                Using r As SqliteDataReader = cmd.ExecuteReader()
                    While r.Read()
                        dt.Rows.Add(Nothing, Nothing, r.GetString(0), "TABLE")
                    End While
                End Using
            End Using
            Return dt
        End Function

        Friend Function Execute(ByVal Sql As String) As Integer
            Using cmd As New SqliteCommand(Sql, Sqlite)
                Return cmd.ExecuteNonQuery()
            End Using
        End Function
    End Class

    Public NotInheritable Class OleDbSchemaGuid
        Public Shared ReadOnly Tables As New Guid("c8b52229-5cf3-11ce-ade5-00aa0044773d")
    End Class

    ''' <summary>A transaction of the file's shared connection, so every write to the file joins it.</summary>
    Public Class OleDbTransaction
        Implements IDisposable
        Private ReadOnly Connection As OleDbConnection
        Private Ended As Boolean

        Friend Sub New(ByVal Connection As OleDbConnection)
            Me.Connection = Connection
            Connection.Execute("BEGIN")
        End Sub

        Public Sub Commit()
            If Ended Then Throw New InvalidOperationException("The transaction has already ended.")
            Connection.Execute("COMMIT")
            Ended = True
        End Sub

        Public Sub Rollback()
            If Ended Then Throw New InvalidOperationException("The transaction has already ended.")
            Connection.Execute("ROLLBACK")
            Ended = True
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            If Not Ended AndAlso Connection.Sqlite IsNot Nothing Then Rollback()
        End Sub
    End Class

    Public Class OleDbCommand
        Public Property CommandText As String = ""
        Public Property Connection As OleDbConnection
        ''' <summary>
        ''' Transaction is stored but never read. OleDb instead throws when a command runs on a
        ''' connection with a pending transaction and has no transaction set.
        ''' </summary>
        Public Property Transaction As OleDbTransaction
    End Class

    Public Class OleDbDataAdapter
        Implements IDisposable
        Private ReadOnly ConnectionString As String
        Friend Builder As OleDbCommandBuilder

        Public Property SelectCommand As OleDbCommand

        ''' <summary>
        ''' The connection string is kept aside and SelectCommand.Connection stays Nothing. The
        ''' library's constructor instead gives SelectCommand a new OleDbConnection built from that
        ''' string.
        ''' </summary>
        Public Sub New(ByVal SelectCommandText As String, ByVal SelectConnectionString As String)
            SelectCommand = New OleDbCommand With {.CommandText = SelectCommandText}
            ConnectionString = SelectConnectionString
        End Sub

        Public Sub New(ByVal SelectCommandText As String, ByVal SelectConnection As OleDbConnection)
            SelectCommand = New OleDbCommand With {.CommandText = SelectCommandText, .Connection = SelectConnection}
        End Sub

        ''' <summary>
        ''' Runs Work on the adapter's connection; a closed or absent one is opened for the call and
        ''' closed after it, as ADO.NET adapters do.
        ''' </summary>
        Friend Function Run(Of T)(ByVal Work As Func(Of SqliteConnection, T)) As T
            Dim cn As OleDbConnection = SelectCommand.Connection
            If cn IsNot Nothing AndAlso cn.Sqlite IsNot Nothing Then Return Work(cn.Sqlite)
            Dim own As New OleDbConnection(If(cn Is Nothing, ConnectionString, cn.ConnectionString))
            own.Open()
            Try
                Return Work(own.Sqlite)
            Finally
                own.Close()
            End Try
        End Function

        Public Function Fill(ByVal DataSet As DataSet) As Integer
            Return Fill(DataSet, "Table")
        End Function

        Public Function Fill(ByVal DataSet As DataSet, ByVal SrcTable As String) As Integer
            Return Run(Function(cn)
                           Using cmd As New SqliteCommand(SelectCommand.CommandText, cn)
                               Using da As New SqliteDataAdapter(cmd)
                                   Return da.Fill(DataSet, SrcTable)
                               End Using
                           End Using
                       End Function)
        End Function

        Public Function Update(ByVal DataSet As DataSet) As Integer
            Return Update(DataSet, "Table")
        End Function

        ''' <summary>Writes the added, changed and deleted rows of SrcTable, and accepts each one written.</summary>
        Public Function Update(ByVal DataSet As DataSet, ByVal SrcTable As String) As Integer
            Dim dt As DataTable = DataSet.Tables(SrcTable)
            If dt Is Nothing Then Throw New InvalidOperationException("Update unable to find TableMapping['" & SrcTable & "'] or DataTable '" & SrcTable & "'.")
            ' Without a command builder this throws even when the table has no changed rows,
            ' whereas the library's Update returns 0 in that case.
            If Builder Is Nothing Then Throw New InvalidOperationException("Update requires a valid command when passed DataRow collection with modified rows.")
            Return Run(Function(cn) Builder.Apply(cn, dt))
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    ''' <summary>
    ''' Makes the INSERT, UPDATE and DELETE of the adapter's SELECT: its table is the one after
    ''' FROM, its columns those of the SELECT that the table holds, and rows are found by the
    ''' table's primary key, which the SELECT must return for UPDATE and DELETE.
    ''' </summary>
    Public Class OleDbCommandBuilder
        Private ReadOnly Adapter As OleDbDataAdapter
        ''' <summary>
        ''' Both quote strings start as brackets here; OleDbCommandBuilder starts them empty.
        ''' </summary>
        Public Property QuotePrefix As String = "["
        Public Property QuoteSuffix As String = "]"

        Public Sub New(ByVal Adapter As OleDbDataAdapter)
            Me.Adapter = Adapter
            Adapter.Builder = Me
        End Sub

        Private Class Shape
            Public Table As String
            Public Columns As New List(Of String)
            Public Keys As New List(Of String)
        End Class

        Private Function Q(ByVal Name As String) As String
            Return QuotePrefix & Name & QuoteSuffix
        End Function

        Private Function Describe(ByVal cn As SqliteConnection) As Shape
            Dim s As New Shape
            Dim m As Match = Regex.Match(Adapter.SelectCommand.CommandText, "\bFROM\s+(\[[^\]]+\]|[^\s,;]+)", RegexOptions.IgnoreCase)
            If Not m.Success Then Throw New InvalidOperationException("Dynamic SQL generation is not supported against a SelectCommand that names no table.")
            s.Table = m.Groups(1).Value.Trim("["c, "]"c)
            Dim tableColumns As New List(Of String)
            Dim keyOrder As New SortedList(Of Integer, String)
            Using cmd As New SqliteCommand("PRAGMA table_info(" & Q(s.Table) & ")", cn)
                Using r As SqliteDataReader = cmd.ExecuteReader()
                    While r.Read()
                        tableColumns.Add(CStr(r("name")))
                        If CInt(r("pk")) > 0 Then keyOrder.Add(CInt(r("pk")), CStr(r("name")))
                    End While
                End Using
            End Using
            If tableColumns.Count = 0 Then Throw New InvalidOperationException("The table '" & s.Table & "' does not exist.")
            Using cmd As New SqliteCommand(Adapter.SelectCommand.CommandText, cn)
                Using r As SqliteDataReader = cmd.ExecuteReader(CommandBehavior.SchemaOnly)
                    For i As Integer = 0 To r.FieldCount - 1
                        Dim name As String = r.GetName(i)
                        If tableColumns.Contains(name, StringComparer.OrdinalIgnoreCase) Then s.Columns.Add(name)
                    Next
                End Using
            End Using
            For Each k As String In keyOrder.Values
                If Not s.Columns.Contains(k, StringComparer.OrdinalIgnoreCase) Then
                    s.Keys.Clear()
                    Exit For
                End If
                s.Keys.Add(k)
            Next
            Return s
        End Function

        Private Function InsertText(ByVal s As Shape) As String
            Return "INSERT INTO " & Q(s.Table) & " (" & String.Join(", ", s.Columns.Select(Function(c) Q(c))) & _
                ") VALUES (" & String.Join(", ", s.Columns.Select(Function(c, i) "@p" & i)) & ")"
        End Function

        ''' <summary>
        ''' Rows are found by the primary key alone, using IS so that null keys match. The library's
        ''' builder, by default, also compares the original value of every other column. A row
        ''' changed in the file since it was read therefore raises DBConcurrencyException there but
        ''' is overwritten here.
        ''' </summary>
        Private Function KeyText(ByVal s As Shape, ByVal Command As String) As String
            If s.Keys.Count = 0 Then
                Throw New InvalidOperationException("Dynamic SQL generation for the " & Command & _
                    " is not supported against a SelectCommand that does not return any key column information.")
            End If
            Return " WHERE " & String.Join(" AND ", s.Keys.Select(Function(k, i) Q(k) & " IS @k" & i))
        End Function

        Private Function UpdateText(ByVal s As Shape) As String
            Dim where As String = KeyText(s, "UpdateCommand")
            Return "UPDATE " & Q(s.Table) & " SET " & String.Join(", ", s.Columns.Select(Function(c, i) Q(c) & " = @p" & i)) & where
        End Function

        Private Function DeleteText(ByVal s As Shape) As String
            Return "DELETE FROM " & Q(s.Table) & KeyText(s, "DeleteCommand")
        End Function

        Private Function Command(ByVal Text As String) As OleDbCommand
            Return New OleDbCommand With {.CommandText = Text, .Connection = Adapter.SelectCommand.Connection}
        End Function

        Public Function GetInsertCommand() As OleDbCommand
            Return Command(Adapter.Run(Function(cn) InsertText(Describe(cn))))
        End Function

        Public Function GetUpdateCommand() As OleDbCommand
            Return Command(Adapter.Run(Function(cn) UpdateText(Describe(cn))))
        End Function

        Public Function GetDeleteCommand() As OleDbCommand
            Return Command(Adapter.Run(Function(cn) DeleteText(Describe(cn))))
        End Function

        Friend Function Apply(ByVal cn As SqliteConnection, ByVal dt As DataTable) As Integer
            Dim s As Shape = Describe(cn)
            Dim done As Integer = 0
            For Each row As DataRow In dt.Rows.Cast(Of DataRow)().ToList()
                Dim text As String
                Select Case row.RowState
                    Case DataRowState.Added : text = InsertText(s)
                    Case DataRowState.Modified : text = UpdateText(s)
                    Case DataRowState.Deleted : text = DeleteText(s)
                    Case Else : Continue For
                End Select
                Using cmd As New SqliteCommand(text, cn)
                    If row.RowState <> DataRowState.Deleted Then
                        For i As Integer = 0 To s.Columns.Count - 1
                            cmd.Parameters.AddWithValue("@p" & i, row(s.Columns(i)))
                        Next
                    End If
                    If row.RowState <> DataRowState.Added Then
                        For i As Integer = 0 To s.Keys.Count - 1
                            cmd.Parameters.AddWithValue("@k" & i, row(s.Keys(i), DataRowVersion.Original))
                        Next
                    End If
                    If cmd.ExecuteNonQuery() = 0 Then
                        Throw New DBConcurrencyException("Concurrency violation: the command affected 0 of the expected 1 records.")
                    End If
                End Using
                row.AcceptChanges()
                done += 1
            Next
            Return done
        End Function
    End Class

End Namespace
