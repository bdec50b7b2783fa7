''' <summary>
''' The personal units of intake (LISTE_COMPRIME of the exam database, read by Lire_COMPRIME), opened
''' by ProduitPosologie's "..." beside its forms, which then takes the listed units. Enter in the box
''' adds the typed unit, Delete removes the selected one.
''' </summary>
Public Class FrmComprime
    Friend WithEvents Unites As New ListBox With {.Dock = DockStyle.Fill}
    Friend WithEvents Saisie As New TextBox With {.Dock = DockStyle.Top}

    Private Sub FrmComprime_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Controls.Add(Unites)
        Controls.Add(Saisie)
        ChargerUnites()
    End Sub

    Public Sub ChargerUnites()
        Unites.Items.Clear()
        If ExamDbName = "" Then Exit Sub
        For Each R As DataRow In Lire_COMPRIME().Rows
            Unites.Items.Add(R("Libelle").ToString)
        Next
    End Sub

    ''' <summary>Runs one statement with the unit as its parameter on the exam database, then lists the units again.</summary>
    Private Sub Executer(ByVal Sql As String, ByVal Libelle As String)
        Dim myProvider As String = "Provider=Microsoft.ACE.OLEDB.12.0;"
        If IntPtr.Size <> 8 Then myProvider = "Provider=Microsoft.Jet.OLEDB.4.0;"
        Dim DBCOEUR As New OleDbConnection(myProvider & "Data Source=" & ExamDbName & ";Jet OLEDB:Database Password=DB_PASSWORD;")
        ExecuterSQL(DBCOEUR, Sql, Libelle)
        DBCOEUR.Close()
        ChargerUnites()
    End Sub

    Private Sub Saisie_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Saisie.KeyDown
        If e.KeyCode <> Keys.Enter Or Trim(Saisie.Text) = "" Or ExamDbName = "" Then Exit Sub
        If Unites.FindStringExact(Trim(Saisie.Text)) < 0 Then Executer("INSERT INTO LISTE_COMPRIME (Libelle) VALUES (?);", Trim(Saisie.Text))
        Saisie.Text = ""
        e.SuppressKeyPress = True
    End Sub

    Private Sub Unites_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Unites.KeyDown
        If e.KeyCode = Keys.Delete And Unites.SelectedIndex >= 0 Then Executer("DELETE FROM LISTE_COMPRIME WHERE Libelle = ?;", Unites.SelectedItem)
    End Sub
End Class
