' Shows information about the product chosen on a prescription and manages the prescription list
' itself. Selecting a prescription line, or the dosage menu entry, copies the line's product key
' and name from CurItem into form fields. It then reads the first unit line into FormeGalenique
' and UnitID and, for products, calls LireInfos to rebuild the overview list and the rubric combo.
' Choosing a rubric in the combo shows that rubric in PanelApercu, in PanelRubrique or in a modal
' window, using ProductID or BCBCIP13 depending on LaBaseHAS. The other handlers reorder or remove
' entries of LesProduits, run Verifier_OrdoEnCours, and redraw the patient header and the
' condition icons.
Imports System.IO
Imports DorroRo.Domain
Imports System.Collections.ObjectModel

Partial Public Class RadVidalPrescrip
    Inherits Telerik.WinControls.UI.RadForm

    '---------------------------------------------------------------------
    '-  Description     : Recherche & sélection d'un produit
    '-  Modification    : 20/06/2014
    '---------------------------------------------------------------------

    ''' <summary>Description : Affichage de la monographie</summary>
    Public Sub LireInfos()

        ' Relies on NomProduit, ProductID and BCBCIP13 having been set by the caller;
        ' PrescripView1_Selection and ModifierPosologie_Click both set them just before calling.
        LinkNomduProduit.Text = NomProduit

        ' The rubric list is rebuilt on every call so it matches the current product and base;
        ' each label must match a Case string in CbRubrique_SelectedIndexChanged exactly, or
        ' choosing it does nothing.
        CbRubrique.Items.Clear()
        CbRubrique.Items.Add("Aperçu")
        CbRubrique.Items.Add("Composition")
        CbRubrique.Items.Add("Classe ATC")
        ' Under BaseVidalExpert two extra class trees are offered; under any other base only the
        ' "Classe BCB" tree is offered.
        If LaBaseHAS = BaseHAS.BaseVidalExpert Then
            CbRubrique.Items.Add("Classe VIDAL")
            CbRubrique.Items.Add("Classe EphMRA")
        Else
            CbRubrique.Items.Add("Classe BCB")
        End If
        ' These two rubrics are added only when the lookup count is above zero, so a product with
        ' no such data never offers them.
        If GblShLAP.GetProductSMR_ASMR_Nb(ProductID, BCBCIP13) > 0 Then CbRubrique.Items.Add("SMR ASMR")
        If GblShLAP.GetProductFicheTransparence(ProductID, BCBCIP13) > 0 Then CbRubrique.Items.Add("Transparence")

        Dim Str13() As String
        Dim LeProduit As String
        Dim LeProduitItem As String
        Dim CIP13 As String
        Dim Indications As String
        Dim DCI As String
        Dim Comp As String
        Dim Voie As String
        Dim ALD As String
        Dim Interaction As String
        Dim InetractionCollection As ObservableCollection(Of DrugItem)
        ' Passed to DrugIconItem as its sixth argument; it stays "0" unless the food interaction
        ' text read below is non-empty.
        Dim txInfo As String = "0"


        LeProduit = GblShLAP.GetProductIDIcons(ProductID, BCBCIP13)

        ' Str13 must hold at least six fields, because indexes 0 to 5 are read when Detail2 is
        ' built; fewer fields raise an IndexOutOfRangeException there.
        Str13 = LeProduit.Split(";"c)
        LeProduitItem = ""
        InetractionCollection = New ObservableCollection(Of DrugItem)

        InetractionCollection.Clear()
        '----------------------------- CONTRE INDICATION  -------------------------------------------------
        CIP13 = GblShLAP.GetProductCI(ProductID, BCBCIP13)
        ' Rows are added in a fixed order, and this order is the order in which DrugDetail2 lists
        ' them; each row pairs a label with the text from its lookup.
        InetractionCollection.Add(New DrugItem("Contre indications :", CIP13))
        '----------------------------- INDICATIONS    -------------------------------------------------
        Indications = GblShLAP.GetProductIndicationsString(ProductID, BCBCIP13)
        InetractionCollection.Add(New DrugItem("Indications :", Indications))
        '----------------------------- GROUPE DCI  -------------------------------------------------
        DCI = GblShLAP.GetProductDCI(ProductID, BCBCIP13)
        InetractionCollection.Add(New DrugItem("Groupe DC :", DCI))
        '----------------------------- LABORATOIRE   -------------------------------------------------
        Comp = GblShLAP.GetProductCOMPANY(ProductID, BCBCIP13)
        InetractionCollection.Add(New DrugItem("Laboratoire :", Comp))
        '----------------------------- VOIE D'ADMINISTRATION ================================================
        Voie = GblShLAP.GetProductVOIEAdministration(ProductID, BCBCIP13)
        InetractionCollection.Add(New DrugItem("Voie :", Voie))
        '----------------------------- FORME GALENIQUE  -------------------------------------------------
        LeProduitItem = GblShLAP.GetProductUnits(ProductID, True, BCBCIP13)
        InetractionCollection.Add(New DrugItem("Forme galénique :", LeProduitItem))
        '----------------------------- UCD(s)  -------------------------------------------------
        LeProduitItem = GblShLAP.GetProductUCDList(ProductID, BCBCIP13)
        InetractionCollection.Add(New DrugItem("Ucd(s) :", LeProduitItem))
        '----------------------------- ALD  ================================================
        ALD = GblShLAP.GetProductALD(ProductID, BCBCIP13)
        Interaction = GblShLAP.GetProductFoodInteractions(ProductID, False, BCBCIP13)
        ' The ALD row is always added, even when its text is empty, while the interaction row
        ' below is added only when there is text.
        InetractionCollection.Add(New DrugItem("ALD", ALD))

        ' The row label depends on the base; under a base other than the two listed, no row is
        ' added, but txInfo still becomes "1".
        If Interaction <> "" Then
            txInfo = "1"
            Select Case LaBaseHAS
                Case BaseHAS.BaseVidalExpert
                    '----------------------------- INTERACTIONS ALIMENTAIRES  -------------------------------------------------
                    InetractionCollection.Add(New DrugItem("Intéractions alimentaires :", Interaction))
                Case BaseHAS.BaseBCB
                    InetractionCollection.Add(New DrugItem("Recommandations :", Interaction))
            End Select
        End If

        ' Argument order is fields 0 to 4, then txInfo, then field 5, so txInfo sits between the
        ' fourth and fifth split values.
        Dim Detail2 As New DrugIconItem(Str13(0), Str13(1), Str13(2), Str13(3), Str13(4), txInfo, Str13(5))
        DrugDetail2.DrugList.ItemsSource = InetractionCollection
        DrugIcons2.DataContext = Detail2
        ' Selecting "Aperçu", the first entry, goes through CbRubrique_SelectedIndexChanged, so
        ' the overview panel is brought back after every refresh.
        CbRubrique.SelectedIndex = 0

        GC.WaitForPendingFinalizers()
        GC.Collect()

    End Sub

    ''' <summary>Selection d'une rubrique</summary>
    Private Sub CbRubrique_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CbRubrique.SelectedIndexChanged
        ' Leaves without changing the view when the current base has no product key: ProductID
        ' must be positive for BaseVidalExpert, and BCBCIP13 non-empty for BaseBCB. Any other base
        ' passes this check.
        Select Case LaBaseHAS
            Case BaseHAS.BaseVidalExpert
                If ProductID <= 0 Then Exit Sub
            Case BaseHAS.BaseBCB
                If BCBCIP13 = "" Then Exit Sub
        End Select
        Dim NomProduit As String
        ' The local NomProduit hides the form's own value and is read back from the link label,
        ' which LireInfos filled from that value.
        NomProduit = LinkNomduProduit.Text
        ' Dispatch is on the displayed text, so the strings below must stay identical to those
        ' added in LireInfos.
        Select Case CbRubrique.SelectedItem.ToString

            Case "Aperçu"
                PanelRubrique.Visible = False
                PanelApercu.Visible = True
                PanelApercu.Dock = DockStyle.Top

            Case "SMR ASMR"
                Select Case LaBaseHAS

                    Case BaseHAS.BaseVidalExpert
                        Dim FontBold As System.Drawing.Font
                        Dim dTable As DataTable
                        Dim Info As FrmSMR_ASMR
                        Dim LinkSMRColumn As DataGridViewLinkColumn
                        Dim LinkSMRColumn2 As DataGridViewLinkColumn
                        ' Under BaseVidalExpert the table is bound to the grid of a new
                        ' FrmSMR_ASMR, which is then shown modally and disposed.
                        dTable = GblShLAP.GetProductSMR_ASMR_DataSet(ProductID, BCBCIP13)
                        Info = New FrmSMR_ASMR()
                        Info.DataGridInfo.GridColor = Color.CadetBlue
                        Info.DataGridInfo.DataSource = dTable
                        Info.DataGridInfo.Update()

                        Info.DataGridInfo.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells

                        Info.DataGridInfo.DefaultCellStyle.WrapMode = DataGridViewTriState.True
                        Info.DataGridInfo.AutoResizeRows()

                        ' Inserting this link column at index 3 shifts every bound column from
                        ' index 3 on by one place. All the indexes used below refer to this
                        ' layout, plus the column appended afterwards.
                        LinkSMRColumn2 = New DataGridViewLinkColumn()
                        LinkSMRColumn2.HeaderText = "Date SMR"
                        LinkSMRColumn2.DataPropertyName = "Date"
                        LinkSMRColumn2.LinkBehavior = LinkBehavior.SystemDefault
                        ' With UseColumnTextForLinkValue off, each link shows the cell's own
                        ' value, taken from the table column named in DataPropertyName.
                        LinkSMRColumn2.UseColumnTextForLinkValue = False
                        LinkSMRColumn2.ToolTipText = "Accès à l'url..."
                        Info.DataGridInfo.Columns.Insert(3, LinkSMRColumn2)

                        LinkSMRColumn = New DataGridViewLinkColumn()
                        LinkSMRColumn.HeaderText = "Date ASMR"
                        LinkSMRColumn.DataPropertyName = "DateASMR"
                        LinkSMRColumn.LinkBehavior = LinkBehavior.SystemDefault
                        LinkSMRColumn.UseColumnTextForLinkValue = False
                        LinkSMRColumn.ToolTipText = "Accès à l'url..."

                        ' Appended after all others, so its index equals the count of bound
                        ' columns plus one; with exactly nine bound columns it is index 10, the
                        ' column centred and sized below.
                        Info.DataGridInfo.Columns.Add(LinkSMRColumn)


                        ' Indexes up to 10 are used, so after the two link columns are added the
                        ' grid needs at least eleven columns, that is, at least nine generated
                        ' from dTable.
                        Info.DataGridInfo.Columns(0).Visible = False
                        Info.DataGridInfo.Columns(4).Visible = False
                        Info.DataGridInfo.Columns(5).Visible = False

                        Info.DataGridInfo.Columns(8).Visible = False
                        Info.DataGridInfo.Columns(9).Visible = False

                        Info.DataGridInfo.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                        Info.DataGridInfo.Columns(3).Width = 70
                        Info.DataGridInfo.Columns(10).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                        ' One bold font is shared by the two degree columns; it is disposed only
                        ' after the dialog has closed and the form has been disposed.
                        FontBold = New Drawing.Font(Info.DataGridInfo.Font.Name, Info.DataGridInfo.Font.Size, Drawing.FontStyle.Bold)

                        Info.DataGridInfo.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                        Info.DataGridInfo.Columns(2).DefaultCellStyle.Font = FontBold
                        Info.DataGridInfo.Columns(2).Width = 70
                        Info.DataGridInfo.Columns(2).HeaderText = "Degré SMR"

                        Info.DataGridInfo.Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                        Info.DataGridInfo.Columns(7).DefaultCellStyle.Font = FontBold
                        Info.DataGridInfo.Columns(7).HeaderText = "Degré ASMR"
                        Info.DataGridInfo.Columns(7).Width = 70

                        Info.DataGridInfo.Columns(4).Width = 70
                        Info.DataGridInfo.Columns(10).Width = 70
                        ' Column 1 is sized from the form's width before the next line widens the
                        ' form to the grid width plus 180, so swapping these two lines changes
                        ' both results.
                        Info.DataGridInfo.Columns(1).Width = Info.Width - 300

                        Info.Width = Info.DataGridInfo.Width + 180

                        Info.Text = NomProduit & " - [SMR / ASMR]"

                        Info.ShowDialog(Me)
                        Info.Dispose()
                        FontBold.Dispose()
                    Case BaseHAS.BaseBCB
                        Dim html As String()
                        Dim urlSMR As String
                        Dim urlASMR As String
                        Dim NewForm As Form
                        Dim AFileBrowser As WebBrowser

                        Dim txInfo As String

                        ' Under BaseBCB the lookup returns ';'-separated text with at least two
                        ' fields, or the split below raises IndexOutOfRangeException. Only the
                        ' first field, used as a URL, is shown.
                        txInfo = GblShLAP.GetProductSMR_ASMR_html(BCBCIP13)
                        html = txInfo.Split(";"c)
                        urlSMR = html(0)
                        urlASMR = html(1)
                        ' A browser window is opened only when the first field is non-empty;
                        ' otherwise choosing this rubric shows nothing.
                        If Not (urlSMR.Length = 0) Then
                            AFileBrowser = New WebBrowser()
                            NewForm = New Form
                            NewForm.Controls.Add(AFileBrowser)
                            AFileBrowser.Dock = DockStyle.Fill
                            AFileBrowser.Navigate(urlSMR)
                            NewForm.Text = NomProduit & " - [SMR / ASMR]"
                            ' The window matches this form's top-left corner and height, at half
                            ' its width. CInt rounds halves to even, so a width of 1001 gives
                            ' 500.5 and then 500.
                            NewForm.Top = Me.Top
                            NewForm.Left = Me.Left
                            NewForm.Height = Me.Height
                            NewForm.Width = CInt(Me.Width / 2)

                            NewForm.ShowDialog(Me)
                            NewForm.Dispose()
                        End If
                    Case Else
                End Select
            Case "Transparence"
                Select Case LaBaseHAS
                    Case BaseHAS.BaseVidalExpert

                    Case BaseHAS.BaseBCB
                        Dim html As String()
                        Dim fileSMR As String
                        Dim Transparence As String
                        Dim txInfo As String

                        ' The same lookup as the SMR ASMR rubric is used, but here the second
                        ' field is taken as a file path. It is opened with the shell's default
                        ' handler only when File.Exists finds it.
                        txInfo = GblShLAP.GetProductSMR_ASMR_html(BCBCIP13)
                        html = txInfo.Split(";"c)
                        Transparence = html(0)
                        fileSMR = html(1)
                        If File.Exists(fileSMR) Then
                            System.Diagnostics.Process.Start(fileSMR)
                        End If
                    Case Else
                End Select
            Case "Classe EphMRA"
                ' Each class rubric builds a new TreeView, lets the lookup fill it, and replaces
                ' the content of PanelRubrique with it, so only one rubric view sits in the panel
                ' at a time.
                Dim TheTreeView As New TreeView
                Dim Message As String
                TheTreeView.BackColor = PanelRubrique.BackColor
                ' Keyed on ProductID as text; this rubric is only offered under BaseVidalExpert.
                Message = GblShLAP.GetProductEPHMRAArbo(CStr(ProductID), TheTreeView)
                PanelApercu.Visible = False
                PanelRubrique.Visible = True
                PanelRubrique.BringToFront()
                PanelRubrique.Controls.Clear()
                PanelRubrique.Controls.Add(TheTreeView)
                TheTreeView.Dock = DockStyle.Fill
                TheTreeView.BringToFront()
                TheTreeView.ExpandAll()
            Case "Classe ATC"
                Dim TheTreeView As New TreeView
                Dim TitreArbo As String
                Dim Message As String
                TheTreeView.BackColor = PanelRubrique.BackColor
                ' The tree key depends on the base: ProductID as text for BaseVidalExpert and
                ' BCBCIP13 for BaseBCB. Under any other base the tree is shown empty.
                Select Case LaBaseHAS
                    Case BaseHAS.BaseVidalExpert
                        TitreArbo = GblShLAP.GetProductATCArbo(CStr(ProductID), TheTreeView)
                    Case BaseHAS.BaseBCB
                        Message = GblShLAP.GetProductATCArbo(BCBCIP13, TheTreeView)
                End Select

                PanelApercu.Visible = False
                PanelRubrique.Visible = True
                PanelRubrique.BringToFront()
                PanelRubrique.Controls.Clear()
                PanelRubrique.Controls.Add(TheTreeView)
                TheTreeView.Dock = DockStyle.Fill
                TheTreeView.BringToFront()
                TheTreeView.ExpandAll()
            Case "Classe VIDAL"
                Dim TitreArbo As String
                Dim TheTreeView As New TreeView
                TheTreeView.BackColor = PanelRubrique.BackColor

                TitreArbo = GblShLAP.GetProductVidalArbo(CStr(ProductID), TheTreeView)

                PanelApercu.Visible = False
                PanelRubrique.Visible = True
                PanelRubrique.BringToFront()
                PanelRubrique.Controls.Clear()
                PanelRubrique.Controls.Add(TheTreeView)
                TheTreeView.Dock = DockStyle.Fill
                TheTreeView.BringToFront()
                TheTreeView.ExpandAll()

            Case "Classe BCB"
                Dim TheTreeView As New TreeView
                Dim Message As String
                TheTreeView.BackColor = PanelRubrique.BackColor
                ' Keyed on BCBCIP13; this rubric is only offered under bases other than
                ' BaseVidalExpert.
                Message = GblShLAP.GetProductBCBArbo(BCBCIP13, TheTreeView)

                PanelApercu.Visible = False
                PanelRubrique.Visible = True
                PanelRubrique.BringToFront()
                PanelRubrique.Controls.Clear()
                PanelRubrique.Controls.Add(TheTreeView)
                TheTreeView.Dock = DockStyle.Fill
                TheTreeView.BringToFront()
                TheTreeView.ExpandAll()

            Case "Composition"
                Dim CompoData As Collection(Of DrugItem)
                Dim FrmComposition As FrmComposition
                Dim SortValeur As System.ComponentModel.SortDescription
                Dim SortRubrique As System.ComponentModel.SortDescription

                PanelApercu.Visible = False
                PanelRubrique.Dock = DockStyle.Top
                ' Both keys are passed, and the lookup chooses which one applies to the current
                ' base.
                CompoData = GblShLAP.GetProductComposition(ProductID, BCBCIP13)

                ' Sort descriptions apply in the order they are added, so items are ordered by
                ' "valeur" first and "rubrique" only breaks ties. Both names must match properties
                ' of the items in CompoData.
                SortValeur = New System.ComponentModel.SortDescription("valeur", System.ComponentModel.ListSortDirection.Ascending)
                SortRubrique = New System.ComponentModel.SortDescription("rubrique", System.ComponentModel.ListSortDirection.Ascending)
                FrmComposition = New FrmComposition()
                ' A Form can only be added to another control's Controls collection once TopLevel
                ' is False; otherwise WinForms raises an exception at the Add below.
                FrmComposition.TopLevel = False
                FrmComposition.CompositionView1.CompoList.ItemsSource = CompoData
                FrmComposition.CompositionView1.CompoList.Items.SortDescriptions.Add(SortValeur)
                FrmComposition.CompositionView1.CompoList.Items.SortDescriptions.Add(SortRubrique)

                FrmComposition.TopLevel = False
                PanelRubrique.Visible = True
                PanelRubrique.BringToFront()
                PanelRubrique.Controls.Clear()
                PanelRubrique.Controls.Add(FrmComposition)
                FrmComposition.FormBorderStyle = Windows.Forms.FormBorderStyle.None
                FrmComposition.Dock = DockStyle.Fill
                FrmComposition.BringToFront()
                FrmComposition.Show()

        End Select

    End Sub

    ''' <summary>Demande de la monographie</summary>
    Private Sub LinkNomProduit_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkNomduProduit.LinkClicked
        ' The monograph is requested when either key is present; Or evaluates both sides, which
        ' has no effect here.
        If ProductID > 0 Or BCBCIP13 <> "" Then AfficherMonographie()
    End Sub

    ''' <summary>Choix d'un produit sélectionné dans l'ordonnance</summary>
    Private Sub PrescripView1_Selection()

        Dim TabF() As String
        Dim TabC() As String
        Dim String1 As String
        Dim InfosUnit As String

        If PrescripView1.MedListBox.SelectedItem IsNot Nothing Then
            ' CurItem keeps this item for the context menu handlers below, which act on it after
            ' the menu closes.
            CurItem = TryCast(PrescripView1.MedListBox.SelectedItem, PrescriptionItem)
            Dim bulk() As String
            bulk = CurItem.bulk.ToString.Split(";"c)
            With DateFinDuTraitement
                ' The menu entry shows the line's current end date, so the menu must be shown only
                ' after this text is set.
                .Text = "Modifier la date de fin du traitement [" & CurItem.datefin.ToShortDateString & "] ..."
            End With
            ContextMenuPrescription.Show(MousePosition.X, MousePosition.Y)
        End If
        ' When nothing is selected, the block below still runs on the CurItem left by an earlier
        ' selection.
        If LesProduits.Count = 1 Then PrescripView1.MedListBox.SelectedItem = Nothing
        With CurItem
            ProductID = .ProductId
            NomProduit = .NomProduit
            BCBCIP13 = .CIP13
            String1 = ""
            ' Under BaseVidalExpert, DrugType "P" reads product units and refreshes the info
            ' panel. "D" sets RechercheDCI and reads DCI units without refreshing it, and any
            ' other type leaves String1 empty. Other bases always treat the line as a product.
            Select Case LaBaseHAS
                Case BaseHAS.BaseVidalExpert
                    Select Case .DrugType
                        Case "P"
                            String1 = GblShLAP.GetProductUnits(.ProductId, False, .CIP13)
                            LireInfos()
                        Case "D"
                            RechercheDCI = True
                            String1 = GblShLAP.GetDCIUnits(.ProductId, False)
                    End Select
                Case Else
                    String1 = GblShLAP.GetProductUnits(.ProductId, False, .CIP13)
                    LireInfos()
            End Select
            InfosUnit = String1
            ' Only the first line, up to Chr(13), is read, and it is split on ';'. For
            ' "COMPRIME;2" this gives FormeGalenique "COMPRIME" and UnitID 2. A missing or
            ' non-numeric second field sets UnitID to -1 through the Catch, and an empty String1
            ' sets UnitID to -1 and FormeGalenique to "".
            TabF = InfosUnit.Split(Chr(13))
            TabC = TabF(0).Split(";"c)
            If TabF(0) <> "" Then
                FormeGalenique = TabC(0) '"COMPRIME"
                Try
                    UnitID = CInt(TabC(1)) '2
                Catch ex As Exception
                    UnitID = -1
                End Try
            Else
                UnitID = -1
                FormeGalenique = ""
            End If
        End With

    End Sub

    ''' <summary>Modification de la posologie </summary>
    Private Sub ModifierPosologie_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModifierPosologie.Click
        ' Lire le detail du produit sélectionné dans la liste d'ordonance
        Dim TabF() As String
        Dim TabC() As String
        Dim String1 As String
        Dim InfosUnit As String
        With CurItem
            ' Unlike PrescripView1_Selection, this keeps BCBCIP13 unchanged and ignores LaBaseHAS,
            ' choosing by DrugType alone.
            ProductID = .ProductId
            NomProduit = .NomProduit
            String1 = ""
            Select Case .DrugType
                Case "P"
                    String1 = GblShLAP.GetProductUnits(.ProductId, False, .CIP13)
                    LireInfos()
                Case "D"
                    RechercheDCI = True
                    String1 = GblShLAP.GetDCIUnits(.ProductId, False)
            End Select
            InfosUnit = String1
            TabF = InfosUnit.Split(Chr(13))
            TabC = TabF(0).Split(";"c)
            If TabF(0) <> "" Then
                FormeGalenique = TabC(0) '"COMPRIME"
                Try
                    UnitID = CInt(TabC(1)) '2
                Catch ex As Exception
                    UnitID = -1
                End Try
            Else
                UnitID = -1
                FormeGalenique = ""
            End If
        End With
        ' Marks the selection as coming from the prescription and resets the dosage working fields
        ' before ProduitPosologie is built from them.
        OrigineSelectionProduit = OrigineSelection.Origine_Ordonnance : Duree = "0000" : Quand = "00000000" : Semaine = "00000000" : Repas = "000" : UnitDosage = ""
        FPosologieProduit = New ProduitPosologie
        FPosologieProduit.LinkNomProduit.Text = NomProduit
        ' The bulk text is passed on through the Tag only when it contains "~"; otherwise the Tag
        ' is set to an empty string.
        If InStr(CurItem.bulk, "~") <> 0 Then
            FPosologieProduit.txPosologie.Tag = CurItem.bulk
        Else
            FPosologieProduit.txPosologie.Tag = ""
        End If
        ' be carefully -> text changed event must be used only if originale is modified to save performances on initialisation
        FPosologieProduit.txPosologie.Text = CurItem.Posologie
        ' Makes BValid close the modal dialog with OK; the result of ShowDialog is not read here.
        FPosologieProduit.BValid.DialogResult = DialogResult.OK
        FPosologieProduit.ShowDialog()

    End Sub

    Private Sub BtAlerte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAlerte.Click
        ' A click from a real Button runs the check with True. Any other sender runs it with False
        ' and then, when the search tab is active, puts focus back in txMed with its text
        ' selected, so typing replaces it.
        If TypeOf sender Is Button Then
            Verifier_OrdoEnCours(LesProduits, True)
        Else
            Verifier_OrdoEnCours(LesProduits, False)
            If OrigineSelectionProduit = OrigineSelection.Origine_Recherche AndAlso TabModeRecherche.SelectedTab Is TabPageRechercheSpecia Then txMed.Select() : txMed.SelectAll()
        End If
    End Sub

    ''' <summary>Supprimer le produit selectionner dans l'ordonnance</summary>
    Private Sub SupprimerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SupprimerToolStripMenuItem.Click
        ' Remove returns False and changes nothing when CurItem is no longer in the list; the
        ' check runs again either way.
        LesProduits.Remove(CurItem)
        PrescripView1.MedListBox.UpdateLayout()
        Verifier_OrdoEnCours(LesProduits, False)
    End Sub

    ''' <summary>Remonter dans la liste</summary>
    Private Sub RemonterDansLaListeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemonterDansLaListeToolStripMenuItem.Click
        Dim position As Integer
        position = LesProduits.IndexOf(CurItem)
        ' IndexOf gives -1 for an item not in the list and 0 for the first item; both leave the
        ' list unchanged. From position 2 the item moves to 1.
        If position <= 0 Then Exit Sub
        LesProduits.Move(position, position - 1)
        PrescripView1.MedListBox.UpdateLayout()
        PrescripView1.MedListBox.SelectedItem = Nothing
    End Sub

    ''' <summary>Descendre dans la liste</summary>
    Private Sub DescendreDansLaListeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DescendreDansLaListeToolStripMenuItem.Click
        Dim position As Integer
        position = LesProduits.IndexOf(CurItem)
        ' Stops when the item is missing or already last. With three items, position 2 exits,
        ' while position 1 moves the item to 2.
        If position < 0 OrElse position >= LesProduits.Count - 1 Then Exit Sub
        LesProduits.Move(position, position + 1)
        PrescripView1.MedListBox.UpdateLayout()
        PrescripView1.MedListBox.SelectedItem = Nothing

    End Sub
    ''' <summary>Afficher les infos du patient</summary>
    Public Sub Patient_Affiche()
        Dim i As Integer
        ' Each piece of text is placed by moving the caret to the end with Select(i, 0), setting
        ' SelectionFont, then assigning SelectedText. i is re-read after every insert, or the next
        ' piece would be inserted before the previous one.
        i = RTFAdmin.Text.Length
        Dim infoGender As String
        infoGender = ""
        With GblShLAP
            ' Gender 1 gives a PapayaWhip background and "(F)", and 0 gives PowderBlue and "(M)".
            ' Any other value keeps the current colour and leaves the name line ending in " - ".
            Select Case .ThePatient.Gender
                Case 1 : RTFAdmin.BackColor = Color.PapayaWhip : infoGender = "(F)"
                Case 0 : RTFAdmin.BackColor = Color.PowderBlue : infoGender = "(M)"
                Case Else
            End Select

            RTFAdmin.Text = ""
            ' The two fonts are made once per screen and kept, as the text box paints with them.
            Static FontNormal As New Drawing.Font(RTFAdmin.Font.Name, RTFAdmin.Font.Size, Drawing.FontStyle.Regular)
            ' The bold font is two points larger than the text box font and is used for the name
            ' and for every value.
            Static fontBold As New Drawing.Font(RTFAdmin.Font.Name, RTFAdmin.Font.Size + 2, Drawing.FontStyle.Bold)
            ' Nom Prenom
            RTFAdmin.Select(i, 0)
            RTFAdmin.SelectionAlignment = HorizontalAlignment.Center
            RTFAdmin.SelectionFont = fontBold
            RTFAdmin.SelectedText = .ThePatient.Nom & " " & .ThePatient.prenom & " - " & infoGender & vbCrLf
            ' SELECT age
            i = RTFAdmin.Text.Length
            RTFAdmin.SelectionAlignment = HorizontalAlignment.Center
            RTFAdmin.Select(i, 0)
            RTFAdmin.SelectionFont = FontNormal
            RTFAdmin.SelectedText = "Age :"
            i = RTFAdmin.Text.Length
            RTFAdmin.Select(i, 0)
            RTFAdmin.SelectionFont = fontBold
            RTFAdmin.SelectedText = Age_Patient(.ThePatient.DateN)
            ' Taille
            i = RTFAdmin.Text.Length
            RTFAdmin.Select(i, 0)
            RTFAdmin.SelectionFont = FontNormal
            RTFAdmin.SelectedText = " - Taille :"
            i = RTFAdmin.Text.Length
            ' A height of zero or less is shown as "?". Weight and clearance below follow the same
            ' pattern, and "?" never carries a unit.
            If .ThePatient.Taille <= 0 Then
                RTFAdmin.Select(i, 0)
                RTFAdmin.SelectionFont = fontBold
                RTFAdmin.SelectedText = "?"
                i = RTFAdmin.Text.Length
            Else
                RTFAdmin.Select(i, 0)
                RTFAdmin.SelectionFont = fontBold
                RTFAdmin.SelectedText = .ThePatient.Taille.ToString
                i = RTFAdmin.Text.Length
            End If
            ' Poids
            RTFAdmin.Select(i, 0)
            RTFAdmin.SelectionFont = FontNormal
            RTFAdmin.SelectedText = " - Poids :"
            i = RTFAdmin.Text.Length
            If Not (.ThePatient.Poids > 0) Then
                RTFAdmin.Select(i, 0)
                RTFAdmin.SelectionFont = fontBold
                RTFAdmin.SelectedText = "?"
                i = RTFAdmin.Text.Length
            Else
                RTFAdmin.Select(i, 0)
                RTFAdmin.SelectionFont = fontBold
                RTFAdmin.SelectedText = .ThePatient.Poids.ToString
                i = RTFAdmin.Text.Length
            End If

            RTFAdmin.Select(i, 0)
            RTFAdmin.SelectionFont = FontNormal
            RTFAdmin.SelectedText = " - Clairance :"
            i = RTFAdmin.Text.Length
            ' Only a positive clearance is followed by " ml/mn" in the normal font; a clearance of
            ' 40 appears as "40 ml/mn".
            If .ThePatient.Clairance > 0 Then
                RTFAdmin.Select(i, 0)
                RTFAdmin.SelectionFont = fontBold
                RTFAdmin.SelectedText = .ThePatient.Clairance.ToString
                i = RTFAdmin.Text.Length
                RTFAdmin.Select(i, 0)
                RTFAdmin.SelectionFont = FontNormal
                RTFAdmin.SelectedText = " ml/mn"
                i = RTFAdmin.Text.Length
            Else
                RTFAdmin.Select(i, 0)
                RTFAdmin.SelectionFont = fontBold
                RTFAdmin.SelectedText = "?"
                i = RTFAdmin.Text.Length
            End If

        End With
    End Sub
    ''' <summary>Raffraichie les infos patho allergie </summary>
    Public Sub Refresh_PathoList()
        Dim Gcell As System.Drawing.Icon
        Gcell = My.Resources.ResourceLAP.allergie
        Dim i As Integer
        Dim TypeAllerg As String

        ' Every row's first cell must carry a Tag whose text is one of A, P, C, T or E to get an
        ' icon; a row with any other letter keeps its current value.
        For i = 0 To DataGridPathoList.Rows.Count - 1
            TypeAllerg = DataGridPathoList.Item(0, i).Tag.ToString
            Select Case TypeAllerg
                Case "A"
                    DataGridPathoList.Item(0, i).Value = My.Resources.ResourceLAP.allergie
                Case "P"
                    DataGridPathoList.Item(0, i).Value = My.Resources.ResourceLAP.patho
                Case "C"
                    DataGridPathoList.Item(0, i).Value = My.Resources.ResourceLAP.chronique
                Case "T"
                    DataGridPathoList.Item(0, i).Value = My.Resources.ResourceLAP.texte
                Case "E"
                    DataGridPathoList.Item(0, i).Value = My.Resources.ResourceLAP.etat
            End Select
        Next i
    End Sub

End Class
