' Stand-in for the Microsoft.Data.SqlClient package, built only where the OS is not Windows (the
' package's .NET Framework build needs Windows' native network layer, and no SQL Server can be
' had here). It holds just the members MusicSelector calls and hands the work to SQLite: a Data
' Source that names this machine (localhost, ., (local), 127.0.0.1 or the machine name; an
' instance name after \ is ignored) opens <Initial Catalog>.sqlite3 in the folder that the
' environment variable SQLSERVER_STANDIN_DIR names (default: the program's folder). Any other
' server, or a missing file, fails to connect as an unreachable server does. The program sets
' the SQLite provider before any of this runs.
Imports System.Data
Imports System.Data.Common
Imports System.Text.RegularExpressions
Imports Microsoft.Data.Sqlite

Namespace Microsoft.Data.SqlClient

    Public NotInheritable Class SqlConnection
        Implements IDisposable

        Public Property ConnectionString As String = ""

        Friend Inner As SqliteConnection

        Public Sub New()
        End Sub

        Public Sub New(connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        Public Sub Open()
            Dim settings As New DbConnectionStringBuilder With {.ConnectionString = ConnectionString}
            Dim server = CStr(settings("Data Source")).Split("\"c)(0).Trim()
            Dim thisMachine = {"localhost", ".", "(local)", "127.0.0.1", Environment.MachineName}
            If Not thisMachine.Contains(server, StringComparer.OrdinalIgnoreCase) Then
                Throw New InvalidOperationException("The server was not found or was not accessible: " & server)
            End If

            Dim folder = If(Environment.GetEnvironmentVariable("SQLSERVER_STANDIN_DIR"), AppDomain.CurrentDomain.BaseDirectory)
            Dim file = IO.Path.Combine(folder, CStr(settings("Initial Catalog")) & ".sqlite3")
            If Not IO.File.Exists(file) Then
                Throw New InvalidOperationException("Cannot open database: " & file)
            End If
            Inner = New SqliteConnection(New SqliteConnectionStringBuilder With {.DataSource = file, .Mode = SqliteOpenMode.ReadWrite}.ConnectionString)
            Inner.Open()
        End Sub

        Public Sub Close()
            Inner?.Dispose()
            Inner = Nothing
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub

    End Class

    Public NotInheritable Class SqlParameterCollection

        Friend ReadOnly Values As New Dictionary(Of String, Object)

        Public Sub AddWithValue(parameterName As String, value As Object)
            Values(parameterName) = value
        End Sub

    End Class

    Public NotInheritable Class SqlCommand
        Implements IDisposable

        Public Property CommandText As String = ""
        Public Property Connection As SqlConnection
        Public ReadOnly Property Parameters As New SqlParameterCollection

        Public Sub New()
        End Sub

        Public Sub New(cmdText As String, connection As SqlConnection)
            CommandText = cmdText
            Me.Connection = connection
        End Sub

        ''' <summary>
        ''' The command for SQLite: T-SQL's + beside a string literal joins strings, which is
        ''' SQLite's ||. Literals themselves are left as they are.
        ''' </summary>
        Friend Function ToSqlite() As SqliteCommand
            Dim parts = Regex.Split(CommandText, "('(?:[^']|'')*')")
            For i = 0 To parts.Length - 1 Step 2
                If i + 1 < parts.Length Then parts(i) = Regex.Replace(parts(i), "\+\s*$", "|| ")
                If i > 0 Then parts(i) = Regex.Replace(parts(i), "^\s*\+", " ||")
            Next
            Dim cmd As New SqliteCommand(String.Concat(parts), Connection.Inner)
            For Each p In Parameters.Values
                cmd.Parameters.AddWithValue(p.Key, p.Value)
            Next
            Return cmd
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

    End Class

    Public NotInheritable Class SqlDataAdapter

        Private ReadOnly _selectCommand As SqlCommand

        Public Sub New(selectCommand As SqlCommand)
            _selectCommand = selectCommand
        End Sub

        ''' <summary>
        ''' Opens the connection if it is closed and closes it again afterwards, as the real
        ''' adapter does.
        ''' </summary>
        Public Function Fill(dataTable As DataTable) As Integer
            Dim connection = _selectCommand.Connection
            Dim opened = connection.Inner Is Nothing
            If opened Then connection.Open()
            Try
                Dim before = dataTable.Rows.Count
                Using cmd = _selectCommand.ToSqlite(), reader = cmd.ExecuteReader()
                    dataTable.Load(reader)
                End Using
                Return dataTable.Rows.Count - before
            Finally
                If opened Then connection.Close()
            End Try
        End Function

    End Class

End Namespace
