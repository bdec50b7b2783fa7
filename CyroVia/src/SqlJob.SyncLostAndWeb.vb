' Finds rows in the local DOCUMENTS, CONSULTATION, RESULTAT and DIAGPOMR tables whose UCOMPTEUR is
' missing from the same table on the master server. Each such row is queued in the local XXINSERT
' table with its table name and a UTC timestamp. The four checks run one after another on the
' calling thread, which pumps messages between steps so the list box and progress bar repaint.
' Start and end are recorded in the SynchroDB event log.
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports ADODB
Imports System

Partial Public Class SqlJob
    ''' <summary>
    ''' Returns, as text, the sum of the values ExecuteSQLRows gave back for the four inserts. The
    ''' SQL runs against ServeurLocal, and the master tables are reached through a four-part name,
    ''' so the local server must be able to resolve ServeurMaitre under that name.
    ''' </summary>
    Public Function SynchroJob_VerifLost(ByVal ServeurLocal As String, ByVal ServeurMaitre As String, ByVal LaBase As String, ByVal PathDocLocal As String, ByVal PathNumeriqueLocal As String, ByVal PathDocServeur As String, ByVal PathNumeriqueServeur As String, ByVal LSynchro As ListBox, ByVal ComptaLocal As String, ByVal SesamLocal As String, ByVal ProgBar As System.Windows.Forms.ProgressBar, ByVal ProgressSynchro As System.Windows.Forms.ProgressBar) As String
        Dim SQLBaseServeurMaitre As String, SQLBaseServeurLocal As String
        Dim SQL_String As String
        Dim JournalSynchro As New Diagnostics.EventLog
        Dim CountRowAll As Integer = 0

        ' With ServeurMaitre "SRV1" and LaBase "BASE", this gives "[SRV1].[BASE].[dbo].", and a
        ' bracketed table name is appended to it, such as "[DOCUMENTS]".
        SQLBaseServeurMaitre = "[" & ServeurMaitre & "].[" & LaBase & "].[dbo]."
        SQLBaseServeurLocal = "[" & ServeurLocal & "].[" & LaBase & "].[dbo]."

        ' Source and Log must be set before WriteEntry, which writes under this source.
        JournalSynchro.Source = "SynchroDB"
        JournalSynchro.Log = "SynchroDB"
        JournalSynchro.WriteEntry("Vérif SynchroDB: " & DateTime.Now.ToString(), EventLogEntryType.Information)

        '------- Verif par GUID

        LSynchro.Items.Add("---->Verif GUID DOCUMENTS: " & Date.Now.ToString)
        ' DoEvents before and after the progress change lets the UI repaint, because the blocking
        ' SQL call that follows holds the thread.
        Application.DoEvents()
        ProgressSynchro.Value = 30
        Application.DoEvents()
        ' Unqualified table names resolve in LaBase on the local server, so only local rows
        ' unknown to the master are queued. The literal 'DOCUMENTS' tags which table each queued
        ' UCOMPTEUR came from.
        SQL_String = "INSERT INTO [XXINSERT] (UUGUID,NOMTABLE,LASTEDITDATE)"
        SQL_String = SQL_String & vbCrLf & " SELECT [UCOMPTEUR],'DOCUMENTS',GETUTCDATE() FROM DOCUMENTS "
        SQL_String = SQL_String & vbCrLf & " WHERE UCOMPTEUR NOT IN (SELECT UCOMPTEUR FROM " & SQLBaseServeurMaitre & "[DOCUMENTS]);"
        CountRowAll = ExecuteSQLRows(ServeurLocal, LaBase, SQL_String)

        LSynchro.Items.Add("---->Verif GUID CONSULTATIONS: " & Date.Now.ToString)
        Application.DoEvents()
        ProgressSynchro.Value = 50
        Application.DoEvents()
        SQL_String = "INSERT INTO [XXINSERT] (UUGUID,NOMTABLE,LASTEDITDATE)"
        SQL_String = SQL_String & vbCrLf & " SELECT [UCOMPTEUR],'CONSULTATION',GETUTCDATE() FROM CONSULTATION "
        SQL_String = SQL_String & vbCrLf & " WHERE UCOMPTEUR NOT IN (SELECT UCOMPTEUR FROM " & SQLBaseServeurMaitre & "[CONSULTATION]);"
        ' Each check adds its result to the running total instead of replacing it.
        CountRowAll = ExecuteSQLRows(ServeurLocal, LaBase, SQL_String) + CountRowAll

        LSynchro.Items.Add("---->Verif GUID RESULTATS: " & Date.Now.ToString)
        Application.DoEvents()
        ProgressSynchro.Value = 50
        Application.DoEvents()
        SQL_String = "INSERT INTO [XXINSERT] (UUGUID,NOMTABLE,LASTEDITDATE)"
        SQL_String = SQL_String & vbCrLf & " SELECT [UCOMPTEUR],'RESULTAT',GETUTCDATE() FROM RESULTAT "
        SQL_String = SQL_String & vbCrLf & " WHERE UCOMPTEUR NOT IN (SELECT UCOMPTEUR FROM " & SQLBaseServeurMaitre & "[RESULTAT]);"
        CountRowAll = ExecuteSQLRows(ServeurLocal, LaBase, SQL_String) + CountRowAll

        LSynchro.Items.Add("---->Verif GUID DIAGPOMR: " & Date.Now.ToString)
        Application.DoEvents()
        ProgressSynchro.Value = 80
        Application.DoEvents()
        SQL_String = "INSERT INTO [XXINSERT] (UUGUID,NOMTABLE,LASTEDITDATE)"
        SQL_String = SQL_String & vbCrLf & " SELECT [UCOMPTEUR],'DIAGPOMR',GETUTCDATE() FROM DIAGPOMR "
        SQL_String = SQL_String & vbCrLf & " WHERE UCOMPTEUR NOT IN (SELECT UCOMPTEUR FROM " & SQLBaseServeurMaitre & "[DIAGPOMR]);"
        CountRowAll = ExecuteSQLRows(ServeurLocal, LaBase, SQL_String) + CountRowAll

        LSynchro.Items.Add("Fin Vérif SynchroDB : (" & CountRowAll.ToString() & " events ajoutés) " & Date.Now.ToString)
        JournalSynchro.WriteEntry("Fin Vérif SynchroDB : (" & CountRowAll.ToString() & " events ajoutés) " & DateTime.Now.ToString(), EventLogEntryType.Information)
        JournalSynchro.Dispose()
        ' Assigning to the function name sets the return value.
        SynchroJob_VerifLost = CStr(CountRowAll)
    End Function

    Public Sub GetFile2Web(IdCloud As String, IdDevice As String, Filename As String, ToFile As String)

    End Sub
    Public Sub Synchro2Web(IdCloud As String, IdDevice As String, ServeurSQL As String, LaBase As String, PathDocument As String, PathNumerique As String, CompressFile As Boolean)

    End Sub

End Class
