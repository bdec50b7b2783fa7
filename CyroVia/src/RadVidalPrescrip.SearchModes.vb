' Holds the medicine-search modes of the prescription form and the product context menu. Typing
' three or more characters in the molecule, ATC or indication boxes fills a side grid; picking a
' row, classification tree node or keyboard Enter hands a key and a mode string to
' Charger_MedListDataSet. ChargerMenuProduit builds the menu from the product key stored in
' ContextMenuProduit.Tag, and its entries lead to PrescriptionAnterieure, TraiterPosologieAncienne
' or the equivalent and generic lists. The equivalents and generics routines share DataGridMedList
' and both add an image column after the bound columns.
Imports Telerik.WinControls.UI
Imports ADODB

Partial Public Class RadVidalPrescrip
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' Records the current product as an earlier treatment for the patient's history. It asks for a
    ''' start date, posology and mention in a ProduitPosologie dialog, writes one PRESCRIP row,
    ''' optionally replaces the patient's ORDOCHRONIQUE row for the same CIP13, then reloads the
    ''' current treatments.
    ''' </summary>
    Sub PrescriptionAnterieure()

        Dim Produit As ProduitPosologie
        Dim Je As String = "0"

        Dim LePaDIN As String
        Dim strCHRONIQUE As String = ""
        Dim aATC() As String

        Dim strATC As String
        Dim DCI As String
        Dim sLabo As String = ""
        DCI = NomProduit
        ' Default lookup key is "DCI" followed by the product id; it is replaced below when a
        ' speciality rather than a DCI is being prescribed.
        LePaDIN = "DCI" & Gbl_Module.ProductID.ToString
        strATC = ""
        OrigineSelectionProduit = OrigineSelection.Origine_ProfilTherapeutique

        Produit = New ProduitPosologie
        Produit.Text = NomProduit & " - Posologie du traitement antérieur"
        Produit.GroupPAnterieure.Visible = True
        Produit.LinkNomProduit.Text = NomProduit

        Produit.StartPosition = FormStartPosition.CenterScreen
        Produit.BValid.DialogResult = DialogResult.OK
        If Produit.ShowDialog = System.Windows.Forms.DialogResult.OK Then

            Dim DT1 As Date = Produit.DT1.Value
            Dim DT2 As Date
            Dim sPOSO As String = Produit.txPosologie.Text
            ' Opt4.Tag may never have been set, so it defaults to "1" before being used as the
            ' first field of strLIBELLE.
            If Produit.Opt4.Tag Is Nothing Then Produit.Opt4.Tag = "1"
            Dim sMEN As String = Produit.CbMention.Text
            ' Packs the timing fields into one semicolon string, e.g. Tag "1", Quand "00000000",
            ' Repas "000", Duree "0000" give "1;00000000;000;0000;".
            Dim strLIBELLE As String = Produit.Opt4.Tag.ToString & ";" & Quand & ";" & Repas & ";" & Duree & ";"
            Dim aLIBELLE As Integer

            ' End date is derived from the stored duration and the chosen start date.
            DT2 = CalculFinTraitement(Duree, DT1)
            Dim mm As String
            Dim SMINUTES As String

            mm = ""

            ' Hour and minute are not zero-padded, so 9:05 becomes "9:5" before conversion.
            Dim Heure As String = Hour(TimeOfDay).ToString & ":" & Minute(TimeOfDay).ToString
            SMINUTES = HeureToMinutes(Heure)

            ' Si on est en recherche DCI pas de CIP à rajouter
            If RechercheDCI = False Then
                ' On the BCB base the lookups use the BCBCIP13 key instead of the "DCI…" key.
                ' LePaDIN is overwritten with the CIP13 on the next lines, so the ATC lookup that
                ' follows uses the CIP13, not the original key.
                If LaBaseHAS = BaseHAS.BaseBCB Then LePaDIN = BCBCIP13
                sLabo = GblShLAP.GetProductCOMPANY(ProductID, LePaDIN)
                DCI = GblShLAP.GetProductDCI(ProductID, LePaDIN)
                LePaDIN = GblShLAP.GetProductCIP13(ProductID, LePaDIN)
                strATC = GblShLAP.GetProductATC(ProductID, LePaDIN)
            Else
                ' DCI searches only fetch the ATC string; LePaDIN stays "DCI…", sLabo stays empty
                ' and DCI keeps the product name.
                strATC = GblShLAP.GetDCIATC(ProductID)
            End If

            Dim BULK As Integer = 0  ' conducteur

            ' Split always yields at least one element, so aATC(0) exists even when strATC is
            ' empty; only that first ATC code is stored.
            aATC = strATC.Split(";")
            aLIBELLE = 0
            ' aLIBELLE is written to the chronique column and also decides whether the
            ' ORDOCHRONIQUE row is rewritten below.
            If Produit.CheckChronique.Checked = True Then aLIBELLE = 1

            ' Values map to columns by position: strCHRONIQUE goes to ORDOCHRONIQUE, SMINUTES to
            ' MINUTES, the local BULK (0) to OUVERTE, UseridNat to IDNAT, strLIBELLE to [BULK],
            ' UserBanqueMed to [USER], aLIBELLE to chronique and Arret is 0. Text values pass
            ' through pSQL while numeric values are concatenated as is.
            mm = "INSERT INTO PRESCRIP (Version,Numpa,DateP,DateF,ALD,INDICATION, ATC, CIP13,MED,POSOTEXTE,DCI,LABO,ORDOCHRONIQUE,MINUTES,OUVERTE,IDNAT,[BULK],[USER],chronique,Arret) VALUES " &
                                      "('" & pSQL(VersionBanqueVidal) & "'," & Numpa.ToString() & "," & DateSQL(DT1) & "," & DateSQL(DT2) & "," & Je & ",'" & pSQL(sMEN) & "','" & pSQL(aATC(0)) & "','" & pSQL(LePaDIN) & "','" & pSQL(Gbl_Module.NomProduit) & "','" & pSQL(sPOSO) & "','" & pSQL(DCI) & "','" & pSQL(sLabo) & "','" & pSQL(strCHRONIQUE) & "'," & SMINUTES & "," & BULK.ToString & ",'" & pSQL(UseridNat) & "','" & pSQL(strLIBELLE) & "'," & UserBanqueMed.ToString & "," & aLIBELLE.ToString & ",0);"
            ConnexionBasePatient_ExecuteSQL(mm)

            '20231005 Gestion Ordonnance Chronique

            If aLIBELLE = 1 Then
                ' The delete runs before the insert so the patient ends up with only the new
                ' chronic row for this CIP13.
                mm = "DELETE FROM ORDOCHRONIQUE WHERE CIP13='" & pSQL(LePaDIN) & "' AND NUMPA = " & Numpa.ToString & ";"
                ConnexionBasePatient_ExecuteSQL(mm)
                mm = "INSERT INTO ORDOCHRONIQUE (Numpa,DateF,ALD,INDICATION, ATC, CIP13,MED,POSOTEXTE,DCI,LABO,LIBELLE,[BULK],[USER],Arret) VALUES " &
                   "(" & Numpa.ToString() & "," & DateSQL(DT2) & "," & Je & ",'" & pSQL(sMEN) & "','" & pSQL(aATC(0)) & "','" & pSQL(LePaDIN) & "','" & pSQL(Gbl_Module.NomProduit) & "','" & pSQL(sPOSO) & "','" & pSQL(DCI) & "','" & pSQL(sLabo) & "','" & pSQL(strCHRONIQUE) & "','" & pSQL(strLIBELLE) & "'," & UserBanqueMed.ToString & ",0);"
                ConnexionBasePatient_ExecuteSQL(mm)
            End If

            Charger_TrtEnCours("*")
        End If

        ' The dialog is closed and disposed whether it returned OK or was cancelled.
        Produit.Close()
        Produit.Dispose()
    End Sub

    ''' <summary>
    ''' Menu handler for an earlier prescription entry. It resolves the product's first galenic form
    ''' and unit, resets the timing fields and opens a blank ProduitPosologie titled with the
    ''' clicked item's text.
    ''' </summary>
    Sub TraiterPosologieAncienne(ByVal sender As Object, ByVal e As System.EventArgs)
        ' FORM POSO VIDE

        Dim ItemClik As String = sender.ToString
        Dim NumProduit As String
        Dim dataPOSO As Single
        Dim FG As String
        Dim aProduitIDFormes() As String
        Dim aProduitIDFormeUnit() As String
        Dim StringFormeUnit() As String
        Dim UnitList As String
        Dim LibeleProduit As String = "P"

        ' The menu Tag holds the product key; keys starting with "DCI" use the DCI unit list and a
        ' fixed icon string instead of the product's icons.
        NumProduit = ContextMenuProduit.Tag.ToString
        FG = ""

        If Strings.Left(NumProduit, 3) = "DCI" Then
            UnitList = GblShLAP.GetDCIUnits(ProductID, False)
            FG = ";0;0;;;"
            LibeleProduit = "D"
        Else
            UnitList = GblShLAP.GetProductUnits(ProductID, False, NumProduit)
            FG = GblShLAP.GetProductIDIcons(ProductID, NumProduit)
            LibeleProduit = "P"
        End If


        ' Only the first line of the unit list is read, as "form;unitId": "Comprimé;12" gives
        ' FormeGalenique "Comprimé" and UnitID 12. A missing or non-numeric second field throws,
        ' and the Catch turns it into UnitID -1.
        aProduitIDFormeUnit = UnitList.Split(vbCrLf)
        aProduitIDFormes = FG.Split(";")
        StringFormeUnit = aProduitIDFormeUnit(0).Split(";")

        dataPOSO = 0

        If aProduitIDFormeUnit(0) <> "" Then
            FormeGalenique = StringFormeUnit(0)
            Try
                UnitID = CInt(StringFormeUnit(1))
            Catch ex As Exception
                UnitID = -1
            End Try
        Else
            UnitID = -1
            FormeGalenique = ""
        End If

        ' Timing fields are reset to all-zero strings of 8, 3 and 4 characters before the dialog
        ' opens.
        Quand = "00000000"
        Repas = "000"
        Duree = "0000"

        'Traitement par défaut

        OrigineSelectionProduit = OrigineSelection.Origine_Encours

        LinkNomduProduit.Text = NomProduit
        LireInfos()

        'NOUVELLE POSOLOGIE
        '*******************
        FPosologieProduit = New ProduitPosologie

        FPosologieProduit.Text = "Redéfinir la posologie {" & ItemClik & "}"
        FPosologieProduit.LinkNomProduit.Text = NomProduit

        ' A saved palette location of (0,0) is treated as never placed, so the dialog is centred;
        ' otherwise it reopens where it was last left.
        If Gbl_Module.PalettePosologieLocation.X = 0 And Gbl_Module.PalettePosologieLocation.Y = 0 Then
            FPosologieProduit.StartPosition = FormStartPosition.CenterScreen
        Else
            FPosologieProduit.StartPosition = FormStartPosition.Manual
            FPosologieProduit.Location = Gbl_Module.PalettePosologieLocation
        End If

        FPosologieProduit.BValid.DialogResult = DialogResult.OK

        If FPosologieProduit.ShowDialog = System.Windows.Forms.DialogResult.OK Then



        End If
        FPosologieProduit.Dispose()


    End Sub

    ''' <summary>
    ''' Rebuilds the product context menu from the key in ContextMenuProduit.Tag: a new-posology
    ''' entry, one entry per stored posology, history and monograph entries, and for non-DCI keys
    ''' the equivalent and generic lists.
    ''' </summary>
    Sub ChargerMenuProduit()
        ContextMenuProduit.Items.Clear()
        ContextMenuProduit.Items.Add("Nouvelle posologie..", Nothing, AddressOf NouvellePosologie)

        Dim dt As DataTable

        Dim PT As PosologieSelect


        Dim mp As System.Windows.Forms.ToolStripItem

        dt = Lire_Posologies(ContextMenuProduit.Tag.ToString, False)

        For Each R As Object In dt.Rows
            ' And binds tighter than Or, so a row is listed when BULK is not empty, or when the
            ' setting is on and Posologie is not empty.
            If My.Settings.ShowObSoletePoso = True And R("Posologie").ToString <> "" Or R("BULK").ToString <> "" Then

                PT = New PosologieSelect(CStr(R("Posologie").ToString), CStr(R("BULK").ToString), ContextMenuProduit.Tag.ToString, DT1.Value)

                ' The item also gets a second Click handler below, so a click runs both
                ' PT.OnClick and that handler.
                mp = ContextMenuProduit.Items.Add(PT.Libelle, Nothing, AddressOf PT.OnClick)
                ' Rows without BULK, when a product is selected, are shown in italics as earlier
                ' prescriptions and reopen a blank posology; every other row goes to
                ' BtAlerte_Click.
                If R("BULK").ToString = "" And ProductID <> -1 Then
                    ' Une prescription antérieure
                    '20210222 HAS
                    mp.Font = New Font(mp.Font.Name, mp.Font.Size, FontStyle.Italic)
                    AddHandler mp.Click, AddressOf TraiterPosologieAncienne
                Else

                    ' Tout Patent
                    AddHandler mp.Click, AddressOf BtAlerte_Click
                End If
            End If
        Next

        ContextMenuProduit.Items.Add("-")
        ContextMenuProduit.Items.Add("Placer en Prescription antérieure [pour Historique]", Nothing, AddressOf PrescriptionAnterieure)
        ContextMenuProduit.Items.Add("-")
        ContextMenuProduit.Items.Add("Monographie", Nothing, AddressOf AfficherMonographie)

        ' DCI keys stop here because equivalents and generics are looked up per product.
        If Strings.Left(ContextMenuProduit.Tag.ToString, 3) = "DCI" Then Exit Sub
        ContextMenuProduit.Items.Add("-")
        ContextMenuProduit.Items.Add("Afficher les produits du méme groupe DCI même DOSAGE", Nothing, AddressOf Afficher_Equivalents)
        ContextMenuProduit.Items.Add("Afficher les produits du même groupe Générique", Nothing, AddressOf Afficher_Generiques)

    End Sub

    ''' <summary>
    ''' Shows the products equivalent to the current one in DataGridMedList, with a generic,
    ''' referent or blank icon per row.
    ''' </summary>
    Sub Afficher_Equivalents()
        Dim dt As New DataTable

        Dim Text As String

        'Gestion de l'image 
        Dim BM As New Bitmap(20, 20)
        Dim GR As Graphics = Graphics.FromImage(BM)
        GR.FillRectangle(Brushes.Transparent, 0, 0, 20, 20)
        GR.Dispose()

        Dim imagecolumn As DataGridViewImageColumn

        DataGridMedList.Tag = "PRODUCT"
        dt = GblShLAP.GetProductEquivalentDataSet(ProductID)

        ' An empty result leaves the grid exactly as it was.
        If dt.Rows.Count = 0 Then Exit Sub
        ' Columns are cleared before rebinding so the image column is added only once per call.
        DataGridMedList.Columns.Clear()
        DataGridMedList.DataSource = dt

        imagecolumn = New DataGridViewImageColumn()
        imagecolumn.Image = My.Resources.ResourceLAP.Generique
        imagecolumn.HeaderText = "-"
        imagecolumn.Width = 50
        DataGridMedList.Columns.Add(imagecolumn)

        DataGridMedList.RowHeadersVisible = False

        Text = ""
        For i As Integer = 0 To dt.Rows.Count - 1
            'Pour recharger image
            DataGridMedList.DataSource = dt
            DataGridMedList.Update()


            ' GenRef picks the icon, and the cell Tag keeps the letter ("G", "R" or "0") for code
            ' that reads the cell later.
            Text = dt.Rows(i).Item("GenRef").ToString
            Select Case Text
                Case "G"
                    DataGridMedList(6, i).Value = My.Resources.ResourceLAP.Generique
                    DataGridMedList(6, i).Tag = "G"
                Case "R"
                    DataGridMedList(6, i).Value = My.Resources.ResourceLAP.Referent
                    DataGridMedList(6, i).Tag = "R"
                Case Else
                    DataGridMedList(6, i).Value = BM
                    DataGridMedList(6, i).Tag = "0"
            End Select
        Next

        DataGridMedList.DataSource = dt

        DataGridMedList.Update()

        ' Columns 0 and 5 are hidden; 2, 3 and 4 are shown as price, dosage and reimbursement
        ' rate.
        DataGridMedList.Columns(0).Visible = False
        DataGridMedList.Columns(5).Visible = False

        DataGridMedList.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridMedList.Columns(2).HeaderText = "Prix"
        DataGridMedList.Columns(2).Width = 50

        DataGridMedList.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridMedList.Columns(3).HeaderText = "Dose."
        DataGridMedList.Columns(3).Width = 50

        DataGridMedList.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridMedList.Columns(4).HeaderText = "%Remb."
        DataGridMedList.Columns(4).Width = 70

        ' The Tag was set to "PRODUCT" at the start of this routine, so the Else width is the one
        ' applied here; it leaves 250 pixels for the narrow numeric and image columns.
        If DataGridMedList.Tag = "DCI" Then ' Recherche DCI
            DataGridMedList.Columns(2).Visible = False
            DataGridMedList.Columns(3).Visible = False
            DataGridMedList.Columns(4).Visible = False
            DataGridMedList.Columns(1).Width = TabRecherche.Width - 50
        Else
            DataGridMedList.Columns(1).Width = TabRecherche.Width - 250

        End If
        DataGridMedList.Visible = True


    End Sub

    ''' <summary>
    ''' Same display as Afficher_Equivalents, fed from the product's generics group instead of its
    ''' same-DCI, same-dosage equivalents.
    ''' </summary>
    Sub Afficher_Generiques()

        Dim dt As New DataTable
        Dim Text As String

        'Gestion de l'image 
        Dim BM As New Bitmap(20, 20)
        Dim GR As Graphics = Graphics.FromImage(BM)
        GR.FillRectangle(Brushes.Transparent, 0, 0, 20, 20)
        GR.Dispose()

        Dim imagecolumn As DataGridViewImageColumn


        DataGridMedList.Tag = "PRODUCT"
        dt = GblShLAP.GetProductGENERIQUESDataSET(ProductID)
        ' Returning on an empty result keeps the previous list visible.
        If dt.Rows.Count = 0 Then Exit Sub
        DataGridMedList.Columns.Clear()
        DataGridMedList.DataSource = dt

        imagecolumn = New DataGridViewImageColumn()
        imagecolumn.Image = My.Resources.ResourceLAP.Generique
        imagecolumn.HeaderText = "-"
        imagecolumn.Width = 50
        DataGridMedList.Columns.Add(imagecolumn)

        DataGridMedList.RowHeadersVisible = False


        Text = ""


        ' Column index 6 is the image column appended above, so the generics dataset must also
        ' carry exactly six columns.
        For i As Integer = 0 To dt.Rows.Count - 1
            'Pour recharger image
            DataGridMedList.DataSource = dt
            DataGridMedList.Update()

            Text = dt.Rows(i).Item("GenRef").ToString
            Select Case Text
                Case "G"
                    DataGridMedList(6, i).Value = My.Resources.ResourceLAP.Generique
                    DataGridMedList(6, i).Tag = "G"
                Case "R"
                    DataGridMedList(6, i).Value = My.Resources.ResourceLAP.Referent
                    DataGridMedList(6, i).Tag = "R"
                Case Else
                    DataGridMedList(6, i).Value = BM
                    DataGridMedList(6, i).Tag = "0"
            End Select
        Next


        DataGridMedList.DataSource = dt

        DataGridMedList.Update()

        DataGridMedList.Columns(0).Visible = False
        DataGridMedList.Columns(5).Visible = False

        DataGridMedList.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridMedList.Columns(2).HeaderText = "Prix"
        DataGridMedList.Columns(2).Width = 50

        DataGridMedList.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridMedList.Columns(3).HeaderText = "Dose."
        DataGridMedList.Columns(3).Width = 50

        DataGridMedList.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridMedList.Columns(4).HeaderText = "%Remb."
        DataGridMedList.Columns(4).Width = 70

        If DataGridMedList.Tag = "DCI" Then ' Recherche DCI
            DataGridMedList.Columns(2).Visible = False
            DataGridMedList.Columns(3).Visible = False
            DataGridMedList.Columns(4).Visible = False
            DataGridMedList.Columns(1).Width = TabRecherche.Width - 50
        Else
            DataGridMedList.Columns(1).Width = TabRecherche.Width - 250
        End If
        DataGridMedList.Visible = True


    End Sub

    ''' <summary>
    ''' Every key release with three or more characters re-queries molecules and rebinds the grid;
    ''' shorter text leaves the previous results in place.
    ''' </summary>
    Private Sub txMolecule_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txMolecule.KeyUp
        Dim str As String

        str = txMolecule.Text
        If str.Length > 2 Then
            Dim MoleculeDT As DataTable
            MoleculeDT = GblShLAP.GetMoleculeDataSet(str)

            DataGridMolecule.Columns.Clear()
            DataGridMolecule.RowHeadersVisible = False

            DataGridMolecule.DataSource = MoleculeDT

            ' Columns 0 and 2 are hidden; only the name in column 1 is shown, sized to the tab
            ' width.
            DataGridMolecule.Columns(0).Visible = False
            DataGridMolecule.Columns(2).Visible = False
            DataGridMolecule.Columns(1).Width = TabModeRecherche.Width - 60
            DataGridMolecule.Visible = True


        End If
    End Sub

    ''' <summary>
    ''' Resizes the search tab strip for the chosen mode (76 for speciality search, 175 for the
    ''' others), focuses and selects that mode's text box, and hides the medicine list so stale
    ''' results are not shown.
    ''' </summary>
    Private Sub TabModeRecherche_Selected(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlEventArgs) Handles TabModeRecherche.Selected
        If TabModeRecherche.SelectedTab Is TabPageRechercheSpecia Then
            TabModeRecherche.Height = 76
            txMed.Select()
            txMed.SelectAll()
        End If
        If TabModeRecherche.SelectedTab Is TabPageRechercheSubstance Then
            TabModeRecherche.Height = 175
            txMolecule.Select()
            txMolecule.SelectAll()
        End If
        If TabModeRecherche.SelectedTab Is TabPageRechercheATC Then
            TabModeRecherche.Height = 175
            txATC.Select()
            txATC.SelectAll()
        End If
        If TabModeRecherche.SelectedTab Is TabPageRechercheClassif Then
            TabModeRecherche.Height = 175
        End If
        If TabModeRecherche.SelectedTab Is TabpageIndication Then
            TabModeRecherche.Height = 175
            txIndication.Select()
            txIndication.SelectAll()

        End If


        DataGridMedList.Visible = False
    End Sub

    ''' <summary>
    ''' A click reads the molecule id from the "Id" column and passes it as the third argument, with
    ''' an empty mode string.
    ''' </summary>
    Private Sub DataGridMolecule_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridMolecule.CellClick
        Dim strOID As Integer


        If DataGridMolecule.CurrentRow Is Nothing Then Exit Sub
        strOID = CInt(DataGridMolecule.Item("Id", DataGridMolecule.CurrentRow.Index).Value)
        Charger_MedListDataSet("", "", strOID, "")
    End Sub

    Private Sub txATC_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txATC.KeyUp
        Dim str As String

        str = txATC.Text
        If str.Length > 2 Then
            Dim ATCDT As DataTable

            ' OptATCCode decides whether the typed text is sent as an ATC code (first argument) or
            ' as a label (second argument).
            If OptATCCode.Checked = True Then
                ATCDT = GblShLAP.GetATCDataSet(str, "")

            Else
                ATCDT = GblShLAP.GetATCDataSet("", str)
            End If

            DataGridATC.Columns.Clear()
            DataGridATC.RowHeadersVisible = False

            DataGridATC.DataSource = ATCDT

            DataGridATC.Columns(0).Visible = False
            DataGridATC.Columns(1).Width = TabModeRecherche.Width - 100
            DataGridATC.Columns(2).Width = 60


            DataGridATC.Visible = True

        End If
    End Sub

    ''' <summary>
    ''' Escape returns focus to the molecule box; Enter loads the medicines for the selected
    ''' molecule using column 0 as its id.
    ''' </summary>
    Private Sub DataGridMolecule_KeyDown(sender As Object, e As KeyEventArgs) Handles DataGridMolecule.KeyDown
        Dim Oid As Integer


        Select Case e.KeyCode

            Case System.Windows.Forms.Keys.Escape
                txMolecule.Select()
            Case System.Windows.Forms.Keys.Enter

                ' Suppressing the key stops the grid from moving to the next row before the
                ' selection is read.
                e.SuppressKeyPress = True
                If DataGridMolecule.CurrentRow Is Nothing Then Exit Sub
                Oid = CInt(DataGridMolecule(0, DataGridMolecule.CurrentRow.Index).Value)
                Charger_MedListDataSet("", "", Oid, "")
            Case Else

        End Select

    End Sub

    ''' <summary>
    ''' The ATC code in column 0 is passed as the second argument with mode "ATC".
    ''' </summary>
    Private Sub DataGridATC_Click(sender As Object, e As EventArgs) Handles DataGridATC.Click
        Dim ss As String


        If DataGridATC.CurrentRow Is Nothing Then Exit Sub
        ss = DataGridATC(0, DataGridATC.CurrentRow.Index).Value.ToString

        Charger_MedListDataSet("", ss, 0, "ATC")
    End Sub
    ''' <summary>
    ''' Keyboard counterpart of DataGridATC_Click; Escape goes back to the ATC text box.
    ''' </summary>
    Private Sub DataGridATC_KeyDown(sender As Object, e As KeyEventArgs) Handles DataGridATC.KeyDown

        Dim ss As String

        Select Case e.KeyCode

            Case System.Windows.Forms.Keys.Escape
                txATC.Select()

            Case System.Windows.Forms.Keys.Enter

                e.SuppressKeyPress = True

                If DataGridATC.CurrentRow Is Nothing Then Exit Sub
                ss = DataGridATC(0, DataGridATC.CurrentRow.Index).Value.ToString

                Charger_MedListDataSet("", ss, 0, "ATC")

            Case Else


        End Select
    End Sub

    ''' <summary>
    ''' Loads the tree for the selected classification and records its name in VidalArbo.Tag, which
    ''' the node click handler passes on as the search mode.
    ''' </summary>
    Private Sub BtClassification_Click(sender As Object, e As EventArgs) Handles BtClassification.Click

        If RadioATC.Checked Then

            VidalArbo.Tag = "ATC"
            GblShLAP.GetATCArbre(VidalArbo)

        End If
        If RadioEphMRA.Checked Then
            VidalArbo.Tag = "EPHMRA"
            GblShLAP.GetEPHMRAArbre(VidalArbo)

        End If

        If RadioVIDAL.Checked Then
            VidalArbo.Tag = "VIDAL"
            GblShLAP.GetVIDALArbre(VidalArbo)

        End If



    End Sub

    ''' <summary>
    ''' Each node's Tag holds its classification code; the "ROOT" node loads nothing.
    ''' </summary>
    Private Sub VidalArbo_NodeMouseClick(sender As Object, e As TreeNodeMouseClickEventArgs) Handles VidalArbo.NodeMouseClick

        Dim ss As String

        ss = e.Node.Tag.ToString
        If ss <> "ROOT" Then
            Charger_MedListDataSet("", ss, 0, VidalArbo.Tag.ToString)
        End If

    End Sub
    ''' <summary>
    ''' Same three-character rule as the molecule search, against indications.
    ''' </summary>
    Private Sub txIndication_KeyUp(sender As Object, e As KeyEventArgs) Handles txIndication.KeyUp

        Dim str As String

        str = txIndication.Text
        If str.Length > 2 Then
            Dim IndicationDT As DataTable
            IndicationDT = GblShLAP.GetIndicationDataSet(str)

            DataGridIndication.Columns.Clear()
            DataGridIndication.RowHeadersVisible = False

            DataGridIndication.DataSource = IndicationDT

            DataGridIndication.Columns(0).Visible = False
            DataGridIndication.Columns(1).Width = TabModeRecherche.Width - 60
            DataGridIndication.Visible = True


        End If

    End Sub

    ''' <summary>
    ''' The indication id is read as an Integer on the Vidal Expert base and as a String on BCB, and
    ''' both reach Charger_MedListDataSet as text with mode "INDICATION"; other bases do nothing.
    ''' </summary>
    Private Sub DataGridIndication_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridIndication.CellClick
        Dim strOID As Integer
        Dim strOIDbcb As String

        If DataGridIndication.CurrentRow Is Nothing Then Exit Sub
        Select Case Gbl_Module.LaBaseHAS

            Case Gbl_Module.BaseHAS.BaseVidalExpert


                strOID = DataGridIndication.Item("Id", DataGridIndication.CurrentRow.Index).Value
                Charger_MedListDataSet("", strOID.ToString, 0, "INDICATION")


            Case Gbl_Module.BaseHAS.BaseBCB
                strOIDbcb = DataGridIndication.Item("Id", DataGridIndication.CurrentRow.Index).Value
                Charger_MedListDataSet("", strOIDbcb, 0, "INDICATION")
        End Select
    End Sub


End Class
