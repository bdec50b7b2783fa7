' Sets up change tracking on a SQL Server database and keeps a master and a local copy aligned. It
' creates the log tables XXINSERT, XXUPDATE, XXDELETE and XXSYNCHRO, adds a uniqueidentifier key
' to each table (UCOMPTEUR, or UNUMPA for ADMIN), and installs insert, update and deletion
' triggers that log each changed row's key and table name. Verif_TriggersAndKeys and
' Verif_Trigger_For_CORR call AddKeysForSynchronize before the trigger builders, because a trigger
' is only created once the guid column is known to exist. SynchroJob_GetLastEditDate,
' SynchroJob_Done and SynchroJob_PurgeXX share XXSYNCHRO on the master, which holds one row per
' machine with its last sync time; the purge uses the oldest of those times to trim the log
' tables. Every statement is built as text and sent through ExecuteSQL, GetDataSet or PutDataSet.
Imports System.Collections.Generic
Imports System.Data
Imports System.Data.Sql
Imports System.Data.SqlClient

Partial Public Class SqlJob
    ''' <summary>
    ''' Builds and runs a CREATE TRIGGER batch named after the table. For example, Latable DOCUMENTS
    ''' with ChampGuid UCOMPTEUR gives DOCUMENTS_InsertTrigger, which copies the UCOMPTEUR of each
    ''' inserted row into XXINSERT together with the table name and the UTC time. The trigger reads
    ''' from the inserted pseudo-table, so a multi-row insert logs one XXINSERT row per inserted
    ''' row. XXINSERT must already exist; Verif_TriggersAndKeys creates it.
    ''' </summary>
    Public Sub Creer_TriggerSQL_Insert(ByVal ServeurSQL As String, ByVal Labase As String, ByVal Latable As String, ByVal ChampGuid As String)
        Dim LaRequette As String
        LaRequette = "CREATE TRIGGER " & Latable & "_InsertTrigger"
        LaRequette += vbCrLf & "ON " & Latable & " AFTER INSERT "

        LaRequette += vbCrLf & "AS "
        ' SET NOCOUNT ON stops the trigger's own insert into XXINSERT from adding an extra
        ' row-count message to the results seen by the statement that fired it.
        LaRequette += vbCrLf & "SET NOCOUNT ON "

        LaRequette += vbCrLf & "BEGIN"
        LaRequette += vbCrLf & "  INSERT INTO [XXINSERT] "
        LaRequette += vbCrLf & "  ([UUGUID], [NOMTABLE],[LastEditDate])"
        ' The guid column is bracketed as an identifier, while the table name is written as a
        ' string literal, so each log row records which table it came from.
        LaRequette += vbCrLf & "  SELECT [" & ChampGuid & "], '" & Latable & "',GETUTCDATE() FROM inserted"
        LaRequette += vbCrLf & "END"
        ExecuteSQL(ServeurSQL, Labase, LaRequette, 1800)
    End Sub

    ''' <summary>
    ''' Records that ServeurLocal has just synchronised. The delete followed by the insert leaves a
    ''' single XXSYNCHRO row for that machine on the master, stamped with the master's UTC time.
    ''' Single quotes in the name are doubled, so PC'A is written as 'PC''A'.
    ''' SynchroJob_GetLastEditDate reads this row back, and SynchroJob_PurgeXX uses the oldest of
    ''' these rows.
    ''' </summary>
    Public Sub SynchroJob_Done(ByVal ServeurMaitre As String, ByVal ServeurLocal As String, ByVal LaBase As String)
        Dim LaRequette As String = "DELETE FROM XXSYNCHRO WHERE NOMPC = '" & Replace(ServeurLocal, "'", "''") & "';"
        ExecuteSQL(ServeurMaitre, LaBase, LaRequette, 1800)

        LaRequette = "INSERT INTO XXSYNCHRO (NOMPC, LastEditDate) VALUES ('" & Replace(ServeurLocal, "'", "''") & "',GETUTCDATE());"
        ExecuteSQL(ServeurMaitre, LaBase, LaRequette, 1800)

    End Sub

    ''' <summary>
    ''' Prepares CORRESPONDANT and X_PAT_COR for tracking, first on the master and then on
    ''' ServeurLocal when one is given. On each server, finding [ucompteur] in CORRESPONDANT's
    ''' column list means setup was already done there. The column names come back bracketed, which
    ''' is why the search text includes brackets.
    ''' </summary>
    Public Sub Verif_Trigger_For_CORR(ByVal ServeurMaitre As String, ByVal Labase As String, ByVal ServeurLocal As String)
        Dim Liste As List(Of String)
        Dim sTable As String
        Dim LaRequette As String
        Dim Lestables() As String
        ' Lowercased so that the InStr tests below match however the column names are cased.
        Dim Leschamps As String = LCase(ListToString(GetLesColonnes(ServeurMaitre, Labase, "CORRESPONDANT"), ","))
        Dim LigneFromMaitre As DataRow
        Dim LigneFromLocal As DataRow
        Dim DataSetFromMaitre As DataSet
        Dim DataSetFromLocal As DataSet
        Dim DataSetMaitreMaj As DataSet
        Dim NumeroRecord As Integer

        ' test presence flag 
        ' rajout de la flag sur le serveur
        If InStr(Leschamps, "[ucompteur]") = 0 Then
            ' NewInsert is a bit flag that defaults to 0; it is added before the guid keys.
            LaRequette = "ALTER TABLE [dbo].[CORRESPONDANT]  ADD NewInsert bit DEFAULT 0"
            ExecuteSQL(ServeurMaitre, Labase, LaRequette, 1800)

            ' creation des champs guid, synchronisation avec le serveur
            Liste = GetTablesandRecord(ServeurMaitre, Labase)
            ' Each entry from GetTablesandRecord has the form table;rowcount. Element 0 is the
            ' table name, and element 1 is the count that AddKeysForSynchronize uses to size its
            ' update batches.
            For Each sTable In Liste
                Lestables = sTable.Split(CChar(";"))
                Select Case Lestables(0)
                    Case "CORRESPONDANT", "X_PAT_COR"
                        Leschamps = AddKeysForSynchronize(ServeurMaitre, Labase, Lestables(0), CInt(Lestables(1)))
                        ' Triggers are created only when the column list returned by
                        ' AddKeysForSynchronize shows that UCOMPTEUR now exists, since the
                        ' triggers log that column.
                        If InStr(Leschamps, "[ucompteur]") <> 0 Then
                            Creer_TriggerSQL_Deletion(ServeurMaitre, Labase, Lestables(0), "UCOMPTEUR")
                            Creer_TriggerSQL_Update(ServeurMaitre, Labase, Lestables(0), "UCOMPTEUR")
                            Creer_TriggerSQL_Insert(ServeurMaitre, Labase, Lestables(0), "UCOMPTEUR")
                        End If
                End Select
            Next
        End If

        ' When no local server is given, only the master is prepared.
        If ServeurLocal = "" Then Exit Sub

        Leschamps = LCase(ListToString(GetLesColonnes(ServeurLocal, Labase, "CORRESPONDANT"), ","))
        ' test presence flag 
        ' rajout de la flag sur le serveur
        If InStr(Leschamps, "[ucompteur]") = 0 Then
            LaRequette = "ALTER TABLE [dbo].[CORRESPONDANT]  ADD NewInsert bit DEFAULT 0"
            ExecuteSQL(ServeurLocal, Labase, LaRequette, 1800)

            ' creation des champs guid, synchronisation avec le serveur
            Liste = GetTablesandRecord(ServeurLocal, Labase)
            For Each sTable In Liste
                Lestables = sTable.Split(CChar(";"))
                Select Case Lestables(0)
                    Case "CORRESPONDANT"

                        ' on ajoute au poste l'existant du serveur
                        Leschamps = AddKeysForSynchronize(ServeurLocal, Labase, "CORRESPONDANT", CInt(Lestables(1)))
                        ' on va récuperer le guid
                        LaRequette = "SELECT " & Leschamps & " FROM CORRESPONDANT;"
                        ' UCOMPTEUR has just been added locally, and its returned column list
                        ' shapes every SELECT, so master and local rows have the same columns.
                        ' This first pass walks every master row.
                        DataSetFromMaitre = GetDataSet(ServeurMaitre, Labase, LaRequette)
                        For NumeroRecord = 0 To DataSetFromMaitre.Tables(0).Rows.Count - 1
                            LigneFromMaitre = DataSetFromMaitre.Tables(0).Rows(NumeroRecord)
                            ' The local lookup uses NumCorr, read from the first column of the
                            ' master row.
                            LaRequette = "SELECT " & Leschamps & " FROM CORRESPONDANT WHERE NumCorr = " & LigneFromMaitre.Item(0).ToString & ";"
                            DataSetFromLocal = GetDataSet(ServeurLocal, Labase, LaRequette)
                            If DataSetFromLocal.Tables(0).Rows.Count <> 0 Then
                                LigneFromLocal = DataSetFromLocal.Tables(0).Rows(0)
                                'On met à jour le record 
                                DataSetMaitreMaj = GetDataSet(ServeurMaitre, Labase, LaRequette)
                                ' When the row exists locally, the master's version of it is
                                ' fetched with the same NumCorr query and written to the local
                                ' server through PutDataSet.
                                PutDataSet(ServeurLocal, Labase, LaRequette, DataSetMaitreMaj)
                            Else
                                ' ilétait pas dans la table, il faut comme une création
                                LaRequette = "INSERT INTO XXINSERT (UUGUID,NOMTABLE,LastEditDate) Values ('" & LigneFromMaitre.Item("UCOMPTEUR").ToString & "','CORRESPONDANT',GETUTCDATE());"
                                ' A master row with no local match is logged into the master's
                                ' XXINSERT under its UCOMPTEUR, so the synchronisation treats it
                                ' as a new insert.
                                ExecuteSQL(ServeurMaitre, Labase, LaRequette, 1800)
                            End If
                        Next

                        ' il faut rechercher ceux qui n'existe pas sur le serveur maitre
                        LaRequette = "SELECT " & Leschamps & " FROM CORRESPONDANT;"
                        DataSetFromLocal = GetDataSet(ServeurLocal, Labase, LaRequette)
                        ' Second pass in the reverse direction: local rows with no NumCorr match
                        ' on the master are logged into the local XXINSERT.
                        For NumeroRecord = 0 To DataSetFromLocal.Tables(0).Rows.Count - 1
                            LigneFromLocal = DataSetFromLocal.Tables(0).Rows(NumeroRecord)
                            LaRequette = "SELECT " & Leschamps & " FROM CORRESPONDANT WHERE NumCorr = " & LigneFromLocal.Item(0).ToString & ";"
                            DataSetFromMaitre = GetDataSet(ServeurMaitre, Labase, LaRequette)
                            If DataSetFromMaitre.Tables(0).Rows.Count = 0 Then
                                ' il était pas dans la table, il faut comme une création
                                LaRequette = "INSERT INTO XXINSERT (UUGUID,NOMTABLE,LastEditDate) Values ('" & LigneFromLocal.Item("UCOMPTEUR").ToString & "','CORRESPONDANT',GETUTCDATE());"
                                ExecuteSQL(ServeurLocal, Labase, LaRequette, 1800)
                            End If
                        Next

                        ' These triggers are created only after both passes, so the reconciliation
                        ' writes above are not logged by them.
                        Creer_TriggerSQL_Deletion(ServeurLocal, Labase, "CORRESPONDANT", "UCOMPTEUR")
                        Creer_TriggerSQL_Update(ServeurLocal, Labase, "CORRESPONDANT", "UCOMPTEUR")
                        Creer_TriggerSQL_Insert(ServeurLocal, Labase, "CORRESPONDANT", "UCOMPTEUR")


                    ' X_PAT_COR has no single key. Rows are matched on the pair Numpa and NumCorr,
                    ' read from the first two columns of the master row.
                    Case "X_PAT_COR"
                        Leschamps = AddKeysForSynchronize(ServeurLocal, Labase, "X_PAT_COR", CInt(Lestables(1)))
                        ' on va récuperer le guid
                        LaRequette = "SELECT " & Leschamps & " FROM X_PAT_COR;"
                        DataSetFromMaitre = GetDataSet(ServeurMaitre, Labase, LaRequette)
                        For NumeroRecord = 0 To DataSetFromMaitre.Tables(0).Rows.Count - 1
                            LigneFromMaitre = DataSetFromMaitre.Tables(0).Rows(NumeroRecord)
                            LaRequette = "SELECT " & Leschamps & " FROM X_PAT_COR WHERE Numpa = " & LigneFromMaitre.Item(0).ToString & " AND NumCorr = " & LigneFromMaitre.Item(1).ToString & ";"
                            DataSetFromLocal = GetDataSet(ServeurLocal, Labase, LaRequette)
                            If DataSetFromLocal.Tables(0).Rows.Count <> 0 Then
                                LigneFromLocal = DataSetFromLocal.Tables(0).Rows(0)
                                ' The master's UCOMPTEUR is copied into the local row and saved
                                ' only when both key values agree as text, so the two copies end
                                ' up with the same guid.
                                If LigneFromLocal.Item("NumPa").ToString = LigneFromMaitre.Item("Numpa").ToString And
                                   LigneFromLocal.Item("NumCorr").ToString = LigneFromMaitre.Item("NumCorr").ToString Then
                                    LigneFromLocal.Item("UCOMPTEUR") = LigneFromMaitre.Item("UCOMPTEUR")
                                    PutDataSet(ServeurLocal, Labase, LaRequette, DataSetFromLocal)
                                End If

                            Else
                                ' ilétait pas dans la table, il faut comme une création
                                LaRequette = "INSERT INTO XXINSERT (UUGUID,NOMTABLE,LastEditDate) Values ('" & LigneFromMaitre.Item("UCOMPTEUR").ToString & "','X_PAT_COR',GETUTCDATE());"
                                ExecuteSQL(ServeurMaitre, Labase, LaRequette, 1800)
                            End If
                        Next

                        ' il faut rechercher ceux qui n'existe pas sur le serveur maitre
                        LaRequette = "SELECT " & Leschamps & " FROM X_PAT_COR;"
                        DataSetFromLocal = GetDataSet(ServeurLocal, Labase, LaRequette)
                        ' Same reverse pass as for CORRESPONDANT, but matching on Numpa and
                        ' NumCorr by column name.
                        For NumeroRecord = 0 To DataSetFromLocal.Tables(0).Rows.Count - 1
                            LigneFromLocal = DataSetFromLocal.Tables(0).Rows(NumeroRecord)
                            LaRequette = "SELECT " & Leschamps & " FROM X_PAT_COR WHERE Numpa = " & LigneFromLocal.Item("Numpa").ToString & " and NumCorr = " & LigneFromLocal.Item("NumCorr").ToString & ";"
                            DataSetFromMaitre = GetDataSet(ServeurMaitre, Labase, LaRequette)
                            If DataSetFromMaitre.Tables(0).Rows.Count = 0 Then
                                ' il était pas dans la table, il faut comme une création
                                LaRequette = "INSERT INTO XXINSERT (UUGUID,NOMTABLE,LastEditDate) Values ('" & LigneFromLocal.Item("UCOMPTEUR").ToString & "','X_PAT_COR',GETUTCDATE());"
                                ExecuteSQL(ServeurLocal, Labase, LaRequette, 1800)
                            End If
                        Next

                        Creer_TriggerSQL_Deletion(ServeurLocal, Labase, "X_PAT_COR", "UCOMPTEUR")
                        Creer_TriggerSQL_Update(ServeurLocal, Labase, "X_PAT_COR", "UCOMPTEUR")
                        Creer_TriggerSQL_Insert(ServeurLocal, Labase, "X_PAT_COR", "UCOMPTEUR")
                End Select
            Next
        End If

    End Sub


    ''' <summary>
    ''' cette methode vérifie que les triggers systemes et les clefs ont bien été créés,
    ''' si ils ne sont pas detcté, ils sont créés (appel à addkeysforsynchronise)
    ''' </summary>
    Public Sub Verif_TriggersAndKeys(ByVal ServeurSQL As String, ByVal Labase As String)
        'Dans verif_trigger_and_key on considére que XXDELETE,XXINSERT et XXUPDATE existent
        If ServeurSQL = "" Then Exit Sub

        Dim Lestables() As String
        Dim sTable As String
        Dim sCleTable As String
        Dim LesColonnes As String
        Dim Leschamps As String
        Dim LaRequette As String
        Dim Liste As List(Of String)

        ' GetLesTables returns bracketed table names. Finding [xxdelete] means this database was
        ' already prepared, and the method leaves without changing anything.
        LesColonnes = LCase(ListToString(GetLesTables(ServeurSQL, Labase), ","))
        If InStr(LesColonnes, "[xxdelete]") <> 0 Then
            Exit Sub
        End If
        ' V1.0 de Shaman la table XXSYNCHRO n'existe pas il faut donc la créer


        LaRequette = "create table XXSYNCHRO (NOMPC Varchar(250),LastEditDate datetime)"
        ' XXSYNCHRO holds one row per machine with its last sync time. The other three tables hold
        ' each logged row's key, table name and time. Because UUGUID is uniqueidentifier, only
        ' guid key columns can be logged into them.
        ExecuteSQL(ServeurSQL, Labase, LaRequette, 1800)
        LaRequette = "create table XXDELETE (UUGUID uniqueidentifier, NOMTABLE Varchar(50),LastEditDate datetime)"
        ExecuteSQL(ServeurSQL, Labase, LaRequette, 1800)

        LaRequette = "create table XXUPDATE (UUGUID uniqueidentifier, NOMTABLE Varchar(50), LastEditDate datetime)"
        ExecuteSQL(ServeurSQL, Labase, LaRequette, 1800)


        LaRequette = "create table XXINSERT (UUGUID uniqueidentifier, NOMTABLE Varchar(50),LastEditDate datetime)"
        ExecuteSQL(ServeurSQL, Labase, LaRequette, 1800)


        ' récupere toute les tables du serveur maitre
        ' si les triggers systemes ne sont pas présent, vu qu'il ne sont pas présent, c'est que la clef n'est
        ' pas encore préparer, donc preparer les clefs
        ' la nom du champ clef doit être UCOMPTEUR
        Liste = GetTablesandRecord(ServeurSQL, Labase)
        ' A table whose _DeletionTrigger already exists is treated as fully prepared and skipped,
        ' so the deletion trigger acts as the marker for the whole set.
        For Each sTable In Liste
            Lestables = sTable.Split(CChar(";"))
            If Not TriggerSQL_Present(ServeurSQL, Labase, Lestables(0) & "_DeletionTrigger") Then
                'les tables systèmes des pratiques sont
                ' ACTIONPOMR, DOCUMENTS, IDENTIFICATION, X_UNIPAT
                ' _LOCK, _RESULT et _SESSION
                Select Case True
                    ' ADMIN is keyed on UNUMPA instead of UCOMPTEUR. The column is added only if
                    ' it is missing, but the three triggers are always created for ADMIN in this
                    ' branch.
                    Case Lestables(0) = "ADMIN"
                        ' traitement specifique
                        Leschamps = LCase(ListToString(GetLesColonnes(ServeurSQL, Labase, Lestables(0)), ","))
                        If InStr(Leschamps, "[unumpa]") = 0 Then
                            AddKeysForSynchronize(ServeurSQL, Labase, Lestables(0), CInt(Lestables(1)))
                        End If
                        Creer_TriggerSQL_Deletion(ServeurSQL, Labase, Lestables(0), "UNUMPA")
                        Creer_TriggerSQL_Update(ServeurSQL, Labase, Lestables(0), "UNUMPA")
                        Creer_TriggerSQL_Insert(ServeurSQL, Labase, Lestables(0), "UNUMPA")


                    ' ACTIONPOMR, _LOCK, _RESULT and _SESSION receive neither keys nor triggers,
                    ' so changes to them are never logged.
                    Case Lestables(0) = "ACTIONPOMR"
                        ' dans le cas de pomr certaines tables n'on pas non plus de clef
                    Case Lestables(0) = "_LOCK"
                    Case Lestables(0) = "_RESULT"
                    Case Lestables(0) = "_SESSION"

                    Case Else
                        Leschamps = LCase(ListToString(GetLesColonnes(ServeurSQL, Labase, Lestables(0)), ","))
                        sCleTable = GetCleTable(ServeurSQL, Labase, Lestables(0))
                        ' A table that has a compteur column but no reported primary key gets a
                        ' clustered primary key on compteur. The search text [compteur] cannot
                        ' match [ucompteur], so the two columns are told apart. VB's And evaluates
                        ' both sides here.
                        If sCleTable = "" And InStr(Leschamps, "[compteur]") <> 0 Then
                            ' on arrive car c'etait pas remonté comme clefs primaire
                            LaRequette = "ALTER TABLE [dbo].[" & Lestables(0) & "] WITH NOCHECK ADD CONSTRAINT [PK_" & Lestables(0) & "] PRIMARY KEY  CLUSTERED ([compteur]) on [PRIMARY]"
                            ExecuteSQL(ServeurSQL, Labase, LaRequette, 1800)
                            sCleTable = "Compteur"
                        End If

                        ' A guid key is added only to tables that lack UCOMPTEUR, have COMPTEUR,
                        ' and have NUMPA or NUMINT. Any other table keeps its column list
                        ' unchanged and, without UCOMPTEUR, gets no triggers below.
                        If InStr(Leschamps, "[ucompteur]") = 0 And (InStr(Leschamps, "[numpa]") <> 0 Or InStr(Leschamps, "[numint]") <> 0) _
                            And InStr(Leschamps, "[compteur]") <> 0 Then
                            Leschamps = AddKeysForSynchronize(ServeurSQL, Labase, Lestables(0), CInt(Lestables(1)))
                        End If

                        If InStr(Leschamps, "[ucompteur]") <> 0 Then
                            Creer_TriggerSQL_Deletion(ServeurSQL, Labase, Lestables(0), "UCOMPTEUR")
                            Creer_TriggerSQL_Update(ServeurSQL, Labase, Lestables(0), "UCOMPTEUR")
                            Creer_TriggerSQL_Insert(ServeurSQL, Labase, Lestables(0), "UCOMPTEUR")
                        End If
                End Select
            End If
        Next



    End Sub

    ''' <summary>
    ''' Turns triggers on or off for each table returned by GetLesTables. Any OnOff above 0 enables
    ''' them; zero or a negative value disables them. TRIGGER ALL covers every trigger on those
    ''' tables, not only the tracking triggers.
    ''' </summary>
    Public Sub Switch_TriggersAndKeys(ByVal ServeurSQL As String, ByVal Labase As String, ByVal OnOff As Integer)

        If ServeurSQL = "" Then Exit Sub
        Dim LaListe As List(Of String)
        Dim Latable As String
        Dim LaRequette As String

        LaListe = GetLesTables(ServeurSQL, Labase)
        For Each Latable In LaListe
            If OnOff > 0 Then
                LaRequette = "ALTER TABLE " & Latable & " ENABLE TRIGGER ALL"
            Else
                LaRequette = "ALTER TABLE " & Latable & " DISABLE TRIGGER ALL"
            End If
            ExecuteSQL(ServeurSQL, Labase, LaRequette, 1800)
        Next

    End Sub

    ''' <summary>
    ''' Adds a nullable uniqueidentifier column. With ParDefaut, DEFAULT (newid()) gives later
    ''' inserted rows a guid. In SQL Server, however, adding a nullable column with a default leaves
    ''' existing rows NULL unless WITH VALUES is used, which is why AddKeysForSynchronize fills them
    ''' afterwards.
    ''' </summary>
    Public Sub AjouterGuid(ByVal ServeurSQL As String, ByVal LaBase As String, ByVal LaTable As String,
                           ByVal NomDuChamp As String, ByVal ParDefaut As Boolean)
        Dim LaRequette As String
        If ParDefaut Then
            LaRequette = "ALTER TABLE [dbo].[" & LaTable & "]  ADD " & NomDuChamp & " [uniqueidentifier] DEFAULT (newid())"
        Else
            LaRequette = "ALTER TABLE [dbo].[" & LaTable & "]  ADD " & NomDuChamp & " [uniqueidentifier]"
        End If
        ExecuteSQL(ServeurSQL, LaBase, LaRequette, 1800)

    End Sub
    Public Sub Ajouter_ADMIN_FlagNewInsert(ByVal ServeurSQL As String, ByVal LaBase As String)
        Dim LaRequette As String = "ALTER TABLE [dbo].[ADMIN]  ADD NewInsert bit DEFAULT 0"
        ExecuteSQL(ServeurSQL, LaBase, LaRequette, 1800)

    End Sub
    ''' <summary>
    ''' Adds the guid key column to Atable and fills it for existing rows, then returns the table's
    ''' lowercased column list. For ACTIONPOMR, _LOCK, _RESULT and _SESSION nothing is changed and
    ''' the list stays empty. Callers test the returned list for [ucompteur] to decide whether to
    ''' create triggers.
    ''' </summary>
    Public Function AddKeysForSynchronize(ByVal ServeurSQL As String, ByVal LaBase As String, ByVal Atable As String, ByVal NbRecord As Integer) As String
        Dim Min As Long
        Dim Max As Long
        Dim Liste As List(Of String)
        Dim ordre As String
        Dim i As Long
        Dim Leschamps As String

        Leschamps = ""
        Select Case Atable
            Case "ADMIN"
                ' renseignement du flag de test pour la clef.
                Ajouter_ADMIN_FlagNewInsert(ServeurSQL, LaBase)
                ' ADMIN gets UNUMPA, filled by NUMPA ranges; the other tables are filled by
                ' COMPTEUR ranges.
                AjouterGuid(ServeurSQL, LaBase, Atable, "UNUMPA", True)

                ' Fills the guid in batches of about 100 key values. With NbRecord 250, CLng(2.5)
                ' rounds to even and gives 2, so three passes run: NUMPA 1 to 99, then 100 to 199,
                ' then 200 to 299. Each later Min is one below the previous Max, so no boundary
                ' value is skipped.
                For i = 1 To CLng(NbRecord / 100) + 1
                    If i = 1 Then
                        Min = 0
                        Max = 100
                    Else
                        Min = ((i - 1) * 100) - 1
                        Max = i * 100
                    End If
                    ordre = "UPDATE [" & LaBase & "].[dbo].[ADMIN] SET UNUMPA = (newid()) WHERE (NUMPA > " & Min.ToString & " AND NUMPA < " & Max.ToString & ")"
                    ExecuteSQL(ServeurSQL, LaBase, ordre, 1800)
                Next

                ' on récupere les champs de cette table
                Liste = GetLesColonnes(ServeurSQL, LaBase, "ADMIN")
                Leschamps = LCase(ListToString(Liste, ","))
                ' Catches every row the batches missed, such as key 0, negative keys or keys
                ' beyond the last batch, so no row keeps a NULL guid.
                ordre = "UPDATE [" & LaBase & "].[dbo].[ADMIN] SET UNUMPA = (newid()) WHERE (UNUMPA is NULL)"
                ExecuteSQL(ServeurSQL, LaBase, ordre, 1800)

            Case "DOCUMENTS"
                AjouterGuid(ServeurSQL, LaBase, Atable, "UCOMPTEUR", True)

                For i = 1 To CLng(NbRecord / 100) + 1
                    If i = 1 Then
                        Min = 0
                        Max = 100
                    Else
                        Min = ((i - 1) * 100) - 1
                        Max = i * 100
                    End If
                    ordre = "UPDATE [" & LaBase & "].[dbo].[DOCUMENTS] SET UCOMPTEUR = (newid()) WHERE (COMPTEUR > " & Min.ToString & " AND COMPTEUR < " & Max.ToString & ")"
                    ExecuteSQL(ServeurSQL, LaBase, ordre, 1800)
                Next

                ' on récupere les champs de cette table
                Liste = GetLesColonnes(ServeurSQL, LaBase, "DOCUMENTS")
                Leschamps = LCase(ListToString(Liste, ","))
                ordre = "UPDATE [" & LaBase & "].[dbo].[DOCUMENTS] SET UCOMPTEUR = (newid()) WHERE (UCOMPTEUR is NULL)"
                ExecuteSQL(ServeurSQL, LaBase, ordre, 1800)

            Case "ACTIONPOMR"
                ' rien besoin d'un cas speciale.

            Case "_LOCK"
            Case "_RESULT"
            Case "_SESSION"

            ' Uses the same batching and NULL sweep as ADMIN, but keyed on COMPTEUR with the
            ' UCOMPTEUR column. CInt is used instead of CLng, with the same round-to-even
            ' behaviour.
            Case Else
                AjouterGuid(ServeurSQL, LaBase, Atable, "UCOMPTEUR", True)

                For i = 1 To CInt(NbRecord / 100) + 1
                    If i = 1 Then
                        Min = 0
                        Max = 100
                    Else
                        Min = ((i - 1) * 100) - 1
                        Max = i * 100
                    End If
                    ordre = "UPDATE [" & LaBase & "].[dbo].[" & Atable & "] SET UCOMPTEUR = (newid()) WHERE (COMPTEUR > " & Min.ToString & " AND COMPTEUR < " & Max.ToString & ")"
                    ExecuteSQL(ServeurSQL, LaBase, ordre, 1800)
                Next

                ' on récupere les champs de cette table
                Liste = GetLesColonnes(ServeurSQL, LaBase, Atable)
                Leschamps = LCase(ListToString(Liste, ","))
                ordre = "UPDATE [" & LaBase & "].[dbo].[" & Atable & "] SET UCOMPTEUR = (newid()) WHERE (UCOMPTEUR is NULL)"
                ExecuteSQL(ServeurSQL, LaBase, ordre, 1800)

        End Select

        Return Leschamps
    End Function


    ''' <summary>
    ''' Looks up an ODBC data source under HKEY_LOCAL_MACHINE and returns its Server and DataBase
    ''' values as server;database;, for example SRV;BASE;. It returns an empty string when the key
    ''' is absent or either value is missing. The key is closed once it has been read.
    ''' </summary>
    Public Function Identifier_ServeurAndLaBase(ByVal OdbcName As String) As String
        Dim Cle As Microsoft.Win32.RegistryKey
        Dim ServeurEtBase As String = ""
        Cle = My.Computer.Registry.LocalMachine.OpenSubKey("Software\ODBC\ODBC.INI\" & OdbcName)
        If Cle IsNot Nothing Then
            ' VB's Or evaluates both sides. The two values are read again on the next line; this
            ' check only guards against either one being absent.
            If Not (Cle.GetValue("Server") Is Nothing Or Cle.GetValue("DataBase") Is Nothing) Then
                ServeurEtBase = Cle.GetValue("Server").ToString & ";" & Cle.GetValue("DataBase").ToString & ";"
            End If
            Cle.Close()
        End If
        Return ServeurEtBase
    End Function

    ''' <summary>
    ''' Runs on Destination and pulls the Source rows whose KeyField value is missing there. Source
    ''' is reached by a four-part name, so it must be a linked server on Destination, because
    ''' IDENTITY_INSERT takes no four-part name. The column list comes from Source.
    ''' </summary>
    Public Function Synchro_Table(ByVal Destination As String, ByVal Source As String, ByVal Labase As String, ByVal LaTable As String, ByVal KeyField As String) As Object
        Dim Connect As String
        Dim Liste As New List(Of String)
        Dim Leschamps As String
        ' [Server].[DataBase].[Owner].[NomTable]

        Liste = GetLesColonnes(Source, Labase, LaTable)
        ' The column list is read from Source and used both as the INSERT target list and in the
        ' SELECT, so Destination's table must have every one of those columns.
        Leschamps = LCase(ListToString(Liste, ","))

        Dim Requete As String

        Connect = "[" & Labase & "].[dbo].[" & LaTable & "]"

        ' IDENTITY_INSERT ON lets copied rows keep their key values, so COMPTEUR 42 on Source
        ' stays 42 on Destination instead of getting a new identity number. The setting and the
        ' insert are sent in one batch so that the setting applies to that insert.
        Requete = "SET IDENTITY_INSERT " & Connect & " ON" & vbCrLf
        Requete = Requete & "Insert INTO " & Connect & "(" & Leschamps & ")"
        Requete = Requete & " select " & Leschamps & " FROM [" & Source & "].[" & Labase & "].[dbo]." & LaTable
        ' Only rows whose KeyField value is absent on Destination are copied, so running this
        ' again does not copy rows that are already present.
        Requete = Requete & " where " & KeyField & " not in (select " & KeyField & " from " & Connect & ");"

        ExecuteSQL(Destination, Labase, Requete, 1800)
        ' The returned text is a status label naming the table, not a result set.
        Return LaTable & " > Synchro_Table)"
    End Function


    ''' <summary>
    ''' Works like Synchro_Table but runs on Client and pulls from Serveur, taking the key from
    ''' Client's primary key. When Client's table has no key, it returns a message and runs nothing.
    ''' The target is the bare table name, so it resolves in the default schema of the Client
    ''' connection.
    ''' </summary>
    Public Function Synchro_Init_Table(ByVal Client As String, ByVal Serveur As String, ByVal Labase As String, ByVal LaTable As String) As Object
        Dim LaClef As String
        Dim Leschamps As String
        Dim Connect As String
        Dim Liste As New List(Of String)
        Dim Requete As String
        Liste = GetLesColonnes(Serveur, Labase, LaTable)
        Leschamps = LCase(ListToString(Liste, ","))
        LaClef = GetCleTable(Client, Labase, LaTable)
        If LaClef = "" Then
            Return LaTable & "> pas de clé"
        End If

        Connect = LaTable
        Requete = "SET IDENTITY_INSERT " & Connect & " ON" & vbCrLf
        Requete = Requete & "Insert INTO " & Connect & "(" & Leschamps & ")"
        Requete = Requete & " select " & Leschamps & " FROM [" & Serveur & "].[" & Labase & "].[dbo]." & LaTable
        Requete = Requete & " where " & LaClef & " not in (select " & LaClef & " from " & LaTable & ");"

        ExecuteSQL(Client, Labase, Requete, 1800)
        Return LaTable & " > Synchro_init)"
    End Function

    ''' <summary>
    ''' Returns when ServeurLocal last synchronised, as recorded on the master by SynchroJob_Done.
    ''' With no row, the fixed default set below is returned. A DateTime is formatted as invariant
    ''' ISO 8601 with milliseconds (yyyy-MM-ddTHH:mm:ss.fff), a form SQL Server reads the same under
    ''' any language setting. If several rows exist, the last one read wins.
    ''' </summary>
    Public Function SynchroJob_GetLastEditDate(ByVal Serveurmaitre As String, ByVal ServeurLocal As String, ByVal LaBase As String) As String
        Dim LaRequette As String
        Dim DataSetchker As DataSet
        Dim Ligne As DataRow
        Dim i As Integer
        Dim LaDate As String

        LaDate = "2000-01-01 01:01:01"
        LaRequette = "SELECT LastEditDate FROM XXSYNCHRO WHERE NOMPC = '" & Replace(ServeurLocal, "'", "''") & "';"
        DataSetchker = GetDataSet(Serveurmaitre, LaBase, LaRequette)
        For i = 0 To DataSetchker.Tables(0).Rows.Count - 1
            Ligne = DataSetchker.Tables(0).Rows(i)
            If TypeOf Ligne.Item(0) Is DateTime Then
                LaDate = CDate(Ligne.Item(0)).ToString("yyyy-MM-dd'T'HH:mm:ss.fff", System.Globalization.CultureInfo.InvariantCulture)
            Else
                LaDate = Ligne.Item(0).ToString
            End If
        Next
        DataSetchker.Dispose()
        Return LaDate
    End Function

    ''' <summary>
    ''' Deletes log entries older than the oldest sync time in XXSYNCHRO across all machines, so
    ''' entries at or after the least recently synchronised machine's time remain. MIN returns a
    ''' single row; when it holds a DateTime, it is written in the same invariant ISO format as in
    ''' SynchroJob_GetLastEditDate.
    ''' </summary>
    Public Sub SynchroJob_PurgeXX(ByVal ServeurMaitre As String, ByVal LaBase As String)
        ' On va chercher la dernière date possible pour effacer les données 
        Dim LaRequette As String
        Dim DataSetchker As DataSet
        Dim Ligne As DataRow
        Dim i As Integer
        Dim LaDate As String
        LaDate = "2000-01-01 01:01:01"
        LaRequette = "SELECT MIN([LastEditDate]) FROM XXSYNCHRO;"
        DataSetchker = GetDataSet(ServeurMaitre, LaBase, LaRequette)
        For i = 0 To DataSetchker.Tables(0).Rows.Count - 1
            Ligne = DataSetchker.Tables(0).Rows(i)
            If TypeOf Ligne.Item(0) Is DateTime Then
                LaDate = CDate(Ligne.Item(0)).ToString("yyyy-MM-dd'T'HH:mm:ss.fff", System.Globalization.CultureInfo.InvariantCulture)
            Else
                LaDate = Ligne.Item(0).ToString
            End If
        Next
        DataSetchker.Dispose()

        ' On pourrait passer par un datetime pour grouper et regrouper mais le nombre d'action sur cinq minutes est minime
        'ici la précision des minutes suffira

        LaRequette = "DELETE FROM XXINSERT WHERE LastEditDate < '" & LaDate & "';"
        ' All three log tables are trimmed with the same cut-off. The comparison is strict, so
        ' entries logged exactly at the cut-off are kept.
        ExecuteSQL(ServeurMaitre, LaBase, LaRequette, 1800)

        LaRequette = "DELETE FROM XXUPDATE WHERE LastEditDate < '" & LaDate & "';"
        ExecuteSQL(ServeurMaitre, LaBase, LaRequette, 1800)

        LaRequette = "DELETE FROM XXDELETE WHERE LastEditDate < '" & LaDate & "';"
        ExecuteSQL(ServeurMaitre, LaBase, LaRequette, 1800)
    End Sub

End Class
