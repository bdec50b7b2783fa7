' Synchronizes a local Access database file with a server copy through each side's LASTSYNC table,
' which holds one stored COMPTEUR value per table. It also offers SQL Server helpers for copying
' tables, listing instances and installing change-tracking triggers. MDB_Analyse_LASTSYNC compares
' each stored counter with the table's live MAX(COMPTEUR) and then either copies one file over the
' other or merges new local rows into the server. It then rebuilds the server LASTSYNC and copies
' the server file over the local one. For accounting files it also renumbers invoices and remaps
' bank-deposit references during the merge. The trigger builders log changed rows into XXDELETE
' and XXUPDATE, and TriggerSQL_Present can check for the trigger names they create.
Imports System.Data.Sql
Imports ADODB
Partial Public Class SqlJob
    ''' <summary>
    ''' Shared connection used only by OpenConnection and CloseConnexion; it is declared without
    ''' New, so a Connection object must be assigned before OpenConnection is called.
    ''' </summary>
    Public MyConnexion As ADODB.Connection


    ''' <summary>
    ''' Returns a status message and ends with the local file overwritten by a server file, or the
    ''' server file overwritten by the local one. The accounting branch can return early; every
    ''' other path falls through to the generic row copy and the LASTSYNC rebuild. The Finally block
    ''' closes whichever connection is still open, including after an early Return.
    ''' </summary>
    Public Function MDB_Analyse_LASTSYNC(ByVal FichierBaseServeur As String, ByVal Typedonnées As String, ByVal FichierBaseLocal As String) As String
        Dim ConnexionServeur, ConnexionLocal As ADODB.Connection
        Dim strSQL As String
        Dim lastsyncServeur As New ADODB.Recordset
        Dim lastsynclocal As ADODB.Recordset
        Dim ourecordset As New ADODB.Recordset
        Dim nomtable, compteurServeur As String
        Dim Listedestables As List(Of String)
        Dim Tablesvolantes As String
        Dim TableTraitees() As String
        Dim ConnexionCompta As Boolean = False
        Dim nomtablecourant As String
        Dim StrTable As String
        Dim tablevolante As New ADODB.Recordset
        Dim localtable As ADODB.Recordset
        Dim K As Integer
        Dim coupure As Boolean = False
        Dim SensSync As Boolean = False
        'Connexion mdb Local
        ConnexionServeur = New ADODB.Connection
        ConnexionLocal = New ADODB.Connection
        'création des chaine de connexion
        Dim StringServeur As String = GetMDBConnectionString(FichierBaseServeur)
        Dim Stringlocal As String = GetMDBConnectionString(FichierBaseLocal)
        'Connexion a la base en fonction de la chaine de connexion
        Try
        ConnexionServeur.ConnectionString = StringServeur
        ConnexionServeur.Open()
        ConnexionLocal.ConnectionString = Stringlocal
        ConnexionLocal.Open()
        'test si c'est compta.mdb
        ConnexionCompta = If(InStr(LCase(FichierBaseServeur), "compta.mdb") <> 0, True, False)
        If ConnexionCompta = True Then
            'le test de coupure se fait sur les tables DEPOTBANQUE et E+annee pour le moment
            'on balaye la table LASTSYNC sur le serveur pour voir si une table est coupée 
            ' Recup LASTSYNC local <> LASTSYNC serveur si STockLastSyncserveur> StockLastasyncLocale
            lastsyncServeur.Open("SELECT * FROM LASTSYNC WHERE COMPTEUR > 0;", ConnexionServeur, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockReadOnly)
            ' Server rows were added since the last sync when a table's live maximum exceeds its
            ' stored counter. For example, stored 120 and live MAX 125 sets coupure. The first
            ' such table ends the scan.
            While lastsyncServeur.EOF = False
                compteurServeur = lastsyncServeur.Fields("compteur").Value.ToString
                nomtablecourant = lastsyncServeur.Fields("NOMTABLE").Value.ToString
                StrTable = "SELECT  MAX(COMPTEUR) FROM [" & nomtablecourant & "];"
                ourecordset.Open(StrTable, ConnexionServeur, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                ' A Null stored counter reads as an empty string and is treated as 0, so CLng
                ' below never receives an empty string.
                If compteurServeur = "" Then
                    compteurServeur = "0"
                End If
                ' An empty table gives a Null MAX, which becomes an empty string, so such a table
                ' never sets the flag.
                If ourecordset.Fields(0).Value.ToString <> "" Then
                    If CLng(compteurServeur) < CLng(ourecordset.Fields(0).Value.ToString) Then
                        coupure = True
                        ourecordset.Close()
                        Exit While
                    End If
                End If
                lastsyncServeur.MoveNext()
                ourecordset.Close()
            End While
            lastsyncServeur.Close()
            ConnexionLocal.Close()
            'réouvre la connexion vers la bace locale dpour etre au maximum à jour des informations de la table LASTSYNC
            ConnexionLocal.ConnectionString = Stringlocal
            ConnexionLocal.Open()
            ' Recup LASTSYNC local <> LASTSYNC serveur  si STockLastSyncLocale > StockLastasyncServeur 
            lastsynclocal = New ADODB.Recordset
            localtable = New ADODB.Recordset
            ' Passing the connection string rather than ConnexionLocal makes ADO open its own
            ' connection for these recordsets.
            lastsynclocal.Open("SELECT * FROM LASTSYNC WHERE COMPTEUR > 0;", Stringlocal, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockReadOnly)
            While lastsynclocal.EOF = False
                compteurServeur = lastsynclocal.Fields("compteur").Value.ToString
                nomtablecourant = lastsynclocal.Fields("NOMTABLE").Value.ToString
                StrTable = "SELECT  MAX(COMPTEUR) FROM [" & nomtablecourant & "];"
                localtable.Open(StrTable, Stringlocal, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockReadOnly)
                If compteurServeur = "" Then
                    compteurServeur = "0"
                End If
                If localtable.Fields(0).Value.ToString <> "" Then
                    ' Same test on the local side: a local maximum above the local stored counter
                    ' means local rows were added, which sets SensSync.
                    If CLng(compteurServeur) < CLng(localtable.Fields(0).Value.ToString) Then
                        SensSync = True
                        localtable.Close()
                        Exit While
                    End If
                End If
                lastsynclocal.MoveNext()
                localtable.Close()
            End While
            lastsynclocal.Close()

            ' Decision: if only the local side changed, the local file replaces the server. If the
            ' local side did not change, the server replaces the local file, whatever coupure
            ' says. Only when both sides changed does execution fall through to the merge below.
            If SensSync = True And coupure = False Then
                'ecrase le lastsynserveur par le lastsync local
                strSQL = "DELETE FROM LASTSYNC;"
                ' The local LASTSYNC is rebuilt before the copy, so the server file receives
                ' counters that match its new contents.
                ConnexionLocal.Execute(strSQL)
                'Recupere les table du mdb local
                Listedestables = MDB_GetLesTables(FichierBaseLocal)
                'Prépare les requetes de copie des table vers le mdb serveur
                For Each nomtable In Listedestables
                    If nomtable <> "LASTSYNC" Then
                        ' recup des colonnes de la table 
                        Tablesvolantes = LCase(ListToString(MDB_GetLescolonnes(FichierBaseLocal, nomtable), ","))
                        ' InStr returns a position, and any nonzero value counts as True. The
                        ' bracket-wrapped, lowercased list from ListToString makes this match a
                        ' column named COMPTEUR in any case.
                        If InStr(Tablesvolantes, "[compteur]") Then
                            strSQL = "INSERT INTO LASTSYNC (NOMTABLE,COMPTEUR)"
                            strSQL += vbNewLine & " SELECT '" & nomtable & "', MAX(COMPTEUR) FROM " & nomtable & ";"
                            ConnexionLocal.Execute(strSQL)
                        End If
                    End If
                Next

                ' deconnneecte
                ConnexionServeur.Close()
                ConnexionLocal.Close()
                My.Computer.FileSystem.CopyFile(FichierBaseLocal, FichierBaseServeur, True)
                Return "Copie base locale > serveur des <" & Typedonnées & ">  réalisée !"
            End If
            ' The empty Then branch lets the both-sides-changed case continue to the merge, while
            ' every other case refreshes the server LASTSYNC and copies the server file down.
            If SensSync = True Then
            Else
                'ecrase le lastsync local par le lastsync serveur
                strSQL = "DELETE FROM LASTSYNC;"
                ConnexionServeur.Execute(strSQL)
                'Recupere les table du mdb serveur
                Listedestables = MDB_GetLesTables(FichierBaseServeur)
                ' réinitialise les stocks de compteurs dans la table LASTSYNC pour la base serveur
                'Prépare les requetes de copie des table vers le mdb serveur
                For Each nomtable In Listedestables
                    If nomtable <> "LASTSYNC" Then
                        ' recup des colonnes de la table 
                        Tablesvolantes = LCase(ListToString(MDB_GetLescolonnes(FichierBaseServeur, nomtable), ","))
                        If InStr(Tablesvolantes, "[compteur]") Then
                            strSQL = "INSERT INTO LASTSYNC (NOMTABLE,COMPTEUR)"
                            strSQL += vbNewLine & " SELECT '" & nomtable & "', MAX(COMPTEUR) FROM [" & nomtable & "];"
                            ConnexionServeur.Execute(strSQL)
                        End If
                    End If
                Next


                ' deconecte
                ConnexionServeur.Close()
                ConnexionLocal.Close()
                My.Computer.FileSystem.CopyFile(FichierBaseServeur, FichierBaseLocal, True)
                Return "Copie base serveur > local des <" & Typedonnées & ">  réalisée !"
            End If

            Dim listeTablesvolantes As String
            listeTablesvolantes = ""
            ' traiter les renumerotations de facture local vers continue vers le serveur
            lastsyncServeur.Open("SELECT * FROM LASTSYNC WHERE NOMTABLE = 'FACTURE' AND COMPTEUR > 0;", ConnexionServeur, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
            While lastsyncServeur.EOF = False
                ' The year list is reset for each LASTSYNC row, but the query matches only the
                ' FACTURE row.
                listeTablesvolantes = ""
                'Remplie la table tablevolantes avec les nouveauté depuis un certain compteur
                compteurServeur = lastsyncServeur.Fields("compteur").Value.ToString
                nomtablecourant = lastsyncServeur.Fields("NOMTABLE").Value.ToString
                strSQL = "SELECT * FROM " & nomtablecourant & " WHERE COMPTEUR > " & compteurServeur & ";"
                tablevolante.Open(strSQL, ConnexionLocal, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                If tablevolante.EOF = False Then
                    tablevolante.MoveFirst()
                    While tablevolante.EOF = False
                        'Pointe la ou la facture est referencé dans le bon journal 
                        ourecordset.Open(nomtablecourant, ConnexionServeur, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                        ourecordset.AddNew()
                        For K = 0 To ourecordset.Fields.Count - 1
                            StrTable = LCase(ourecordset.Fields(K).Name)
                            'StrTable= e tout les champs sont récupérés et stockés champs par champs 
                            If StrTable <> "compteur" Then
                                ourecordset.Fields(StrTable).Value = tablevolante.Fields(StrTable).Value
                            End If
                        Next
                        'recupere le numero de compteur du presentde a facture annee-1
                        'inserer la mise a jour
                        If InStr(listeTablesvolantes, Year(tablevolante.Fields("datefacture").Value.ToString)) = 0 Then
                            listeTablesvolantes = listeTablesvolantes & Year(tablevolante.Fields("datefacture").Value.ToString) & ";"
                        End If
                        ourecordset.Update()
                        ' Journal rows of the local invoice are repointed to the server number and
                        ' tagged W. Example: local invoice 105 becomes server 98, so its R rows
                        ' become NUMFACTURE 98 with JOURNAL W. A later local invoice 98 then
                        ' cannot match them, because only R rows are selected.
                        strSQL = "UPDATE E" & Year(tablevolante.Fields("datefacture").Value.ToString) & " SET JOURNAL = 'W', NUMFACTURE = " & ourecordset.Fields("Compteur").Value.ToString & " WHERE NUMFACTURE = " & tablevolante.Fields("Compteur").Value.ToString & " AND JOURNAL = 'R';"
                        ConnexionLocal.Execute(strSQL)
                        ourecordset.Close()
                        tablevolante.MoveNext()
                    End While
                End If
                tablevolante.Close()
                lastsyncServeur.MoveNext()
            End While
            lastsyncServeur.Close()
            If listeTablesvolantes <> "" Then
                TableTraitees = listeTablesvolantes.Split(";"c)
                For Each StrTable In TableTraitees
                    If StrTable <> "" Then
                        ' After every invoice has been renumbered, the temporary W tag is turned
                        ' back into R in each E table that was touched.
                        strSQL = "UPDATE E" & StrTable & " SET JOURNAL = 'R' WHERE JOURNAL = 'W';"
                        ConnexionLocal.Execute(strSQL)
                    End If
                Next
            End If
        End If

        ' Generic copy: for every table except FACTURE and LASTSYNC, local rows above the server's
        ' stored counter are appended to the server without their COMPTEUR. Ordering by name puts
        ' DEPOTBANQUE before the E year tables, so the local E rows rewritten below already carry
        ' their negative marker when they are copied.
        lastsyncServeur.Open("SELECT * FROM LASTSYNC ORDER BY NOMTABLE;", ConnexionServeur, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        While lastsyncServeur.EOF = False
            'Remplie la table tablevolantes avec les nouveauté depuis un certain compteur
            compteurServeur = lastsyncServeur.Fields("compteur").Value.ToString
            nomtablecourant = lastsyncServeur.Fields("NOMTABLE").Value.ToString
            If compteurServeur = "" Then
                compteurServeur = "0"
            End If
            Select Case nomtablecourant
                Case "FACTURE"
                Case "LASTSYNC"
                Case Else
                    strSQL = "SELECT * FROM [" & nomtablecourant & "] WHERE COMPTEUR > " & compteurServeur & ";"
                    tablevolante.Open(strSQL, ConnexionLocal, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

                    If tablevolante.EOF = False Then

                        tablevolante.MoveFirst()
                        ourecordset.Open(nomtablecourant, ConnexionServeur, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

                        While tablevolante.EOF = False

                            ourecordset.AddNew()
                            For K = 0 To ourecordset.Fields.Count - 1
                                StrTable = LCase(ourecordset.Fields(K).Name)
                                If StrTable <> "compteur" Then
                                    ourecordset.Fields(StrTable).Value = tablevolante.Fields(StrTable).Value
                                End If
                            Next
                            'Gestion de la table Depotbanque
                            '-> On récupère le champ libellé on lui rajoute le {compteur} 
                            If nomtablecourant = "DEPOTBANQUE" Then
                                'répare les castics dans le dépot banque 
                                ourecordset.Fields("libelle").Value = "{" & tablevolante.Fields("Compteur").Value.ToString & "}" & tablevolante.Fields("libelle").Value
                                'corrige la table E
                                strSQL = "UPDATE E" & tablevolante.Fields("ANNEE").Value.ToString & " SET ADEPOSER = -" & tablevolante.Fields("Compteur").Value.ToString & " WHERE ADEPOSER = " & tablevolante.Fields("Compteur").Value.ToString & ";"
                                ConnexionLocal.Execute(strSQL)
                            End If
                            ourecordset.Update()
                            tablevolante.MoveNext()

                        End While

                        ourecordset.Close()
                    End If
                    tablevolante.Close()
            End Select
            lastsyncServeur.MoveNext()
        End While

        ' Accounting repair: every server deposit whose label starts with a brace still awaits
        ' remapping of its local counter.
        If ConnexionCompta = True Then
            lastsyncServeur.Close()
            strSQL = "SELECT * FROM DEPOTBANQUE WHERE LIBELLE LIKE '{%'"
            lastsyncServeur.Open(strSQL, ConnexionServeur, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
            While lastsyncServeur.EOF = False
                ' Example: the label {12}Remise has its closing brace at position 4. Left gives
                ' {12}, and removing the braces leaves 12.
                compteurServeur = Left(lastsyncServeur.Fields("Libelle").Value.ToString, InStr(lastsyncServeur.Fields("Libelle").Value.ToString, "}"))
                compteurServeur = Replace(compteurServeur, "{", "")
                compteurServeur = Replace(compteurServeur, "}", "")
                ' E rows that were copied as new rows carry -12 on the server and now point to the
                ' server deposit counter, for example 40.
                strSQL = "UPDATE E" & lastsyncServeur.Fields("ANNEE").Value.ToString & " SET ADEPOSER = " & lastsyncServeur.Fields("compteur").Value & " WHERE ADEPOSER = -" & compteurServeur & ";"
                ConnexionServeur.Execute(strSQL)
                strSQL = "SELECT * FROM E" & lastsyncServeur.Fields("ANNEE").Value.ToString & " WHERE ADEPOSER = -" & compteurServeur & ";"
                ' Local E rows that are not new were not copied, so they still hold -12 only
                ' locally. Each one is matched to the server row with the same COMPTEUR.
                tablevolante.Open(strSQL, ConnexionLocal, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
                While tablevolante.EOF = False
                    strSQL = "SELECT * FROM E" & lastsyncServeur.Fields("ANNEE").Value.ToString & " WHERE Compteur = " & tablevolante.Fields("compteur").Value & ";"
                    ourecordset.Open(strSQL, ConnexionServeur, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
                    If ourecordset.EOF = False Then
                        Dim resultat As Boolean
                        resultat = True
                        ' The first eight fields must all be equal before the server row counts as
                        ' the same entry and is updated. This needs at least eight columns in the
                        ' E table.
                        For K = 0 To 7
                            If tablevolante.Fields(K).Value <> ourecordset.Fields(K).Value Then
                                resultat = False
                                Exit For
                            End If
                        Next
                        If resultat = True Then
                            strSQL = "UPDATE E" & lastsyncServeur.Fields("ANNEE").Value.ToString & " SET ADEPOSER = " & lastsyncServeur.Fields("compteur").Value & " WHERE Compteur =" & tablevolante.Fields("compteur").Value & ";"
                            ConnexionServeur.Execute(strSQL)
                        End If
                    End If
                    tablevolante.MoveNext()
                    ourecordset.Close()

                End While
                tablevolante.Close()
                ' Mid from the closing brace gives }Remise, and removing the braces restores the
                ' original label.
                compteurServeur = Mid(lastsyncServeur.Fields("Libelle").Value.ToString, InStr(lastsyncServeur.Fields("Libelle").Value.ToString, "}"))
                compteurServeur = Replace(compteurServeur, "{", "")
                compteurServeur = Replace(compteurServeur, "}", "")
                strSQL = "UPDATE DEPOTBANQUE SET LIBELLE = '" & Replace(compteurServeur, "'", "''") & "' WHERE Compteur =" & lastsyncServeur.Fields("compteur").Value & ";"
                ConnexionServeur.Execute(strSQL)
                lastsyncServeur.MoveNext()
            End While

            ' Suite aux réparations consécutives à la synchronisation base locale > base serveur
            '-  les numéros de pointages depotbanque en local ont été remplacés par les numéros de dépot banque serveur
            '- les numéros de factures locales ont été renumérotés pour poursuivre les factures serveurs
        End If

        'on recommence une analyse de la correspondance des table LASTSYNC
        strSQL = "DELETE FROM LASTSYNC;"
        ConnexionServeur.Execute(strSQL)
        'Recupere les table du mdb serveur
        Listedestables = MDB_GetLesTables(FichierBaseServeur)
        ' Etape synchronisation des tables en fonctions de leur variation des table en local

        'Prépare les requetes de copie des table vers le mdb serveur
        For Each nomtable In Listedestables
            If nomtable <> "LASTSYNC" Then
                ' recup des colonnes de la table 
                Tablesvolantes = LCase(ListToString(MDB_GetLescolonnes(FichierBaseServeur, nomtable), ","))
                If InStr(Tablesvolantes, "[compteur]") Then
                    strSQL = "INSERT INTO LASTSYNC (NOMTABLE,COMPTEUR)"
                    strSQL += vbNewLine & " SELECT '" & nomtable & "', MAX(COMPTEUR) FROM " & nomtable & ";"
                    ConnexionServeur.Execute(strSQL)
                End If
            End If
        Next

        ' on logue le mdb serveur  
        ConnexionServeur.Close()
        ConnexionLocal.Close()
        ' on écrase le MDB local par le mdb distant
        My.Computer.FileSystem.CopyFile(FichierBaseServeur, FichierBaseLocal, True)
        Return "Synchronisation des <" & Typedonnées & ">  réalisée !"
        Finally
            If ConnexionServeur.State <> ObjectStateEnum.adStateClosed Then ConnexionServeur.Close()
            If ConnexionLocal.State <> ObjectStateEnum.adStateClosed Then ConnexionLocal.Close()
        End Try
    End Function
    ''' <summary>
    ''' Uses SELECT INTO, which creates ToTable in ToBase with the source's columns. With NoData,
    ''' WHERE 1 = 0 copies the structure without rows. Returns whatever ExecuteSQLRows returns for
    ''' that statement.
    ''' </summary>
    Public Function SQLCopierTable(ByVal Serveur As String, ByVal Base As String, ByVal Table As String, ByVal ToBase As String, ByVal ToTable As String, ByVal NoData As Boolean) As Integer
        Dim Chaine As String
        Dim Retour As Integer = 0
        Chaine = "SELECT * INTO [" & ToBase & "].dbo.[" & ToTable & "] FROM [" & Base & "].dbo.[" & Table & "]"
        If NoData Then
            Chaine &= " WHERE 1 = 0;"
        Else
            Chaine &= ";"
        End If
        Retour += Me.ExecuteSQLRows(Serveur, Base, Chaine)
        Return Retour
    End Function
    ''' <summary>
    ''' Returns -1 on success and 0 on failure. A failure is also reported in a critical message box
    ''' rather than rethrown.
    ''' </summary>
    Public Function OpenConnection(ByVal ConnexionString As String) As Integer
        Try

            MyConnexion.ConnectionString = ConnexionString
            MyConnexion.Open()
            Return -1
        Catch ex As Exception
            MsgBox(ex.Message.ToString, MsgBoxStyle.Critical, "Erreur à la connexion")
            Return 0
        End Try
    End Function
    Public Sub CloseConnexion()
        MyConnexion.Close()
    End Sub
    ''' <summary>
    ''' Broadcasts for visible SQL Server instances. Each entry is server or server\instance, then
    ''' IsClustered and Version, separated by pipes. A default instance has an empty InstanceName
    ''' and so no backslash.
    ''' </summary>
    Public Function GetSQLInstances() As List(Of String)
        Dim retour As New List(Of String)
        'Retourne les bases dans une list 
        Dim table As DataTable
        Dim dtSources As SqlDataSourceEnumerator = SqlDataSourceEnumerator.Instance
        Dim drSource As DataRow

        table = dtSources.GetDataSources

        For Each drSource In table.Rows
            ' Récupère le nom du serveur  et le names du SGBD  
            retour.Add(drSource(0).ToString & If(drSource(1).ToString = "", "", "\" & drSource(1).ToString) & "|" & drSource(2).ToString & "|" & drSource(3).ToString)
        Next
        Return retour
    End Function

    ''' <summary>
    ''' Wraps each item in brackets, joins them with sep, and drops the first character. For example
    ''' A and B with a comma give ,[A],[B], which becomes [A],[B]. An empty list gives an empty
    ''' string. Only one character is dropped, so a longer separator leaves part of itself at the
    ''' front.
    ''' </summary>
    Public Function ListToString(ByVal t As List(Of String), ByVal sep As String) As String
        'Retourne une cascade a partir d'un liste
        Dim RCascade As String = ""
        For Each c As String In t
            RCascade = RCascade & sep & "[" & c & "]"
        Next
        RCascade = Mid(RCascade, 2)
        Return RCascade

    End Function

    ''' <summary>
    ''' object_id with type TR is Null when no trigger of that name exists in the given database.
    ''' The batch returns a single ok or nok value, read from the first cell of the first table.
    ''' </summary>
    Public Function TriggerSQL_Present(ByVal ServeurSQL As String, ByVal Labase As String, ByVal NomTrigger As String) As Boolean
        Dim MaChaine As String
        Dim MyDS As DataSet
        MaChaine = "declare @retour varchar(3)"
        MaChaine &= vbNewLine & "if object_id('[" & Labase & "].[dbo].[" & NomTrigger & "]','TR') IS NOT NULL set @retour = 'ok' else set @retour = 'nok'"
        MaChaine &= vbNewLine & "select @retour;"
        MyDS = GetDataSet(ServeurSQL, Labase, MaChaine)
        Return If(MyDS.Tables(0).Rows(0).Item(0).ToString = "ok", True, False)
    End Function
    ''' <summary>
    ''' Installs an AFTER DELETE trigger named after the table that records each deleted row's GUID
    ''' column, the table name and the UTC time in XXDELETE. CREATE TRIGGER is built as a batch of
    ''' its own, and it fails if a trigger of that name already exists.
    ''' </summary>
    Public Sub Creer_TriggerSQL_Deletion(ByVal ServeurSQL As String, ByVal Labase As String, ByVal Latable As String, ByVal ChampGuid As String)
        Dim MaChaine As String
        MaChaine = "CREATE TRIGGER " & Latable & "_DeletionTrigger"
        MaChaine &= vbNewLine & "ON " & Latable & " AFTER DELETE "
        MaChaine &= vbNewLine & "AS "
        MaChaine &= vbNewLine & "SET NOCOUNT ON "
        MaChaine &= vbNewLine & "BEGIN"
        MaChaine &= vbNewLine & "  INSERT INTO [XXDELETE] "
        MaChaine &= vbNewLine & "  ([UUGUID], [NOMTABLE], [LastEditDate])"
        MaChaine &= vbNewLine & "  SELECT [" & ChampGuid & "], '" & Latable & "',GETUTCDATE() FROM deleted"
        MaChaine &= vbNewLine & "END"
        ExecuteSQL(ServeurSQL, Labase, MaChaine, 1800)
    End Sub
    ''' <summary>
    ''' Keeps one XXUPDATE row per GUID and table: rows already tracked get a fresh UTC
    ''' LastEditDate, and untracked rows are inserted by the block below.
    ''' </summary>
    Public Sub Creer_TriggerSQL_Update(ByVal ServeurSQL As String, ByVal Labase As String, ByVal Latable As String, ByVal ChampGuid As String)
        Dim MaChaine As String
        '   idem pour Update
        MaChaine = "CREATE TRIGGER " & Latable & "_UpdateTrigger"
        MaChaine &= vbNewLine & "ON " & Latable & " AFTER UPDATE"
        MaChaine &= vbNewLine & "AS "
        MaChaine &= vbNewLine & "SET NOCOUNT ON "
        MaChaine &= vbNewLine & "UPDATE [XXUPDATE] SET [LastEditDate] = GETUTCDATE() FROM inserted WHERE inserted.[" & ChampGuid & "] = [XXUPDATE].[UUGUID] AND [XXUPDATE].[NOMTABLE] = '" & Latable & "' "
        ' The insert runs only for the changed rows that no tracking row matched in the UPDATE
        ' just above.
        MaChaine &= vbNewLine & "IF EXISTS (SELECT 1 FROM inserted WHERE NOT EXISTS (SELECT 1 FROM [XXUPDATE] WHERE [XXUPDATE].[UUGUID] = inserted.[" & ChampGuid & "] AND [XXUPDATE].[NOMTABLE] = '" & Latable & "')) "
        MaChaine &= vbNewLine & "BEGIN"
        MaChaine &= vbNewLine & "  INSERT INTO [XXUPDATE]"
        MaChaine &= vbNewLine & "  ([UUGUID], LastEditDate,[NOMTABLE])"
        MaChaine &= vbNewLine & "  SELECT [" & ChampGuid & "],GETUTCDATE(), '" & Latable & "' FROM inserted WHERE NOT EXISTS (SELECT 1 FROM [XXUPDATE] WHERE [XXUPDATE].[UUGUID] = inserted.[" & ChampGuid & "] AND [XXUPDATE].[NOMTABLE] = '" & Latable & "')"
        MaChaine &= vbNewLine & "END"
        ExecuteSQL(ServeurSQL, Labase, MaChaine, 1800)
    End Sub
End Class
