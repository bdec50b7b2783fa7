
''' <summary>
''' Dialog that edits the end date and indication of the current item CurItem, filled on load from
''' CurItem and from GblShLAP's indications for the product. Validating writes the edits back and
''' can copy the indication to every item in LesProduits. The product name link opens its
''' monographie in a browser window.
''' </summary>
Public Class ModifProduit

    Private Sub LinkNomProduit_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkNomProduit.LinkClicked
        Dim Url As String = GblShLAP.GetProductMonographie(CurItem.ProductId, CurItem.CIP13)
        ' An empty URL means there is no monographie, so no window opens.
        If Url.Length <> 0 Then
            Dim Formulaire As Form
            Dim CtrlNavigateurWeb As New System.Windows.Forms.WebBrowser
            Formulaire = New Form()
            Formulaire.Controls.Add(CtrlNavigateurWeb)
            CtrlNavigateurWeb.Dock = DockStyle.Fill
            CtrlNavigateurWeb.Navigate(Url)
            Formulaire.Text = LinkNomProduit.Text & " - [Monographie]"
            ' The window sits 100 pixels below LeRadVidalPrescrip and is 100 shorter and 100
            ' narrower.
            Formulaire.Top = LeRadVidalPrescrip.Top + 100
            Formulaire.Left = LeRadVidalPrescrip.Left
            Formulaire.Height = LeRadVidalPrescrip.Height - 100
            Formulaire.Width = LeRadVidalPrescrip.Width - 100
            Formulaire.ShowDialog()
            Formulaire.Close()
            Formulaire.Dispose()
        End If

    End Sub

    Private Sub ModifProduit_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        DT1.Value = CurItem.datefin
        CbIndication.Text = CurItem.Indications
        LinkNomProduit.Text = CurItem.NomProduit

        For Each har As String In GblShLAP.GetProductIndications(CurItem.ProductId, CurItem.CIP13)
            CbIndication.Items.Add(har)
        Next
    End Sub

    Private Sub BValid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BValid.Click
        CurItem.Indications = CbIndication.Text
        CurItem.datefin = DT1.Value
        ' Only the indication is copied to the other products; the end date changes on CurItem
        ' alone.
        If CheckIndicationTotal.Checked Then
            For Each ProduitPrescription As PrescriptionItem In LesProduits
                ProduitPrescription.Indications = CbIndication.Text
            Next
        End If
    End Sub
End Class
