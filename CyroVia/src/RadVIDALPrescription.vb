' Runs the prescription form's screen actions: stopping current treatments, keeping treatment
' templates in TRTTYPE, switching how product names are shown, opening side dialogs and flagging a
' cancelled prescription. The prescription being built is the list LesProduits, bound to
' PrescripView1.MedListBox; handlers that change it rebind the list box and most then call
' Verifier_OrdoEnCours. Picking a template in CbTrtType fills DataGridTrtType, whose hidden
' columns (Id, BULK, compteur, CIP13) are what BtTrtTypeApply reads back. Combo handlers do
' nothing while a combo's Tag is "INIT". For TRTTYPE rows, PosoUsercpt replaces UserBanqueMed as
' the owner whenever it is above zero.
Imports System.IO
Imports ADODB
Imports Telerik.WinControls.Enumerations

Partial Public Class RadVidalPrescrip
    Inherits Telerik.WinControls.UI.RadForm


    ''' <summary>
    ''' Makes two passes over DataGridEnCours. The first counts the rows ticked in column 5 so an
    ''' empty selection is refused before any dialog opens. The second sorts the ticked rows by
    ''' CHRONIQUE into comma-led lists, and nothing is written unless ArretProduit returns OK.
    ''' </summary>
    Private Sub BtArret_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtArret.Click
        Dim li, nbproduitarreter As Integer
        Dim listecompteur As String
        Dim listecompteurchrono As String
        Dim listecip As String
        nbproduitarreter = 0
        listecompteur = ""
        listecompteurchrono = ""
        listecip = ""
        For li = 0 To DataGridEnCours.Rows.Count - 1
            ' Column 5 holds the tick, and its value is read as a Boolean.
            If DataGridEnCours.Item(5, li).Value Then
                nbproduitarreter = nbproduitarreter + 1
            End If
        Next
        If nbproduitarreter = 0 Then
            MsgBox("Il convient de sélectionner les produits à arrêter au préalable !", MsgBoxStyle.Information, "Information")
            Exit Sub
        End If
        For li = 0 To DataGridEnCours.Rows.Count - 1
            If DataGridEnCours.Item(5, li).Value Then
                ' CHRONIQUE 0 marks a one-off line, which is kept but flagged as stopped. Any
                ' other value marks a chronic line, which is removed from both chronic tables.
                If CInt(DataGridEnCours.Item("CHRONIQUE", li).Value) = 0 Then
                    listecompteur = listecompteur & "," & DataGridEnCours.Item("Compteur", li).Value.ToString
                Else
                    listecompteurchrono = listecompteurchrono & "," & DataGridEnCours.Item("Compteur", li).Value.ToString
                    ' CIP values go into a text IN list, so each one is passed through pSQL and
                    ' wrapped in quotes.
                    listecip = listecip & ",'" & pSQL(DataGridEnCours.Item("CIP13", li).Value.ToString) & "'"
                End If
            End If
        Next


        Dim FormArret As ArretProduit
        Dim mysql As String

        FormArret = New ArretProduit
        If FormArret.ShowDialog = Windows.Forms.DialogResult.OK Then

            mysql = ""
            If listecompteur <> "" Then
                ' Mid(list, 2) drops the leading comma: ",12,15" becomes "12,15". The calendar
                ' date goes through ToShortDateString and CDate, so only the day part reaches
                ' DateSQL.
                mysql = "UPDATE PRESCRIP SET ARRET = 1, DateF = " & DateSQL(CDate(FormArret.RadCalendar1.SelectedDate.ToShortDateString)) & " WHERE Compteur in (" & Mid(listecompteur, 2) & ");"
                ConnexionBasePatient_ExecuteSQL(mysql)
            End If
            If listecompteurchrono <> "" Then
                mysql = "DELETE FROM ORDOCHRONIQUE WHERE Compteur in (" & Mid(listecompteurchrono, 2) & ");"
                ConnexionBasePatient_ExecuteSQL(mysql)
            End If
            If listecip <> "" Then
                ' Chronic rows are deleted only for the current patient Numpa.
                mysql = "DELETE FROM X_PAT_CHRONIQUE WHERE CIP in (" & Mid(listecip, 2) & ") AND NUMPA = " & Numpa.ToString & ";"
                ConnexionBasePatient_ExecuteSQL(mysql)
            End If
            ' Reloads the current treatments with "*". The CbIndication handler passes the chosen
            ' indication text instead.
            Charger_TrtEnCours("*")
            FormArret.Close()
        End If

    End Sub

    Private Sub DataGridPathoList_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs)

    End Sub

    Private Sub BtProfilPatho_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtProfilPatho.Click
        ' If showing the existing LeProfilPatho throws, a fresh ProfilPatho is created and shown
        ' instead.
        Try
            LeProfilPatho.ShowDialog()
        Catch ex As Exception
            LeProfilPatho = New ProfilPatho
            LeProfilPatho.ShowDialog()
        End Try

        LeProfilPatho.Close()

        ' The patient display and pathology list are reloaded first, so the check of LesProduits
        ' runs after the profile edits.
        Patient_Affiche()

        Charger_PathoList()

        Verifier_OrdoEnCours(LesProduits, False)
    End Sub

    Private Sub DataGridPathoList_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridPathoList.CellContentClick
        Try

        Catch ex As Exception

        End Try
    End Sub

    Private Sub DataGridPathoList_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridPathoList.CurrentCellChanged
        Try

        Catch ex As Exception

        End Try

    End Sub

    Private Sub DataGridPathoList_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles DataGridPathoList.DataError
        ' Setting ThrowException to False stops the grid from raising its default error for cells
        ' it cannot format or parse.
        e.ThrowException = False
    End Sub

    Private Sub DataGridPathoList_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridPathoList.RowEnter
        Try


        Catch ex As Exception

        End Try
    End Sub

    Private Sub EnLettre_ToggleStateChanged(ByVal sender As Object, ByVal args As Telerik.WinControls.UI.StateChangedEventArgs) Handles EnLettre.ToggleStateChanged
        ' Off dims the button to 0.2 opacity and On restores it to 1. The image and tooltip change
        ' with each state.
        If (EnLettre.ToggleState = ToggleState.Off) Then
            EnLettre.Opacity = 0.2
            EnLettre.Image = My.Resources.ResourceLAP.EnlettreOff
            EnLettre.ToolTipText = "Posologie en toute lettre inactif !"
        Else

            EnLettre.Image = My.Resources.ResourceLAP.EnlettreOn
            EnLettre.Opacity = 1
            EnLettre.ToolTipText = "Posologie en toute lettre actif !"
        End If
    End Sub

    ''' <summary>
    ''' Shows the current item under its presentation label: for "P" items NomProduit becomes
    ''' ProduitPresentation, and "D" items keep their name. The computed libelle is not applied
    ''' here.
    ''' </summary>
    Private Sub ModeSPECIAMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModeSPECIAMenuItem.Click
        Dim leItem As PrescriptionItem
        Dim libelle As String, libelleDB As String
        leItem = CurItem
        libelle = ""
        libelleDB = leItem.NomProduit
        Select Case leItem.DrugType
            Case "P"

                libelle = GblShLAP.GetProductDCI(leItem.ProductId, leItem.CIP13)
                leItem.NomProduit = leItem.ProduitPresentation
            Case "D"
                libelle = (leItem.NomProduit)
            Case Else
        End Select
        leItem = Nothing

        ' ItemsSource is cleared and then set again so the list box reads the changed names anew.
        PrescripView1.MedListBox.ItemsSource = Nothing
        PrescripView1.MedListBox.ItemsSource = LesProduits

    End Sub

    ''' <summary>
    ''' Shows the current item by its DCI. For "P" the value from GblShLAP.GetProductDCI is assigned
    ''' last, replacing the presentation set in the branch. "D" keeps its own name, and any other
    ''' DrugType gets an empty name because libelle stays "".
    ''' </summary>
    Private Sub ModeDCIMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModeDCIMenuItem.Click
        Dim leItem As PrescriptionItem
        Dim libelle As String, libelleDB As String

        leItem = CurItem
        libelle = ""
        libelleDB = leItem.NomProduit
        Select Case leItem.DrugType
            Case "P"
                libelle = GblShLAP.GetProductDCI(leItem.ProductId, leItem.CIP13)
                leItem.NomProduit = leItem.ProduitPresentation

            Case "D"
                libelle = (leItem.NomProduit)
            Case Else
        End Select
        leItem.NomProduit = libelle
        leItem = Nothing

        PrescripView1.MedListBox.ItemsSource = Nothing
        PrescripView1.MedListBox.ItemsSource = LesProduits

    End Sub


    Private Sub BtHistorique_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtHistorique.Click
        Dim HistoPresc As HistoPrescrip


        HistoPresc = New HistoPrescrip
        ' The history dialog is modal, and the form is closed and released once it returns.
        HistoPresc.ShowDialog()

        HistoPresc.Close()
        HistoPresc = Nothing


    End Sub

    Private Sub DT1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DT1.ValueChanged
        ' Keeps DateDeLaPrescription in step with the date picker.
        DateDeLaPrescription = DT1.Value
    End Sub

    Private Sub CbDoc_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CbDoc.SelectedIndexChanged
        Dim myrows As DataRow, datatablemodule As DataTable

        ' Tag "INIT" marks the combo as still being filled, so selection changes are ignored then.
        If CbDoc.Tag.ToString = "INIT" Then Exit Sub
        ' Sauvegarder le modele choisi

        If CbDoc.SelectedItem Is Nothing Then
            Exit Sub
        End If
        datatablemodule = CbDoc.DataSource
        ' The selected index is used as a row index into the DataTable behind the combo, so the
        ' items must keep the table's row order. For example, index 2 stores the Compteur of the
        ' third row in CurModele.
        myrows = datatablemodule.Rows.Item(CbDoc.SelectedIndex)
        CurModele = CInt(myrows("Compteur"))

    End Sub

    Private Sub CbChronique_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CbIndication.SelectedIndexChanged
        If CbIndication.Tag.ToString = "INIT" Then Exit Sub
        If CbIndication.SelectedItem Is Nothing Then Exit Sub
        ' Filters the current treatments by the chosen indication text.
        Charger_TrtEnCours(CbIndication.SelectedItem.ToString)
    End Sub

    Private Sub BtAffichage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAffichage.Click
        Dim profilform As FrmOptions
        profilform = New FrmOptions
        ' The options dialog is modal. Nothing is done afterwards when CustomLayout is set.
        profilform.ShowDialog()
        profilform.Close()
        If My.Settings.CustomLayout Then
        End If

    End Sub

    ''' <summary>
    ''' Loads the chosen template into DataGridTrtType. The Apply and Delete buttons are enabled
    ''' only while an item is selected.
    ''' </summary>
    Private Sub CbTrtType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CbTrtType.SelectedIndexChanged
        Dim table As DataTable
        Dim tabletemp As DataTable

        Dim libellecip13 As String
        Dim Id As Integer
        Dim posologie As String
        Dim mysql As String
        Dim oneBulk As String, oneCompteur As Long, libelle As String
        Dim oneRow As Object
        Dim onePosoTexte As String
        BtTrtTypeApply.Enabled = CbTrtType.SelectedItem IsNot Nothing
        BtTrtTypeDelete.Enabled = CbTrtType.SelectedItem IsNot Nothing

        If CbTrtType.SelectedItem Is Nothing Then
            Exit Sub
        End If
        ' Before reading, rows that have no CIP13 get it copied from CIP, for the same owner the
        ' template rows belong to. This means the loop below can rely on CIP13.
        mysql = "UPDATE TRTTYPE SET CIP13 = CIP WHERE CIP13 IS NULL  AND [USER] = " & UserBanqueMed.ToString & ";"
        If PosoUsercpt > 0 Then
            mysql = "UPDATE TRTTYPE SET CIP13 = CIP WHERE CIP13 IS NULL  AND [USER] = " & PosoUsercpt.ToString & ";"
        End If
        ConnexionOrdoDb_ExecuteSQL(mysql)
        table = Contenu_TrtType(CbTrtType.Text)
        tabletemp = New DataTable()

        ' The grid stays hidden while its source and columns are rebuilt, and is shown again at
        ' the end.
        DataGridTrtType.Visible = False
        tabletemp.Columns.Add("Id")
        tabletemp.Columns.Add("Nom")
        tabletemp.Columns.Add("Posologie")
        tabletemp.Columns.Add("BULK")
        tabletemp.Columns.Add("compteur")
        tabletemp.Columns.Add("CIP13")
        ' Pour Chaque produit, recuperer l'ID et le Libellé correspondants
        For Each oneRow In table.Rows
            libellecip13 = oneRow("CIP13").ToString
            Id = -1
            ' A CIP13 of the form "DCI" plus a number names a DCI: "DCI42" gives Id 42 through
            ' Mid(..., 4). Any other code is looked up with GblShLAP.GetProductId.
            If Microsoft.VisualBasic.Left(libellecip13, 3) = "DCI" Then
                Id = CInt(Mid(libellecip13, 4))
            Else
                Id = GblShLAP.GetProductId(libellecip13)
            End If
            ' Existe-t-il ?
            If Id <> -1 Then
                libelle = oneRow("MED").ToString
                onePosoTexte = oneRow("POSOTEXTE").ToString
                oneBulk = oneRow("BULK").ToString
                oneCompteur = CLng(oneRow("Compteur"))
                tabletemp.Rows.Add(Id, libelle, onePosoTexte, oneBulk, oneCompteur, libellecip13)
            End If
        Next
        DataGridTrtType.Columns.Clear()
        DataGridTrtType.DataSource = tabletemp
        DataGridTrtType.RowHeadersVisible = False
        ' Column order follows the Columns.Add calls above: only Nom and Posologie stay visible.
        ' Nom takes the grid width minus 300, and Posologie gets 280.
        DataGridTrtType.Columns(1).Width = DataGridTrtType.Width - 300
        DataGridTrtType.Columns(2).Width = 280
        DataGridTrtType.Columns(0).Visible = False
        DataGridTrtType.Columns(3).Visible = False
        DataGridTrtType.Columns(4).Visible = False
        DataGridTrtType.Columns(5).Visible = False
        DataGridTrtType.Visible = True
        DataGridTrtType.Refresh()
        DataGridTrtType.SelectAll()
    End Sub
    ''' <summary>
    ''' Goes through every row of DataGridTrtType, not only the selected ones. It sets the shared
    ''' fields ProductID, NomProduit, FormeGalenique, UnitID, Quand, Repas, Duree and UnitDosage for
    ''' each row in turn.
    ''' </summary>
    Private Sub BtTrtTypeApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtTrtTypeApply.Click

        For li As Integer = 0 To DataGridTrtType.Rows.Count - 1
            Dim DrugType As String = "P"
            Dim libellecip13 As String = DataGridTrtType.Item("CIP13", li).Value
            Dim IconsList As String = ""
            Dim alerteALD As Integer = 0
            ProductID = DataGridTrtType.Item("Id", li).Value
            NomProduit = DataGridTrtType.Item("Nom", li).Value

            Dim ProductFormeGaleniqueEtUnites As String
            If Microsoft.VisualBasic.Left(libellecip13, 3) = "DCI" Then
                ' Prise en compte du produit
                ProductFormeGaleniqueEtUnites = GblShLAP.GetDCIUnits(ProductID, False)
                ' A DCI has no icon data of its own, so six placeholder fields are supplied to
                ' keep Aicon(0) to Aicon(5) valid.
                IconsList = ";0;0;;;"
                ' Même chose pour le DCI (pas de forme galenique, il y a la DCI) 
                DrugType = "D"

            Else
                ProductFormeGaleniqueEtUnites = GblShLAP.GetProductUnits(ProductID, False, libellecip13)
                IconsList = GblShLAP.GetProductIDIcons(ProductID, libellecip13)
                DrugType = "P"
            End If
            Dim Arow() As String
            Dim Aicon() As String
            Dim AFormRow() As String
            ' Only the first line of the unit string is used. Its first field is the
            ' pharmaceutical form and its second is the unit id: "Comprimé;5" gives "Comprimé" and
            ' 5.
            Arow = ProductFormeGaleniqueEtUnites.Split(Chr(13))
            Aicon = IconsList.Split(";")
            AFormRow = Arow(0).Split(";")
            Dim Qte As Single = 0
            If Arow(0) <> "" Then
                FormeGalenique = AFormRow(0)
                Try
                    ' A second field that is missing or not numeric gives UnitID -1 instead of
                    ' stopping the loop.
                    UnitID = CInt(AFormRow(1))
                Catch ex As Exception
                    ' Renforcer le Systeme d'unitId qui peut arriver en erreur  
                    ' (Cas notamment des présentations avec formes galeniques injectables ---> Non traité par la loupe uniquement par les CIP13 !
                    UnitID = -1
                End Try
            Else
                UnitID = -1
                FormeGalenique = ""
            End If
            Dim strBulk, posologie As String
            strBulk = DataGridTrtType.Item("BULK", li).Value
            posologie = DataGridTrtType.Item("Posologie", li).Value
            ' An empty BULK means the template row has no posology yet. The posology dialog opens
            ' for it, and in this branch the row is saved to TRTTYPE but not added to LesProduits.
            If strBulk = "" Then 'Pas encore initialisé à partir d'un Trt Type
                Quand = "00000000"
                Repas = "000"
                Duree = "0000"
                ' Sauvegarde de la posologie en cours dans le libellé du traitement Type
                OrigineSelectionProduit = OrigineSelection.Origine_TrtType
                LinkNomduProduit.Text = NomProduit
                LireInfos()
                FPosologieProduit = New ProduitPosologie
                FPosologieProduit.LinkNomProduit.Text = NomProduit


                ' A stored palette location of (0,0) means none has been saved yet, so the dialog
                ' is centred instead.
                If PalettePosologieLocation.X = 0 And PalettePosologieLocation.Y = 0 Then
                    FPosologieProduit.StartPosition = FormStartPosition.CenterScreen
                Else
                    FPosologieProduit.StartPosition = FormStartPosition.Manual
                    FPosologieProduit.Location = PalettePosologieLocation
                End If
                FPosologieProduit.CheckALD.Checked = (alerteALD = 1)
                FPosologieProduit.CbIndication.Text = CbTrtType.Text
                FPosologieProduit.BValid.DialogResult = DialogResult.OK
                ' Cancelling leaves the whole method, so the rebinding and check at the end do not
                ' run for rows added earlier in the loop.
                If FPosologieProduit.ShowDialog <> Windows.Forms.DialogResult.OK Then
                    Exit Sub
                End If
                ' The dialog's result is read from the Tag of these two buttons, so the dialog
                ' must fill both Tags before it returns OK.
                posologie = BtTrtTypeApply.Tag.ToString
                strBulk = BtTrtTypeDelete.Tag.ToString
                libellecip13 = GblShLAP.GetProductCIP13(ProductID, libellecip13)
                ' Writes the new posology and BULK into the template row identified by its
                ' compteur.
                Dim SQL As Object = "UPDATE TRTTYPE SET POSOTEXTE = '" & pSQL(posologie) & "',[BULK]= '" & pSQL(strBulk) & "' WHERE COMPTEUR = " & DataGridTrtType.Item("Compteur", li).Value & ";"
                ConnexionOrdoDb_ExecuteSQL(SQL)
            Else

                Dim Achain() As String

                Dim duredefin As Date
                ' BULK is split on ";" as dose, Quand, Repas, Duree and UnitDosage, in that order,
                ' so at least five fields are needed.
                Achain = strBulk.Split(";")

                Quand = Achain(1)
                Repas = Achain(2)
                Duree = Achain(3)
                UnitDosage = Achain(4)


                ' A "~" in BULK makes CalculDoseJFull work the daily quantity out from the whole
                ' string. Otherwise only the first field goes to CalculDoseJ.
                If InStr(strBulk, "~") <> 0 Then
                    Qte = CalculDoseJFull(strBulk)
                Else
                    Qte = CalculDoseJ(Achain(0))
                End If
                ' The end date is computed from Duree counted from the date in DT1.
                duredefin = CalculFinTraitement(Duree, DT1.Value)
                Dim FoodAllergysList As String = GblShLAP.GetProductFoodInteractions(ProductID, False, libellecip13)
                Dim BMR As String = "0"
                ' BMR becomes "1" when the product has any food interaction.
                If FoodAllergysList <> "" Then
                    BMR = "1"
                End If
                Dim renouv As Integer = 0
                Dim libellemodele As String
                libellemodele = CbTrtType.Text
                ' The template name is stored as the item's label. Renewal count and ALD flag
                ' start at 0.
                LesProduits.Add(New PrescriptionItem(NomProduit, posologie, Aicon(0), Aicon(1), Aicon(2), Aicon(3), Aicon(4), Aicon(5), libellemodele, ProductID, 0, UnitID, Qte, strBulk, duredefin, DrugType, BMR, renouv, UnitDosage, alerteALD, libellecip13))

            End If

        Next
        ' Rebinds the list box and checks the whole prescription once all rows have been handled.
        PrescripView1.MedListBox.ItemsSource = LesProduits
        Verifier_OrdoEnCours(LesProduits, False)

    End Sub
    Private Sub BtTrtTypeDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtTrtTypeDelete.Click
        Dim mysql As String
        Dim table As DataTable
        ' Confirmer l'action
        If MsgBox("Confirmez-vous la suppression du Traitement Type <" & CbTrtType.Text & "> ?", vbQuestion + vbYesNo, "Suppression Traitement Type") = vbYes Then
            ' Deletes every row carrying this label, for the same owner whose rows CbTrtType
            ' shows. The combo is then reloaded from Liste_TrtType.
            mysql = "DELETE FROM TRTTYPE WHERE LIBELLE = '" & pSQL(CbTrtType.Text) & "' and [User] = " & UserBanqueMed.ToString & ";"
            If PosoUsercpt > 0 Then mysql = "DELETE FROM TRTTYPE WHERE LIBELLE = '" & pSQL(CbTrtType.Text) & "' and [User] = " & PosoUsercpt.ToString & ";"
            ConnexionOrdoDb_ExecuteSQL(mysql)

            table = Liste_TrtType()
            CbTrtType.DataSource = table
            CbTrtType.DisplayMember = "Libelle"
            CbTrtType.Refresh()

        End If

    End Sub

    ''' <summary>
    ''' Saves the current prescription as a template: one TRTTYPE row per item in LesProduits, under
    ''' the label typed or picked in FrmTrtType.
    ''' </summary>
    Private Sub DéfinirCommeTraitementTypeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DéfinirCommeTraitementTypeToolStripMenuItem.Click
        Dim table As DataTable
        Dim formTrtType As FrmTrtType
        Dim idx As Integer
        Dim mysql As String
        Dim dci As String
        Dim posologieEnToutelettre As String
        Dim libellecip13 As String
        Dim Labo As String
        Dim libelle As String
        Dim arettype As String
        Dim limedtype As String
        Dim arrdci As String()
        Dim theItem As PrescriptionItem
        If LesProduits.Count = 0 Then
            MsgBox("Cette prescription est vierge !" & vbNewLine & _
                   "Il convient de saisir les produits à associer au Traitement Type....", MsgBoxStyle.Information, "Aucun produit dans la prescription !")
            Exit Sub
        End If
        formTrtType = New FrmTrtType
        table = Liste_TrtType()
        formTrtType.CbIndication.DataSource = table
        formTrtType.CbIndication.DisplayMember = "Libelle"
        formTrtType.CbIndication.Refresh()
        ' SelectedIndex -1 leaves no label chosen, so the user types a new label or picks an
        ' existing one.
        formTrtType.CbIndication.SelectedIndex = -1
        If formTrtType.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Supprimer le TrtType existant !
            libelle = formTrtType.CbIndication.Text
            ' Existing rows with this label for the user the rows are written for are deleted
            ' before inserting, so saving again under that label does not add to the old rows.
            mysql = "DELETE FROM TRTTYPE WHERE LIBELLE ='" & pSQL(libelle) & "' AND [USER]=" & If(PosoUsercpt > 0, PosoUsercpt, UserBanqueMed).ToString & ";"
            ConnexionOrdoDb_ExecuteSQL(mysql)
            For idx = 0 To LesProduits.Count - 1
                theItem = LesProduits(idx)
                Labo = ""
                libellecip13 = ""
                dci = ""
                arettype = ""
                limedtype = ""
                Select Case theItem.DrugType
                    Case "P"
                        Labo = GblShLAP.GetProductCOMPANY(theItem.ProductId, theItem.CIP13)
                        libellecip13 = GblShLAP.GetProductCIP13(theItem.ProductId, theItem.CIP13)
                        dci = GblShLAP.GetProductDCI(theItem.ProductId, theItem.CIP13)
                        arettype = GblShLAP.GetProductATC(theItem.ProductId, theItem.CIP13)
                        limedtype = theItem.ProduitPresentation
                    Case "D"
                        Labo = ""
                        ' "DCI" plus the ProductId is the same code CbTrtType_SelectedIndexChanged
                        ' reads back: ProductId 42 is stored as "DCI42".
                        libellecip13 = "DCI" & theItem.ProductId.ToString
                        dci = theItem.NomProduit
                        arettype = GblShLAP.GetDCIATC(theItem.ProductId)
                        limedtype = theItem.NomProduit
                        If My.Settings.DCIPlusNomCommercial Then
                        Else
                        End If
                    Case Else
                End Select
                ' Only the first ";" field of the ATC value is stored. An item of another DrugType
                ' keeps "", which gives an empty ATC.
                arrdci = arettype.Split(";")
                posologieEnToutelettre = theItem.Posologie

                ' Items whose toxique flag is "1" have their posology stored in words, through
                ' PosologieEnLettre.
                If theItem.toxique = "1" Then
                    posologieEnToutelettre = PosologieEnLettre(theItem.Posologie)
                End If
                mysql = "INSERT INTO TRTTYPE (Libelle,ATC,CIP13,MED,POSOTEXTE,DCI,LABO,[BULK],[USER]) VALUES ("
                mysql = mysql & "'" & pSQL(libelle) & "','" & pSQL(arrdci(0)) & "','" & pSQL(libellecip13) & "','" & pSQL(limedtype) & "','" & pSQL(posologieEnToutelettre) & "','" & pSQL(dci) & "','" & pSQL(Labo) & "','" & pSQL(theItem.bulk) & "'," & UserBanqueMed.ToString & ");"
                ' The insert is rebuilt with PosoUsercpt as owner when it is set, matching the
                ' owner used in the delete above.
                If PosoUsercpt > 0 Then
                    mysql = "INSERT INTO TRTTYPE (Libelle,ATC,CIP13,MED,POSOTEXTE,DCI,LABO,[BULK],[USER]) VALUES ("
                    mysql = mysql & "'" & pSQL(libelle) & "','" & pSQL(arrdci(0)) & "','" & pSQL(libellecip13) & "','" & pSQL(limedtype) & "','" & pSQL(posologieEnToutelettre) & "','" & pSQL(dci) & "','" & pSQL(Labo) & "','" & pSQL(theItem.bulk) & "'," & PosoUsercpt.ToString & ");"

                End If
                ConnexionOrdoDb_ExecuteSQL(mysql)
                theItem = Nothing

            Next
            ' The combo is reloaded so the new or replaced label appears.
            table = Liste_TrtType()
            CbTrtType.DataSource = table
            CbTrtType.DisplayMember = "Libelle"
            CbTrtType.Refresh()

        End If
    End Sub


    Private Sub BtFavoris_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtFavoris.Click

        Dim form As FrmFavoris
        Dim lafavori As Object

        form = New FrmFavoris
        With form

            ' Each combo item is late-bound, and the first column of its row is copied into the
            ' dialog. Charger_Favoris then reloads the favourites after the dialog closes.
            For Each lafavori In CbFavoris.Items
                .CbFavoris.Items.Add(lafavori.row.item(0))

            Next
            .ShowDialog()
            .Close()
        End With
        Charger_Favoris()
    End Sub

    Private Sub BtAnnulePrescription_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAnnulePrescription.Click
        'Sauvegarder dans le répertoire de l'application un fichier prescriptionlapannule.txt
        'Afin de bien indiquer l'annulation aux différents composants
        Dim FileName As String = Application.StartupPath & "\prescriptionlapannule.txt"
        Dim MyEncoding As Text.Encoding
        ' Code page 1252 is used, and passing False to StreamWriter overwrites any earlier file
        ' rather than appending.
        MyEncoding = System.Text.Encoding.GetEncoding(1252)

        Using writer As New StreamWriter(FileName, False, MyEncoding)
            writer.Write("ANNULE")
        End Using

        Close()
    End Sub

    Private Sub LabelCout_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LabelCout.DoubleClick

        Dim NomFichier As String
        NomFichier = GblShLAP.CheminLocal() & "\cout.htm"
        ' The cost page opens only if cout.htm exists in the GblShLAP.CheminLocal() folder and the
        ' prescription has at least one item.
        If File.Exists(NomFichier) And LesProduits.Count <> 0 Then
            Dim MyBrowser As New System.Windows.Forms.WebBrowser
            Dim Hauteur, Largeur, Gauche, Haut As Integer
            Dim FormCout As New Form

            FormCout.Controls.Add(MyBrowser)
            MyBrowser.Dock = DockStyle.Fill
            MyBrowser.Navigate(NomFichier)
            FormCout.Text = "Coût du Traitement"
            FormCout.Top = Me.Top
            FormCout.Left = Me.Left
            FormCout.Height = Me.Height
            ' Width / 2 is a floating division that is converted back to Integer with
            ' round-half-to-even, so a width of 1001 gives 500.
            FormCout.Width = Me.Width / 2
            ' Show is not modal, so the cost window stays open beside this form, matching its top,
            ' left and height.
            FormCout.Show()


        End If
    End Sub

    Private Sub OptDCI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptDCI.Click

    End Sub
End Class
