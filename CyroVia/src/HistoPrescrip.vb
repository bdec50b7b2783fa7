''' <summary>
''' Shows prescription history from the PRESCRIP table for the current Numpa and UserBanqueMed
''' values. On load, a combo box is filled with one entry per prescription date, newest first.
''' Choosing an entry, or pressing the filter button with a date range, builds a query that
''' Charger_Historique runs and turns into a five-column grid.
''' </summary>
Public Class HistoPrescrip

    Private Sub HistoPrescrip_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The default filter range runs from 90 days ago up to today and is what
        ' FilterButton_Click uses until the user changes it.
        Dt1.Value = Today.AddDays(-90)
        Dt2.Value = Today

        DataGridHistoList.DataSource = Nothing
        DataGridHistoList.Refresh()


        ' Access text: one row per distinct DateP and ORDOCHRONIQUE pair, labelled as the date
        ' followed by a space and the ORDOCHRONIQUE value.
        Dim MySQL As String = "SELECT PRESCRIP.DateP & Space (1)  & PRESCRIP.ORDOCHRONIQUE " _
          & "AS INFO From PRESCRIP " _
          & "GROUP BY PRESCRIP.DateP, PRESCRIP.ORDOCHRONIQUE, PRESCRIP.NumPa, PRESCRIP.User " _
          & "HAVING (((PRESCRIP.NumPa)=" & Numpa.ToString & ") AND (PRESCRIP.User =" & UserBanqueMed.ToString & ")) ORDER BY PRESCRIP.DateP DESC;"

        If IsSQL Then
            ' SQL Server text: style 103 renders DateP as dd/mm/yyyy, which is exactly 10
            ' characters, and User is bracketed as a reserved word.
            MySQL = "SELECT CONVERT(varchar,DateP,103) AS INFO From PRESCRIP " _
              & "GROUP BY DateP, ORDOCHRONIQUE, NumPa, [User] " _
              & "HAVING (((NumPa)=" & Numpa.ToString & ") AND ([User] =" & UserBanqueMed.ToString & ")) ORDER BY DateP DESC;"
        End If

        Dim Table As DataTable = Liste_Historique(MySQL)

        CbHisto.DataSource = Table
        CbHisto.DisplayMember = "INFO"
        CbHisto.Refresh()

    End Sub

    Private Sub CbHisto_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CbHisto.SelectedIndexChanged
        If CbHisto.SelectedItem Is Nothing = False Then

            Dim tablocal As DataTable = CbHisto.DataSource
            ' SelectedIndex maps straight to a table row because the combo box is bound to this
            ' DataTable.
            Dim ItemRow As DataRow = tablocal.Rows(CbHisto.SelectedIndex)
            Dim MySQL As String = ""
            ' The first 10 characters of the label are the date part in both query variants; the
            ' conversion to Date follows the current culture.
            Dim D As Date = Microsoft.VisualBasic.Left(ItemRow("INFO"), 10)

            MySQL = "SELECT * FROM PRESCRIP WHERE DateP = " & DateSQL(D) & " AND [USER] = " & UserBanqueMed.ToString _
                & " AND Numpa = " & Numpa.ToString & " ORDER BY COMPTEUR;"

            Charger_Historique(MySQL)

        End If
    End Sub

    Public Sub Charger_Historique(ByVal MySQL As String)

        ' lecture 
        Dim disp As String
        Dim produit As String
        Dim datedeb As String
        Dim Ver As String
        Dim Indication As String
        Dim Table As DataTable = Lire_PRESCRIP_SQL(MySQL)

        ' Display-only table; columns added by name alone are typed as String.
        Dim Table2 As New DataTable

        ' The grid is hidden while it is rebuilt and shown again after binding.
        DataGridHistoList.Visible = False
        Table2.Columns.Add("Date")
        Table2.Columns.Add("Produit")
        Table2.Columns.Add("Posologie")
        Table2.Columns.Add("INDICATION")
        Table2.Columns.Add("Ver. BdM")

        '  remplissage de la table
        For Each row In Table.Rows

            produit = row("MED").ToString
            disp = row("POSOTEXTE").ToString
            ' Taking the left 10 characters keeps only the date part of the DateP text and drops
            ' any time portion.
            datedeb = Microsoft.VisualBasic.Left(row("DateP").ToString, 10)
            Indication = row("INDICATION").ToString
            Ver = row("VERSION").ToString

            Dim datefin As String = Microsoft.VisualBasic.Left(row("DateF").ToString, 10)

            Table2.Rows.Add(datedeb, produit, disp, Indication, Ver)

        Next row

        ' Clearing removes the columns generated by the previous binding before the new table is
        ' bound; column 0 is Date.
        DataGridHistoList.Columns.Clear()
        DataGridHistoList.DataSource = Table2
        DataGridHistoList.RowHeadersVisible = False
        DataGridHistoList.Columns(0).Width = 80

        DataGridHistoList.Visible = True
        DataGridHistoList.Refresh()
    End Sub

    Private Sub FilterButton_Click(sender As Object, e As EventArgs) Handles FilterButton.Click
        ' Both ends of the range pass through DateSQL as short date strings, so the query covers
        ' Dt1 through Dt2 for the same user and Numpa, ordered by COMPTEUR.
        Dim MySQL As String = "SELECT * FROM PRESCRIP WHERE DateP BETWEEN " & DateSQL(Dt1.Value.ToShortDateString) & " AND " _
            & DateSQL(Dt2.Value.ToShortDateString) & " AND [USER] = " _
            & UserBanqueMed.ToString & " AND Numpa = " & Numpa.ToString & " ORDER BY COMPTEUR;"

        Charger_Historique(MySQL)
    End Sub
End Class
