''' <summary>
''' Tableau SMR / ASMR d'un produit (base Vidal). RadVidalPrescrip remplit DataGridInfo avec la
''' table de GetProductSMR_ASMR_DataSet, y ajoute les colonnes de liens "Date SMR" (Date) et
''' "Date ASMR" (DateASMR), puis l'affiche en dialogue.
''' </summary>
Public Class FrmSMR_ASMR

    ''' <summary>
    ''' Un clic sur une date ouvre l'avis : l'adresse est dans la colonne cachée URLSMR ou URLASMR
    ''' de la même ligne.
    ''' </summary>
    Private Sub DataGridInfo_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridInfo.CellContentClick
        If e.RowIndex < 0 OrElse Not TypeOf DataGridInfo.Columns(e.ColumnIndex) Is DataGridViewLinkColumn Then Exit Sub
        Dim Ligne As DataRowView = DataGridInfo.Rows(e.RowIndex).DataBoundItem
        Dim Url As String = Ligne(If(DataGridInfo.Columns(e.ColumnIndex).DataPropertyName = "Date", "URLSMR", "URLASMR")).ToString
        If Url <> "" Then Process.Start(Url)
    End Sub
End Class
