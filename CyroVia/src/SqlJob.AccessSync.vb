' Prepares Access database files for record-level synchronisation and reads and runs SQL on them
' through ADO. Eligible tables carry a GUID key column (UNUMPA for ADMIN, UCOMPTEUR elsewhere),
' and every GUID written is also logged as a row in XXUPDATE with its table name.
' MDB_Verif_TriggersAndKeys creates XXDELETE and XXUPDATE and hands unkeyed tables to
' MDB_AddKeysForSynchronize, MDB_InsertNewGUID fills keys that are still NULL, and
' MDB_Verif_LASTSYNC records each table's MAX(COMPTEUR) before copying the server file to the
' local path. The key writes insert into XXUPDATE, so that table must exist before either GUID
' method runs.
Partial Public Class SqlJob
    Public Sub MDB_InsertNewGUID(ByVal LeFichier As String)
        '********************************************************************************************
        '       Préparations du fichier MDB pour insertion de nouveaux GUID
        '               - Ajout des colonnes nécessaires dans les tables
        '               - Ajout des GUID
        '*********************************************************************************************
        Dim oCnxRs As New ADODB.Connection
        Dim sCnxString As String = GetMDBConnectionString(LeFichier)
        Dim LaRequete As String

        ' The table list is read fresh from the file on each call; tables named ACTIONPOMR, _LOCK,
        ' _RESULT, _SESSION, XXUPDATE and XXDELETE are left untouched.
        For Each str As String In MDB_GetLesTables(LeFichier)
            Dim atable = str
            Select Case atable
                Case "ADMIN"
                    ' Column names are joined with commas and lowercased, so the bracketed search
                    ' matches UNUMPA in any letter case; only an ADMIN table that already has the
                    ' column is filled.
                    If InStr(LCase(ListToString(MDB_GetLescolonnes(LeFichier, str), ",")), "[unumpa]") <> 0 Then
                        MDB_InsertKeysForSynchronize(LeFichier, str)
                    End If
                Case "ACTIONPOMR"
                    '################## GROS PROBLEME ON EFFACE LE CONTENU
                Case "_LOCK", "_RESULT", "_SESSION"
                    'Pas de field compteur
                Case "XXUPDATE"

                Case "XXDELETE"

                Case Else
                    ' The same test on UCOMPTEUR: a table without that column is skipped here
                    ' rather than queried.
                    If InStr(LCase(ListToString(MDB_GetLescolonnes(LeFichier, str), ",")), "[ucompteur]") <> 0 Then
                        MDB_InsertKeysForSynchronize(LeFichier, str)
                    End If

            End Select
        Next
    End Sub
    ''' <summary>
    ''' Fills only rows whose key is NULL, so rows already keyed keep their GUID; each new GUID is
    ''' paired with exactly one XXUPDATE row naming the table.
    ''' </summary>
    Public Sub MDB_InsertKeysForSynchronize(ByVal LeFichier As String, ByVal Atable As String)
        '*******************************************************************
        '       Initialisation de la table ADMIN
        '           - Ajout des GUID à la table
        '   oSession : Tous les ID sont à mettre à jour
        '
        '*******************************************************************
        Dim oCnxRs As New ADODB.Connection
        Dim sCnxString As String = GetMDBConnectionString(LeFichier)
        Dim LaRequete As String
        Dim oRs As ADODB.Recordset
        Dim RIEN As Object
        Dim GGuid As String
        Select Case Atable
            Case "ADMIN"
                oCnxRs.ConnectionString = sCnxString
                oCnxRs.Open()
                oRs = New ADODB.Recordset
                ' Cursor type 2 and lock type 3 are ADO's dynamic cursor and optimistic locking,
                ' which let the loop write back through the recordset row by row.
                oRs.Open("SELECT UNUMPA FROM ADMIN WHERE UNUMPA IS NULL;", oCnxRs, 2, 3)
                While Not oRs.EOF
                    ' The row is saved with Update before the log INSERT runs, so if the INSERT
                    ' fails the key stays set but has no XXUPDATE entry.
                    GGuid = System.Guid.NewGuid.ToString
                    oRs.Fields("UNUMPA").Value = GGuid
                    oRs.Update()
                    LaRequete = "INSERT INTO XXUPDATE (UUGUID,NOMTABLE) Values ('" & GGuid & "','ADMIN');"
                    oCnxRs.Execute(LaRequete, RIEN)
                    oRs.MoveNext()
                End While
                oRs.Close()
                oCnxRs.Close()
            ' ACTIONPOMR does nothing and the three session tables return at once; neither path
            ' opens the connection.
            Case "ACTIONPOMR"
                '************** PB POUR CETTE TABLE
            Case "_LOCK", "_RESULT", "_SESSION"
                'Pas de field compteur
                Exit Sub
            Case Else
                oCnxRs.ConnectionString = sCnxString
                oCnxRs.Open()
                oRs = New ADODB.Recordset
                ' The table name is bracketed in the FROM clause so names with spaces still parse;
                ' in the XXUPDATE literal single quotes are doubled instead, so A'B is stored
                ' through the text A''B.
                oRs.Open("SELECT UCOMPTEUR FROM [" & Atable & "] WHERE UCOMPTEUR IS NULL;", oCnxRs, 2, 3)
                While Not oRs.EOF
                    GGuid = System.Guid.NewGuid.ToString
                    oRs.Fields("UCOMPTEUR").Value = GGuid
                    oRs.Update()
                    LaRequete = "INSERT INTO XXUPDATE (UUGUID,NOMTABLE) Values ('" & GGuid & "','" & Replace(Atable, "'", "''") & "');"
                    oCnxRs.Execute(LaRequete, RIEN)
                    oRs.MoveNext()
                End While
                oRs.Close()
                oCnxRs.Close()
        End Select
    End Sub
    ''' <summary>
    ''' Unlike MDB_InsertKeysForSynchronize, the SELECTs here have no NULL filter, so every row gets
    ''' a new GUID, replacing any existing value, plus a new XXUPDATE entry.
    ''' </summary>
    Public Sub MDB_AddKeysForSynchronize(ByVal LeFichier As String, ByVal Atable As String)
        '*******************************************************************
        '       Initialisation de la table ADMIN
        '           - Ajout des GUID à la table
        '   oSession : Tous les ID sont à mettre à jour
        '
        '*******************************************************************
        Dim oCnxRs As New ADODB.Connection
        Dim sCnxString As String = GetMDBConnectionString(LeFichier)
        Dim LaRequete As String
        Dim oRs As ADODB.Recordset
        Dim RIEN As Object
        Dim GGuid As String
        Select Case Atable
            Case "ADMIN"
                ' MDB_AjouterGUID is called with the table and key column name before the
                ' recordset reads that column.
                MDB_AjouterGUID(LeFichier, Atable, "UNUMPA")
                oCnxRs.ConnectionString = sCnxString
                oCnxRs.Open()
                oRs = New ADODB.Recordset
                oRs.Open("SELECT UNUMPA FROM ADMIN;", oCnxRs, 2, 3)
                While Not oRs.EOF
                    GGuid = System.Guid.NewGuid.ToString
                    oRs.Fields("UNUMPA").Value = GGuid
                    oRs.Update()
                    LaRequete = "INSERT INTO XXUPDATE (UUGUID,NOMTABLE) Values ('" & GGuid & "','ADMIN');"
                    oCnxRs.Execute(LaRequete, RIEN)
                    oRs.MoveNext()
                End While
                oRs.Close()
                oCnxRs.Close()
            Case "ACTIONPOMR"
                '*************** PB POUR CETTE TABLE
            Case "_LOCK", "_RESULT", "_SESSION"
                'Pas de field compteur
                Exit Sub
            Case Else
                MDB_AjouterGUID(LeFichier, Atable, "UCOMPTEUR")
                oCnxRs.ConnectionString = sCnxString
                oCnxRs.Open()
                oRs = New ADODB.Recordset
                oRs.Open("SELECT UCOMPTEUR FROM [" & Atable & "];", oCnxRs, 2, 3)
                While Not oRs.EOF
                    GGuid = System.Guid.NewGuid.ToString
                    oRs.Fields("UCOMPTEUR").Value = GGuid
                    oRs.Update()
                    LaRequete = "INSERT INTO XXUPDATE (UUGUID,NOMTABLE) Values ('" & GGuid & "','" & Replace(Atable, "'", "''") & "');"
                    oCnxRs.Execute(LaRequete, RIEN)
                    oRs.MoveNext()
                End While
                oRs.Close()
                oCnxRs.Close()

        End Select
    End Sub
    ''' <summary>
    ''' Opens a static (3), read-only (1) ADO recordset and passes it to OleDbDataAdapter.Fill,
    ''' which copies its rows into a DataTable named LaTable inside the new DataSet; no return type
    ''' is declared, so the result comes back as Object.
    ''' </summary>
    Public Function MDB_GetDataSet(ByVal LeFichier As String, ByVal Larequete As String, ByVal LaTable As String)
        '*******************************************************************
        'retourne un DataSet pour LeFichier Access le résultat de la requete
        '
        '*******************************************************************
        Dim sCnxString As String = GetMDBConnectionString(LeFichier)
        Dim oCnxRs As New ADODB.Connection
        oCnxRs.ConnectionString = sCnxString
        oCnxRs.Open()
        Dim oDs As New DataSet
        ' Errors while opening or filling are caught and dropped, so the caller gets an empty or
        ' partly filled DataSet instead of an exception, and the connection is still closed
        ' afterwards.
        Try
            Dim oDRs As New ADODB.Recordset
            oDRs.Open(Larequete, oCnxRs, 3, 1)
            Dim oDApter As New OleDb.OleDbDataAdapter
            oDApter.Fill(oDs, oDRs, LaTable)
            oDRs.Close()
        Catch oEx As Exception
        End Try

        oCnxRs.Close()
        Return oDs
    End Function
    ''' <summary>
    ''' Each call opens and closes its own connection; an exception from Execute is caught and
    ''' discarded, so callers running CREATE TABLE or INSERT statements carry on without knowing
    ''' whether the statement ran.
    ''' </summary>
    Public Sub MDB_ExecuteSQL(ByVal LeFichier As String, ByVal LaRequete As String)
        '*******************************************************************
        'exécute la requete sur LeFichier Access
        '
        '*******************************************************************
        Dim sCnxString As String = GetMDBConnectionString(LeFichier)
        Dim oCnxRs As New ADODB.Connection
        oCnxRs.ConnectionString = sCnxString
        oCnxRs.Open()
        Dim RIEN As Object
        Try
            oCnxRs.Execute(LaRequete, RIEN)
        Catch oEx As Exception
        End Try
        oCnxRs.Close()
    End Sub
    Public Sub MDB_Verif_TriggersAndKeys(ByVal LeFichier As String)
        '*******************************************************************
        '   Verification / Création des fields et Table de synchro
        '       XXDELETE
        '       XXUPDATE
        '       Ucompteur
        '*********************************************************************
        Dim LameIte As String
        Dim LesColonnes As String
        ' Despite the variable name this is the table list; finding [xxdelete] is taken to mean
        ' setup already ran, so XXUPDATE and the key columns are not checked again.
        LesColonnes = LCase(ListToString(MDB_GetLesTables(LeFichier), ","))
        If InStr(LesColonnes, "[xxdelete]") Then
            Exit Sub
        End If

        ' Both log tables share one shape, a 50-character GUID text and a 50-character table name;
        ' a GUID string from Guid.ToString is 36 characters, so it fits.
        Dim LaRequete As String = _
            "create table XXDELETE " _
            & "(" _
            & "UUGUID VARCHAR(50), " _
            & "NOMTABLE Varchar(50)" _
            & ")"
        MDB_ExecuteSQL(LeFichier, LaRequete)
        LaRequete = _
            "create table XXUPDATE " _
            & "(" _
            & "UUGUID VARCHAR(50), " _
            & "NOMTABLE Varchar(50)" _
            & ")"
        MDB_ExecuteSQL(LeFichier, LaRequete)

        ' The list is re-read, so it now includes the two new tables, which the XXUPDATE and
        ' XXDELETE cases skip.
        For Each str As String In MDB_GetLesTables(LeFichier)
            LameIte = str
            Select Case LameIte
                Case "ADMIN"
                    LesColonnes = LCase(ListToString(MDB_GetLescolonnes(LeFichier, LameIte), ","))
                    If InStr(LesColonnes, "[unumpa]") = 0 Then
                        MDB_AddKeysForSynchronize(LeFichier, LameIte)
                    End If
                Case "ACTIONPOMR"
                    'Atrouver'
                Case "_LOCK", "_RESULT", "_SESSION"
                    'Pas de field compteur
                Case "XXUPDATE"
                Case "XXDELETE"
                Case Else
                    LesColonnes = LCase(ListToString(MDB_GetLescolonnes(LeFichier, LameIte), ","))
                    ' Keys are added only when UCOMPTEUR is missing and both NUMPA and COMPTEUR
                    ' are present: columns [numpa],[compteur],[nom] get keyed, while
                    ' [compteur],[nom] is skipped.
                    If InStr(LesColonnes, "[ucompteur]") = 0 And Not InStr(LesColonnes, "[numpa]") = 0 And Not InStr(LesColonnes, "[compteur]") = 0 Then
                        MDB_AddKeysForSynchronize(LeFichier, LameIte)
                    End If

            End Select
        Next
    End Sub
    ''' <summary>
    ''' Returns MDB_Analyse_LASTSYNC's result when a LASTSYNC table exists; on the first run it
    ''' builds that table, copies the server file over the local one and returns an initialisation
    ''' message.
    ''' </summary>
    Public Function MDB_Verif_LASTSYNC(ByVal FichierBaseServeur As String, ByVal Typedonnées As String, ByVal FichierBaseLocal As String) As String
        '*******************************************************************
        ' renvoie le résultat de l'analyse ou de l'initialisation de la synchro
        '*******************************************************************
        Dim LesColonnes As String
        Dim LaTable As String

        LesColonnes = LCase(ListToString(MDB_GetLesTables(FichierBaseServeur), ","))
        ' InStr returns the match position, and any non-zero position counts as True here.
        If InStr(LesColonnes, "[lastsync]") Then
            Return MDB_Analyse_LASTSYNC(FichierBaseServeur, Typedonnées, FichierBaseLocal)
        End If


        Dim LaRequete As String
        LaRequete = "create table LASTSYNC " _
            & "(" _
            & "NOMTABLE Varchar(50), " _
            & "COMPTEUR Integer" _
            & ")"
        MDB_ExecuteSQL(FichierBaseServeur, LaRequete)

        ' The list is read after LASTSYNC is created, and LASTSYNC has its own COMPTEUR column, so
        ' if the list includes it, it gets a row too.
        For Each str As String In MDB_GetLesTables(FichierBaseServeur)
            LaTable = str
            LesColonnes = LCase(ListToString(MDB_GetLescolonnes(FichierBaseServeur, LaTable), ","))
            'Seules adactions inclues sont synchro
            If InStr(LesColonnes, "[compteur]") <> 0 Then
                'Ca y est c'est parti !!!
                LaRequete = "INSERT INTO LASTSYNC (NOMTABLE,COMPTEUR)" _
                    & vbCrLf & " SELECT '" & Replace(LaTable, "'", "''") & "', MAX(COMPTEUR) FROM [" & LaTable & "];"
                MDB_ExecuteSQL(FichierBaseServeur, LaRequete)
            End If
        Next
        ' The copy runs after every statement has closed its connection, and the True argument
        ' overwrites any existing local file.
        My.Computer.FileSystem.CopyFile(FichierBaseServeur, FichierBaseLocal, True)
        Return "Initialisation des <" & Typedonnées & ">  réalisée !"

    End Function

End Class
