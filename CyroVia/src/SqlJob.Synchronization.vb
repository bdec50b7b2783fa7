' Synchronizes one SQL Server database in both directions between a local server and a master
' server, showing progress in the passed list box and bars on the calling thread. The XXDELETE,
' XXUPDATE and XXINSERT tracking tables drive each phase and are compared with the date of the
' previous run. Server deletions are applied locally, updates flow each way, and rows edited on
' both sides take the later edit. Local inserts are then pushed to the master and pulled back with
' master identity values, and related keys, file names and two separate databases are renumbered
' to match. Cross-server statements use four-part names, so each server must see the other as a
' linked server.
Imports System.IO
Imports System.IO.Path
Imports ICSharpCode.SharpZipLib.Zip
Imports System.Security.Cryptography.X509Certificates
Imports Telerik.WinControls.UI
Imports System.Security.Cryptography


Partial Public Class SqlJob

    ''' <summary>
    ''' Returns a two-line summary: patient records pushed to the master, and master documents
    ''' copied locally. An empty ServeurLocal instead returns an initialization message. PathDoc*
    ''' and PathNumerique* are the local and server folders for document files. ComptaLocal and
    ''' AgendaLocal go to MDB_ExecuteSQL. ProgBar tracks the current phase and ProgressSynchro the
    ''' whole run, from 5 to 80. Errors are caught only around file copies in the update phases and
    ''' around the document rename. Any other failing query or copy ends the function part way
    ''' through, and nothing here undoes the phases already done.
    ''' </summary>
    Function SynchroJob(ByVal ServeurLocal As String, ByVal ServeurMaitre As String, ByVal LaBase As String, _
    ByVal PathDocLocal As String, ByVal PathNumeriqueLocal As String, ByVal PathDocServeur As String, ByVal PathNumeriqueServeur As String, _
    ByVal LSynchro As ListBox, ByVal ComptaLocal As String, ByVal SesamLocal As String, ByVal AgendaLocal As String, ByVal ProgBar As ProgressBar, ByVal ProgressSynchro As ProgressBar) As String



        Dim Tablesrec As New List(Of String)
        Dim TablesAvecNUMPA As New List(Of String)
        Dim TablesAvecNUMINT As New List(Of String)
        ' Holds "localCounter;masterId;" entries for CleOutil -10 documents pushed to the master.
        ' Their ACTIONPOMR rows are moved in the loop after the document push, once every document
        ' has its master id.
        Dim NouveauPar As New List(Of String)


        Dim requete As String
        Dim rs_Result_ANomShamb_Result As DataSet
        Dim newinid As String
        Dim newinid_serv As String
        Dim serveur As String
        Dim proprietaire As String

        Dim DateDerniereSynchro As String
        Dim DateCouranteSynchro As Date
        Dim test As Integer

        Dim j As Integer
        Dim RS_CORR_Serveur As DataSet
        Dim RS_CORR_Local As DataSet
        Dim rs2 As DataRow
        Dim rs_NumPa_Local As DataSet
        Dim Tablerec As String
        Dim rs_NumPa_Local_INSERT As DataSet
        Dim NumPa_Serveur As String
        Dim NumPa_Local As String
        Dim rs_DOC_Serveur As DataSet
        Dim file As String
        Dim TypeocDOC As String
        Dim path_doc_to_create_file As String
        Dim rs_DOC_Serveur_cleoutil4 As DataSet

        Dim CptnumpaResult As Integer
        Dim rst_num_deleted As DataRow
        Dim fichierCR As String
        Dim compteurpat As String
        Dim compteur_serv_local As String

        ' Reused as the Catch variable of the local rename in the document push.
        Dim error1 As Exception
        Dim fichierCourant As String
        Dim CleOutilFichier As String

        Dim Extension As String
        Dim separateur As Char()
        Dim DocExt As String
        Dim ChampsShaman As String
        Dim rs_shaman As DataSet
        Dim champs_sansNumint As String
        Dim maitre As String
        Dim data1() As String
        Dim TablecToSync As DataSet

        Dim rs_AllDocsMoved As DataSet
        Dim NomAutresTable As String
        Dim ChampsShaman_nonum As String
        Dim rs_AllHistorizedRows As DataSet

        'SynchroEventLog
        Dim logstart As EventLog = New EventLog()
        ' The source and log must already exist, or the process must have the rights to register
        ' them, before WriteEntry succeeds. The same instance logs file copies and warnings for
        ' the whole run.
        logstart.Source = "SynchroDB"
        logstart.Log = "SynchroDB"
        logstart.WriteEntry("Démarrage SynchroDB: " + DateTime.Now.ToString, EventLogEntryType.Information)


        LSynchro.Items.Add("---->Analyse Structure : " + DateTime.Now.ToString)
        ' DoEvents lets the form repaint the list box and bars, because the whole job runs on the
        ' caller's thread.
        Application.DoEvents()

        ' These are four-part prefixes. serveur names the master's dbo schema from a query run
        ' locally, and proprietaire names the local schema from a query run on the master, e.g.
        ' "[SRV].[DB].[dbo].[XXUPDATE]". With them, a statement executed on either server can read
        ' or write the other side.
        serveur = "[" + ServeurMaitre + "].[" + LaBase + "].[dbo]."
        proprietaire = "[" + ServeurLocal + "].[" + LaBase + "].[dbo]."


        ' The checks run before the empty-name test. A call with no local server therefore still
        ' runs them on the master and only reports initialization.
        Call Verif_TriggersAndKeys(ServeurMaitre, LaBase)
        Call Verif_TriggersAndKeys(ServeurLocal, LaBase)
        Call Verif_Trigger_For_CORR(ServeurMaitre, LaBase, ServeurLocal)


        If ServeurLocal = "" Then
            SynchroJob = "Initialisation du serveur réalisée !!"
            Exit Function
        End If

        ' The date of the previous run bounds every server-side tracking query below. It is pasted
        ' into SQL as a string literal, so its text must be a form SQL Server converts back to the
        ' same moment.
        DateDerniereSynchro = SynchroJob_GetLastEditDate(ServeurMaitre, ServeurLocal, LaBase)
        ProgressSynchro.Value = 5
        LSynchro.Items.Add("---->Dernière Synchronisation (UTC): " & DateDerniereSynchro)
        ' The local side stays in the 0 state through all phases. The two calls passing 1 near the
        ' end set the local and master servers back.
        Call Switch_TriggersAndKeys(ServeurLocal, LaBase, 0)

        '**************************************
        'DELETION
        '**************************************

        '------------- Delete rows already deleted on Server

        requete = "DELETE FROM XXDELETE;"
        ' Local deletion entries are emptied, not sent. Only deletions logged on the master since
        ' the last run are replayed below.
        Call ExecuteSQL(ServeurLocal, LaBase, requete, 1800)
        requete = "SELECT UUGUID,NOMTABLE FROM XXDELETE WHERE [LastEditDate] > '" + DateDerniereSynchro + "';"
        rs_Result_ANomShamb_Result = GetDataSet(ServeurMaitre, LaBase, requete)
        ' The +1 keeps Maximum at least 1 when no rows come back. The guard inside the loop then
        ' always holds, because the index stops at count-1.
        ProgBar.Maximum = rs_Result_ANomShamb_Result.Tables(0).Rows.Count + 1
        ProgBar.Minimum = 0

        ' Deletions run against local rows only. No file is touched here, so a deleted document
        ' keeps its file on disk.
        For CptnumpaResult = 0 To rs_Result_ANomShamb_Result.Tables(0).Rows.Count - 1
            rst_num_deleted = rs_Result_ANomShamb_Result.Tables(0).Rows(CptnumpaResult)
            If CptnumpaResult < ProgBar.Maximum Then
                ProgBar.Value = CptnumpaResult
                ProgBar.Refresh()
            End If
            ' ADMIN rows are keyed by UNUMPA and every other table by UCOMPTEUR. The tracking
            ' row's UUGUID holds that key, and NOMTABLE gives the table name, which is pasted into
            ' the statement as written.
            Select Case rst_num_deleted(1).ToString
                Case "ADMIN"
                    requete = "DELETE FROM " + rst_num_deleted(1).ToString + " WHERE UNUMPA = '" + rst_num_deleted(0).ToString + "';"
                Case Else
                    requete = "DELETE FROM " + rst_num_deleted(1).ToString + " WHERE UCOMPTEUR = '" + rst_num_deleted(0).ToString + "';"
            End Select
            Call ExecuteSQL(ServeurLocal, LaBase, requete, 1800)
        Next
        '**************************************
        'UPDATES
        '**************************************

        LSynchro.Items.Add("---->Analyse Mise à jour : " + DateTime.Now.ToString)
        Application.DoEvents()
        ProgressSynchro.Value = 15

        '-------------treating differences by date Local (UPDATED localy) > Server -----------------------
        LSynchro.Items.Add("---->Analyse Mise à jour (Local > Serveur) " + DateTime.Now.ToString)
        Application.DoEvents()

        ' Run locally. It takes each locally updated row unless the master also logged an update
        ' for it after the last run; those rows are left to the conflict pass, which compares edit
        ' dates.
        requete = "SELECT UUGUID,NOMTABLE FROM XXUPDATE WHERE UUGUID Not IN (SELECT [UUGUID] FROM " + serveur + "[XXUPDATE] WHERE [LastEditDate] > '" + DateDerniereSynchro + "');"
        rs_Result_ANomShamb_Result = GetDataSet(ServeurLocal, LaBase, requete)
        ProgBar.Maximum = rs_Result_ANomShamb_Result.Tables(0).Rows.Count + 1
        ProgBar.Minimum = 0
        For CptnumpaResult = 0 To rs_Result_ANomShamb_Result.Tables(0).Rows.Count - 1
            rst_num_deleted = rs_Result_ANomShamb_Result.Tables(0).Rows(CptnumpaResult)
            If CptnumpaResult < ProgBar.Maximum Then
                ProgBar.Value = CptnumpaResult
                ProgBar.Refresh()
            End If
            Select Case rst_num_deleted(1).ToString
                Case "CORRESPONDANT"
                    ' The column list comes from the local schema, lowercased and comma-joined by
                    ' ListToString. The same SELECT then runs on both servers, so the table needs
                    ' these columns on each.
                    ChampsShaman = LCase(ListToString(GetLesColonnes(ServeurLocal, LaBase, "CORRESPONDANT"), ","))
                    requete = "SELECT " & ChampsShaman & " FROM CORRESPONDANT WHERE UCOMPTEUR ='" + rst_num_deleted(0).ToString + "';"
                    RS_CORR_Serveur = GetDataSet(ServeurMaitre, LaBase, requete)
                    RS_CORR_Local = GetDataSet(ServeurLocal, LaBase, requete)
                    ' Only rows found exactly once on both sides are copied. A row missing on
                    ' either side is skipped here and can only move through the insert phases.
                    If RS_CORR_Serveur.Tables(0).Rows.Count = 1 And RS_CORR_Local.Tables(0).Rows.Count = 1 Then
                        ' PutDataSet gets the master as target, the same SELECT, and the local
                        ' rows, so the master row receives the local values.
                        Call PutDataSet(ServeurMaitre, LaBase, requete, RS_CORR_Local)
                    End If
                Case "ADMIN"
                    ChampsShaman = LCase(ListToString(GetLesColonnes(ServeurLocal, LaBase, "ADMIN"), ","))
                    requete = "SELECT " & ChampsShaman & " FROM ADMIN WHERE UNUMPA ='" + rst_num_deleted(0).ToString + "';"
                    RS_CORR_Serveur = GetDataSet(ServeurMaitre, LaBase, requete)
                    RS_CORR_Local = GetDataSet(ServeurLocal, LaBase, requete)
                    If RS_CORR_Serveur.Tables(0).Rows.Count = 1 And RS_CORR_Local.Tables(0).Rows.Count = 1 Then
                        Call PutDataSet(ServeurMaitre, LaBase, requete, RS_CORR_Local)
                    End If
                Case "DOCUMENTS"
                    ChampsShaman = LCase(ListToString(GetLesColonnes(ServeurLocal, LaBase, "DOCUMENTS"), ","))
                    requete = "SELECT " & ChampsShaman & " FROM DOCUMENTS WHERE UCOMPTEUR ='" + rst_num_deleted(0).ToString + "';"
                    RS_CORR_Serveur = GetDataSet(ServeurMaitre, LaBase, requete)
                    RS_CORR_Local = GetDataSet(ServeurLocal, LaBase, requete)
                    If RS_CORR_Serveur.Tables(0).Rows.Count = 1 And RS_CORR_Local.Tables(0).Rows.Count = 1 Then
                        Call PutDataSet(ServeurMaitre, LaBase, requete, RS_CORR_Local)
                        fichierCourant = ""
                        file = ""
                        ' The first selected column is taken as the document counter and padded to
                        ' twelve digits to form the file name, e.g. 42 gives 000000000042. CInt
                        ' throws if that value is not a whole number in Integer range.
                        compteurpat = Format(CInt(RS_CORR_Local.Tables(0).Rows(0).Item(0).ToString), "000000000000")
                        ' CleOutil is found by column name because its position depends on the
                        ' order of the column list.
                        For j = 0 To RS_CORR_Local.Tables(0).Columns.Count - 1
                            If LCase(RS_CORR_Local.Tables(0).Columns(j).ColumnName) = "cleoutil" Then
                                CleOutilFichier = RS_CORR_Local.Tables(0).Rows(0).Item(j).ToString
                                ' CleOutil picks the folder and extension. 0 gives .ss, and
                                ' -3, -5, -8 and -19 give .doc in the document folders.
                                ' -1 and -4 give .tif, -11 .pdf and -12 .png in the numerique folders.
                                ' Any other value, -33 included, leaves both paths empty and no
                                ' file is copied.
                                Select Case CleOutilFichier
                                    Case "0"
                                        fichierCourant = PathDocLocal + "\" + compteurpat + ".ss"
                                        file = PathDocServeur + "\" + compteurpat + ".ss"
                                    Case "-1"
                                        fichierCourant = PathNumeriqueLocal + "\" + compteurpat + ".tif"
                                        file = PathNumeriqueServeur + "\" + compteurpat + ".tif"
                                    Case "-3"
                                        fichierCourant = PathDocLocal + "\" + compteurpat + ".doc"
                                        file = PathDocServeur + "\" + compteurpat + ".doc"
                                    Case "-4"
                                        fichierCourant = PathNumeriqueLocal + "\" + compteurpat + ".tif"
                                        file = PathNumeriqueServeur + "\" + compteurpat + ".tif"
                                    Case "-5"
                                        fichierCourant = PathDocLocal + "\" + compteurpat + ".doc"
                                        file = PathDocServeur + "\" + compteurpat + ".doc"
                                    Case "-8"
                                        fichierCourant = PathDocLocal + "\" + compteurpat + ".doc"
                                        file = PathDocServeur + "\" + compteurpat + ".doc"
                                    Case "-11"
                                        fichierCourant = PathNumeriqueLocal + "\" + compteurpat + ".pdf"
                                        file = PathNumeriqueServeur + "\" + compteurpat + ".pdf"
                                    Case "-12"
                                        fichierCourant = PathNumeriqueLocal + "\" + compteurpat + ".png"
                                        file = PathNumeriqueServeur + "\" + compteurpat + ".png"
                                    Case "-19"
                                        fichierCourant = PathDocLocal + "\" + compteurpat + ".doc"
                                        file = PathDocServeur + "\" + compteurpat + ".doc"
                                    Case "-33"
                                End Select
                                ' Local to server: the copy happens only when the local file
                                ' exists, and it overwrites the server copy. A failed copy is
                                ' logged and the loop goes on.
                                If fichierCourant <> "" Then
                                    If My.Computer.FileSystem.FileExists(fichierCourant) = True Then
                                        Try
                                            My.Computer.FileSystem.CopyFile(fichierCourant, file, True)
                                            logstart.WriteEntry(" L2S copie fichier : " + fichierCourant, EventLogEntryType.Information)
                                        Catch error2 As Exception
                                            logstart.WriteEntry(" Erreur L2S lors de la copie du fichier : " + fichierCourant, EventLogEntryType.Error)
                                        End Try

                                    End If
                                End If

                            End If
                        Next
                    End If
                Case Else

                    ChampsShaman = LCase(ListToString(GetLesColonnes(ServeurLocal, LaBase, rst_num_deleted(1).ToString), ","))
                    requete = "SELECT " & ChampsShaman & " FROM " + rst_num_deleted(1).ToString + " WHERE UCOMPTEUR ='" + rst_num_deleted(0).ToString + "';"
                    RS_CORR_Serveur = GetDataSet(ServeurMaitre, LaBase, requete)
                    RS_CORR_Local = GetDataSet(ServeurLocal, LaBase, requete)
                    If RS_CORR_Serveur.Tables(0).Rows.Count = 1 And RS_CORR_Local.Tables(0).Rows.Count = 1 Then
                        Call PutDataSet(ServeurMaitre, LaBase, requete, RS_CORR_Local)
                    End If
            End Select
        Next
        '-------------treating differences  by date (UPDATED on Server) Server> Local -----------------------
        ProgressSynchro.Value = 20
        LSynchro.Items.Add("---->Analyse Mise à jour (Serveur > Local) " + DateTime.Now.ToString)
        Application.DoEvents()
        ' Run on the master. It takes updates logged since the last run, except two kinds of row.
        ' Rows the local side also updated are left to the conflict pass, and rows whose key
        ' appears anywhere in the master's XXINSERT are left to the insert phases.
        requete = "SELECT UUGUID,NOMTABLE FROM XXUPDATE WHERE [LastEditDate] > '" + DateDerniereSynchro + "' AND [UUGUID] Not IN (SELECT [UUGUID] FROM " + proprietaire + "[XXUPDATE]) AND [UUGUID] Not IN (SELECT [UUGUID] FROM [XXINSERT]);"
        rs_Result_ANomShamb_Result = GetDataSet(ServeurMaitre, LaBase, requete)
        LSynchro.Items.Add("-------->Nombre d'événements :" & CType(rs_Result_ANomShamb_Result.Tables(0).Rows.Count, String))
        Application.DoEvents()
        ProgBar.Maximum = rs_Result_ANomShamb_Result.Tables(0).Rows.Count + 1
        ProgBar.Minimum = 0

        For CptnumpaResult = 0 To rs_Result_ANomShamb_Result.Tables(0).Rows.Count - 1
            rst_num_deleted = rs_Result_ANomShamb_Result.Tables(0).Rows(CptnumpaResult)
            If CptnumpaResult < ProgBar.Maximum Then
                ProgBar.Value = CptnumpaResult
                ProgBar.Refresh()
            End If
            Select Case rst_num_deleted(1).ToString
                Case "CORRESPONDANT"
                    ' Here CORRESPONDANT and ADMIN take their column list from the master, while
                    ' DOCUMENTS and other tables take it from the local schema. Either way the
                    ' SELECT must fit both databases.
                    ChampsShaman = LCase(ListToString(GetLesColonnes(ServeurMaitre, LaBase, "CORRESPONDANT"), ","))
                    requete = "SELECT " & ChampsShaman & " FROM CORRESPONDANT WHERE UCOMPTEUR ='" + rst_num_deleted(0).ToString + "';"
                    RS_CORR_Serveur = GetDataSet(ServeurMaitre, LaBase, requete)
                    RS_CORR_Local = GetDataSet(ServeurLocal, LaBase, requete)
                    If RS_CORR_Serveur.Tables(0).Rows.Count = 1 And RS_CORR_Local.Tables(0).Rows.Count = 1 Then
                        ' The direction is reversed: the local server is the target and the master
                        ' rows are the source.
                        Call PutDataSet(ServeurLocal, LaBase, requete, RS_CORR_Serveur)
                    End If
                Case "ADMIN"
                    ChampsShaman = LCase(ListToString(GetLesColonnes(ServeurMaitre, LaBase, "ADMIN"), ","))
                    requete = "SELECT " & ChampsShaman & " FROM ADMIN WHERE UNUMPA ='" + rst_num_deleted(0).ToString + "';"
                    RS_CORR_Serveur = GetDataSet(ServeurMaitre, LaBase, requete)
                    RS_CORR_Local = GetDataSet(ServeurLocal, LaBase, requete)
                    If RS_CORR_Serveur.Tables(0).Rows.Count = 1 And RS_CORR_Local.Tables(0).Rows.Count = 1 Then
                        Call PutDataSet(ServeurLocal, LaBase, requete, RS_CORR_Serveur)
                    End If
                Case "DOCUMENTS"
                    ChampsShaman = LCase(ListToString(GetLesColonnes(ServeurLocal, LaBase, "DOCUMENTS"), ","))
                    requete = "SELECT " & ChampsShaman & " FROM DOCUMENTS WHERE UCOMPTEUR ='" + rst_num_deleted(0).ToString + "';"
                    RS_CORR_Serveur = GetDataSet(ServeurMaitre, LaBase, requete)
                    RS_CORR_Local = GetDataSet(ServeurLocal, LaBase, requete)
                    If RS_CORR_Serveur.Tables(0).Rows.Count = 1 And RS_CORR_Local.Tables(0).Rows.Count = 1 Then
                        Call PutDataSet(ServeurLocal, LaBase, requete, RS_CORR_Serveur)
                        fichierCourant = ""
                        file = ""
                        ' The counter is read from the local row, so both the server and the local
                        ' file names use the local counter value.
                        compteurpat = Format(CInt(RS_CORR_Local.Tables(0).Rows(0).Item(0).ToString), "000000000000")
                        For j = 0 To RS_CORR_Local.Tables(0).Columns.Count - 1
                            If LCase(RS_CORR_Local.Tables(0).Columns(j).ColumnName) = "cleoutil" Then
                                CleOutilFichier = RS_CORR_Local.Tables(0).Rows(0).Item(j).ToString
                                Select Case CleOutilFichier
                                    Case "0"
                                        fichierCourant = PathDocLocal + "\" + compteurpat + ".ss"
                                        file = PathDocServeur + "\" + compteurpat + ".ss"
                                    Case "-1"
                                        fichierCourant = PathNumeriqueLocal + "\" + compteurpat + ".tif"
                                        file = PathNumeriqueServeur + "\" + compteurpat + ".tif"
                                    Case "-3"
                                        fichierCourant = PathDocLocal + "\" + compteurpat + ".doc"
                                        file = PathDocServeur + "\" + compteurpat + ".doc"
                                    Case "-4"
                                        fichierCourant = PathNumeriqueLocal + "\" + compteurpat + ".tif"
                                        file = PathNumeriqueServeur + "\" + compteurpat + ".tif"
                                    Case "-5"
                                        fichierCourant = PathDocLocal + "\" + compteurpat + ".doc"
                                        file = PathDocServeur + "\" + compteurpat + ".doc"
                                    Case "-8"
                                        fichierCourant = PathDocLocal + "\" + compteurpat + ".doc"
                                        file = PathDocServeur + "\" + compteurpat + ".doc"
                                    Case "-11"
                                        fichierCourant = PathNumeriqueLocal + "\" + compteurpat + ".pdf"
                                        file = PathNumeriqueServeur + "\" + compteurpat + ".pdf"
                                    Case "-12"
                                        fichierCourant = PathNumeriqueLocal + "\" + compteurpat + ".png"
                                        file = PathNumeriqueServeur + "\" + compteurpat + ".png"
                                    Case "-19"
                                        fichierCourant = PathDocLocal + "\" + compteurpat + ".doc"
                                        file = PathDocServeur + "\" + compteurpat + ".doc"
                                    Case "-33"
                                End Select
                                ' Server to local: the copy happens only when the server file
                                ' exists, and it overwrites the local file.
                                If file <> "" Then
                                    If My.Computer.FileSystem.FileExists(file) = True Then
                                        Try
                                            My.Computer.FileSystem.CopyFile(file, fichierCourant, True)
                                            logstart.WriteEntry("S2L copie fichier : " + fichierCourant, EventLogEntryType.Information)
                                        Catch error2 As Exception
                                            logstart.WriteEntry(" Erreur S2L lors de la copie du fichier : " + fichierCourant, EventLogEntryType.Error)
                                        End Try
                                    End If

                                End If

                            End If
                        Next
                    End If
                Case Else
                    ChampsShaman = LCase(ListToString(GetLesColonnes(ServeurLocal, LaBase, rst_num_deleted(1).ToString), ","))
                    requete = "SELECT " & ChampsShaman & " FROM " + rst_num_deleted(1).ToString + " WHERE UCOMPTEUR ='" + rst_num_deleted(0).ToString + "';"
                    RS_CORR_Serveur = GetDataSet(ServeurMaitre, LaBase, requete)
                    RS_CORR_Local = GetDataSet(ServeurLocal, LaBase, requete)
                    If RS_CORR_Serveur.Tables(0).Rows.Count = 1 And RS_CORR_Local.Tables(0).Rows.Count = 1 Then
                        Call PutDataSet(ServeurLocal, LaBase, requete, RS_CORR_Serveur)
                    End If
            End Select
        Next
        '-------------treating merging conflicts (UPDATED on both) -----------------------
        ProgressSynchro.Value = 25
        LSynchro.Items.Add("---->Analyse Conflits (Serveur = Local) " + DateTime.Now.ToString)
        Application.DoEvents()
        ' Run locally. It pairs every local update entry with a master entry for the same key and
        ' table, whatever the master entry's date. Column 2 holds the local edit date and column 3
        ' the master's.
        requete = "SELECT LOCAL.UUGUID, LOCAL.nomtable,LOCAL.lasteditdate,SERVEUR.lastEditDate  FROM XXUPDATE as LOCAL"
        requete = requete & " INNER JOIN " & serveur & "[XXUPDATE] AS SERVEUR"
        requete = requete & " ON LOCAL.UUGUID = SERVEUR.UUGUID AND LOCAL.NOMTABLE = SERVEUR.NOMTABLE;"
        rs_Result_ANomShamb_Result = GetDataSet(ServeurLocal, LaBase, requete)
        LSynchro.Items.Add("-------->Nombre d'événements :" & CType(rs_Result_ANomShamb_Result.Tables(0).Rows.Count, String))
        ProgBar.Maximum = rs_Result_ANomShamb_Result.Tables(0).Rows.Count + 1
        ProgBar.Minimum = 0

        For CptnumpaResult = 0 To rs_Result_ANomShamb_Result.Tables(0).Rows.Count - 1
            rst_num_deleted = rs_Result_ANomShamb_Result.Tables(0).Rows(CptnumpaResult)
            If CptnumpaResult < ProgBar.Maximum Then
                ProgBar.Value = CptnumpaResult
                ProgBar.Refresh()
            End If

            DateCouranteSynchro = CDate(rst_num_deleted(2).ToString)
            ' The result is positive when the local edit is later; a tie or a later master edit
            ' lets the master win. E.g. local 10:05 against master 10:00 pushes the local row,
            ' while 10:00 against 10:00 pulls from the master. Both dates go through CDate on
            ' their string form.
            test = DateTime.Compare(CDate(rst_num_deleted(2).ToString), CDate(rst_num_deleted(3).ToString))


            Select Case rst_num_deleted(1).ToString
                Case "CORRESPONDANT"
                    ChampsShaman = LCase(ListToString(GetLesColonnes(ServeurMaitre, LaBase, "CORRESPONDANT"), ","))

                    requete = "SELECT " & ChampsShaman & " FROM CORRESPONDANT WHERE UCOMPTEUR ='" + rst_num_deleted(0).ToString + "';"
                    RS_CORR_Serveur = GetDataSet(ServeurMaitre, LaBase, requete)
                    RS_CORR_Local = GetDataSet(ServeurLocal, LaBase, requete)
                    If RS_CORR_Serveur.Tables(0).Rows.Count = 1 And RS_CORR_Local.Tables(0).Rows.Count = 1 Then
                        If test > 0 Then ' Local wins
                            Call PutDataSet(ServeurMaitre, LaBase, requete, RS_CORR_Local)
                        Else
                            Call PutDataSet(ServeurLocal, LaBase, requete, RS_CORR_Serveur)
                        End If
                    End If
                Case "ADMIN"
                    ChampsShaman = LCase(ListToString(GetLesColonnes(ServeurMaitre, LaBase, "ADMIN"), ","))
                    requete = "SELECT " & ChampsShaman & " FROM ADMIN WHERE UNUMPA ='" + rst_num_deleted(0).ToString + "';"
                    RS_CORR_Serveur = GetDataSet(ServeurMaitre, LaBase, requete)
                    RS_CORR_Local = GetDataSet(ServeurLocal, LaBase, requete)
                    If RS_CORR_Serveur.Tables(0).Rows.Count = 1 And RS_CORR_Local.Tables(0).Rows.Count = 1 Then
                        If test > 0 Then ' Local wins
                            Call PutDataSet(ServeurMaitre, LaBase, requete, RS_CORR_Local)
                        Else
                            Call PutDataSet(ServeurLocal, LaBase, requete, RS_CORR_Serveur)
                        End If
                    End If
                Case "DOCUMENTS"
                    ChampsShaman = LCase(ListToString(GetLesColonnes(ServeurLocal, LaBase, "DOCUMENTS"), ","))
                    requete = "SELECT " & ChampsShaman & " FROM DOCUMENTS WHERE UCOMPTEUR ='" + rst_num_deleted(0).ToString + "';"
                    RS_CORR_Serveur = GetDataSet(ServeurMaitre, LaBase, requete)
                    RS_CORR_Local = GetDataSet(ServeurLocal, LaBase, requete)
                    If RS_CORR_Serveur.Tables(0).Rows.Count = 1 And RS_CORR_Local.Tables(0).Rows.Count = 1 Then
                        If test > 0 Then ' Local wins
                            Call PutDataSet(ServeurMaitre, LaBase, requete, RS_CORR_Local)
                        Else
                            Call PutDataSet(ServeurLocal, LaBase, requete, RS_CORR_Serveur)
                        End If
                        fichierCourant = ""
                        file = ""
                        compteurpat = Format(CInt(RS_CORR_Local.Tables(0).Rows(0).Item(0).ToString), "000000000000")
                        For j = 0 To RS_CORR_Local.Tables(0).Columns.Count - 1
                            If LCase(RS_CORR_Local.Tables(0).Columns(j).ColumnName) = "cleoutil" Then
                                CleOutilFichier = RS_CORR_Local.Tables(0).Rows(0).Item(j).ToString
                                Select Case CleOutilFichier
                                    Case "0"
                                        fichierCourant = PathDocLocal + "\" + compteurpat + ".ss"
                                        file = PathDocServeur + "\" + compteurpat + ".ss"
                                    Case "-1"
                                        fichierCourant = PathNumeriqueLocal + "\" + compteurpat + ".tif"
                                        file = PathNumeriqueServeur + "\" + compteurpat + ".tif"
                                    Case "-3"
                                        fichierCourant = PathDocLocal + "\" + compteurpat + ".doc"
                                        file = PathDocServeur + "\" + compteurpat + ".doc"
                                    Case "-4"
                                        fichierCourant = PathNumeriqueLocal + "\" + compteurpat + ".tif"
                                        file = PathNumeriqueServeur + "\" + compteurpat + ".tif"
                                    Case "-5"
                                        fichierCourant = PathDocLocal + "\" + compteurpat + ".doc"
                                        file = PathDocServeur + "\" + compteurpat + ".doc"
                                    Case "-8"
                                        fichierCourant = PathDocLocal + "\" + compteurpat + ".doc"
                                        file = PathDocServeur + "\" + compteurpat + ".doc"
                                    Case "-11"
                                        fichierCourant = PathNumeriqueLocal + "\" + compteurpat + ".pdf"
                                        file = PathNumeriqueServeur + "\" + compteurpat + ".pdf"
                                    Case "-12"
                                        fichierCourant = PathNumeriqueLocal + "\" + compteurpat + ".png"
                                        file = PathNumeriqueServeur + "\" + compteurpat + ".png"
                                    Case "-19"
                                        fichierCourant = PathDocLocal + "\" + compteurpat + ".doc"
                                        file = PathDocServeur + "\" + compteurpat + ".doc"
                                    Case "-33"
                                End Select

                                ' The file follows the same winner as the row. Here the existence
                                ' check sits inside the Try, so an error while testing the path is
                                ' also only logged.
                                If test > 0 Then ' Local wins
                                    If fichierCourant <> "" Then
                                        Try
                                            If My.Computer.FileSystem.FileExists(fichierCourant) = True Then
                                                My.Computer.FileSystem.CopyFile(fichierCourant, file, True)
                                                logstart.WriteEntry("CNF L2S copie fichier : " + fichierCourant, EventLogEntryType.Information)
                                            End If
                                        Catch error2 As Exception
                                            logstart.WriteEntry("Erreur CNF L2S lors de la copie du fichier : " + fichierCourant, EventLogEntryType.Error)
                                        End Try
                                    End If
                                Else
                                    If file <> "" Then
                                        Try
                                            If My.Computer.FileSystem.FileExists(file) = True Then
                                                My.Computer.FileSystem.CopyFile(file, fichierCourant, True)
                                                logstart.WriteEntry("CNF S2L  copie fichier : " + fichierCourant, EventLogEntryType.Information)
                                            End If
                                        Catch error2 As Exception
                                            logstart.WriteEntry("Erreur CNF S2L lors de la copie du fichier : " + fichierCourant, EventLogEntryType.Error)
                                        End Try
                                    End If

                                End If
                            End If
                        Next
                    End If
                Case Else
                    ChampsShaman = LCase(ListToString(GetLesColonnes(ServeurLocal, LaBase, rst_num_deleted(1).ToString), ","))

                    requete = "SELECT " & ChampsShaman & " FROM " + rst_num_deleted(1).ToString + " WHERE UCOMPTEUR ='" + rst_num_deleted(0).ToString + "';"
                    RS_CORR_Serveur = GetDataSet(ServeurMaitre, LaBase, requete)
                    RS_CORR_Local = GetDataSet(ServeurLocal, LaBase, requete)
                    If RS_CORR_Serveur.Tables(0).Rows.Count = 1 And RS_CORR_Local.Tables(0).Rows.Count = 1 Then
                        If test > 0 Then ' Local wins
                            Call PutDataSet(ServeurMaitre, LaBase, requete, RS_CORR_Local)
                        Else
                            Call PutDataSet(ServeurLocal, LaBase, requete, RS_CORR_Serveur)

                        End If
                    End If
            End Select

        Next

        ' Cleared only after the conflict pass, because that pass reads local XXUPDATE. The
        ' master's XXUPDATE is not cleared here.
        requete = "DELETE FROM XXUPDATE;"
        Call ExecuteSQL(ServeurLocal, LaBase, requete, 1800)
        '**************************************
        'INSERTIONS
        '**************************************

        '-------------Enable INSERT triggers on Server -----------------------
        ProgressSynchro.Value = 30
        LSynchro.Items.Add("---->Analyse Insertion (Serveur & Local) " + DateTime.Now.ToString)
        Application.DoEvents()
        ' Insert triggers are enabled on the master only, before any local rows are inserted
        ' there.
        requete = "alter table DOCUMENTS enable trigger DOCUMENTS_InsertTrigger"
        Call ExecuteSQL(ServeurMaitre, LaBase, requete, 1800)

        requete = "alter table ADMIN enable trigger ADMIN_InsertTrigger"
        Call ExecuteSQL(ServeurMaitre, LaBase, requete, 1800)

        requete = "alter table CORRESPONDANT enable trigger CORRESPONDANT_InsertTrigger"
        Call ExecuteSQL(ServeurMaitre, LaBase, requete, 1800)

        '-------------treating Corr insertions -----------------------
        requete = "UPDATE CORRESPONDANT SET newinsert = 1  WHERE UCOMPTEUR  IN (SELECT UUGUID FROM XXINSERT WHERE NOMTABLE = 'CORRESPONDANT' )"
        ' The local rows are flagged first so the flag travels with each row to the master. There
        ' it selects them for the key mapping and for the copy back to local.
        Call ExecuteSQL(ServeurLocal, LaBase, requete, 1800)
        ChampsShaman = LCase(ListToString(GetLesColonnes(ServeurLocal, LaBase, "CORRESPONDANT"), ","))
        ' The identity column is dropped so the master assigns its own numcorr. The pattern
        ' includes the trailing comma, so it matches only when numcorr is followed by another
        ' column in the list.
        champs_sansNumint = Replace(ChampsShaman, "[numcorr],", "")
        requete = "INSERT INTO " & serveur & "[CORRESPONDANT] (" & champs_sansNumint & ")"
        requete = requete & vbCrLf & " SELECT " & champs_sansNumint & " FROM CORRESPONDANT "
        requete = requete & vbCrLf & " WHERE UCOMPTEUR IN (SELECT UUGUID FROM XXINSERT WHERE NOMTABLE = 'CORRESPONDANT')"
        ' Executed on the local server, writing into the master through the four-part name.
        Call ExecuteSQL(ServeurLocal, LaBase, requete, 1800)

        requete = "select LOCAL.numcorr,LOCAL.ucompteur, SERV.numcorr as numcorrserveur FROM CORRESPONDANT as LOCAL"
        ' Joining on UCOMPTEUR pairs each pushed row's local numcorr (column 0) with the master's
        ' new one (column 2).
        requete = requete & " INNER JOIN " & serveur & "[CORRESPONDANT] AS SERV ON LOCAL.UCOMPTEUR = SERV.UCOMPTEUR where SERV.NewInsert = 1"
        RS_CORR_Serveur = GetDataSet(ServeurLocal, LaBase, requete)
        For j = 0 To RS_CORR_Serveur.Tables(0).Rows.Count - 1
            rs2 = RS_CORR_Serveur.Tables(0).Rows(j)
            ' Links are renumbered before the local rows are deleted. E.g. numcorr 7 locally and
            ' 412 on the master turns every X_PAT_COR row holding 7 into 412.
            requete = "UPDATE X_PAT_COR SET NumCorr = " & rs2(2).ToString & " WHERE NumCorr = " & rs2(0).ToString & ";"
            Call ExecuteSQL(ServeurLocal, LaBase, requete, 1800)
        Next

        For j = 0 To RS_CORR_Serveur.Tables(0).Rows.Count - 1
            rs2 = RS_CORR_Serveur.Tables(0).Rows(j)
            ' The local copy is removed. The master row, still flagged, comes back with its master
            ' numcorr when master inserts are pulled into local further down.
            requete = "DELETE FROM CORRESPONDANT WHERE NUMCORR = " & rs2(0).ToString & ";"
            Call ExecuteSQL(ServeurLocal, LaBase, requete, 1800)
        Next

        ' Lists of local tables that hold a NUMPA column and a NUMINT column, used to renumber
        ' patient references.
        TablesAvecNUMPA = GetTablesavecNUMPA(ServeurLocal, LaBase)
        TablesAvecNUMINT = GetTablesavecNUMINT(ServeurLocal, LaBase)

        '-------------Insert Admin on Serveur -----------------------

        requete = "UPDATE ADMIN SET newinsert = 1  WHERE UNUMPA  IN (SELECT UUGUID FROM XXINSERT WHERE NOMTABLE = 'ADMIN' )"
        Call ExecuteSQL(ServeurLocal, LaBase, requete, 1800)
        requete = "SELECT NUMPA,UNUMPA FROM ADMIN WHERE UNUMPA IN (SELECT UUGUID FROM XXINSERT WHERE NOMTABLE = 'ADMIN')"
        rs_NumPa_Local = GetDataSet(ServeurLocal, LaBase, requete)
        ChampsShaman = LCase(ListToString(GetLesColonnes(ServeurLocal, LaBase, "ADMIN"), ","))
        ' As for CORRESPONDANT, numpa is left for the master's identity, and the flag set just
        ' above is copied along with each row.
        champs_sansNumint = Replace(ChampsShaman, "[numpa],", "")
        requete = "INSERT INTO " & serveur & "[ADMIN] (" & champs_sansNumint & ")"
        requete = requete & vbCrLf & " SELECT " & champs_sansNumint & " FROM ADMIN "
        requete = requete & vbCrLf & " WHERE UNUMPA IN (SELECT UUGUID FROM XXINSERT WHERE NOMTABLE = 'ADMIN')"

        Call ExecuteSQL(ServeurLocal, LaBase, requete, 1800)
        requete = "select ADMLOCAL.numpa,ADMLOCAL.unumpa, ADMSERV.numpa as numpaserveur FROM ADMIN as ADMLOCAL"
        requete = requete & " INNER JOIN " & serveur & "[ADMIN] AS ADMSERV ON ADMLOCAL.UNUMPA = ADMSERV.UNUMPA where ADMSERV.NewInsert = 1"
        ' Column 0 is the local numpa and column 2 the master's new one. This result also provides
        ' the count in the returned summary and drives the later deletion of the local ADMIN rows.
        rs_NumPa_Local_INSERT = GetDataSet(ServeurLocal, LaBase, requete)
        For j = 0 To rs_NumPa_Local_INSERT.Tables(0).Rows.Count - 1
            rs2 = rs_NumPa_Local_INSERT.Tables(0).Rows(j)
            NumPa_Local = rs2(0).ToString
            NumPa_Serveur = rs2(2).ToString
            ' Every table in both lists is rewritten from the local number to the master number,
            ' NUMINT included, e.g. 15 becoming 3021. This runs before the document push, so rows
            ' copied to the master afterwards already carry the master number wherever these lists
            ' cover them.
            For Each Tablerec In TablesAvecNUMPA
                requete = "UPDATE " + Tablerec + " SET NUMPA = " & NumPa_Serveur & " WHERE NUMPA = " & NumPa_Local & ";"
                Call ExecuteSQL(ServeurLocal, LaBase, requete, 1800)
            Next
            For Each Tablerec In TablesAvecNUMINT
                requete = "UPDATE " + Tablerec + " SET NUMINT = " & NumPa_Serveur & " WHERE NUMINT = " & NumPa_Local & ";"
                Call ExecuteSQL(ServeurLocal, LaBase, requete, 1800)
            Next
            requete = "UPDATE FACTURE SET Numpa = " & NumPa_Serveur & " WHERE NUMPA = " & NumPa_Local & ";"
            ' The same renumbering is applied to FACTURE and RDV through MDB_ExecuteSQL, using the
            ' ComptaLocal and AgendaLocal arguments.
            Call MDB_ExecuteSQL(ComptaLocal, requete)
            requete = "UPDATE RDV SET Numpa = " & NumPa_Serveur & " WHERE NUMPA = " & NumPa_Local & ";"
            Call MDB_ExecuteSQL(AgendaLocal, requete)
        Next


        '-------------Insert Documents on Serveur -----------------------

        requete = "SELECT COMPTEUR,CLEEXTERNE,CLEOUTIL,UCOMPTEUR FROM DOCUMENTS INNER JOIN XXINSERT ON DOCUMENTS.UCOMPTEUR = XXINSERT.UUGUID WHERE XXINSERT.NOMTABLE = 'DOCUMENTS';"
        ' Columns by position: 0 COMPTEUR, 1 CLEEXTERNE, 2 CLEOUTIL, 3 UCOMPTEUR. Every index
        ' below relies on this order.
        rs_DOC_Serveur = GetDataSet(ServeurLocal, LaBase, requete)

        ProgBar.Value = 0
        ProgBar.Maximum = rs_DOC_Serveur.Tables(0).Rows.Count + 1
        ProgBar.Minimum = 0

        For CptnumpaResult = 0 To rs_DOC_Serveur.Tables(0).Rows.Count - 1
            rst_num_deleted = rs_DOC_Serveur.Tables(0).Rows(CptnumpaResult)
            If CptnumpaResult < ProgBar.Maximum Then
                ProgBar.Value = CptnumpaResult
                ProgBar.Refresh()
            End If

            TypeocDOC = rst_num_deleted(2).ToString
            ' Every case ends at InsertDoc, either through GoTo or by leaving the Select, because
            ' the label directly follows End Select. The -2, -9, -10 and -18 cases first move the
            ' linked row named by CLEEXTERNE.
            Select Case TypeocDOC
                Case "0" 'fichier prescription voix
                Case "-1" ' fichier tiff
                    GoTo InsertDoc
                Case "-2" 'consultation
                    ' Executed on the master, reading the local row through proprietaire. Dropping
                    ' compteur lets the master assign an identity, which SCOPE_IDENTITY returns in
                    ' the same batch.
                    ChampsShaman = LCase(ListToString(GetLesColonnes(ServeurLocal, LaBase, "CONSULTATION"), ","))
                    champs_sansNumint = Replace(ChampsShaman, "[compteur],", "")
                    requete = "INSERT INTO CONSULTATION  (" & champs_sansNumint & ")"
                    requete = requete & vbCrLf & " SELECT " & champs_sansNumint & " FROM " & proprietaire & "[CONSULTATION]"
                    requete = requete & vbCrLf & " WHERE Compteur = " & rst_num_deleted(1).ToString
                    requete = requete & vbCrLf & "SELECT SCOPE_IDENTITY() AS newinid;"
                    rs_shaman = GetDataSet(ServeurMaitre, LaBase, requete)
                    ' The local document is repointed to the master's new id before InsertDoc
                    ' copies it, so the master's document refers to the master's row.
                    requete = "UPDATE  DOCUMENTS  SET CleExterne = " & rs_shaman.Tables(0).Rows(0).Item(0).ToString & " WHERE Compteur = " & rst_num_deleted(0).ToString & ";"
                    Call ExecuteSQL(ServeurLocal, LaBase, requete, 1800)
                    ' The local linked row is deleted. A copy comes back only through the pull of
                    ' master documents below, which inserts the linked row for each pulled
                    ' document.
                    requete = "DELETE FROM CONSULTATION WHERE Compteur = " & rst_num_deleted(1).ToString
                    Call ExecuteSQL(ServeurLocal, LaBase, requete, 1800)
                Case "-3" ' fichier word
                    GoTo InsertDoc
                Case "-4" ' fichier tiff
                    GoTo InsertDoc
                Case "-5" ' fichier word
                    GoTo InsertDoc
                Case "-8" ' fichier word
                    GoTo InsertDoc
                Case "-9" 'resultats
                    ChampsShaman = LCase(ListToString(GetLesColonnes(ServeurLocal, LaBase, "RESULTAT"), ","))
                    champs_sansNumint = Replace(ChampsShaman, "[compteur],", "")
                    requete = "INSERT INTO RESULTAT  (" & champs_sansNumint & ")"
                    requete = requete & vbCrLf & " SELECT " & champs_sansNumint & " FROM " & proprietaire & "[RESULTAT]"
                    requete = requete & vbCrLf & " WHERE Compteur = " & rst_num_deleted(1).ToString
                    requete = requete & vbCrLf & "SELECT SCOPE_IDENTITY() AS newinid;"
                    rs_shaman = GetDataSet(ServeurMaitre, LaBase, requete)
                    requete = "UPDATE  DOCUMENTS  SET CleExterne = " & rs_shaman.Tables(0).Rows(0).Item(0).ToString & " WHERE Compteur = " & rst_num_deleted(0).ToString & ";"
                    Call ExecuteSQL(ServeurLocal, LaBase, requete, 1800)
                    requete = "DELETE FROM RESULTAT WHERE Compteur = " & rst_num_deleted(1).ToString
                    Call ExecuteSQL(ServeurLocal, LaBase, requete, 1800)
                Case "-10" 'par
                    ChampsShaman = LCase(ListToString(GetLesColonnes(ServeurLocal, LaBase, "POMR"), ","))
                    champs_sansNumint = Replace(ChampsShaman, "[compteur],", "")
                    requete = "INSERT INTO POMR  (" & champs_sansNumint & ")"
                    requete = requete & vbCrLf & " SELECT " & champs_sansNumint & " FROM " & proprietaire & "[POMR]"
                    requete = requete & vbCrLf & " WHERE Compteur = " & rst_num_deleted(1).ToString
                    requete = requete & vbCrLf & "SELECT SCOPE_IDENTITY() AS newinid;"
                    rs_shaman = GetDataSet(ServeurMaitre, LaBase, requete)
                    newinid = rs_shaman.Tables(0).Rows(0).Item(0).ToString
                    requete = "UPDATE  DOCUMENTS  SET CleExterne = " & newinid & " WHERE Compteur = " & rst_num_deleted(0).ToString & ";"
                    Call ExecuteSQL(ServeurLocal, LaBase, requete, 1800)
                    requete = "DELETE FROM POMR WHERE Compteur = " & rst_num_deleted(1).ToString
                    Call ExecuteSQL(ServeurLocal, LaBase, requete, 1800)
                Case "-11" ' fichier pdf
                    GoTo InsertDoc
                Case "-12" ' fichier png
                    GoTo InsertDoc
                Case "-18" 'consult
                    ChampsShaman = LCase(ListToString(GetLesColonnes(ServeurLocal, LaBase, "CONSULT"), ","))
                    ' Here the comma comes before [compteur], which removes the column when it is
                    ' not first in the list. The other tables use the trailing-comma form.
                    champs_sansNumint = Replace(ChampsShaman, ",[compteur]", "")
                    requete = "INSERT INTO CONSULT  (" & champs_sansNumint & ")"
                    requete = requete & vbCrLf & " SELECT " & champs_sansNumint & " FROM " & proprietaire & "[CONSULT]"
                    requete = requete & vbCrLf & " WHERE Compteur = " & rst_num_deleted(1).ToString
                    requete = requete & vbCrLf & "SELECT SCOPE_IDENTITY() AS newinid;"
                    rs_shaman = GetDataSet(ServeurMaitre, LaBase, requete)
                    requete = "UPDATE DOCUMENTS  SET CleExterne = " & rs_shaman.Tables(0).Rows(0).Item(0).ToString & " WHERE Compteur = " & rst_num_deleted(0).ToString & ";"
                    Call ExecuteSQL(ServeurLocal, LaBase, requete, 1800)
                    requete = "DELETE FROM CONSULT WHERE Compteur = " & rst_num_deleted(1).ToString
                    Call ExecuteSQL(ServeurLocal, LaBase, requete, 1800)
                    ' Other local documents with CleOutil -19 that pointed at the old CONSULT
                    ' counter are repointed to the master id. Only -19 documents still local when
                    ' this row is handled are reached.
                    requete = "UPDATE DOCUMENTS  SET CleExterne = " & rs_shaman.Tables(0).Rows(0).Item(0).ToString & " WHERE cleexterne = " & rst_num_deleted(1).ToString & " AND CleOutil = -19;"
                    Call ExecuteSQL(ServeurLocal, LaBase, requete, 1800) ' -19 fichier joint cleexterne rajoute a CONSULT
                Case "-19" ' fichier word
                    GoTo InsertDoc
                Case "-33" 'contenu
            End Select

' Copies the local document to the master under a new identity. The SCOPE_IDENTITY result supplies
' the new counter used for file names and for every remapping below.
InsertDoc:
            ChampsShaman = LCase(ListToString(GetLesColonnes(ServeurLocal, LaBase, "DOCUMENTS"), ","))
            champs_sansNumint = Replace(ChampsShaman, "[compteur],", "")
            requete = "INSERT INTO DOCUMENTS  (" & champs_sansNumint & ")"
            requete = requete & vbCrLf & " SELECT " & champs_sansNumint & " FROM " & proprietaire & "[DOCUMENTS]"
            requete = requete & vbCrLf & " WHERE Compteur = " + rst_num_deleted(0).ToString
            requete = requete & vbCrLf & "SELECT SCOPE_IDENTITY() AS newinid;"
            rs_shaman = GetDataSet(ServeurMaitre, LaBase, requete)
            compteur_serv_local = Format(CInt(rst_num_deleted(0).ToString), "000000000000")
            ' Both counters are padded to twelve digits, e.g. local 57 and master 1203 give
            ' 000000000057 and 000000001203. CInt throws if the identity does not fit an Integer.
            newinid_serv = Format(CInt(rs_shaman.Tables(0).Rows(0).Item(0).ToString), "000000000000")
            fichierCR = ""
            file = ""
            Extension = ""
            path_doc_to_create_file = PathDocLocal
            DocExt = rst_num_deleted(2).ToString
            Select Case DocExt
                Case "0"
                    fichierCR = PathDocLocal + "\" + compteur_serv_local + ".ss"
                    file = PathDocServeur + "\" + newinid_serv + ".ss"
                    Extension = newinid_serv + ".ss"
                    path_doc_to_create_file = PathDocLocal
                    ' A CleOutil 0 document with no local .ss file is treated as a .xls file with
                    ' the same counter.
                    If Not My.Computer.FileSystem.FileExists(fichierCR) Then
                        fichierCR = PathDocLocal + "\" + compteur_serv_local + ".xls"
                        file = PathDocServeur + "\" + newinid_serv + ".xls"
                        Extension = newinid_serv + ".xls"
                    End If
                Case "-1" ' fichier tiff
                    fichierCR = PathNumeriqueLocal + "\" + compteur_serv_local + ".tif"
                    file = PathNumeriqueServeur + "\" + newinid_serv + ".tif"
                    Extension = newinid_serv + ".tif"
                    path_doc_to_create_file = PathNumeriqueLocal
                Case "-2" 'cons

                Case "-3" ' fichier word
                    fichierCR = PathDocLocal + "\" + compteur_serv_local + ".doc"
                    file = PathDocServeur + "\" + newinid_serv + ".doc"
                    Extension = newinid_serv + ".doc"
                    path_doc_to_create_file = PathDocLocal
                Case "-4" ' fichier tiff
                    fichierCR = PathNumeriqueLocal + "\" + compteur_serv_local + ".tif"
                    file = PathNumeriqueServeur + "\" + newinid_serv + ".tif"
                    Extension = newinid_serv + ".tif"
                    path_doc_to_create_file = PathNumeriqueLocal

                Case "-5" ' fichier word
                    fichierCR = PathDocLocal + "\" + compteur_serv_local + ".doc"
                    file = PathDocServeur + "\" + newinid_serv + ".doc"
                    Extension = newinid_serv + ".doc"
                    path_doc_to_create_file = PathDocLocal
                Case "-8" ' fichier word
                    fichierCR = PathDocLocal + "\" + compteur_serv_local + ".doc"
                    file = PathDocServeur + "\" + newinid_serv + ".doc"
                    Extension = newinid_serv + ".doc"
                    path_doc_to_create_file = PathDocLocal
                Case "-9" 'resultats
                Case "-10" 'par
                    ' CleOutil -10 has no file. Its local counter and master id are queued for the
                    ' ACTIONPOMR move after the loop.
                    NouveauPar.Add(rst_num_deleted(0).ToString & ";" & rs_shaman.Tables(0).Rows(0).Item(0).ToString & ";")
                Case "-11" ' fichier pdf
                    fichierCR = PathNumeriqueLocal + "\" + compteur_serv_local + ".pdf"
                    file = PathNumeriqueServeur + "\" + newinid_serv + ".pdf"
                    Extension = newinid_serv + ".pdf"
                    path_doc_to_create_file = PathNumeriqueLocal
                Case "-12" ' fichier png
                    fichierCR = PathNumeriqueLocal + "\" + compteur_serv_local + ".png"
                    file = PathNumeriqueServeur + "\" + newinid_serv + ".png"
                    Extension = newinid_serv + ".png"
                    path_doc_to_create_file = PathNumeriqueLocal

                Case "-18" 'consult

                Case "-19" ' fichier word
                    fichierCR = PathDocLocal + "\" + compteur_serv_local + ".doc"
                    file = PathDocServeur + "\" + newinid_serv + ".doc"
                    Extension = newinid_serv + ".doc"
                    path_doc_to_create_file = PathDocLocal
                Case "-33" 'contenu
            End Select

            ' The local file is copied to the server under the master id, then renamed locally to
            ' that id unless the counters match or the name already fits, e.g. 000000000057.doc
            ' becomes 000000001203.doc. An existing local file with the new name is left alone,
            ' and a failed rename falls back to a copy prefixed with N.
            If fichierCR <> "" Then
                If My.Computer.FileSystem.FileExists(fichierCR) = True Then
                    ' This copy has no Try, so a failure ends the whole job with the local
                    ' document row still in place.
                    My.Computer.FileSystem.CopyFile(fichierCR, file, True)
                    If compteur_serv_local <> newinid_serv Then
                        If InStr(fichierCR, Extension) = 0 Then
                            If My.Computer.FileSystem.FileExists(path_doc_to_create_file + "\" + Extension) Then
                            Else
                                Try
                                    ' RenameFile takes a bare file name, which is why Extension
                                    ' holds only the name and not a path.
                                    My.Computer.FileSystem.RenameFile(fichierCR, Extension)
                                Catch error1
                                    My.Computer.FileSystem.CopyFile(fichierCR, path_doc_to_create_file & "\N" & Extension, True)
                                End Try

                            End If
                        End If
                    End If
                End If
            End If
            ' The local document row is removed once the master holds it. References to the old
            ' counter are then moved to the master id.
            requete = "DELETE FROM DOCUMENTS  WHERE Compteur = " & rst_num_deleted(0).ToString & ";"
            Call ExecuteSQL(ServeurLocal, LaBase, requete, 1800)

            ' Only ACTIONPOMR rows with Action 1 or 2 have CleDoc remapped, while DIAGPOMR's
            ' ClePOMR is remapped without any condition.
            requete = "UPDATE  ACTIONPOMR  Set CleDoc = " & rs_shaman.Tables(0).Rows(0).Item(0).ToString & " WHERE Action In (1,2) AND CleDOC = " & rst_num_deleted(0).ToString & ";"
            Call ExecuteSQL(ServeurLocal, LaBase, requete, 1800)
            requete = "UPDATE  DIAGPOMR  Set ClePOMR = " & rs_shaman.Tables(0).Rows(0).Item(0).ToString & " WHERE ClePOMR = " & rst_num_deleted(0).ToString & ";"
            Call ExecuteSQL(ServeurLocal, LaBase, requete, 1800)

        Next

        ' Each entry splits on the semicolon into the local counter, the master id and an empty
        ' third part, e.g. "57;1203;" gives 57, 1203 and "".
        For Each maitre In NouveauPar

            separateur = New Char() {CChar(";")}
            data1 = maitre.Split(separateur)
            ChampsShaman = LCase(ListToString(GetLesColonnes(ServeurLocal, LaBase, "ACTIONPOMR"), ","))
            champs_sansNumint = Replace(ChampsShaman, "[compteur],", "")
            requete = "INSERT INTO ACTIONPOMR  (" & champs_sansNumint & ")"
            ' This runs after the INSERT column list is built, so only the SELECT side swaps
            ' clepomr for the master id as a literal. The rows therefore land on the master
            ' already attached to the master document.
            champs_sansNumint = Replace(champs_sansNumint, "[clepomr]", data1(1))
            requete = requete & vbCrLf & " SELECT " & champs_sansNumint & " FROM " & proprietaire & "[ACTIONPOMR]"
            requete = requete & vbCrLf & " WHERE ClePOMR = " & data1(0) & ";"
            Call ExecuteSQL(ServeurMaitre, LaBase, requete, 1800)
            ' The moved local rows are deleted by their old key.
            requete = "DELETE FROM ACTIONPOMR  WHERE ClePOMR = " & data1(0) & ";"
            Call ExecuteSQL(ServeurLocal, LaBase, requete, 1800)
        Next


        '------------------------ delete inserts on local ---------------

        For j = 0 To rs_NumPa_Local_INSERT.Tables(0).Rows.Count - 1
            rs2 = rs_NumPa_Local_INSERT.Tables(0).Rows(j)
            NumPa_Local = rs2(0).ToString
            NumPa_Serveur = rs2(2).ToString
            ' Local patient rows inserted this run are deleted by their local number. The flagged
            ' master rows return with master numbers in the pull just below.
            requete = "DELETE FROM ADMIN WHERE NUMPA = " & NumPa_Local & ";"
            Call ExecuteSQL(ServeurLocal, LaBase, requete, 1800)
        Next

        '-------------Insert Corr from Serveur on Local-----------------------
        requete = "UPDATE CORRESPONDANT SET newinsert = 1  WHERE UCOMPTEUR  IN (SELECT UUGUID FROM XXINSERT WHERE NOMTABLE = 'CORRESPONDANT' AND  [LastEditDate] > '" & DateDerniereSynchro & "')"
        ' On the master, rows inserted there since the last run are flagged. Together with the
        ' rows pushed from local, which already carry the flag, they form the set copied into
        ' local.
        Call ExecuteSQL(ServeurMaitre, LaBase, requete, 1800)
        ChampsShaman = LCase(ListToString(GetLesColonnes(ServeurLocal, LaBase, "CORRESPONDANT"), ","))
        ' IDENTITY_INSERT is set in the same batch as the insert, so the local copy keeps the
        ' master's numcorr. The local column list is used on both sides.
        requete = "SET IDENTITY_INSERT CORRESPONDANT ON" & vbCrLf
        requete = requete & "Insert INTO CORRESPONDANT (" & ChampsShaman & ")"
        requete = requete & " select " & ChampsShaman & " FROM [" & ServeurMaitre & "].[" & LaBase & "].[dbo].[CORRESPONDANT]"
        requete = requete & " WHERE (newinsert = 1)"
        Call ExecuteSQL(ServeurLocal, LaBase, requete, 1800)

        '-------------Insert ADMIN from Serveur on Local-----------------------

        requete = "UPDATE ADMIN SET newinsert = 1  WHERE UNUMPA  IN (SELECT UUGUID FROM XXINSERT WHERE NOMTABLE = 'ADMIN' AND  [LastEditDate] > '" & DateDerniereSynchro & "')"
        ' The same flag-and-pull for ADMIN, keeping the master's numpa.
        Call ExecuteSQL(ServeurMaitre, LaBase, requete, 1800)
        ChampsShaman = LCase(ListToString(GetLesColonnes(ServeurLocal, LaBase, "ADMIN"), ","))
        requete = "SET IDENTITY_INSERT ADMIN ON" & vbCrLf
        requete = requete & "Insert INTO ADMIN (" & ChampsShaman & ")"
        requete = requete & " select " & ChampsShaman & " FROM [" & ServeurMaitre & "].[" & LaBase & "].[dbo].[ADMIN]"
        requete = requete & " WHERE (newinsert = 1)"
        Call ExecuteSQL(ServeurLocal, LaBase, requete, 1800)

        '-----------------move files on local of files inserted on Serveur ----------------
        requete = "SELECT COMPTEUR,CLEEXTERNE,CLEOUTIL,UCOMPTEUR FROM DOCUMENTS WHERE UCOMPTEUR IN (SELECT UUGUID FROM XXINSERT WHERE NOMTABLE = 'DOCUMENTS' AND  [LastEditDate] > '" & DateDerniereSynchro & "')"
        ' Reads master documents logged in the master's XXINSERT since the last run. The columns
        ' are in the same order as in the push: 0 COMPTEUR, 1 CLEEXTERNE, 2 CLEOUTIL, 3 UCOMPTEUR.
        requete = "SELECT COMPTEUR,CLEEXTERNE,CLEOUTIL,UCOMPTEUR FROM DOCUMENTS INNER JOIN XXINSERT ON DOCUMENTS.UCOMPTEUR = XXINSERT.UUGUID WHERE XXINSERT.NOMTABLE = 'DOCUMENTS' AND XXINSERT.LastEditDate > '" & DateDerniereSynchro & " ';"
        rs_AllDocsMoved = GetDataSet(ServeurMaitre, LaBase, requete)
        LSynchro.Items.Add("-------->Nombre d'événements principaux (fusion):" & CType(rs_AllDocsMoved.Tables(0).Rows.Count, String))
        ProgressSynchro.Value = 50
        Application.DoEvents()
        ChampsShaman = LCase(ListToString(GetLesColonnes(ServeurLocal, LaBase, "DOCUMENTS"), ","))
        ' The document column list is kept in its own variable because ChampsShaman is reused for
        ' the linked tables inside the loop.
        ChampsShaman_nonum = (ChampsShaman)
        ProgBar.Value = 0
        ProgBar.Maximum = rs_AllDocsMoved.Tables(0).Rows.Count + 1
        ProgBar.Minimum = 0

        For CptnumpaResult = 0 To rs_AllDocsMoved.Tables(0).Rows.Count - 1
            rst_num_deleted = rs_AllDocsMoved.Tables(0).Rows(CptnumpaResult)
            If CptnumpaResult < ProgBar.Maximum Then
                ProgBar.Value = CptnumpaResult
                ProgBar.Refresh()
            End If
            System.Windows.Forms.Application.DoEvents()

            fichierCR = ""
            file = ""
            Extension = ""
            compteur_serv_local = Format(CInt(rs_AllDocsMoved.Tables(0).Rows(CptnumpaResult).Item(0).ToString), "000000000000")
            ' Copies the master document into local, keeping its counter. The local and server
            ' file names below therefore use the same counter.
            requete = "SET IDENTITY_INSERT DOCUMENTS ON" & vbCrLf
            requete = requete & "Insert INTO DOCUMENTS (" & ChampsShaman_nonum & ")"
            requete = requete & " select " & ChampsShaman_nonum & " FROM [" & ServeurMaitre & "].[" & LaBase & "].[dbo].[DOCUMENTS] "
            requete = requete & " WHERE UCOMPTEUR = '" & rst_num_deleted(3).ToString & " '"
            Call ExecuteSQL(ServeurLocal, LaBase, requete, 1800)

            DocExt = rst_num_deleted(2).ToString
            Select Case DocExt
                ' Linked rows named by CLEEXTERNE are copied with their master counters. These
                ' types have no file, and the jump leaves file empty, so nothing is copied.
                Case "-2" 'cons
                    ChampsShaman = LCase(ListToString(GetLesColonnes(ServeurLocal, LaBase, "CONSULTATION"), ","))
                    requete = "SET IDENTITY_INSERT CONSULTATION ON" & vbCrLf
                    requete = requete & "Insert INTO CONSULTATION (" & ChampsShaman & ")"
                    requete = requete & " select " & ChampsShaman & " FROM [" & ServeurMaitre & "].[" & LaBase & "].[dbo].[CONSULTATION]"
                    requete = requete & " WHERE Compteur = " & rst_num_deleted(1).ToString
                    Call ExecuteSQL(ServeurLocal, LaBase, requete, 1800)
                    GoTo suiteDoc
                Case "-9" 'resultats
                    ChampsShaman = LCase(ListToString(GetLesColonnes(ServeurLocal, LaBase, "RESULTAT"), ","))
                    requete = "SET IDENTITY_INSERT RESULTAT ON" & vbCrLf
                    requete = requete & "Insert INTO RESULTAT (" & ChampsShaman & ")"
                    requete = requete & " select " & ChampsShaman & " FROM [" & ServeurMaitre & "].[" & LaBase & "].[dbo].[RESULTAT]"
                    requete = requete & " WHERE Compteur = " & rst_num_deleted(1).ToString
                    Call ExecuteSQL(ServeurLocal, LaBase, requete, 1800)
                    GoTo suiteDoc
                Case "-10" 'par
                    ChampsShaman = LCase(ListToString(GetLesColonnes(ServeurLocal, LaBase, "POMR"), ","))
                    requete = "SET IDENTITY_INSERT POMR ON" & vbCrLf
                    requete = requete & "Insert INTO POMR (" & ChampsShaman & ")"
                    requete = requete & " select " & ChampsShaman & " FROM [" & ServeurMaitre & "].[" & LaBase & "].[dbo].[POMR]"
                    requete = requete & " WHERE Compteur = " & rst_num_deleted(1).ToString
                    Call ExecuteSQL(ServeurLocal, LaBase, requete, 1800)
                    ' ACTIONPOMR rows for this document are keyed by the document counter, which
                    ' matches the master id the push gave them.
                    ChampsShaman = LCase(ListToString(GetLesColonnes(ServeurLocal, LaBase, "ACTIONPOMR"), ","))
                    requete = "SET IDENTITY_INSERT ACTIONPOMR ON" & vbCrLf
                    requete = requete & "Insert INTO ACTIONPOMR (" & ChampsShaman & ")"
                    requete = requete & " select " & ChampsShaman & " FROM [" & ServeurMaitre & "].[" & LaBase & "].[dbo].[ACTIONPOMR]"
                    requete = requete & " WHERE ClePOMR = " & rst_num_deleted(0).ToString
                    Call ExecuteSQL(ServeurLocal, LaBase, requete, 1800)
                    GoTo suiteDoc
                Case "-18" 'consult
                    ChampsShaman = LCase(ListToString(GetLesColonnes(ServeurLocal, LaBase, "CONSULT"), ","))
                    requete = "SET IDENTITY_INSERT CONSULT ON" & vbCrLf
                    requete = requete & "Insert INTO CONSULT (" & ChampsShaman & ")"
                    requete = requete & " select " & ChampsShaman & " FROM [" & ServeurMaitre & "].[" & LaBase & "].[dbo].[CONSULT]"
                    requete = requete & " WHERE Compteur = " & rst_num_deleted(1).ToString
                    Call ExecuteSQL(ServeurLocal, LaBase, requete, 1800)
                    GoTo suiteDoc
                Case "0" ' fichier sonore
                    fichierCR = PathDocLocal + "\" + compteur_serv_local + ".ss"
                    file = PathDocServeur + "\" + compteur_serv_local + ".ss"
                    Extension = compteur_serv_local + ".ss"
                    ' Here the .xls fallback is decided by the server file, whereas the push
                    ' decided it by the local file.
                    If My.Computer.FileSystem.FileExists(file) = False Then
                        file = PathDocServeur + "\" + compteur_serv_local + ".xls"
                        fichierCR = PathDocLocal + "\" + compteur_serv_local + ".xls"
                        Extension = compteur_serv_local + ".xls"
                    End If
                Case "-1" ' fichier tiff
                    fichierCR = PathNumeriqueLocal + "\" + compteur_serv_local + ".tif"
                    file = PathNumeriqueServeur + "\" + compteur_serv_local + ".tif"
                    Extension = compteur_serv_local + ".tif"
                Case "-3" ' fichier word
                    fichierCR = PathDocLocal + "\" + compteur_serv_local + ".doc"
                    file = PathDocServeur + "\" + compteur_serv_local + ".doc"
                    Extension = compteur_serv_local + ".doc"
                Case "-4" ' fichier tiff
                    fichierCR = PathNumeriqueLocal + "\" + compteur_serv_local + ".tif"
                    file = PathNumeriqueServeur + "\" + compteur_serv_local + ".tif"
                    Extension = compteur_serv_local + ".tif"

                Case "-5" ' fichier word
                    fichierCR = PathDocLocal + "\" + compteur_serv_local + ".doc"
                    file = PathDocServeur + "\" + compteur_serv_local + ".doc"
                    Extension = compteur_serv_local + ".doc"
                Case "-8" ' fichier word
                    fichierCR = PathDocLocal + "\" + compteur_serv_local + ".doc"
                    file = PathDocServeur + "\" + compteur_serv_local + ".doc"
                    Extension = compteur_serv_local + ".doc"
                Case "-11" ' fichier pdf
                    fichierCR = PathNumeriqueLocal + "\" + compteur_serv_local + ".pdf"
                    file = PathNumeriqueServeur + "\" + compteur_serv_local + ".pdf"
                    Extension = compteur_serv_local + ".pdf"
                Case "-12" ' fichier png
                    fichierCR = PathNumeriqueLocal + "\" + compteur_serv_local + ".png"
                    file = PathNumeriqueServeur + "\" + compteur_serv_local + ".png"
                    Extension = compteur_serv_local + ".png"
                Case "-19" ' fichier word
                    fichierCR = PathDocLocal + "\" + compteur_serv_local + ".doc"
                    file = PathDocServeur + "\" + compteur_serv_local + ".doc"
                    Extension = compteur_serv_local + ".doc"
                Case "-33" 'contenu
            End Select
suiteDoc:
            ' Server to local copy, overwriting. There is no Try here, so a failure stops the job.
            If file <> "" Then
                If My.Computer.FileSystem.FileExists(file) = True Then
                    My.Computer.FileSystem.CopyFile(file, fichierCR, True)
                End If
            End If


        Next
        ' The six tables handled above are cleared from local XXINSERT. What remains are entries
        ' for other tables, merged generically next.
        requete = "DELETE FROM XXINSERT WHERE NOMTABLE IN ('ADMIN','DOCUMENTS','CONSULTATION','RESULTAT','CONSULT','CORRESPONDANT')"
        Call ExecuteSQL(ServeurLocal, LaBase, requete, 1800)

        requete = "Select nomtable from XXINSERT group by nomtable;"
        TablecToSync = GetDataSet(ServeurLocal, LaBase, requete)
        ProgressSynchro.Value = 70

        LSynchro.Items.Add("-------->Autres entités à traiter (fusion Local>Serveur):" & CType(TablecToSync.Tables(0).Rows.Count, String))
        Application.DoEvents()

        ProgBar.Value = 0
        ProgBar.Maximum = TablecToSync.Tables(0).Rows.Count + 1
        ProgBar.Minimum = 0

        For w = 0 To TablecToSync.Tables(0).Rows.Count - 1
            If w < ProgBar.Maximum Then
                ProgBar.Value = w
                ProgBar.Refresh()
            End If
            NomAutresTable = TablecToSync.Tables(0).Rows(w).Item(0).ToString
            ChampsShaman = LCase(ListToString(GetLesColonnes(ServeurLocal, LaBase, NomAutresTable), ","))

            ' Only tables holding ucompteur, numpa and compteur columns, plus X_PAT_COR, are
            ' moved. Entries for any other table stay in XXINSERT until it is cleared below.
            If InStr(ChampsShaman, "[ucompteur]") <> 0 And InStr(ChampsShaman, "[numpa]") <> 0 And InStr(ChampsShaman, "[compteur]") <> 0 Then
                requete = "SELECT COMPTEUR,UCOMPTEUR FROM " & NomAutresTable & " WHERE UCOMPTEUR  IN (SELECT UUGUID FROM XXINSERT WHERE NOMTABLE = '" & NomAutresTable & "')"
                rs_DOC_Serveur_cleoutil4 = GetDataSet(ServeurLocal, LaBase, requete)
                ' Tables.Count converts to True when any result table came back; otherwise the
                ' query text is logged as a warning.
                If rs_DOC_Serveur_cleoutil4.Tables.Count Then
                    For j = 0 To rs_DOC_Serveur_cleoutil4.Tables(0).Rows.Count - 1
                        rs2 = rs_DOC_Serveur_cleoutil4.Tables(0).Rows(j)
                        ' The compteur column is dropped so the master assigns it. Rows are pushed
                        ' one at a time, and each local row is deleted right after.
                        champs_sansNumint = Replace(ChampsShaman, "[compteur],", "")
                        requete = "INSERT INTO " + NomAutresTable & " (" & champs_sansNumint & ")"
                        requete = requete & vbCrLf & " SELECT " & champs_sansNumint & " FROM " + proprietaire & "[" & NomAutresTable & "]"
                        requete = requete & vbCrLf & " WHERE Compteur = " & rs2(0).ToString
                        Call ExecuteSQL(ServeurMaitre, LaBase, requete, 1800)
                        requete = "DELETE FROM " + NomAutresTable & " WHERE COMPTEUR = '" + rs2(0).ToString + "';"
                        Call ExecuteSQL(ServeurLocal, LaBase, requete, 1800)
                    Next
                Else
                    logstart.WriteEntry(requete, EventLogEntryType.Warning)
                End If

            ElseIf NomAutresTable = "X_PAT_COR" Then

                ' X_PAT_COR rows are moved by UCOMPTEUR instead of by a counter.
                requete = "SELECT NUMPA,NUMCORR,UCOMPTEUR FROM " & NomAutresTable & " WHERE UCOMPTEUR  IN (SELECT UUGUID FROM XXINSERT WHERE NOMTABLE = '" & NomAutresTable & "')"
                rs_DOC_Serveur_cleoutil4 = GetDataSet(ServeurLocal, LaBase, requete)
                If rs_DOC_Serveur_cleoutil4.Tables.Count Then
                    For j = 0 To rs_DOC_Serveur_cleoutil4.Tables(0).Rows.Count - 1
                        rs2 = rs_DOC_Serveur_cleoutil4.Tables(0).Rows(j)
                        champs_sansNumint = Replace(ChampsShaman, "[compteur],", "")
                        requete = "INSERT INTO " + NomAutresTable & " (" & champs_sansNumint & ")"
                        requete = requete & vbCrLf & " SELECT " & champs_sansNumint & " FROM " + proprietaire & "[" & NomAutresTable & "]"
                        requete = requete & vbCrLf & " WHERE UCOMPTEUR = '" & rs2(2).ToString & "';"
                        Call ExecuteSQL(ServeurMaitre, LaBase, requete, 1800)
                        requete = "DELETE FROM " + NomAutresTable & " WHERE UCOMPTEUR = '" + rs2(2).ToString + "';"
                        Call ExecuteSQL(ServeurLocal, LaBase, requete, 1800)
                    Next
                Else
                    logstart.WriteEntry(requete, EventLogEntryType.Warning)
                End If
            End If

        Next
        'insertion table XXINSERT local vers Serveur (fin de la fusion)
        requete = "INSERT INTO XXINSERT (UUGUID,NOMTABLE,LastEditDate) SELECT UUGUID,NOMTABLE,GETUTCDATE() FROM [" & ServeurLocal & "].[" & LaBase & "].[dbo].[XXINSERT]"
        ' Run on the master. It copies every remaining local entry, stamped with the current UTC
        ' time, into the master's XXINSERT. It must follow the push above, because the pull below
        ' finds the pushed rows through these entries and returns them with the master's counters.
        Call ExecuteSQL(ServeurMaitre, LaBase, requete, 1800)

        ' Read from the master with no date filter, so every entry still in the master's XXINSERT
        ' for other tables is considered, not only this run's.
        requete = "Select nomtable from XXINSERT WHERE nomtable NOT IN ('ADMIN','DOCUMENTS','CONSULTATION','RESULTAT','CONSULT','CORRESPONDANT') group by nomtable;"
        rs_AllHistorizedRows = GetDataSet(ServeurMaitre, LaBase, requete)

        ProgressSynchro.Value = 80
        LSynchro.Items.Add("-------->Autres entités à traiter (fusion Serveur>Local):" & CType(rs_AllHistorizedRows.Tables(0).Rows.Count, String))
        ProgBar.Value = 0
        ' No +1 here: with no rows Maximum is 0 and the loop does not run.
        ProgBar.Maximum = rs_AllHistorizedRows.Tables(0).Rows.Count
        ProgBar.Minimum = 0

        Application.DoEvents()

        For w = 0 To rs_AllHistorizedRows.Tables(0).Rows.Count - 1
            If w < ProgBar.Maximum Then
                ProgBar.Value = w
                ProgBar.Refresh()
            End If
            System.Windows.Forms.Application.DoEvents()
            NomAutresTable = rs_AllHistorizedRows.Tables(0).Rows(w).Item(0).ToString
            ChampsShaman = LCase(ListToString(GetLesColonnes(ServeurLocal, LaBase, NomAutresTable), ","))

            If InStr(ChampsShaman, "[ucompteur]") <> 0 And InStr(ChampsShaman, "[numpa]") <> 0 And InStr(ChampsShaman, "[compteur]") <> 0 Then
                requete = "SELECT COMPTEUR,UCOMPTEUR FROM " & NomAutresTable & " WHERE UCOMPTEUR  IN (SELECT UUGUID FROM XXINSERT WHERE NOMTABLE = '" & NomAutresTable & "')"
                rs_DOC_Serveur_cleoutil4 = GetDataSet(ServeurMaitre, LaBase, requete)
                For j = 0 To rs_DOC_Serveur_cleoutil4.Tables(0).Rows.Count - 1
                    rs2 = rs_DOC_Serveur_cleoutil4.Tables(0).Rows(j)
                    ' IDENTITY_INSERT keeps the master's counter in the local copy. The local
                    ' column list is used for both sides.
                    requete = "SET IDENTITY_INSERT " + NomAutresTable & " ON"
                    requete = requete & vbCrLf & "INSERT INTO " + NomAutresTable & " (" & ChampsShaman & ")"
                    requete = requete & vbCrLf & " SELECT " & ChampsShaman & " FROM " + serveur & "[" & NomAutresTable & "]"
                    requete = requete & vbCrLf & " WHERE Compteur = " & rs2(0).ToString
                    Call ExecuteSQL(ServeurLocal, LaBase, requete, 1800)
                Next
            ElseIf NomAutresTable = "X_PAT_COR" Then

                requete = "SELECT NUMPA,NUMCORR,UCOMPTEUR FROM " & NomAutresTable & " WHERE UCOMPTEUR  IN (SELECT UUGUID FROM XXINSERT WHERE NOMTABLE = '" & NomAutresTable & "')"
                rs_DOC_Serveur_cleoutil4 = GetDataSet(ServeurMaitre, LaBase, requete)
                For j = 0 To rs_DOC_Serveur_cleoutil4.Tables(0).Rows.Count - 1
                    rs2 = rs_DOC_Serveur_cleoutil4.Tables(0).Rows(j)
                    requete = "SET IDENTITY_INSERT " + NomAutresTable & " ON"
                    requete = requete & vbCrLf & "INSERT INTO " + NomAutresTable & " (" & ChampsShaman & ")"
                    requete = requete & vbCrLf & " SELECT " & ChampsShaman & " FROM " + serveur & "[" & NomAutresTable & "]"
                    requete = requete & vbCrLf & " WHERE UCOMPTEUR = '" & rs2(2).ToString & "';"
                    Call ExecuteSQL(ServeurLocal, LaBase, requete, 1800)
                Next
            End If
        Next

        ' Local XXINSERT is emptied once both directions have been merged.
        requete = "DELETE FROM XXINSERT"
        Call ExecuteSQL(ServeurLocal, LaBase, requete, 1800)

        ' Clears the ADMIN flags on both sides. The second statement runs locally against the
        ' master through the four-part name.
        requete = "UPDATE ADMIN SET newinsert = 0  WHERE newinsert = 1;"
        Call ExecuteSQL(ServeurLocal, LaBase, requete, 1800)

        requete = "UPDATE " + serveur + "[ADMIN] SET newinsert = 0  WHERE newinsert = 1;"
        Call ExecuteSQL(ServeurLocal, LaBase, requete, 1800)


        ' Both calls come only after every phase has completed. The second works on the master
        ' alone.
        SynchroJob_Done(ServeurMaitre, ServeurLocal, LaBase)
        SynchroJob_PurgeXX(ServeurMaitre, LaBase)

        ' Both servers are set back with 1: the local one, which was set to 0 at the start, and
        ' the master.
        Call Switch_TriggersAndKeys(ServeurLocal, LaBase, 1)
        Call Switch_TriggersAndKeys(ServeurMaitre, LaBase, 1)

        ' E.g. 2 patients pushed and 15 master documents pulled give "2 dossiers patients insérés
        ' !" and "15 événements patients synchronisés !" on two lines.
        SynchroJob = rs_NumPa_Local_INSERT.Tables(0).Rows.Count.ToString & " dossiers patients insérés !"
        SynchroJob = SynchroJob & vbCrLf & CType(rs_AllDocsMoved.Tables(0).Rows.Count, String) & " événements patients synchronisés !"
        LSynchro.Items.Add("----" + ">" + rs_NumPa_Local_INSERT.Tables(0).Rows.Count.ToString & " dossiers patients insérés !")
        LSynchro.Items.Add("----" + ">" + CType(rs_AllDocsMoved.Tables(0).Rows.Count, String) & " événements patients synchronisés !")
        logstart.WriteEntry("Fin SynchroDB: " + DateTime.Now.ToString, EventLogEntryType.Information)

    End Function


End Class
