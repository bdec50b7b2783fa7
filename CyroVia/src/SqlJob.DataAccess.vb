' Helpers for SQL Server access, each building its own connection string from a server and
' database name, using either a SQL login or Windows integrated security, then opening a fresh
' connection for one command and closing it. Query helpers fill a DataSet or read the first column
' of each row into a list. Execute helpers run non-query text, and if the first Open fails they
' pause, clear the connection pools and open once more. Most errors are caught and shown in a
' message box titled with the query, so callers get an empty or partial result rather than an
' exception. Catalog readers feed the table filters: GetTablesavecNUMPA and GetTablesavecNUMINT
' call GetLesTables, then GetLesColonnes for each table.
Imports System.Data.SqlClient
Imports System.Threading
Imports Telerik.WinControls.UI

Partial Public Class SqlJob


    ''' <summary>
    ''' Runs LaRequete under the SQL login and returns every result set it produced. On failure the
    ''' message is shown and the DataSet is still returned, possibly with no tables, so callers that
    ''' index Tables(0) should check Tables.Count first.
    ''' </summary>
    Public Function GetDataSet(ByVal Serveur As String, ByVal Labase As String, ByVal LaRequete As String) As DataSet
        Dim Connstring As String = "Data source=" & Serveur & ";Initial Catalog = " & Labase & ";Integrated Security=false;User ID = user;Password = <password>;"

        Dim laDataSet As New DataSet()

        Dim Requete As String = LaRequete
        Try
            Dim AdaptateurDeDonnees As New SqlDataAdapter(Requete, Connstring)
            ' Fill opens and closes the connection itself. Each result set becomes a table named
            ' Table, Table1 and so on.
            AdaptateurDeDonnees.Fill(laDataSet)
        Catch ex As Exception
            MsgBox(ex.Message.ToString, MsgBoxStyle.Exclamation, LaRequete)
        End Try

        Return laDataSet

    End Function

    ''' <summary>
    ''' Same as GetDataSet but with Windows authentication. With WithMsg set to False a failure is
    ''' silent and only the missing tables in the returned DataSet show it.
    ''' </summary>
    Public Function GetDataSet_Integrated(ByVal Serveur As String, ByVal Labase As String, ByVal LaRequete As String, Optional ByVal WithMsg As Boolean = True) As DataSet
        Dim Connstring As String = "Data source=" & Serveur & ";Initial Catalog = " & Labase & ";Integrated Security=True"

        Dim laDataSet As New DataSet()

        Dim Requete As String = LaRequete
        Try
            Dim AdaptateurDeDonnees As New SqlDataAdapter(Requete, Connstring)
            AdaptateurDeDonnees.Fill(laDataSet)
        Catch ex As Exception
            If WithMsg Then
                MsgBox(ex.Message.ToString, MsgBoxStyle.Exclamation, LaRequete)
            End If

        End Try

        Return laDataSet

    End Function
    ''' <summary>
    ''' Copies the first row of NewDataSet onto the first row returned by LaRequete, then writes it
    ''' back through a generated UPDATE. LaRequete must select from a single table that has a
    ''' primary key, both results need at least one row, and their columns must be in the same
    ''' order.
    ''' </summary>
    Public Sub PutDataSet(ByVal Serveur As String, ByVal LaBase As String, ByVal LaRequete As String, ByVal NewDataSet As DataSet)
        Dim Connstring As String = "Data source=" & Serveur & ";Initial Catalog = " & LaBase & ";Integrated Security=false;User ID = user;Password = <password>;"
        Dim laDataSet As New DataSet()
        Dim Requete As String = LaRequete

        Try

            Dim AdaptateurDeDonnees As New SqlDataAdapter(Requete, Connstring)
            Dim CommandBuilder As New SqlCommandBuilder(AdaptateurDeDonnees)
            ' The command builder derives the UPDATE from the SELECT's metadata. If it cannot, it
            ' throws and the error reaches the message box before any write.
            AdaptateurDeDonnees.UpdateCommand = CommandBuilder.GetUpdateCommand()

            AdaptateurDeDonnees.Fill(laDataSet)

            ' All filled rows start Unchanged, so only the assignments below can make a row
            ' Modified and be sent by Update.
            laDataSet.AcceptChanges()
            Dim n As Integer
            ' The loop starts at index 1, so column 0 is never copied. For columns ID, Name, Qty,
            ' only Name (1) and Qty (2) are taken from NewDataSet.
            For n = 1 To laDataSet.Tables(0).Columns.Count - 1
                laDataSet.Tables(0).Rows(0).Item(n) = NewDataSet.Tables(0).Rows(0).Item(n)
            Next

            ' Only row 0 was changed, so at most one UPDATE statement is sent, whatever number of
            ' rows the query returned.
            AdaptateurDeDonnees.Update(laDataSet)
        Catch ex As Exception
            MsgBox(ex.Message.ToString, MsgBoxStyle.Exclamation, LaRequete)
        End Try

    End Sub

    ''' <summary>
    ''' Runs non-query text under Windows authentication with pooling off. TimeOut is in seconds,
    ''' and the default of 1800 is 30 minutes.
    ''' </summary>
    Public Sub ExecuteSQL_IntegratedSecurity(ByVal Serveur As String, ByVal Labase As String, ByVal LaRequete As String, Optional ByVal TimeOut As Long = 1800)
        Dim stringconnPath As String = "Data source=" & Serveur & ";Initial Catalog = " & Labase & ";Integrated Security=True;Pooling=false;"
        Dim connection As New SqlConnection(stringconnPath)
        Dim queries As New List(Of String)()

        Dim query As String = LaRequete
        Dim requete As New SqlCommand(query, connection)
        requete.CommandTimeout = TimeOut
        requete.CommandType = CommandType.Text

        Try
            connection.Open()


        Catch ex As Exception
            ' Retries the open once after about six seconds with the pools cleared. This Open is
            ' not wrapped, so a second failure propagates to the caller.
            Thread.Sleep(6100)
            SqlConnection.ClearAllPools()
            connection.ConnectionString = stringconnPath
            connection.Open()

        End Try


        Try
            requete.Prepare()
            ' An execution error is shown with the query as its title, and the method continues so
            ' the connection is still closed below.
            requete.ExecuteNonQuery()

        Catch ex As Exception
            MsgBox(ex.Message.ToString, MsgBoxStyle.Exclamation, LaRequete)
        End Try

        ' The connection is closed and the pools cleared whether or not the command succeeded.
        connection.Close()
        SqlConnection.ClearAllPools()
        SqlConnection.ClearPool(connection)
    End Sub

    ''' <summary>
    ''' Same flow as ExecuteSQL_IntegratedSecurity but under the SQL login, and execution errors are
    ''' swallowed with no message, so callers cannot tell success from failure.
    ''' </summary>
    Public Sub ExecuteSQL(ByVal Serveur As String, ByVal Labase As String, ByVal LaRequete As String, Optional ByVal TimeOut As Long = 1800)
        Dim stringconnPath As String = "Data source=" & Serveur & ";Initial Catalog = " & Labase & ";Integrated Security=false;User ID = user;Password = <password>;Pooling=false;"
        Dim connection As New SqlConnection(stringconnPath)
        Dim queries As New List(Of String)()

        Dim query As String = LaRequete
        Dim requete As New SqlCommand(query, connection)
        requete.CommandTimeout = TimeOut
        requete.CommandType = CommandType.Text

        Try
            connection.Open()


        Catch ex As Exception
            ' Pools are cleared both before and after the pause, then the open is retried once. A
            ' second failure throws to the caller.
            SqlConnection.ClearAllPools()
            Thread.Sleep(6100)
            SqlConnection.ClearAllPools()
            connection.ConnectionString = stringconnPath
            connection.Open()

        End Try


        Try
            requete.Prepare()
            requete.ExecuteNonQuery()

        Catch ex As Exception
        End Try


        connection.Close()
        SqlConnection.ClearAllPools()
        SqlConnection.ClearPool(connection)

    End Sub
    ''' <summary>
    ''' Like ExecuteSQL, but returns the affected row count and shows execution errors. The timeout
    ''' is fixed at 1800 seconds.
    ''' </summary>
    Public Function ExecuteSQLRows(ByVal Serveur As String, ByVal Labase As String, ByVal LaRequete As String) As Integer
        Dim stringconnPath As String = "Data source=" & Serveur & ";Initial Catalog = " & Labase & ";Integrated Security=false;User ID = user;Password = <password>;Pooling=false;"
        Dim connection As New SqlConnection(stringconnPath)
        Dim RowsAffected As Integer = 0

        Dim query As String = LaRequete
        Dim requete As New SqlCommand(query, connection)
        requete.CommandTimeout = 1800
        requete.CommandType = CommandType.Text

        Try
            connection.Open()


        Catch ex As Exception
            Thread.Sleep(6100)
            SqlConnection.ClearAllPools()
            connection.ConnectionString = stringconnPath
            connection.Open()

        End Try


        Try
            requete.Prepare()
            ' Stays 0 when execution fails, and the error is shown.
            ' ExecuteNonQuery returns -1 when SET NOCOUNT ON hides the count.
            RowsAffected = requete.ExecuteNonQuery()

        Catch ex As Exception
            MsgBox(ex.Message.ToString, MsgBoxStyle.Exclamation, LaRequete)
        End Try


        connection.Close()
        SqlConnection.ClearAllPools()
        SqlConnection.ClearPool(connection)
        Return RowsAffected

    End Function

    ''' <summary>
    ''' Returns the same SQL-login connection string the other helpers build, for callers that
    ''' manage their own SqlConnection.
    ''' </summary>
    Public Function GetconnexionString(ByVal Serveur As String, ByVal Labase As String) As String
        Dim stringconnPath As String = "Data source=" & Serveur & ";Initial Catalog = " & Labase & ";Integrated Security=false;User ID = user;Password = <password>;"

        Return stringconnPath

    End Function

    ''' <summary>
    ''' Runs on a connection supplied by the caller, which must already be open. It is neither
    ''' opened nor closed here, no timeout is set so the SqlCommand default of 30 seconds applies,
    ''' and errors are ignored.
    ''' </summary>
    Public Sub ExecuteSQLForConnexion_pasbon(ByVal Connexion As SqlConnection, ByVal LaRequete As String)

        Dim queries As New List(Of String)()

        Dim query As String = LaRequete
        Dim requete As New SqlCommand(query, Connexion)

        requete.CommandType = CommandType.Text

        Try
            requete.Prepare()
            requete.ExecuteNonQuery()

        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Asks sp_pkeys for the key columns of LaTable and returns the COLUMN_NAME of the last row
    ''' read. With a multi-column key only one name comes back, and with no key the result is the
    ''' empty string.
    ''' </summary>
    Public Function GetCleTable(ByVal Client As String, ByVal LaBase As String, ByVal LaTable As String) As String
        Dim stringconnPath As String = "Data source=" & Client & ";Initial Catalog =" & LaBase & ";Integrated Security=false;User ID = user;Password = <password>;"
        Dim connection As New SqlConnection(stringconnPath)
        Dim requete As New SqlCommand("sp_pkeys", connection)
        requete.CommandType = CommandType.StoredProcedure
        Dim tableNameParam As New SqlParameter("@table_name", SqlDbType.NVarChar, 128)

        tableNameParam.Value = LaTable
        requete.Parameters.Add(tableNameParam)
        ' Open sits outside the Try, so a connection failure throws to the caller instead of
        ' showing a message.
        connection.Open()


        Dim cle As String = ""

        Try
            requete.Prepare()
            Dim reader As SqlDataReader = requete.ExecuteReader()
            While reader.Read()
                cle = reader.GetString(reader.GetOrdinal("COLUMN_NAME"))
            End While
            reader.Close()
        Catch ex As Exception
            MsgBox(ex.Message.ToString, MsgBoxStyle.Exclamation, "sp_pkeys")
        End Try
        connection.Close()

        Return cle

    End Function
    ''' <summary>
    ''' Lists the column names of LaTable from INFORMATION_SCHEMA.COLUMNS, leaving out timestamp
    ''' columns. A Nothing table name becomes the empty string, which matches no table and gives an
    ''' empty list.
    ''' </summary>
    Public Function GetLesColonnes(ByVal Client As String, ByVal LaBase As String, ByVal LaTable As String) As List(Of String)

        Dim stringconnPath As String = "Data source=" & Client & ";Initial Catalog = " & LaBase & ";Integrated Security=false;User ID = user;Password = <password>;"
        Dim connection As New SqlConnection(stringconnPath)
        Dim cols As New List(Of String)()

        ' Nothing filters on TABLE_SCHEMA, so tables with the same name in different schemas
        ' return their columns together.
        Dim query As String = "SELECT COLUMN_NAME FROM INFORMATION_SCHEMA.COLUMNS WHERE TABLE_NAME=@table_name AND DATA_TYPE <> 'timestamp'"
        Dim requete As New SqlCommand(query, connection)
        requete.Parameters.AddWithValue("@table_name", If(LaTable, ""))

        requete.CommandType = CommandType.Text

        Try

            connection.Open()
            Dim reader As SqlDataReader = requete.ExecuteReader()

            ' Call Read before accessing data. 


            While reader.Read()
                cols.Add(reader.GetString(0))
            End While


        Catch ex As Exception
            MsgBox(ex.Message.ToString, MsgBoxStyle.Exclamation, query)
        End Try
        connection.Close()

        Return cols

    End Function


    ''' <summary>
    ''' Keeps each table, except ADMIN in any letter case, whose column list contains numpa. Each
    ''' table costs one GetLesColonnes call and a new connection.
    ''' </summary>
    Public Function GetTablesavecNUMPA(ByVal Serveur As String, ByVal LaBase As String) As List(Of String)

        Dim colCmd As String

        Dim LesTables As New List(Of String)()
        LesTables = GetLesTables(Serveur, LaBase)

        Dim TablesSansAdmin As New List(Of String)()

        For Each ta As String In LesTables


            Select Case UCase(ta)
                Case "ADMIN"
                Case Else
                    ' LCase makes the test case-insensitive, so a column named NumPa also matches.
                    ' The search text includes square brackets, so it needs the string from
                    ' ListToString to carry the name in brackets.
                    colCmd = LCase(ListToString(GetLesColonnes(Serveur, LaBase, ta), ","))

                    ' InStr returns 0 when the text is absent and a 1-based position otherwise.
                    If InStr(colCmd, "[numpa]") <> 0 Then

                        TablesSansAdmin.Add(ta)
                    End If

            End Select

        Next

        Return TablesSansAdmin

    End Function
    ''' <summary>
    ''' Same filter as GetTablesavecNUMPA, but it tests for the numint column.
    ''' </summary>
    Public Function GetTablesavecNUMINT(ByVal Serveur As String, ByVal LaBase As String) As List(Of String)

        Dim colCmd As String

        Dim LesTables As New List(Of String)()
        LesTables = GetLesTables(Serveur, LaBase)

        Dim TablesSansAdmin As New List(Of String)()

        For Each ta As String In LesTables


            Select Case UCase(ta)
                Case "ADMIN"
                Case Else
                    colCmd = LCase(ListToString(GetLesColonnes(Serveur, LaBase, ta), ","))

                    If InStr(colCmd, "[numint]") <> 0 Then

                        TablesSansAdmin.Add(ta)
                    End If

            End Select

        Next

        Return TablesSansAdmin

    End Function

    ''' <summary>
    ''' Returns one "name;count" string per user table, such as "T;500", with the count read from
    ''' sysindexes.
    ''' </summary>
    Public Function GetTablesandRecord(ByVal Serveur As String, ByVal LaBase As String) As List(Of String)

        Dim stringconnPath As String = "Data source=" & Serveur & ";Initial Catalog = " & LaBase & ";Integrated Security=false;User ID = user;Password = <password>;"
        Dim connection As New SqlConnection(stringconnPath)
        Dim DTblesr As New List(Of String)()


        Dim query As String = "Select O.Name as Table_Name, I.Rows as Rows_Count FROM sysobjects O join sysindexes I ON O.id=I.id Where O.xtype='U'"
        ' This query replaces the one above. Grouping by name with max(I.Rows) collapses a table's
        ' several sysindexes entries into one line, so a table with entries of 500 and 500 rows
        ' appears once as 500.
        query = "Select O.Name as Table_Name, max(I.Rows) as Rows_Count FROM sysobjects O join sysindexes I ON O.id=I.id Where O.xtype ='U' Group By O.Name"

        Dim requete As New SqlCommand(query, connection)

        requete.CommandType = CommandType.Text

        Try

            connection.Open()
            Dim reader As SqlDataReader = requete.ExecuteReader()

            ' Call Read before accessing data. 


            While reader.Read()
                ' The row count is read with GetInt32, matching the int type of sysindexes.rows.
                DTblesr.Add(reader.GetString(0) & ";" & reader.GetInt32(1).ToString)
            End While


        Catch ex As Exception
            MsgBox(ex.Message.ToString, MsgBoxStyle.Exclamation, query)
        End Try
        connection.Close()

        Return DTblesr

    End Function

    ''' <summary>
    ''' INFORMATION_SCHEMA.TABLES also lists views and carries no schema here, so callers such as
    ''' GetTablesavecNUMPA receive view names as well.
    ''' </summary>
    Public Function GetLesTables(ByVal Client As String, ByVal LaBase As String) As List(Of String)
        Dim stringconnPath As String = "Data source=" & Client & ";Initial Catalog = " & LaBase & ";Integrated Security=false;User ID = user;Password = <password>;"
        Dim connection As New SqlConnection(stringconnPath)
        Dim DTbles As New List(Of String)()
        Dim query As String = "SELECT table_name FROM INFORMATION_SCHEMA.TABLES"
        Dim requete As New SqlCommand(query, connection)

        requete.CommandType = CommandType.Text

        Try

            connection.Open()
            Dim reader As SqlDataReader = requete.ExecuteReader()

            ' Call Read before accessing data. 


            While reader.Read()
                DTbles.Add(reader.GetString(0))
            End While


        Catch ex As Exception
            MsgBox(ex.Message.ToString, MsgBoxStyle.Exclamation, query)
        End Try
        connection.Close()

        Return DTbles

    End Function

    ''' <summary>
    ''' Reads the backup device names from master, sorted by name. The list is empty if the query
    ''' fails.
    ''' </summary>
    Public Function GetBackupDevices(ByVal Serveur As String) As List(Of String)

        Dim stringconnPath As String = "Data source=" & Serveur & ";Initial Catalog =Master;Integrated Security=false;User ID = user;Password = <password>;"
        Dim connection As New SqlConnection(stringconnPath)
        Dim results As New List(Of String)

        Dim query As String = "SELECT name FROM sys.backup_devices order by name"
        Dim requete As New SqlCommand(query, connection)

        requete.CommandType = CommandType.Text

        Try
            connection.Open()
            Dim reader As SqlDataReader = requete.ExecuteReader()

            ' Call Read before accessing data. 

            While reader.Read()
                results.Add(reader.GetString(0))
            End While

        Catch ex As Exception
            MsgBox(ex.Message.ToString, MsgBoxStyle.Exclamation, query)
        End Try
        connection.Close()

        Return results

    End Function

    ''' <summary>
    ''' Lists every database name on the server from master's sysdatabases, including the system
    ''' databases.
    ''' </summary>
    Public Function GetLesBases(ByVal Serveur As String) As List(Of String)

        Dim stringconnPath As String = "Data source=" & Serveur & ";Initial Catalog =Master;Integrated Security=false;User ID = user;Password = <password>;"
        Dim connection As New SqlConnection(stringconnPath)
        Dim results As New List(Of String)

        Dim query As String = "SELECT name as BaseDedonneeDuServeur FROM sysdatabases"
        Dim requete As New SqlCommand(query, connection)

        requete.CommandType = CommandType.Text

        Try
            connection.Open()
            Dim reader As SqlDataReader = requete.ExecuteReader()

            ' Call Read before accessing data. 

            While reader.Read()
                results.Add(reader.GetString(0))
            End While

        Catch ex As Exception
            MsgBox(ex.Message.ToString, MsgBoxStyle.Exclamation, query)
        End Try
        connection.Close()

        Return results

    End Function
    ''' <summary>
    ''' Lists only linked servers. The is_linked filter drops the local server's own entry in
    ''' sys.servers.
    ''' </summary>
    Public Function GetServeursLies(ByVal Client As String) As List(Of String)


        Dim stringconnPath As String = "Data source=" & Client & ";Initial Catalog =Master;Integrated Security=false;User ID = user;Password = <password>;"
        Dim connection As New SqlConnection(stringconnPath)

        Dim requete As New SqlCommand("select name from sys.servers where is_linked <> 0", connection)
        requete.CommandType = CommandType.Text

        Dim results As New List(Of String)

        Try
            connection.Open()
            Dim reader As SqlDataReader = requete.ExecuteReader()

            While reader.Read()
                results.Add(reader.GetString(0))
            End While

        Catch ex As Exception
            MsgBox(ex.Message.ToString, MsgBoxStyle.Exclamation, "select name from sys.servers where is_linked <> 0")
        End Try
        connection.Close()

        Return results

    End Function
    Public Sub LierServeurS(ByVal Client As String, ByVal Serveur As String)


        Dim stringconnPath As String = "Data source=" & Client & ";Initial Catalog =Master;Integrated Security=True"
        Dim connection As New SqlConnection(stringconnPath)
        Dim requete As New SqlCommand("sp_addlinkedserver", connection)
        requete.CommandType = CommandType.StoredProcedure
        Dim nomParam As New SqlParameter("@server", SqlDbType.NVarChar, 128)

        nomParam.Value = Serveur
        requete.Parameters.Add(nomParam)

        Try
            connection.Open()
            requete.Prepare()
            requete.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message.ToString, MsgBoxStyle.Exclamation, "sp_addlinkedserver")
        End Try

        'Close the connection when we're done with it 
        connection.Close()
    End Sub


End Class
