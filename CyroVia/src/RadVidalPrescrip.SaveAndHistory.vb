' Part of the prescription form: it saves the prescription being built, switches product names
' between DCI and presentation labels, renews or reopens items from the patient's history grid,
' and runs the history, ATC and molecule searches. The handlers share the LesProduits list, which
' is bound to PrescripView1.MedListBox, and form-level fields such as ProductID, NomProduit,
' UnitID, FormeGalenique, Quand, Repas and Duree. The history handlers fill those fields before
' calling LireInfos, the posology dialog or AfficherMenuProduit. Saving must call
' Poser_LesProduits before CleanRessources, because CleanRessources disposes the grids and docked
' panes, and the form is closed right after.
Imports System.Windows.Forms

Imports Telerik.WinControls.UI
Imports Telerik.WinControls
Imports Telerik.WinControls.UI.Docking
Imports Telerik.WinControls.Enumerations


Imports System.Drawing
Imports System.Windows.Automation
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Data.Common


Partial Public Class RadVidalPrescrip
      Inherits Telerik.WinControls.UI.RadForm

      ''' <summary>
      ''' Releases the form's heavy controls in a fixed order: grids, drop button and ElementHost
      ''' first, then the docked panes, which are closed, removed from RadDock1 and only then
      ''' disposed, and finally RadDock1 itself, which hosts them. None of these controls may be
      ''' touched after this call, so the caller must close the form straight away.
      ''' </summary>
      Public Sub CleanRessources()
          'Grille 
          DataGridATC.Dispose()
          DataGridEnCours.Dispose()
          DataGridHistoList.Dispose()
          DataGridIndication.Dispose()
          DataGridMedList.Dispose()
          DataGridMolecule.Dispose()
          DataGridPathoList.Dispose()
          DataGridRecherche.Dispose()
          DataGridTrtType.Dispose()

          'ComboBox
          RadDropButtonRecherche.Dispose()

          'ElementHost
          ElementHost3.Dispose()

          'Volet de prescription
          OrdoEnCours.Close()
          VoletPatient.Close()
          ToolProduit.Close()
          RechercheProduit.Close()

          ' Detaches every document and tool window from the dock before the panes are disposed,
          ' so the dock no longer references disposed windows when it is itself disposed.
          RadDock1.RemoveAllDocumentWindows()
          RadDock1.RemoveAllWindows()

          OrdoEnCours.Dispose()
          VoletPatient.Dispose()
          RechercheProduit.Dispose()
          ToolProduit.Dispose()

          'Panel parent
          RadDock1.Dispose()

          ' The first collection queues finalizable objects, WaitForPendingFinalizers runs their
          ' finalizers, and the second collection reclaims the memory those finalizers released.
          GC.Collect() 'aggressive way to force collection
          GC.WaitForPendingFinalizers()
          GC.Collect() 'force collection again as a result of finalizers
      End Sub

      ''' <summary>
      ''' Refuses an empty prescription and then adjusts product names. A non-empty CentreSetting
      ''' leaves the names as they are. Otherwise, DCIParDefaut = False asks through FrmDCI, and
      ''' cancelling aborts the save; DCIParDefaut = True rewrites the names directly. It then picks
      ''' an ALD model if needed, persists the letter-posology choice, writes the prescription,
      ''' frees resources and closes.
      ''' </summary>
      Private Sub Enregistrer_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Enregistrer.Click

          If LesProduits.Count = 0 Then
              MsgBox("Cette prescription est vierge !" + vbCrLf + _
                     "Il convient de sélectionner les produits associés !", MsgBoxStyle.Information, "Information")
              Exit Sub
          End If

          If My.Settings.CentreSetting <> "" Then

          ElseIf My.Settings.DCIParDefaut = False Then
              Dim FenDCI As New FrmDCI

              If FenDCI.ShowDialog() = Windows.Forms.DialogResult.Cancel Then Exit Sub
              ' Clearing ItemsSource before assigning the same list again forces the bound list to
              ' rebuild and show the names the dialog may have changed.
              PrescripView1.MedListBox.ItemsSource = Nothing
              PrescripView1.MedListBox.ItemsSource = LesProduits
          Else
              Dim i As Integer
              Dim kLibDCIP As String
              Dim ValeurCel As String
              Dim _Produit As PrescriptionItem
              ' Each "P" product takes its DCI label from GblShLAP.GetProductDCI. If no DCI
              ' exists, it falls back to its presentation label. A "D" item already carries a DCI
              ' name and keeps it.
              For i = 0 To LesProduits.Count - 1
                  _Produit = LesProduits(i)
                  ValeurCel = ""
                  kLibDCIP = _Produit.NomProduit
                  Select Case _Produit.DrugType
                      Case "P"
                          ValeurCel = GblShLAP.GetProductDCI(_Produit.ProductId, _Produit.CIP13)
                          ' The name is set to the presentation first so that the empty-DCI
                          ' fallback just below picks up the presentation rather than the previous
                          ' name.
                          _Produit.NomProduit = CStr(_Produit.ProduitPresentation)
                          If ValeurCel = "" Then
                              ValeurCel = _Produit.NomProduit
                          End If
                      Case "D"
                          ValeurCel = _Produit.NomProduit
                  End Select
                  _Produit.NomProduit = ValeurCel
              Next

          End If
          ' bALD becomes True as soon as one item has a non-zero Ald flag; the loop stops at the
          ' first such item.
          Dim bALD As Boolean = False
          For Each Occurence As PrescriptionItem In LesProduits
              If Occurence.Ald <> 0 Then
                  bALD = True
                  Exit For
              End If
          Next

          'Si le modèle choisi est non ALD, alors recherche liée aux ALD
          If CbDoc.Items.Count <> 0 Then
              ' When an ALD item exists and the chosen model's text lacks "ALD", CurModele
              ' switches to the COMPTEUR of the first model row whose NOM contains "ALD". If no
              ' row matches, CurModele stays unchanged. CbDoc.DataSource is read as a DataTable.
              If bALD And InStr(CbDoc.Text, "ALD") = 0 Then
                  Dim row As DataRow
                  Dim Data As DataTable
                  Data = CbDoc.DataSource
                  For Each row In Data.Rows
                      If InStr(row.Item("NOM").ToString, "ALD") <> 0 Then
                          CurModele = row.Item("COMPTEUR")
                          Exit For
                      End If
                  Next
              End If
          End If

          ' The DCI and letter toggles are passed to Poser_LesProduits with the date in DT1.
          ' PosoEnLettre is saved to user settings first, so the next prescription opens with the
          ' same choice.
          Dim RecupDCI As Boolean = (DCI.ToggleState = Enumerations.ToggleState.On)
          My.Settings.PosoEnLettre = (EnLettre.ToggleState = Enumerations.ToggleState.On)
          My.Settings.Save()
          Dim RecupLettre As Boolean = (EnLettre.ToggleState = Enumerations.ToggleState.On)
          CurChronique = Poser_LesProduits(DT1.Value, RecupDCI, RecupLettre)
          ' Runs only after Poser_LesProduits has returned, because that call still needs the list
          ' and the form's controls.
          CleanRessources()

          Close()
      End Sub


      ''' <summary>
      ''' Shows the filter dialog modally and ignores its result; the dialog is closed and disposed
      ''' here because ShowDialog does not dispose it.
      ''' </summary>
      Private Sub Filtres_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Filtres.Click
          Dim Filtres As New FiltreVidal
          Filtres.ShowDialog()
          Filtres.Close()
          Filtres.Dispose()



      End Sub
      ''' <summary>
      ''' Updates the DCI button's look and rewrites every item name. When the toggle is on, "P"
      ''' items get their DCI, or their presentation if there is no DCI. When it is off, they keep
      ''' the presentation label set inside the loop, which undoes an earlier switch. Example: a "P"
      ''' item with DCI "x" reads "x" when on and its presentation when off. "D" items are unchanged
      ''' either way.
      ''' </summary>
      Private Sub DCI_ToggleStateChanged(ByVal sender As Object, ByVal args As Telerik.WinControls.UI.StateChangedEventArgs) Handles DCI.ToggleStateChanged
          Dim i As Integer
          Dim kLibDCIP As String
          Dim ValeurCel As String
          Dim bDCIActif As Boolean
          If DCI.ToggleState = Enumerations.ToggleState.Off Then
              DCI.Opacity = 0.2
              DCI.Image = My.Resources.ResourceLAP.DCI
              DCI.ToolTipText = "Prescrire en DCI inactif"
              bDCIActif = False
          Else
              DCI.Image = My.Resources.ResourceLAP.dci_on
              DCI.Opacity = 1
              DCI.ToolTipText = "Prescrire en DCI actif !"
              bDCIActif = True
          End If

          For i = 0 To LesProduits.Count - 1
              Dim _Produit As PrescriptionItem = LesProduits(i)
              ValeurCel = ""
              kLibDCIP = _Produit.NomProduit
              Select Case _Produit.DrugType
                  Case "P"
                      ValeurCel = GblShLAP.GetProductDCI(_Produit.ProductId, _Produit.CIP13)
                      _Produit.NomProduit = CStr(_Produit.ProduitPresentation)
                      If ValeurCel = "" Then
                          ValeurCel = _Produit.NomProduit
                      End If
                  Case "D"
                      ValeurCel = _Produit.NomProduit
              End Select
              If bDCIActif Then
                  _Produit.NomProduit = ValeurCel
              End If
          Next

          DCI.ResumeLayout(True)
          ' Same clear-then-reassign rebind as on save, so the list shows the renamed items.
          PrescripView1.MedListBox.ItemsSource = Nothing
          PrescripView1.MedListBox.ItemsSource = LesProduits
      End Sub

      ''' <summary>
      ''' The ModifProduit dialog works on the form's shared state rather than on a passed item. On
      ''' OK, the whole current list is checked again by Verifier_OrdoEnCours. The indication
      ''' handler below follows the same pattern with a different caption.
      ''' </summary>
      Private Sub DateFinDuTraitement_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DateFinDuTraitement.Click
          Dim Modif As New ModifProduit
          Modif.Text = "Définir la date de fin du Traitement"
          If Modif.ShowDialog() = Windows.Forms.DialogResult.OK Then
              Verifier_OrdoEnCours(LesProduits, False)
          End If
          Modif.Close()
          Modif.Dispose()
      End Sub


      Private Sub DéfinirLindicationToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DéfinirLindicationToolStripMenuItem.Click
          Dim Modif As New ModifProduit
          Modif.Text = "Définir l'indication associée au produit"
          If Modif.ShowDialog() = Windows.Forms.DialogResult.OK Then
              Verifier_OrdoEnCours(LesProduits, False)
          End If
          Modif.Close()
          Modif.Dispose()
      End Sub

      ''' <summary>
      ''' Only the first history page shrinks the tab control to 52 pixels; selecting another page
      ''' leaves the height as it was.
      ''' </summary>
      Private Sub TabHisto_Selected(ByVal sender As Object, ByVal e As TabControlEventArgs) Handles TabHisto.Selected
          If TabHisto.SelectedTab Is TabPageHisto1 Then
              TabHisto.Height = 52
          End If
      End Sub

      ''' <summary>
      ''' Renews the selected history rows, walking SelectedRows from its last entry to its first.
      ''' Each row sets ProductID and NomProduit and resolves units and icons, through GblShLAP. A
      ''' row whose BULK is empty opens the posology dialog, and cancelling that dialog leaves the
      ''' whole handler: later rows are skipped and the list is not verified, though items already
      ''' added stay in LesProduits. A row with BULK data becomes a PrescriptionItem directly.
      ''' </summary>
      Private Sub HistoriqueRenouvellement_Click(ByVal sender As Object, ByVal e As EventArgs) Handles HistoriqueRenouvellement.Click
          Dim Lignes As Integer
          Dim NbLines As Integer = 0
          Dim RowCIP As String
          Dim RowIcone As String
          Dim MemProfilProduit As String
          Dim RowPosologie As String
          Dim RowIndication As String
          Dim RowChronique As Integer
          Dim RowALD As Integer
          Dim LArDoseJ As Single
          Dim RowBULK As String
          Dim LesProfils() As String
          Dim LesIcones() As String
          Dim RowFlagTemp As String = "P"
          Dim lesPartiesProfil As String()
          For ligne = DataGridHistoList.SelectedRows.Count - 1 To 0 Step -1
              Lignes = DataGridHistoList.SelectedRows(ligne).Index
              NbLines += 1
              RowCIP = CStr(DataGridHistoList("CIP13", Lignes).Value)
              RowIcone = ""
              RowIndication = CStr(DataGridHistoList("INDICATION", Lignes).Value)
              RowChronique = 0
              RowALD = Math.Abs(CInt(DataGridHistoList("ALD", Lignes).Value))
              RowChronique = CInt(DataGridHistoList("CHRONIQUE", Lignes).Value)
              ProductID = CInt(DataGridHistoList("Id", Lignes).Value)
              NomProduit = CStr(DataGridHistoList("Nom", Lignes).Value)
              ' Rows whose CIP13 starts with "DCI" take DCI units and a default icon string of six
              ' empty or zero fields. If GetDCIUnits returns "-1", the row falls back to the
              ' product's own CIP13, units and icons and is flagged "P" instead of "D".
              If Strings.Left(RowCIP, 3) = "DCI" Then
                  MemProfilProduit = GblShLAP.GetDCIUnits(ProductID, False)
                  RowIcone = ";0;0;;;"

                  RowFlagTemp = "D"
                  If MemProfilProduit = "-1" Then
                      RowCIP = GblShLAP.GetProductCIP13(ProductID, "")
                      MemProfilProduit = GblShLAP.GetProductUnits(ProductID, False, RowCIP)
                      RowIcone = GblShLAP.GetProductIDIcons(ProductID, RowCIP)

                      RowFlagTemp = "P"
                  End If
              Else

                  MemProfilProduit = GblShLAP.GetProductUnits(ProductID, False, RowCIP)
                  RowIcone = GblShLAP.GetProductIDIcons(ProductID, RowCIP)

                  RowFlagTemp = "P"
              End If
              ' Only the first profile entry is used. Its first field is the galenic form and its
              ' second the unit id. A missing or non-numeric unit field gives UnitID = -1, and an
              ' empty profile gives an empty form.
              LesProfils = MemProfilProduit.Split(vbCrLf)
              ' PrescriptionItem reads LesIcones(0) to (5), so the icon string must hold at least
              ' six ";"-separated fields. The DCI default ";0;0;;;" has exactly six.
              LesIcones = RowIcone.Split(";")
              lesPartiesProfil = LesProfils(0).Split(";")
              LArDoseJ = 0
              If LesProfils(0) <> "" Then
                  FormeGalenique = lesPartiesProfil(0)
                  Try
                      UnitID = CInt(lesPartiesProfil(1))
                  Catch ex As Exception
                      UnitID = -1
                  End Try
              Else
                  UnitID = -1
                  FormeGalenique = ""
              End If


              RowBULK = CStr(DataGridHistoList("BULK", Lignes).Value)
              RowPosologie = CStr(DataGridHistoList("Posologie", Lignes).Value)
              ' Without stored dosage data, timing, meal and duration are reset to all-zero codes.
              ' The product is loaded through LireInfos, and ProduitPosologie opens prefilled with
              ' the old posology in its caption, the indication, and the chronic and ALD flags
              ' (each checked only when the value is 1).
              If RowBULK = "" Then
                  Quand = "00000000"
                  Repas = "000"
                  Duree = "0000"
                  BCBCIP13 = RowCIP
                  OrigineSelectionProduit = OrigineSelection.Origine_ProfilTherapeutique
                  LinkNomduProduit.Text = NomProduit
                  LireInfos()

                  FPosologieProduit = New ProduitPosologie
                  FPosologieProduit.LinkNomProduit.Text = NomProduit
                  FPosologieProduit.Text = "Redéfinir la posologie {" + RowPosologie + "}"
                  FPosologieProduit.CbIndication.Text = RowIndication
                  FPosologieProduit.CheckChronique.Checked = (RowChronique = 1)
                  FPosologieProduit.CheckALD.Checked = (RowALD = 1)
                  FPosologieProduit.BValid.DialogResult = DialogResult.OK
                  Dim ResultatPoso As Windows.Forms.DialogResult = FPosologieProduit.ShowDialog
                  FPosologieProduit.Dispose()
                  If ResultatPoso <> Windows.Forms.DialogResult.OK Then

                      Exit Sub
                  End If
              Else
                  ' Appending six separators guarantees indexes 0 to 5 exist even for a short
                  ' BULK. For example, "a;b" becomes "a;b;;;;;;", giving Quand "b" and empty
                  ' Repas, Duree, UnitDosage and InfoPerso.
                  lesPartiesProfil = (RowBULK + ";;;;;;").Split(";")

                  Quand = lesPartiesProfil(1)
                  Repas = lesPartiesProfil(2)
                  Duree = lesPartiesProfil(3)
                  UnitDosage = lesPartiesProfil(4)
                  InfoPerso = lesPartiesProfil(5)
                  ' A BULK containing "~" is passed whole to CalculDoseJFull. Otherwise the daily
                  ' dose comes from field 0 and, when InfoPerso is set, is multiplied by the
                  ' number after its first character. For example, InfoPerso "x2" doubles the
                  ' dose.
                  If InStr(RowBULK, "~") <> 0 Then
                      LArDoseJ = CalculDoseJFull(RowBULK)
                  Else
                      LArDoseJ = CalculDoseJ(lesPartiesProfil(0))


                      If InfoPerso <> "" Then LArDoseJ = LArDoseJ * CDbl(Mid(InfoPerso, 2))
                  End If
                  ' The end date is counted from the prescription date in DT1 using the stored
                  ' duration code. Food is "1" when GblShLAP returns any food-interaction text for
                  ' the product.
                  Dim Dfin As Date = CalculFinTraitement(Duree, DT1.Value)
                  Dim RowFoodI As String = GblShLAP.GetProductFoodInteractions(ProductID, False, RowCIP)
                  Dim Food As String = "0"
                  If RowFoodI <> "" Then
                      Food = "1"
                  End If
                  LesProduits.Add(New PrescriptionItem(NomProduit, _
                  RowPosologie, _
              LesIcones(0), _
              LesIcones(1), _
              LesIcones(2), _
              LesIcones(3), _
              LesIcones(4), _
              LesIcones(5), _
             RowIndication, _
             ProductID, _
              0, UnitID, _
              LArDoseJ, RowBULK, Dfin, RowFlagTemp, Food, RowChronique, UnitDosage, RowALD, RowCIP))
              End If
          Next
          ' NbLines counts the rows processed, so zero means nothing was selected. Otherwise the
          ' list is bound and the whole prescription is verified once after all rows are added.
          If NbLines = 0 Then
              MsgBox("Il convient de sélectionner les produits à renouveller au préalable !", MsgBoxStyle.Information, "Information")
          Else
              PrescripView1.MedListBox.ItemsSource = LesProduits
              Verifier_OrdoEnCours(LesProduits, False)
          End If


      End Sub
      ''' <summary>
      ''' Opens the product menu for the grid's current row, not the selection. It fills the same
      ''' shared fields as renewal: DCI rows set RechercheDCI and take DCI units, other rows are
      ''' loaded through LireInfos. Timing, meal and duration are reset to all-zero codes, and the
      ''' row's CIP13 is stored in the menu's Tag for the menu handlers.
      ''' </summary>
      Private Sub HistoriqueSelectionner_Click(ByVal sender As Object, ByVal e As EventArgs) Handles HistoriqueSelectionner.Click
          Dim RowCIP As String
          RowCIP = CStr(DataGridHistoList("CIP13", DataGridHistoList.CurrentRow.Index).Value)
          NomProduit = CStr(DataGridHistoList("Nom", DataGridHistoList.CurrentRow.Index).Value)
          ProductID = CInt(DataGridHistoList("Id", DataGridHistoList.CurrentRow.Index).Value)
          Dim LesProfils() As String
          Dim lesPartiesProfil As String()
          Dim MemProfilProduit As String = GblShLAP.GetProductUnits(ProductID, False, RowCIP)
          If Strings.Left(RowCIP, 3) = "DCI" Then
              RechercheDCI = True
              MemProfilProduit = GblShLAP.GetDCIUnits(ProductID, False)
              FormeGalenique = GblShLAP.GetDCIGalenique(ProductID)
          Else
              RechercheDCI = False
              LinkNomduProduit.Text = NomProduit
              LireInfos()
          End If

          LesProfils = MemProfilProduit.Split(vbCrLf)
          lesPartiesProfil = LesProfils(0).Split(";")
          If LesProfils(0) <> "" Then
              FormeGalenique = lesPartiesProfil(0)
              Try
                  UnitID = CInt(lesPartiesProfil(1))
              Catch ex As Exception
                  UnitID = -1
              End Try
          Else
              UnitID = -1
              FormeGalenique = ""
          End If

          Quand = "00000000"
          Repas = "000"
          Duree = "0000"

          OrigineSelectionProduit = OrigineSelection.Origine_ProfilTherapeutique

          ContextMenuProduit.Tag = RowCIP
          AfficherMenuProduit()
      End Sub

      ''' <summary>
      ''' CbHisto.Tag selects the mode, and the selected index is used directly as a row index into
      ''' the bound DataTable. "DATE" parses the first ten characters of INFO as the date. It first
      ''' marks that day's rows with no CIP13 by copying CIP into CIP13, clearing Chronique and
      ''' setting Arret, then loads that day's rows. "CHRONIQUE" does the same on ORDOCHRONIQUE,
      ''' keyed by Libelle, which it also copies into Indication. Both filters are limited to the
      ''' current user and patient.
      ''' </summary>
      Private Sub CbHisto_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CbHisto.SelectedIndexChanged
          If CbHisto.SelectedItem Is Nothing Then Exit Sub
          Dim Data As DataTable = CbHisto.DataSource
          Dim row As DataRow = Data.Rows(CbHisto.SelectedIndex)
          Dim SQL As String = ""
          Dim DateTraitement As Date
          Dim Libelle As String
          Select Case CbHisto.Tag.ToString
              Case "DATE"
                  DateTraitement = CDate(Strings.Left(CStr(row("INFO")), 10))
                  SQL = "UPDATE PRESCRIP SET CIP13 = CIP, Chronique = 0,Arret = 1 WHERE CIP13 IS NULL AND DateP = " + DateSQL(DateTraitement) + _
                  " AND [USER] = " + UserBanqueMed.ToString + _
                  " AND Numpa = " + Numpa.ToString + _
                  ";"
                  ConnexionBasePatient_ExecuteSQL(SQL)

                  SQL = "SELECT * FROM PRESCRIP WHERE DateP = " + DateSQL(DateTraitement) + _
                  " AND [USER] = " + UserBanqueMed.ToString + _
                  " AND Numpa = " + Numpa.ToString + _
                  " ORDER BY COMPTEUR;"
                  Charger_Historique(SQL, False)

              Case "CHRONIQUE"
                  Libelle = CStr(row("Libelle"))
                  ' Libelle is passed through pSQL before it is inserted between the quotes; the
                  ' numeric user and patient values are inserted as plain numbers.
                  SQL = "UPDATE ORDOCHRONIQUE SET CIP13 = CIP, Chronique = 0,Arret = 1,Indication = Libelle WHERE CIP13 IS NULL AND Libelle = '" + Gbl_Module.pSQL(Libelle) + _
                      "' AND [USER] = " + UserBanqueMed.ToString + _
                      " AND Numpa = " + Numpa.ToString + _
                      ";"
                  ConnexionBasePatient_ExecuteSQL(SQL)
                  SQL = "SELECT * FROM ORDOCHRONIQUE WHERE Libelle = '" + Gbl_Module.pSQL(Libelle) + _
                  "' AND [USER] = " + UserBanqueMed.ToString + _
                  " AND Numpa = " + Numpa.ToString + _
                  " ORDER BY COMPTEUR;"
                  Charger_Historique(SQL, True)
              Case "NONSELECT"

          End Select
      End Sub

      ''' <summary>
      ''' With predictive search on, Enter only moves focus to the result grid if it is visible,
      ''' since KeyUp already ran the search. With it off, Enter searches only once at least four
      ''' characters are typed.
      ''' </summary>
      Private Sub txMed_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txMed.KeyDown
          If e.KeyCode = Keys.Enter Then
              If My.Settings.RecherchePredictive Then
                  If DataGridMedList.Visible Then
                      DataGridMedList.Select()
                  End If

              Else
                  Dim strMed As String = txMed.Text
                  If strMed.Length > 3 Then
                      Charger_MedListDataSet(strMed, "", 0, "")
                  Else
                      MsgBox("Il convient de saisir au moins 4 caractères pour que la recherche puisse être réalisée !", MsgBoxStyle.Information, "Information")
                  End If
              End If

          End If

      End Sub

      Private Sub txMed_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txMed.KeyPress

      End Sub
      ''' <summary>
      ''' In ATC mode, column 2 of the clicked row holds the code. History rows whose ATC starts
      ''' with it are loaded newest first, so clicking a broad code also returns every more specific
      ''' code under it. Molecule mode does nothing on click.
      ''' </summary>
      Private Sub DataGridRecherche_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DataGridRecherche.Click
          Dim SQL As String = ""
          Dim strATC As String
          Select Case DataGridRecherche.Tag.ToString
              Case "ATC"
                  strATC = DataGridRecherche.Item(2, DataGridRecherche.CurrentRow.Index).Value.ToString
                  SQL = "SELECT * FROM PRESCRIP WHERE NUMPA = " + Numpa.ToString + " AND ATC LIKE '" + Gbl_Module.pSQL(strATC) + "%' ORDER BY DATEP DESC;"
                  Charger_Historique(SQL, False)
              Case "MOLECULE"
          End Select


      End Sub

      ''' <summary>
      ''' Searches once at least four characters are typed, using the mode stored in
      ''' RadDropButtonRecherche.Tag. "PRODUIT" and "DCI" load history rows whose MED or DCI begins
      ''' with the text. The ATC and molecule modes fill DataGridRecherche instead and set its Tag,
      ''' so a later click knows which mode it is in.
      ''' </summary>
      Private Sub txRecherche_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txRecherche.KeyUp
          Dim strProduit As String = txRecherche.Text
          If strProduit.Length > 3 Then
              Dim SQL As String = "SELECT * FROM PRESCRIP WHERE NUMPA = " + Numpa.ToString _
                  + " ORDER BY DATEP DESC;"
              Select Case RadDropButtonRecherche.Tag.ToString
                  Case "PRODUIT"
                      SQL = "SELECT * FROM PRESCRIP WHERE NUMPA = " + Numpa.ToString + " AND MED LIKE '" + Gbl_Module.pSQL(strProduit) + "%' ORDER BY DATEP DESC;"
                      Charger_Historique(SQL, False)
                  Case "DCI"
                      SQL = "SELECT * FROM PRESCRIP WHERE NUMPA = " + Numpa.ToString + " AND DCI LIKE '" + Gbl_Module.pSQL(strProduit) + "%' ORDER BY DATEP DESC;"
                      Charger_Historique(SQL, False)
                  Case "CODEATC", "LIBATC"
                      Dim Data As DataTable
                      ' "CODEATC" passes the text as the first argument of GetATCDataSet and
                      ' "LIBATC" as the second. The grid hides column 0 and keeps the code in
                      ' column 2, which the click handler reads.
                      If RadDropButtonRecherche.Tag.ToString = "CODEATC" Then
                          Data = GblShLAP.GetATCDataSet(strProduit, "")
                      Else
                          Data = GblShLAP.GetATCDataSet("", strProduit)
                      End If
                      DataGridRecherche.Tag = "ATC"
                      DataGridRecherche.Columns.Clear()

                      DataGridRecherche.RowHeadersVisible = False
                      DataGridRecherche.DataSource = Data
                      DataGridRecherche.Columns(0).Visible = False
                      DataGridRecherche.Columns(1).Width = TabHisto.Width - 100
                      DataGridRecherche.Columns(2).Width = 60
                      DataGridRecherche.Visible = True
                  Case "MOLECULE"
                      DataGridRecherche.Tag = "MOLECULE"
                      Dim Data As DataTable = GblShLAP.GetMoleculeDataSet(strProduit)
                      DataGridRecherche.Columns.Clear()
                      DataGridRecherche.RowHeadersVisible = False
                      DataGridRecherche.DataSource = Data
                      DataGridRecherche.Columns(0).Visible = False
                      DataGridRecherche.Columns(2).Visible = False
                      DataGridRecherche.Columns(1).Width = TabHisto.Width - 60
                      DataGridRecherche.Visible = True
              End Select


          End If
      End Sub

      ''' <summary>
      ''' Predictive search starts at five characters, one more than the Enter search in KeyDown
      ''' needs.
      ''' </summary>
      Private Sub txMed_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txMed.KeyUp
          If My.Settings.RecherchePredictive Then
              Dim bAnnulerRecherchePredictive As Boolean = False
              Dim strMed As String = txMed.Text

              If strMed.Length > 4 AndAlso bAnnulerRecherchePredictive = False Then
                  Charger_MedListDataSet(strMed, "", 0, "")
              End If
          End If
      End Sub

      ''' <summary>
      ''' Tri is a DataView sort expression such as "Col DESC". ToTable returns a new sorted
      ''' DataTable and leaves the rows of dTable in their original order.
      ''' </summary>
      Public Function Trier_MedList(ByVal dTable As DataTable, ByVal Tri As String) As DataTable
          Dim dataView As New DataView(dTable)

          dataView.Sort = Tri

          Return dataView.ToTable()
      End Function
  End Class
