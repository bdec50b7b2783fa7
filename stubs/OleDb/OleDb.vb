' Stand-in for System.Data.OleDb with the Jet/ACE (Access) and SQLOLEDB (SQL Server) providers,
' compiled into CyroVia: neither engine can be had here, and Mono's OleDb throws
' NotImplementedException. It holds only the members CyroVia calls and hands them on to SQLite
' through Mono.Data.Sqlite. A Data Source that does not exist is looked up by its file name in the
' data folder: the environment variable OLEDB_DATA, or else the folder "data" beside the program.
' For SQLOLEDB the Initial Catalog names the file there (<catalog>.mdb); server and password are
' not used. The given SQL is rewritten only where SQLite cannot read it (Translate below).
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Enum OleDbType
        [Char] = 129
    End Enum

    Public Delegate Sub OleDbRowUpdatedEventHandler(ByVal sender As Object, ByVal e As OleDbRowUpdatedEventArgs)

    Public Class OleDbRowUpdatedEventArgs
        Inherits RowUpdatedEventArgs
        Public Sub New(ByVal dataRow As DataRow, ByVal command As IDbCommand, ByVal statementType As StatementType, ByVal tableMapping As DataTableMapping)
            MyBase.New(dataRow, command, statementType, tableMapping)
        End Sub
    End Class

    Public Class OleDbConnection
        Private ReadOnly _ConnectionString As String
        Friend ReadOnly Db As SqliteConnection
        Friend ReadOnly IsSqlServer As Boolean

        Public Sub New(ByVal connectionString As String)
            _ConnectionString = connectionString
            Dim Keys As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            For Each Part As String In connectionString.Split(";"c)
                Dim i As Integer = Part.IndexOf("="c)
                If i > 0 Then Keys(Part.Substring(0, i).Trim) = Part.Substring(i + 1).Trim
            Next
            Dim Source As String = ""
            IsSqlServer = Keys.TryGetValue("Provider", Source) AndAlso Source.Equals("SQLOLEDB", StringComparison.OrdinalIgnoreCase)
            Source = ""
            If IsSqlServer Then
                Keys.TryGetValue("Initial Catalog", Source)
                If Path.GetExtension(Source) = "" Then Source &= ".mdb"
            Else
                Keys.TryGetValue("Data Source", Source)
            End If
            Db = New SqliteConnection(New SqliteConnectionStringBuilder With {.DataSource = FindFile(Source), .FailIfMissing = True}.ToString)
        End Sub

        Private Shared Function FindFile(ByVal Source As String) As String
            If File.Exists(Source) Then Return Source
            Dim Folder As String = Environment.GetEnvironmentVariable("OLEDB_DATA")
            If String.IsNullOrEmpty(Folder) Then Folder = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data")
            Dim Name As String = Path.GetFileName(Source.Replace("\"c, "/"c))
            If Directory.Exists(Folder) Then
                For Each F As String In Directory.GetFiles(Folder)
                    If String.Equals(Path.GetFileName(F), Name, StringComparison.OrdinalIgnoreCase) Then Return F
                Next
            End If
            Return Path.Combine(Folder, Name)
        End Function

        Public ReadOnly Property ConnectionString As String
            Get
                Return _ConnectionString
            End Get
        End Property

        Public ReadOnly Property State As ConnectionState
            Get
                Return Db.State
            End Get
        End Property

        Public Sub Open()
            Db.Open()
        End Sub

        Public Sub Close()
            Db.Close()
        End Sub

        Public Function CreateCommand() As OleDbCommand
            Return New OleDbCommand("", Me)
        End Function

        Public Shared Sub ReleaseObjectPool()
            SqliteConnection.ClearAllPools()
        End Sub
    End Class

    Public Class OleDbParameter
        Public Property ParameterName As String
        Public Property Value As Object
        Public Property SourceColumn As String
    End Class

    Public Class OleDbParameterCollection
        Inherits List(Of OleDbParameter)

        Public Function AddWithValue(ByVal parameterName As String, ByVal value As Object) As OleDbParameter
            Dim P As New OleDbParameter With {.ParameterName = parameterName, .Value = value}
            Add(P)
            Return P
        End Function

        Public Overloads Function Add(ByVal parameterName As String, ByVal oleDbType As OleDbType, ByVal size As Integer, ByVal sourceColumn As String) As OleDbParameter
            Dim P As New OleDbParameter With {.ParameterName = parameterName, .SourceColumn = sourceColumn}
            Add(P)
            Return P
        End Function
    End Class

    Public Class OleDbCommand
        Public Property CommandText As String
        Public Property CommandType As CommandType = CommandType.Text
        Public Property Connection As OleDbConnection
        Public ReadOnly Property Parameters As New OleDbParameterCollection

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection)
            CommandText = cmdText
            Me.Connection = connection
        End Sub

        Public Function ExecuteNonQuery() As Integer
            Using Cmd = ToSqlite(Nothing)
                Return Cmd.ExecuteNonQuery()
            End Using
        End Function

        Public Function ExecuteScalar() As Object
            Using Cmd = ToSqlite(Nothing)
                Return Cmd.ExecuteScalar()
            End Using
        End Function

        ' OleDb binds "?" by position, and so does SQLite for unnamed parameters. With a row, each
        ' value comes from the parameter's SourceColumn.
        Friend Function ToSqlite(ByVal Row As DataRow) As SqliteCommand
            Dim Cmd As New SqliteCommand(Translate(CommandText, Connection.IsSqlServer), Connection.Db)
            For Each P As OleDbParameter In Parameters
                Cmd.Parameters.Add(New SqliteParameter With {.Value = If(Row Is Nothing, P.Value, Row(P.SourceColumn))})
            Next
            Return Cmd
        End Function

        ' Outside quoted literals: Jet's #MM/DD/YYYY# to 'YYYY-MM-DD', SELECT TOP n to LIMIT n,
        ' a & b (Null read as "") to ifnull(a,'') || ifnull(b,''), Space(n), @@IDENTITY. For SQL
        ' Server: CONVERT(varchar,x,103), + joining a literal, and the quoted short dates of the
        ' current culture that DateSQL writes, to 'YYYY-MM-DD'.
        Private Shared Function Translate(ByVal Sql As String, ByVal SqlServer As Boolean) As String
            Dim Literals As New List(Of String)
            Sql = Regex.Replace(Sql, "'(?:[^']|'')*'",
                Function(M)
                    Dim D As Date
                    If SqlServer AndAlso Date.TryParseExact(M.Value.Trim("'"c), CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern, CultureInfo.CurrentCulture, DateTimeStyles.None, D) Then
                        Literals.Add("'" & D.ToString("yyyy-MM-dd", CultureInfo.InvariantCulture) & "'")
                    Else
                        Literals.Add(M.Value)
                    End If
                    Return ChrW(1) & (Literals.Count - 1) & ChrW(1)
                End Function)
            Sql = Regex.Replace(Sql, "#(\d\d)/(\d\d)/(\d{4})#", "'$3-$1-$2'")
            Sql = Regex.Replace(Sql, "@@IDENTITY", "last_insert_rowid()", RegexOptions.IgnoreCase)
            Sql = Regex.Replace(Sql, "^\s*SELECT\s+TOP\s+(\d+)\s+(.*?)\s*;?\s*$", "SELECT $2 LIMIT $1;", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            Sql = Regex.Replace(Sql, "\bSpace\s*\(\s*(\d+)\s*\)", Function(M) "'" & New String(" "c, CInt(M.Groups(1).Value)) & "'", RegexOptions.IgnoreCase)
            Const Operand As String = "(?:\x01\d+\x01|'[^']*'|[\w.\[\]]+)"
            Sql = Regex.Replace(Sql, Operand & "(?:\s*&\s*" & Operand & ")+",
                Function(M) String.Join(" || ", Array.ConvertAll(M.Value.Split("&"c), Function(X) "ifnull(" & X.Trim & ",'')")))
            If SqlServer Then
                Sql = Regex.Replace(Sql, "CONVERT\s*\(\s*varchar\s*,\s*([\w.\[\]]+)\s*,\s*103\s*\)", "strftime('%d/%m/%Y',$1)", RegexOptions.IgnoreCase)
                Sql = Regex.Replace(Sql, "\s*\+\s*(?=\x01)|(?<=\x01)\s*\+\s*", " || ")
            End If
            Return Regex.Replace(Sql, "\x01(\d+)\x01", Function(M) Literals(CInt(M.Groups(1).Value)))
        End Function
    End Class

    Public Class OleDbDataAdapter
        Public Property SelectCommand As OleDbCommand
        Public Property InsertCommand As OleDbCommand
        Public Property UpdateCommand As OleDbCommand
        Public Property DeleteCommand As OleDbCommand
        Public Event RowUpdated As OleDbRowUpdatedEventHandler

        Public Sub New()
        End Sub

        Public Sub New(ByVal selectCommandText As String, ByVal selectConnection As OleDbConnection)
            SelectCommand = New OleDbCommand(selectCommandText, selectConnection)
        End Sub

        Public Function Fill(ByVal dataSet As DataSet) As Integer
            Return Fill(dataSet, "Table")
        End Function

        ' Like OleDb, a closed connection is opened for the fill and closed again.
        Public Function Fill(ByVal dataSet As DataSet, ByVal srcTable As String) As Integer
            Using Cmd = SelectCommand.ToSqlite(Nothing), Adapter As New SqliteDataAdapter(Cmd)
                Return Adapter.Fill(dataSet, srcTable)
            End Using
        End Function

        ' Reading an ADODB recordset is only compiled for SqlJob, which nothing calls.
        Public Function Fill(ByVal dataSet As DataSet, ByVal ADODBRecordSet As Object, ByVal srcTable As String) As Integer
            Throw New NotSupportedException("ADODB recordsets cannot be read here.")
        End Function

        ' Only added rows are sent (through InsertCommand), each followed by RowUpdated.
        Public Function Update(ByVal dataSet As DataSet, ByVal srcTable As String) As Integer
            Dim Conn As OleDbConnection = InsertCommand.Connection
            Dim WasClosed As Boolean = Conn.State <> ConnectionState.Open
            Dim Count As Integer = 0
            If WasClosed Then Conn.Open()
            Try
                For Each Row As DataRow In dataSet.Tables(srcTable).Select("", "", DataViewRowState.Added)
                    Using Cmd = InsertCommand.ToSqlite(Row)
                        Cmd.ExecuteNonQuery()
                    End Using
                    RaiseEvent RowUpdated(Me, New OleDbRowUpdatedEventArgs(Row, Nothing, StatementType.Insert, Nothing))
                    Row.AcceptChanges()
                    Count += 1
                Next
            Finally
                If WasClosed Then Conn.Close()
            End Try
            Return Count
        End Function
    End Class

End Namespace
