#Region " Imports "

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.Checksum
Imports System.IO
Imports System.Text

Imports ADODB

#End Region

Partial Public Class SqlJob

#Region " Migration MDB_Vers_SQL "
    ''' <summary>
    ''' For each table of the Access file this creates the server table when it is missing and picks
    ''' a key column. It then copies the rows in key ranges of 1000 and drops the _RAW staging
    ''' table. ProgBar advances once per table and ProgBarRec once per copied row.
    ''' </summary>
    Public Sub MDB_ToSQL(ByVal LeFichier As String, ByVal Serveur As String, ByVal LaBase As String, ByVal LLog As ListBox, ByVal ProgBar As ProgressBar, ByVal ProgBarRec As ProgressBar)
        Dim LesT As List(Of String)
        Dim Txt As String
        Dim LaTable As String
        Dim LeChampCle As String = ""
        Dim CreationT As String = ""
        LesT = MDB_GetLesTables(LeFichier)

        ' The maximum is the table count plus one, so the per-table increment at the top of the
        ' loop can never go past it.
        ProgBar.Maximum = LesT.Count + 1
        ProgBar.Minimum = 0
        ProgBar.Value = 0
        ProgBar.Refresh()

        For Each LaTable In LesT
            ProgBar.Value = ProgBar.Value + 1
            ProgBar.Refresh()
            'Recup de la création sql de la table
            LeChampCle = ""
            CreationT = ""
            If TableSQLExists(Serveur, LaBase, LaTable) = False Then
                Txt = MDB_Table_To_ScriptSQL(LeFichier, LaTable)
                ' CreationT is the staging variant of the script, with IDENTITY removed so
                ' explicit key values can be inserted. For table ADMIN, "TABLE [ADMIN]" becomes
                ' "TABLE [ADMIN_RAW]" and "PK_admin" becomes "PK_ADMIN_RAW".
                CreationT = Replace(Txt, "IDENTITY(1,1)", "")
                CreationT = Replace(CreationT, "TABLE [" & LaTable & "]", "TABLE [" & LaTable & "_RAW]")
                ' The constraint name is searched in lower case because MDB_Table_To_ScriptSQL
                ' writes it as PK_ followed by the lower-cased table name.
                CreationT = Replace(CreationT, "PK_" & LCase(LaTable), "PK_" & LaTable & "_RAW")
                ' Runs the script exactly as generated, IDENTITY included, so the target table is
                ' created under its own name.
                ExecuteSQL_IntegratedSecurity(Serveur, LaBase, Txt, 1800)

                ' The key is compteur whenever the script holds a [COMPTEUR] column, compared in
                ' upper case. Otherwise only ADMIN and CORRESPONDANT get a named key. An empty key
                ' means no ranged batches and no staging.
                If InStr(UCase(Txt), "[COMPTEUR]") <> 0 Then
                    LeChampCle = "compteur"
                Else
                    Select Case LaTable
                        Case "ADMIN"
                            LeChampCle = "Numpa"
                        Case "CORRESPONDANT"
                            LeChampCle = "NumCorr"
                        Case Else
                            LeChampCle = ""
                    End Select
                End If
            End If

            'Recup des datas de la table
            Dim LesData As DataSet = MDB_GetDataSet(LeFichier, "select count(*) from " & LaTable & ";", LaTable)

            ' Tables whose name starts with "_" are skipped. The count query returns a single row
            ' whose first item is the row count.
            If LesData.Tables.Count <> 0 And Left(LaTable, 1) <> "_" Then
                Dim Nbl As Long = LesData.Tables(0).Rows(0).Item(0)

                If Nbl > 0 Then
                    Dim LesC As List(Of String) = MDB_GetLescolonnes(LeFichier, LaTable)
                    Dim MesC As String = LCase(ListToString(LesC, ","))
                    Dim LeDbt As Long
                    Dim LaFin As Long
                    Dim i As Long
                    Dim Req As String
                    Dim ReqIns As String
                    Dim LDR As DataSet
                    Dim SqlCxString As String
                    Dim SqlTxConnec As SqlConnection
                    Dim SqlDadapt As SqlDataAdapter
                    Dim SqlComdBul As SqlCommandBuilder
                    Dim MonDS As DataSet
                    Dim LaTSql As DataTable
                    Dim myRow As DataRow
                    Dim nbUpd As Integer
                    Dim RecNum As DataRow
                    Dim SqlCdx As SqlCommand


                    ' The maximum is Nbl plus one because the bar is stepped once per row across
                    ' all batches.
                    ProgBarRec.Maximum = Nbl + 1
                    ProgBarRec.Minimum = 0
                    ProgBarRec.Value = 0
                    ProgBarRec.Refresh()

                    LLog.Items.Add("---> " & DateTime.Now.ToString & " > Traitement de [" & LaTable & "] !")
                    ' The staging table exists only while a key column is known, and it is dropped
                    ' at the end of the table's pass.
                    If LeChampCle <> "" Then
                        'On crée une table DBT + "_RAW"
                        ExecuteSQL_IntegratedSecurity(Serveur, LaBase, CreationT, 1800)
                    End If
                    LLog.SelectedIndex = LLog.Items.Count - 1
                    LLog.Refresh()

                    ' Batch windows go by key value, not row position. For Nbl = 2500, CLng(2.5)
                    ' rounds to even, giving 2 plus 1 = 3 passes: keys 1 to 999, then 1000 to 1999
                    ' (LeDbt 999, LaFin 2000), and finally every key above 1999.
                    For i = 1 To CLng(Nbl / 1000) + 1
                        If i = 1 Then
                            LeDbt = 0
                            LaFin = 1000
                        Else
                            LeDbt = ((i - 1) * 1000) - 1
                            LaFin = i * 1000
                        End If
                        'Casting des valeurs de tableMD en instr sql
                        ReqIns = ""
                        Req = "select * from [" & LaTable & "]"
                        If LeChampCle <> "" Then
                            ReqIns = "select * from [" & LaTable & "_RAW]"
                        End If
                        ' When there are fewer than 1000 rows, or no key, the whole table is read
                        ' with one unfiltered query, and the Exit For below ends the loop after
                        ' that first pass.
                        If Nbl < 1000 Or LeChampCle = "" Then
                            Req = Req & ";"
                            If LeChampCle = "" Then
                                ' With no key, the adapter reads the target table itself, because
                                ' both queries are the same select on the same table name.
                                ReqIns = Req
                            Else
                                ReqIns = ReqIns & ";"
                            End If
                        Else
                            ' The last pass has no upper bound, so keys above the counted range
                            ' are still copied.
                            If i = (CLng(Nbl / 1000) + 1) Then
                                'Dans ce cas / pas de % reste donc plus petit que le pas
                                Req = Req & " where (" & LeChampCle & " > " & LeDbt.ToString & ") order by " & LeChampCle & ";"
                                ReqIns = ReqIns & " where (" & LeChampCle & " > " & LeDbt.ToString & ") order by " & LeChampCle & ";"
                            Else
                                Req = Req & " where (" & LeChampCle & " > " & LeDbt.ToString & " AND " & LeChampCle & " < " & LaFin.ToString & ") order by " & LeChampCle & ";"
                                ReqIns = ReqIns & " where (" & LeChampCle & " > " & LeDbt.ToString & " AND " & LeChampCle & " < " & LaFin.ToString & ") order by " & LeChampCle & ";"
                            End If
                        End If
                        'Recupération des datas
                        LDR = MDB_GetDataSet(LeFichier, Req, LaTable)
                        'Change de Table
                        SqlCxString = "Data source=" & Serveur & ";Initial Catalog = " & LaBase & ";Integrated Security=false;User ID = user;Password = YOUR_PASSWORD;"
                        SqlTxConnec = New SqlConnection(SqlCxString)
                        Try
                            SqlTxConnec.Open()
                            ' The adapter reads the target or _RAW table to get its schema. The
                            ' command builder derives the INSERT that Update uses from that same
                            ' select.
                            SqlDadapt = New SqlDataAdapter(ReqIns, SqlCxString)
                            SqlComdBul = New SqlCommandBuilder(SqlDadapt)
                            MonDS = New DataSet
                            nbUpd = 0

                            SqlDadapt.Fill(MonDS)
                            ' Fetched rows are marked unchanged so that Update only sends the rows
                            ' added below.
                            MonDS.AcceptChanges()

                            ' One command object is kept for the connection and its CommandText is
                            ' replaced for each row in the keyed case.
                            SqlCdx = New SqlCommand(Req, SqlTxConnec)
                            LaTSql = MonDS.Tables(0)

                            ' Each row read from the Access table becomes a new row in the
                            ' server-side DataTable.
                            For Each RecNum In LDR.Tables(0).Rows
                                ProgBarRec.Value = ProgBarRec.Value + 1
                                ProgBarRec.Refresh()

                                myRow = LaTSql.NewRow
                                Dim icol As Integer

                                ' Columns are copied by position over the server table's column
                                ' count. This relies on the Access select * returning the columns
                                ' in the same order.
                                For icol = 0 To MonDS.Tables(0).Columns.Count - 1
                                    ' For PHOTO, column 1 is filled with the Image field's value
                                    ' encoded as UTF-16 bytes through UnicodeEncoding.
                                    If LaTable = "PHOTO" And icol = 1 Then
                                        Dim E As New UnicodeEncoding
                                        Dim bytes As Byte() = E.GetBytes(RecNum("Image"))
                                        myRow(icol) = bytes
                                    Else
                                        myRow(icol) = RecNum(icol)
                                    End If
                                Next
                                LaTSql.Rows.Add(myRow)
                                'Insert (which copy In sql Table)
                                If LeChampCle <> "" Then
                                    'On insert la valeur
                                    SqlDadapt.Update(MonDS)

                                    ' With IDENTITY_INSERT on, the copy into the real table keeps
                                    ' the original key value. It selects the single _RAW row whose
                                    ' key equals the one just staged.
                                    Req = "SET IDENTITY_INSERT " & LaTable & " ON" & vbCrLf
                                    Req = Req & "Insert INTO " & LaTable & " (" & MesC & ")"
                                    Req = Req & " select " & MesC & " FROM [" & LaTable & "_RAW]"
                                    Req = Req & " WHERE " & LeChampCle & "=" & myRow(LeChampCle) & ";"

                                    SqlCdx.CommandText = Req
                                    SqlCdx.CommandType = CommandType.Text
                                    SqlCdx.Prepare()
                                    SqlCdx.ExecuteNonQuery()

                                Else
                                    ' Without a key, added rows are buffered and sent 1000 at a
                                    ' time. The check after the loop flushes any remainder, for
                                    ' example the last 500 of 2500.
                                    nbUpd = nbUpd + 1
                                    If nbUpd = 1000 Then
                                        SqlDadapt.Update(MonDS)
                                        nbUpd = 0
                                    End If
                                End If
                            Next

                            If nbUpd <> 0 Then
                                SqlDadapt.Update(MonDS)
                            End If

                            LLog.Refresh()
                            LLog.Parent.Refresh()
                        Catch ex As Exception
                            ' A failing batch shows its error with the last query text as the
                            ' title, and processing continues with the next batch. The connection
                            ' is closed in every case.
                            MsgBox(ex.Message.ToString, MsgBoxStyle.Exclamation, Req)
                        Finally
                            SqlTxConnec.Close()
                        End Try
                        If LeChampCle = "" Or Nbl < 1000 Then Exit For
                    Next
                End If
            End If

            ' The staging table is dropped once per table, only when a key was chosen and so a
            ' _RAW table was made.
            If LeChampCle <> "" Then
                Dim Req As String = "DROP TABLE [" & LaTable & "_RAW]"
                ExecuteSQL(Serveur, LaBase, Req, 1800)

            End If
        Next
    End Sub

#End Region

#Region " Archivage SQL "
    ''' <summary>
    ''' Moves about 80% of the rows of five named tables into the same-named table of the database
    ''' Base &amp; "_ARCHIVE". It works in Compteur windows of 2000, deletes each archived window
    ''' from the source and records the last bound in ARCHIVAGE. Triggers and keys are switched off
    ''' (0) first and back on (1) in the Finally block.
    ''' </summary>
    Public Sub ArchivageSQL(ByVal Serveur As String, ByVal Base As String, ByVal LLog As ListBox, ByVal ProgBar As ProgressBar)
        Dim LesTables As List(Of String)
        Dim Txt As String
        Dim i As Long
        Dim LaTable As String
        Dim Efface As Long
        Dim NbArchive As Integer
        Dim Word As String()
        Dim LeDebut As Long
        Dim LaFin As Long
        Dim Log As DataSet
        Dim UneTable As String = "--"
        Dim EstCree As Boolean
        Dim LesC As String
        'Desactivation des index
        Dim Dec As Long

        Dec = 0
        Switch_TriggersAndKeys(Serveur, Base, 0)
        Try

        LesTables = GetTablesandRecord(Serveur, Base)

        For Each LaTable In LesTables
            ' Each entry from GetTablesandRecord is split on ";": Word(0) is the table name and
            ' Word(1) its row count.
            Word = LaTable.Split(";")

            ' Only the five listed tables are archived. The share is 80% of the row count, so a
            ' count of 5000 gives Efface = 4000.
            Select Case Word(0)
                'On n'archive que ces tables
                Case "DOCUMENTS", "CONSULTATION", "RESULTAT", "PRESCRIP", "SUIVI000"

                    'on archive que 80% des datas
                    Efface = Word(1) * 80 / 100

                    ' UneTable holds the last table name handled, so the archive check, the
                    ' small-table skip and Dec are computed once per name.
                    If UneTable <> Word(0) Then
                        UneTable = Word(0)
                        'on crée la table si existe pas
                        EstCree = TableSQLExists(Serveur, Base & "_ARCHIVE", Word(0))

                        ' Tables with an archive share under 100, that is fewer than 125 rows, are
                        ' skipped.
                        If Efface < 100 Then Continue For
                        Txt = " SELECT MIN(Compteur) FROM " & Word(0) & ";"
                        Log = GetDataSet(Serveur, Base, Txt)
                        If Log.Tables(0).Rows.Count <> 0 Then
                            ' Dec shifts every window to start at the lowest Compteur. If the
                            ' minimum is 501, Dec is 500 and the first window takes Compteur 501
                            ' to 2499.
                            Dec = Log.Tables(0).Rows(0).Item(0) - 1
                        End If
                    End If


                    LLog.Items.Add("---> & " & DateTime.Now.ToString & " > Traitement de [" & Word(0) & "] !")
                    LLog.Refresh()
                    ProgBar.Value = 0
                    ' The window count is CLng(Efface / 2000) + 1. An Efface of 4000 gives 3
                    ' windows and a bar maximum of 3, and the bar is only set while i is below
                    ' that maximum.
                    ProgBar.Maximum = CLng(Efface / 2000) + 1
                    ProgBar.Minimum = 0

                    For i = 1 To CLng(Efface / 2000) + 1
                        If i < ProgBar.Maximum Then
                            ProgBar.Value = i
                            ProgBar.Refresh()
                        End If

                        ' Windows follow each other without gaps. With Dec = 500, window 2 runs
                        ' from LeDebut 2499 to LaFin 4500, that is Compteur 2500 to 4499.
                        If i = 1 Then
                            LeDebut = 0 + Dec
                            LaFin = 2000 + Dec
                        Else
                            LeDebut = ((i - 1) * 2000) - 1 + Dec
                            LaFin = (i * 2000) + Dec
                        End If

                        ' If the archive table exists, rows are inserted with explicit columns and
                        ' IDENTITY_INSERT on. Otherwise SELECT INTO creates the table from the
                        ' first window, and EstCree turns True so later windows insert.
                        If EstCree Then
                            'Genere la liste des colonnes
                            LesC = LCase(ListToString(GetLesColonnes(Serveur, Base & "_ARCHIVE", Word(0)), ","))
                            'on insert
                            Txt = "SET IDENTITY_INSERT " & Word(0) & " ON" & vbCrLf
                            Txt = Txt & "Insert INTO " & Word(0) & " (" & LesC & ")"
                            ' The statement runs in the archive database, so the source table is
                            ' named by its four-part name [Serveur].[Base].[dbo].[table].
                            Txt = Txt & " select " & LesC & " FROM [" & Serveur & "].[" & Base & "].[dbo].[" & Word(0) & "]"
                            Txt = Txt & " where (Compteur > " & LeDebut.ToString & " AND Compteur < " & LaFin.ToString & ");"
                        Else
                            'on crée la table


                            Txt = "SELECT * INTO " & Word(0) & " FROM [" & Serveur & "].[" & Base & "].[dbo]." & Word(0)
                            Txt = Txt & " where (Compteur > " & LeDebut.ToString & " AND Compteur < " & LaFin.ToString & ");"
                            EstCree = True
                        End If

                        ' The returned value is used as the number of rows copied. The source
                        ' window is deleted only when it is positive.
                        NbArchive = ExecuteSQLRows(Serveur, Base & "_ARCHIVE", Txt)

                        'on supprime les enreg archivés
                        If NbArchive > 0 Then
                            ' The same window is deleted from the source. The table's ARCHIVAGE
                            ' row is then deleted and re-inserted, which keeps one row per table
                            ' with DERNIER set to this window's LaFin.
                            Txt = "DELETE FROM " & Word(0) & " where (Compteur > " & LeDebut.ToString & " AND Compteur < " & LaFin.ToString & ");"
                            ExecuteSQL(Serveur, Base, Txt, 1800)
                            Txt = "DELETE FROM ARCHIVAGE WHERE NOMTABLE = '" & Word(0) & "';"
                            ExecuteSQL(Serveur, Base, Txt, 1800)
                            Txt = "INSERT INTO ARCHIVAGE (NOMTABLE,TABLEARCHIVE,DERNIER) " & _
                                "VALUES ('" & Word(0) & "','[" & Base & "_ARCHIVE]..[dbo].[" & Word(0) & "]'," & LaFin.ToString & ");"
                            ExecuteSQL(Serveur, Base, Txt, 1800)


                        End If
                    Next
            End Select

        Next
        Finally
        'REactivation des index
        Switch_TriggersAndKeys(Serveur, Base, 1)
        End Try
        ' This log line is written only after the Finally block has switched triggers and keys
        ' back on.
        LLog.Items.Add("-> & " & DateTime.Now.ToString & " > Archivage de la base réalisé !")
        LLog.Refresh()

    End Sub

#End Region

#Region " Compression Zip"
    'Cette fonction retourne le chemin de l'EXE
    Private Function CheminLocal() As String
        ' Returns the folder holding the assembly that contains SqlJob.
        Return Directory.GetParent(GetType(SqlJob).Assembly.Location).FullName
    End Function

    ''' <summary>
    ''' Writes a zip with one entry holding the whole file, read into memory. The size and CRC32 are
    ''' set on the entry before it is written. Closing the zip stream in Finally also closes the
    ''' file created for it.
    ''' </summary>
    Public Sub ZipFile(ByVal filename As String, ByVal zipfilename As String, ByVal WithPath As Boolean)
        Dim crc As New Crc32
        Dim objZipOutputStream As New ZipOutputStream(File.Create(zipfilename))
        Try
        Dim objFS As System.IO.FileStream
        Dim objZipEntry As ZipEntry
        Dim myBytes() As Byte
        ' InStrRev gives 0 when there is no backslash, so Mid from position 1 keeps the whole
        ' name. With WithPath the full path becomes the entry name.
        Dim I As Integer = InStrRev(filename, "\")
        Dim Name As String = Mid(filename, I + 1)
        objFS = File.OpenRead(filename)
        ' ReDim takes the upper bound, so Length - 1 gives exactly Length bytes.
        ReDim myBytes(objFS.Length - 1)
        objFS.Read(myBytes, 0, myBytes.Length)
        If WithPath Then Name = filename
        objZipEntry = New ZipEntry(Name)
        objZipEntry.DateTime = DateTime.Now
        objZipEntry.Size = objFS.Length
        objFS.Close()
        crc.Reset()
        crc.Update(myBytes)
        objZipEntry.Crc = crc.Value
        objZipOutputStream.PutNextEntry(objZipEntry)
        objZipOutputStream.Write(myBytes, 0, myBytes.Length)
        ' Finish writes the zip central directory after the single entry.
        objZipOutputStream.Finish()
        Finally
        objZipOutputStream.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Extracts every entry of the zip under extractdir and creates missing folders. Entries that
    ''' CheminExtraction rejects are skipped, directories are created, and files are streamed to
    ''' disk in 4096-byte reads.
    ''' </summary>
    Public Sub UnZipFile(ByVal zipfilename As String, ByVal extractdir As String)
        Dim objStream As FileStream = Nothing
        Dim objZipInputStream As New ZipInputStream(New FileStream(zipfilename, FileMode.Open, FileAccess.Read))
        Try
        Dim objZipEntry As ZipEntry = objZipInputStream.GetNextEntry()

        If Not Directory.Exists(extractdir) Then
            Directory.CreateDirectory(extractdir)
        End If

        While objZipEntry IsNot Nothing
            ' Lets the calling form repaint and handle input between entries.
            Application.DoEvents()
            Dim Cible As String = CheminExtraction(extractdir, objZipEntry.Name)
            If Cible Is Nothing Then
                'Entrée hors du dossier d'extraction : ignorée
            ElseIf objZipEntry.IsDirectory Then
                Directory.CreateDirectory(Cible)
            Else
                Dim Dossier As String = Path.GetDirectoryName(Cible)
                If Not Directory.Exists(Dossier) Then
                    Directory.CreateDirectory(Dossier)
                End If
                objStream = New FileStream(Cible, FileMode.Create, FileAccess.Write)
                ' The array has 4097 elements, but each read requests at most 4096 bytes.
                Dim buffer(4096) As Byte
                Dim Size As Integer = objZipInputStream.Read(buffer, 0, 4096)
                While Size > 0
                    objStream.Write(buffer, 0, Size)
                    Size = objZipInputStream.Read(buffer, 0, 4096)
                End While
                objStream.Close()
            End If
            ' An error while reading the next entry ends the loop without raising it.
            Try
                objZipEntry = objZipInputStream.GetNextEntry()
            Catch ex As Exception
                objZipEntry = Nothing
            End Try
        End While
        Finally
        If Not objZipInputStream Is Nothing Then objZipInputStream.Close()
        If Not objStream Is Nothing Then objStream.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Resolves an entry name under baseDir and returns Nothing when the result falls outside it.
    ''' For base C:\out and entry "..\x.txt" the full path is C:\x.txt, which does not start with
    ''' "C:\out\", so Nothing is returned.
    ''' </summary>
    Private Function CheminExtraction(ByVal baseDir As String, ByVal entryName As String) As String
        Dim Racine As String = Path.GetFullPath(baseDir)
        ' The trailing separator keeps a sibling such as C:\outer from matching the prefix C:\out.
        If Not Racine.EndsWith(Path.DirectorySeparatorChar.ToString()) Then
            Racine = Racine & Path.DirectorySeparatorChar
        End If
        ' GetFullPath resolves "..". Path.Combine returns the entry itself when it is rooted, and
        ' the prefix test then rejects it.
        Dim Cible As String = Path.GetFullPath(Path.Combine(Racine, entryName))
        If Cible.StartsWith(Racine, StringComparison.OrdinalIgnoreCase) OrElse _
            String.Equals(Cible & Path.DirectorySeparatorChar, Racine, StringComparison.OrdinalIgnoreCase) Then
            Return Cible
        End If
        Return Nothing
    End Function

#End Region

#Region " Test MDB "
    ''' <summary> 
    ''' Get OleDb connection string for mdb file. 
    ''' </summary> 
    ''' <param name="db_Name">File name of Access database.</param> 
    ''' <returns>Connection string.</returns> 
    Private Shared Function GetMDBConnectionString(ByVal db_Name As String) As String
        ' Architecture independent implementation. 
        If IntPtr.Size = 8 Then
            ' 64 bit operating system + 64 bit process. 
            ' Return ACE.OLEDB.12 connection string. 
            Return "Provider=Microsoft.ACE.OLEDB.12.0;" & _
            "Data Source=" & db_Name & ";" & _
            "Jet OLEDB:Database Password=YOUR_PASSWORD;"
        Else
            ' 32 bit operating system or 32 bit process mode. 
            ' Return Jet.4.0 connection string. 
            Return "Provider=Microsoft.Jet.OLEDB.4.0;" & _
            "Data Source=" & db_Name & ";" & _
            "Jet OLEDB:Database Password=YOUR_PASSWORD;"
        End If
    End Function

    ''' <summary>
    ''' Opens its own ADO connection and lists the names from the tables schema rowset. Only entries
    ''' whose type is "Table" are kept.
    ''' </summary>
    Public Function MDB_GetLesTables(ByVal LeFichier As String) As List(Of String)
        Dim cxStr As String = Me.GetMDBConnectionString(LeFichier)
        Dim adoCxn As Connection = New Connection

        adoCxn.ConnectionString = cxStr
        adoCxn.Open()

        Dim _allTables As New List(Of String)
        Dim schemaTables As Recordset = adoCxn.OpenSchema(SchemaEnum.adSchemaTables, New [Object]() {Nothing, Nothing, Nothing, "Table"})

        While Not schemaTables.EOF
            _allTables.Add(schemaTables.Fields("TABLE_NAME").Value)
            schemaTables.MoveNext()
        End While

        schemaTables.Close()
        adoCxn.Close()

        Return _allTables
    End Function


    ''' <summary>
    ''' Returns every table except ADMIN (compared in upper case) whose joined, lower-cased column
    ''' list contains "[numpa]". The match depends on ListToString writing names in brackets.
    ''' </summary>
    Public Function MDB_GetTablesavecNUMPA(ByVal LeFichier As String) As List(Of String)
        Dim LesT As New List(Of String)
        Dim LaTable As String
        Dim LaCollone As String
        LesT = MDB_GetLesTables(LeFichier)
        Dim LesR As New List(Of String)
        For Each LaTable In LesT
            Select Case UCase(LaTable)
                Case "ADMIN"
                Case Else
                    LaCollone = LCase(ListToString(MDB_GetLescolonnes(LeFichier, LaTable), ","))
                    If InStr(LaCollone, "[numpa]") <> 0 Then
                        LesR.Add(LaTable)
                    End If
            End Select
        Next
        Return LesR
    End Function

    ''' <summary>
    ''' The third schema restriction limits the rowset to LaTable. Names are returned in the
    ''' rowset's order, which MDB_ToSQL relies on for its positional copy.
    ''' </summary>
    Public Function MDB_GetLescolonnes(ByVal LeFichier As String, ByVal LaTable As String) As List(Of String)
        Dim cxStr As String = Me.GetMDBConnectionString(LeFichier)
        Dim adoCxn As Connection = New Connection

        adoCxn.ConnectionString = cxStr
        adoCxn.Open()

        Dim _allColumns As New List(Of String)
        Dim schemaTables As Recordset = adoCxn.OpenSchema(SchemaEnum.adSchemaColumns, New [Object]() {Nothing, Nothing, LaTable})

        While Not schemaTables.EOF
            _allColumns.Add(schemaTables.Fields("COLUMN_NAME").Value)
            schemaTables.MoveNext()
        End While

        schemaTables.Close()
        adoCxn.Close()

        Return _allColumns
    End Function

    ''' <summary>
    ''' Each key row overwrites the previous one, so a multi-column key yields only its last column.
    ''' A table with no key yields "".
    ''' </summary>
    Public Function MDB_GetCleTable(ByVal LeFichier As String, ByVal LaTable As String) As String
        Dim cxStr As String = Me.GetMDBConnectionString(LeFichier)
        Dim adoCxn As Connection = New Connection

        adoCxn.ConnectionString = cxStr
        adoCxn.Open()

        Dim allColumns As String = ""
        Dim schemaTables As Recordset = adoCxn.OpenSchema(SchemaEnum.adSchemaPrimaryKeys, New [Object]() {Nothing, Nothing, LaTable})

        While Not schemaTables.EOF
            allColumns = schemaTables.Fields("COLUMN_NAME").Value
            schemaTables.MoveNext()
        End While

        schemaTables.Close()
        adoCxn.Close()

        Return allColumns
    End Function


    ''' <summary>
    ''' Adds a VARCHAR(50) column named LeChamp to the Access table.
    ''' </summary>
    Public Sub MDB_AjouterGUID(ByVal LeFichier As String, ByVal LaTable As String, ByVal LeChamp As String)
        Dim cxStr As String = Me.GetMDBConnectionString(LeFichier)
        Dim adoCxn As Connection = New Connection
        adoCxn.ConnectionString = cxStr
        adoCxn.Open()
        Dim SQL As String = "ALTER TABLE " & LaTable & " ADD COLUMN " & LeChamp & " VARCHAR(50)"
        adoCxn.Execute(SQL)
        adoCxn.Close()
    End Sub

    ''' <summary>
    ''' Two-step lookup: the UCOMPTEUR of the LaTable row whose COMPTEUR equals Compteur, then the
    ''' Compteur of the LINKED_ table row carrying that UCOMPTEUR. The result is formatted without
    ''' decimals, or "-1" if either step finds nothing.
    ''' </summary>
    Public Function MDB_GetCleSurServeur(ByVal LeFichier As String, ByVal LaTable As String, ByVal Compteur As String)
        Dim cxStr As String = Me.GetMDBConnectionString(LeFichier)
        Dim adoCxn As Connection = New Connection
        Dim Req As String
        Dim Rst As Recordset = New Recordset

        adoCxn.ConnectionString = cxStr
        adoCxn.Open()
        'Recup du champ /base
        Dim R As String = "-1"
        'REQUETE D'INITIALISATION
        Req = "SELECT UCOMPTEUR FROM " & LaTable & " WHERE COMPTEUR = " & Compteur & ";"
        Rst.Open(Req, adoCxn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        If Rst.EOF = False Then
            Rst.MoveFirst()
            Dim Comp1 As String
            Comp1 = Rst.Fields(0).Value
            Rst.Close()
            ' Single quotes in the looked-up value are doubled before it is placed inside the
            ' quoted literal.
            Req = "SELECT Compteur FROM LINKED_" & LaTable & " WHERE UCOMPTEUR = '" & Replace(Comp1, "'", "''") & "';"
            Rst.Open(Req, adoCxn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
            If Rst.EOF = False Then
                Rst.MoveFirst()
                R = Format(Rst.Fields(0).Value, "0")
            End If
        End If
        Rst.Close()
        adoCxn.Close()
        Return R
    End Function

    ''' <summary>
    ''' True when the SQL Server base already holds a table of that name.
    ''' </summary>
    Public Function TableSQLExists(ByVal Serveur As String, ByVal LaBase As String, ByVal LaTable As String) As Boolean
        Using connection As New SqlConnection(GetconnexionString(Serveur, LaBase))
            Dim requete As New SqlCommand("SELECT COUNT(*) FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME = @table_name", connection)
            requete.Parameters.AddWithValue("@table_name", LaTable)
            connection.Open()
            ' The name is bound as a parameter and matched against TABLE_NAME in any schema of the
            ' base.
            Return CInt(requete.ExecuteScalar()) > 0
        End Using
    End Function

    ''' <summary>
    ''' Script SQL Server qui crée la table de l'MDB : ses colonnes avec leur type, COMPTEUR en
    ''' IDENTITY(1,1), et la clé primaire PK_table sur le champ clé.
    ''' </summary>
    Public Function MDB_Table_To_ScriptSQL(ByVal LeFichier As String, ByVal LaTable As String) As String
        Dim adoCxn As Connection = New Connection
        adoCxn.ConnectionString = Me.GetMDBConnectionString(LeFichier)
        adoCxn.Open()

        Dim LesChamps As New List(Of String)
        Dim schemaColumns As Recordset = adoCxn.OpenSchema(SchemaEnum.adSchemaColumns, New [Object]() {Nothing, Nothing, LaTable})
        While Not schemaColumns.EOF
            Dim Nom As String = schemaColumns.Fields("COLUMN_NAME").Value
            Dim LeType As String
            ' Maps the provider's DATA_TYPE code to a SQL Server type. Codes not listed fall
            ' through to a text type.
            Select Case CInt(schemaColumns.Fields("DATA_TYPE").Value)
                Case 2, 17 : LeType = "smallint"
                Case 3 : LeType = "int"
                Case 4 : LeType = "real"
                Case 5 : LeType = "float"
                Case 6 : LeType = "money"
                Case 7 : LeType = "datetime"
                Case 11 : LeType = "bit"
                Case 72 : LeType = "uniqueidentifier"
                Case 128 : LeType = "image"
                Case 131 : LeType = "decimal(18,4)"
                Case Else
                    ' Text columns take their maximum length. A length of 50 gives nvarchar(50),
                    ' while a null length, 0 or anything over 4000 gives ntext.
                    Dim Longueur As Object = schemaColumns.Fields("CHARACTER_MAXIMUM_LENGTH").Value
                    LeType = If(IsDBNull(Longueur) OrElse Longueur = 0 OrElse Longueur > 4000, "ntext", "nvarchar(" & Longueur & ")")
            End Select
            ' A COMPTEUR column, in any case, becomes the identity column that MDB_ToSQL strips
            ' for its staging tables.
            If UCase(Nom) = "COMPTEUR" Then LeType &= " IDENTITY(1,1)"
            LesChamps.Add("[" & Nom & "] " & LeType & If(schemaColumns.Fields("IS_NULLABLE").Value, " NULL", " NOT NULL"))
            schemaColumns.MoveNext()
        End While
        schemaColumns.Close()
        adoCxn.Close()

        ' The key is read over a second connection. The constraint takes the lower-cased table
        ' name, which the rename in MDB_ToSQL searches for.
        Dim LaCle As String = MDB_GetCleTable(LeFichier, LaTable)
        If LaCle <> "" Then LesChamps.Add("CONSTRAINT [PK_" & LCase(LaTable) & "] PRIMARY KEY ([" & LaCle & "])")
        ' For table T with columns A and COMPTEUR keyed on COMPTEUR, this gives CREATE TABLE [T]
        ' with [A] and [COMPTEUR] lines and CONSTRAINT [PK_t] PRIMARY KEY ([COMPTEUR]).
        Return "CREATE TABLE [" & LaTable & "] (" & vbCrLf & String.Join("," & vbCrLf, LesChamps) & ")"
    End Function

#End Region

End Class
