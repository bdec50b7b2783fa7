''' <summary>
''' Shows each prescription line of LesProduits with a checkbox for naming it by its DCI, and on
''' validation rewrites each line's NomProduit from those choices. The load handler binds a
''' DataTable to DataGridEnCours, and a cell click flips a checkbox. BValid_Click reads the same
''' table back through the grid's DataSource.
''' </summary>
Public Class FrmDCI
    Private Sub FrmDCI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim nbrEffet As Integer
        CheckDCINomCommercial.Checked = My.Settings.DCIPlusNomCommercial

        Dim data As New DataTable
        data.Columns.Add("DCI", GetType(Boolean))
        data.Columns.Add("Produit")
        data.Columns.Add("Posologie")
        ' DataTable row i stands for LesProduits item i; BValid_Click reads the DCI choices back by
        ' that index.
        For nbrEffet = 0 To LesProduits.Count - 1
            Dim presc As PrescriptionItem = LesProduits.Item(nbrEffet)
            Dim leCIP13, LeNomDU, LaPoso, LaPrese As String
            leCIP13 = ""
            LeNomDU = ""
            LaPrese = ""
            LaPoso = presc.Posologie
            Dim row As DataRow = data.NewRow
            ' A line of a type other than "P" or "D" keeps an empty Produit, and its DCI value is
            ' left unset.
            Select Case presc.DrugType

                Case "P"
                    leCIP13 = GblShLAP.GetProductCIP13(presc.ProductId, presc.CIP13)
                    LeNomDU = GblShLAP.GetProductDCI(presc.ProductId, presc.CIP13)
                    LaPrese = presc.ProduitPresentation
                    ' Pre-checked when the product's current name already equals the DCI returned
                    ' by GetProductDCI.
                    row("DCI") = presc.NomProduit = LeNomDU
                Case "D"
                    leCIP13 = "DCI" & presc.ProductId.ToString
                    LaPrese = presc.NomProduit
                    row("DCI") = True
            End Select


            row("Produit") = LaPrese

            row("Posologie") = LaPoso

            data.Rows.Add(row)
        Next
        ' Clearing the columns lets the binding rebuild them from the table, so index 1 is Produit
        ' and index 2 is Posologie, which the widths below rely on.
        DataGridEnCours.Columns.Clear()
        DataGridEnCours.DataSource = data

        DataGridEnCours.Columns(1).Width = 350
        DataGridEnCours.Columns(2).Width = 450

        DataGridEnCours.Refresh()

    End Sub

    Private Sub DataGridEnCours_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridEnCours.CellContentClick

        ' Header clicks have RowIndex -1 and are skipped, and the flipped value lands in the bound
        ' DataTable row.
        If e.ColumnIndex = 0 AndAlso e.RowIndex >= 0 Then
            If DataGridEnCours.Rows(e.RowIndex).Cells("DCI").Value Then
                DataGridEnCours.Rows(e.RowIndex).Cells("DCI").Value = False
            Else
                DataGridEnCours.Rows(e.RowIndex).Cells("DCI").Value = True
            End If
        End If

    End Sub

    Private Sub BValid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BValid.Click
        Dim nbrEffet As Integer
        For nbrEffet = 0 To LesProduits.Count - 1
            Dim presc As PrescriptionItem = LesProduits.Item(nbrEffet)
            Dim LeNomDCI, LeNomComp As String
            Dim LeNomCompSDCI As Boolean
            LeNomDCI = ""
            LeNomComp = presc.NomProduit
            LeNomCompSDCI = CType(DataGridEnCours.DataSource, DataTable).Rows(nbrEffet)("DCI")

            Select Case presc.DrugType
                Case "P"
                    LeNomDCI = GblShLAP.GetProductDCI(presc.ProductId, presc.CIP13)
                    ' An unchecked product line ends up with its presentation as its name. A
                    ' checked one takes its DCI instead, or the presentation again when
                    ' GetProductDCI returns an empty string.
                    presc.NomProduit = presc.ProduitPresentation
                    If LeNomDCI = "" Then
                        LeNomDCI = presc.NomProduit
                    End If

                Case "D"
                    ' A DCI line keeps its name whether it is checked or not.
                    LeNomDCI = presc.NomProduit
            End Select
            If LeNomCompSDCI Then
                presc.NomProduit = LeNomDCI
            End If

        Next

    End Sub
End Class
