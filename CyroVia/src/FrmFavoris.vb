' Keeps a list of favourite drugs in CbFavoris, backed by the MEDICAMENT table on ConnexionOrdoDb.
' Ctrl+E adds a typed name with a first dosage, and Ctrl+S removes the selected one. Adding goes
' through an OleDbDataAdapter whose RowUpdated event calls OnRowUpdated, which reads the new
' autonumber and writes CIP13 and USER with a second statement.
Imports System.Data.OleDb
Public Class FrmFavoris

    ''' <summary>
    ''' Left-pads with zeros to four characters and keeps only the last four, so "1A" gives "001A"
    ''' and "12345" gives "2345".
    ''' </summary>
    Public Function HexaString(ByVal s As String) As String
        Dim t As String
        t = "0000" & s
        HexaString = Microsoft.VisualBasic.Right(t, 4)
    End Function

    Private Sub CbFavoris_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CbFavoris.KeyDown
        Dim LeSQL As String
        Dim LeNouveauFavori As String
        LeSQL = ""
        LeNouveauFavori = CbFavoris.Text

        If e.Control And e.KeyCode = Keys.E Then
            '
            '   ajout d'un élément de liste si tel est le cas
            If CbFavoris.SelectedItem Is Nothing Then
                Dim LaPosologie As String = InputBox("Posologie ", "Définir la première posologie")
                Dim LeCIP13 As String
                Dim LeCompteur As Long
                CbFavoris.Items.Add(LeNouveauFavori)
                LeCompteur = CbFavoris.Items.Count + 1
                ' This code, e.g. 10 items after the add giving 11, Hex "B" and "CIP000B", stays
                ' only in the DataSet row, since the insert does not send CIP13 and OnRowUpdated
                ' writes one built from the autonumber.
                LeCIP13 = "CIP" & HexaString(Hex(LeCompteur))
                Dim da As OleDbDataAdapter = New OleDbDataAdapter("SELECT * FROM MEDICAMENT ORDER BY Compteur", ConnexionOrdoDb)
                ' LIB, POSOLOGIE and BULK are sent by the insert; USER and CIP13 reach the database
                ' through the UPDATE in OnRowUpdated.
                da.InsertCommand = New OleDbCommand("INSERT INTO MEDICAMENT (LIB, POSOLOGIE, BULK) Values(?, ?, ?)", ConnexionOrdoDb)
                da.InsertCommand.CommandType = CommandType.Text
                da.InsertCommand.Parameters.Add("@LIB", OleDbType.Char, 100, "LIB")
                da.InsertCommand.Parameters.Add("@POSOLOGIE", OleDbType.Char, 255, "POSOLOGIE")
                da.InsertCommand.Parameters.Add("@BULK", OleDbType.Char, 255, "BULK")

                Dim ds As New DataSet()
                ' Filling gives the table MEDICAMENT's columns, which the new row below needs for
                ' USER, CIP13 and Compteur.
                da.Fill(ds, "Favoris")
                AddHandler da.RowUpdated, New OleDbRowUpdatedEventHandler(AddressOf OnRowUpdated)

                Dim r As DataRow = ds.Tables("Favoris").NewRow
                r.Item("LIB") = LeNouveauFavori
                r.Item("POSOLOGIE") = LaPosologie
                ' A positive PosoUsercpt takes precedence over UserBanqueMed, the same choice
                ' OnRowUpdated makes for the stored value.
                If PosoUsercpt > 0 Then
                    r.Item("USER") = PosoUsercpt
                Else
                    r.Item("USER") = UserBanqueMed
                End If

                r.Item("BULK") = ""
                r.Item("CIP13") = LeCIP13
                ds.Tables("Favoris").Rows.Add(r)
                AddHandler da.RowUpdated, New OleDbRowUpdatedEventHandler(AddressOf OnRowUpdated)
                ' Only the added row is in the Added state, so Update runs the insert for it alone
                ' and raises RowUpdated afterwards.
                da.Update(ds, "Favoris")
            End If
        End If
        '
        '   suppression d'un élément de liste si tel est le cas
        If e.Control And e.KeyCode = Keys.S Then
            If CbFavoris.SelectedItem Is Nothing Then

            Else
                ' The item leaves the list at once, and the delete matches LIB against the text in
                ' the box, escaped by pSQL.
                CbFavoris.Items.RemoveAt(CbFavoris.SelectedIndex)
                LeSQL = "DELETE FROM MEDICAMENT WHERE LIB = '" & pSQL(LeNouveauFavori) & "';"
                ConnexionOrdoDb_ExecuteSQL(LeSQL)
            End If
        End If
    End Sub


    Private Sub CbFavoris_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CbFavoris.SelectedIndexChanged


    End Sub

    Private Sub FrmFavoris_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
    Private Sub OnRowUpdated(ByVal sender As Object, ByVal args As OleDbRowUpdatedEventArgs)
        Dim newID As Long = 0
        ' @@IDENTITY returns the autonumber of the last insert on the same connection, which is
        ' why ConnexionOrdoDb is used again here.
        Dim IDCmd As OleDbCommand = New OleDbCommand("SELECT @@IDENTITY", ConnexionOrdoDb)

        'Retrieve the autonum generated for the Insert statement
        If (args.StatementType = StatementType.Insert) Then
            newID = CType(IDCmd.ExecuteScalar(), Long)
            'fill in the autonum field in the dataset
            args.Row("Compteur") = newID
            Dim NewCIP13 As String
            Dim LesSQLEle As String
            ' E.g. an autonumber of 26 gives Hex "1A" and the code "CIP001A".
            NewCIP13 = "CIP" & HexaString(Hex(newID))
            LesSQLEle = ""
            If PosoUsercpt > 0 Then
                LesSQLEle = "UPDATE MEDICAMENT SET CIP13 = '" & NewCIP13 & "', [USER] = " & PosoUsercpt.ToString & " WHERE COMPTEUR = " & newID & ";"
            Else
                LesSQLEle = "UPDATE MEDICAMENT SET CIP13 = '" & NewCIP13 & "', [USER] = " & UserBanqueMed.ToString & " WHERE COMPTEUR = " & newID & ";"
            End If

            ConnexionOrdoDb_ExecuteSQL(LesSQLEle)

        End If
    End Sub

End Class
