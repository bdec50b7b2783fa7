Partial Class RadVidalPrescrip
    Inherits Telerik.WinControls.UI.RadForm

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RadVidalPrescrip))
        Me.Office2010BlackTheme1 = New Telerik.WinControls.Themes.Office2010BlackTheme
        Me.Office2007SilverTheme1 = New Telerik.WinControls.Themes.Office2007SilverTheme
        Me.Office2010BlueTheme1 = New Telerik.WinControls.Themes.Office2010BlueTheme
        Me.TelerikMetroTheme1 = New Telerik.WinControls.Themes.TelerikMetroTheme
        Me.RadDock1 = New Telerik.WinControls.UI.Docking.RadDock
        Me.VoletPatient = New Telerik.WinControls.UI.Docking.ToolWindow
        Me.TabPatient = New System.Windows.Forms.TabControl
        Me.TabPageProfil = New System.Windows.Forms.TabPage
        Me.LabelProfilTherapeutique = New System.Windows.Forms.Label
        Me.BtProfilPatho = New System.Windows.Forms.Button
        Me.DataGridPathoList = New System.Windows.Forms.DataGridView
        Me.pic = New System.Windows.Forms.DataGridViewImageColumn
        Me.libelle = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.code = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.pathotype = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.compteur = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TabPageTrt = New System.Windows.Forms.TabPage
        Me.CbIndication = New System.Windows.Forms.ComboBox
        Me.BtNoSel = New System.Windows.Forms.Button
        Me.BtSel = New System.Windows.Forms.Button
        Me.DataGridEnCours = New System.Windows.Forms.DataGridView
        Me.Id = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Med = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.POSO = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.BULK = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DateFin = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Sel = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.RTFAdmin = New System.Windows.Forms.RichTextBox
        Me.RadSplitContainer1 = New Telerik.WinControls.UI.RadSplitContainer
        Me.ToolTabStrip5 = New Telerik.WinControls.UI.Docking.ToolTabStrip
        Me.ToolTabStrip2 = New Telerik.WinControls.UI.Docking.ToolTabStrip
        Me.RechercheProduit = New Telerik.WinControls.UI.Docking.ToolWindow
        Me.TabRecherche = New System.Windows.Forms.TabControl
        Me.TabPageRecherche = New System.Windows.Forms.TabPage
        Me.DataGridMedList = New System.Windows.Forms.DataGridView
        Me.GR = New System.Windows.Forms.DataGridViewImageColumn
        Me.TabModeRecherche = New System.Windows.Forms.TabControl
        Me.TabPageRechercheSpecia = New System.Windows.Forms.TabPage
        Me.BtFavoris = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.CbFavoris = New System.Windows.Forms.ComboBox
        Me.OptDCI = New System.Windows.Forms.RadioButton
        Me.txMed = New System.Windows.Forms.TextBox
        Me.OptNom = New System.Windows.Forms.RadioButton
        Me.TabPageRechercheSubstance = New System.Windows.Forms.TabPage
        Me.DataGridMolecule = New System.Windows.Forms.DataGridView
        Me.DataGridViewImageColumn1 = New System.Windows.Forms.DataGridViewImageColumn
        Me.txMolecule = New System.Windows.Forms.TextBox
        Me.TabPageRechercheATC = New System.Windows.Forms.TabPage
        Me.DataGridATC = New System.Windows.Forms.DataGridView
        Me.DataGridViewImageColumn2 = New System.Windows.Forms.DataGridViewImageColumn
        Me.txATC = New System.Windows.Forms.TextBox
        Me.OptActLib = New System.Windows.Forms.RadioButton
        Me.OptATCCode = New System.Windows.Forms.RadioButton
        Me.TabPageRechercheClassif = New System.Windows.Forms.TabPage
        Me.VidalArbo = New System.Windows.Forms.TreeView
        Me.BtClassification = New System.Windows.Forms.Button
        Me.RadioVIDAL = New System.Windows.Forms.RadioButton
        Me.RadioEphMRA = New System.Windows.Forms.RadioButton
        Me.RadioATC = New System.Windows.Forms.RadioButton
        Me.TabpageIndication = New System.Windows.Forms.TabPage
        Me.DataGridIndication = New System.Windows.Forms.DataGridView
        Me.DataGridViewImageColumn3 = New System.Windows.Forms.DataGridViewImageColumn
        Me.txIndication = New System.Windows.Forms.TextBox
        Me.TabPageHistorique = New System.Windows.Forms.TabPage
        Me.DataGridHistoList = New System.Windows.Forms.DataGridView
        Me.DataGridViewImageColumn4 = New System.Windows.Forms.DataGridViewImageColumn
        Me.ContextMenuHistorique = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.HistoriqueRenouvellement = New System.Windows.Forms.ToolStripMenuItem
        Me.HistoriqueSelectionner = New System.Windows.Forms.ToolStripMenuItem
        Me.TabHisto = New System.Windows.Forms.TabControl
        Me.TabPageHisto1 = New System.Windows.Forms.TabPage
        Me.RadDropButtonDate = New Telerik.WinControls.UI.RadDropDownButton
        Me.RadMenuItemDatePrescription = New Telerik.WinControls.UI.RadMenuItem
        Me.RadMenuItemChronique = New Telerik.WinControls.UI.RadMenuItem
        Me.CbHisto = New System.Windows.Forms.ComboBox
        Me.TabPageHisto2 = New System.Windows.Forms.TabPage
        Me.BtHistorique = New System.Windows.Forms.Button
        Me.DataGridRecherche = New System.Windows.Forms.DataGridView
        Me.DataGridViewImageColumn5 = New System.Windows.Forms.DataGridViewImageColumn
        Me.txRecherche = New System.Windows.Forms.TextBox
        Me.RadDropButtonRecherche = New Telerik.WinControls.UI.RadDropDownButton
        Me.RadMenuItemProduit = New Telerik.WinControls.UI.RadMenuItem
        Me.RadMenuItemDCI = New Telerik.WinControls.UI.RadMenuItem
        Me.RadMenuItemCodeATC = New Telerik.WinControls.UI.RadMenuItem
        Me.RadMenuItemLIBATC = New Telerik.WinControls.UI.RadMenuItem
        Me.RadMenuItemPrincipeActif = New Telerik.WinControls.UI.RadMenuItem
        Me.TabPageTrtType = New System.Windows.Forms.TabPage
        Me.DataGridTrtType = New System.Windows.Forms.DataGridView
        Me.DataGridViewImageColumn6 = New System.Windows.Forms.DataGridViewImageColumn
        Me.PanelTrtType = New System.Windows.Forms.Panel
        Me.CbTrtType = New System.Windows.Forms.ComboBox
        Me.RadSplitContainer3 = New Telerik.WinControls.UI.RadSplitContainer
        Me.DocumentContainer1 = New Telerik.WinControls.UI.Docking.DocumentContainer
        Me.DocumentTabStrip1 = New Telerik.WinControls.UI.Docking.DocumentTabStrip
        Me.ToolProduit = New Telerik.WinControls.UI.Docking.ToolWindow
        Me.PanelApercu = New System.Windows.Forms.Panel
        Me.ElementApercu = New System.Windows.Forms.Integration.ElementHost
        Me.DrugDetail2 = New CyroVia.DrugDetail
        Me.PanelRubrique = New System.Windows.Forms.Panel
        Me.PanelProduit = New System.Windows.Forms.Panel
        Me.ElementIcons = New System.Windows.Forms.Integration.ElementHost
        Me.DrugIcons2 = New CyroVia.DrugIcons
        Me.CbRubrique = New System.Windows.Forms.ComboBox
        Me.LinkNomduProduit = New System.Windows.Forms.LinkLabel
        Me.ToolTabStrip7 = New Telerik.WinControls.UI.Docking.ToolTabStrip
        Me.OrdoEnCours = New Telerik.WinControls.UI.Docking.ToolWindow
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.CbDoc = New System.Windows.Forms.ComboBox
        Me.DT1 = New System.Windows.Forms.DateTimePicker
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.ElementHost3 = New System.Windows.Forms.Integration.ElementHost
        Me.PrescripView1 = New CyroVia.PrescripView
        Me.DonutShape1 = New Telerik.WinControls.Tests.DonutShape
        Me.ToolTabStrip6 = New Telerik.WinControls.UI.Docking.ToolTabStrip
        Me.ToolTabStrip4 = New Telerik.WinControls.UI.Docking.ToolTabStrip
        Me.ContextMenuPrescription = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ModifierPosologie = New System.Windows.Forms.ToolStripMenuItem
        Me.DéfinirLindicationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DateFinDuTraitement = New System.Windows.Forms.ToolStripMenuItem
        Me.SupprimerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.RemonterDansLaListeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DescendreDansLaListeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.ConvertirEnDCIToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ModeDCIMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ModeSPECIAMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.DéfinirCommeTraitementTypeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.QaShape1 = New Telerik.WinControls.Tests.QAShape
        Me.ToolTabStrip3 = New Telerik.WinControls.UI.Docking.ToolTabStrip
        Me.RadSplitContainer2 = New Telerik.WinControls.UI.RadSplitContainer
        Me.ToolTipUser = New System.Windows.Forms.ToolTip(Me.components)
        Me.OfficeShape1 = New Telerik.WinControls.UI.OfficeShape
        Me.CommandBarRowElement1 = New Telerik.WinControls.UI.CommandBarRowElement
        Me.CommandBarStripElement1 = New Telerik.WinControls.UI.CommandBarStripElement
        Me.CommandBarLabel1 = New Telerik.WinControls.UI.CommandBarLabel
        Me.LabelCout = New Telerik.WinControls.UI.CommandBarLabel
        Me.CommandBarStripElement2 = New Telerik.WinControls.UI.CommandBarStripElement
        Me.CommandBarButton1 = New Telerik.WinControls.UI.CommandBarButton
        Me.RadCommandBar1 = New Telerik.WinControls.UI.RadCommandBar
        Me.ContextMenuProduit = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.BtArret = New System.Windows.Forms.Button
        Me.BtRenouv = New System.Windows.Forms.Button
        Me.BtTrtTypeDelete = New System.Windows.Forms.Button
        Me.BtTrtTypeApply = New System.Windows.Forms.Button
        Me.BtAlerte = New System.Windows.Forms.Button
        Me.office2010SilverButton = New Telerik.WinControls.UI.CommandBarButton
        Me.Office2010Black = New Telerik.WinControls.UI.CommandBarButton
        Me.Office2010Blue = New Telerik.WinControls.UI.CommandBarButton
        Me.ControlDefault = New Telerik.WinControls.UI.CommandBarButton
        Me.telerikButton = New Telerik.WinControls.UI.CommandBarButton
        Me.DCI = New Telerik.WinControls.UI.CommandBarToggleButton
        Me.EnLettre = New Telerik.WinControls.UI.CommandBarToggleButton
        Me.Enregistrer = New Telerik.WinControls.UI.CommandBarButton
        Me.Annuler = New Telerik.WinControls.UI.CommandBarButton
        Me.BtInfo = New Telerik.WinControls.UI.CommandBarButton
        Me.Signaler = New Telerik.WinControls.UI.CommandBarButton
        Me.Filtres = New Telerik.WinControls.UI.CommandBarButton
        Me.BtAffichage = New Telerik.WinControls.UI.CommandBarButton
        Me.BtAnnulePrescription = New Telerik.WinControls.UI.CommandBarButton
        Me.RadDesktopAlert1 = New Telerik.WinControls.UI.RadDesktopAlert(Me.components)
        CType(Me.RadDock1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RadDock1.SuspendLayout()
        Me.VoletPatient.SuspendLayout()
        Me.TabPatient.SuspendLayout()
        Me.TabPageProfil.SuspendLayout()
        CType(Me.DataGridPathoList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageTrt.SuspendLayout()
        CType(Me.DataGridEnCours, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadSplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RadSplitContainer1.SuspendLayout()
        CType(Me.ToolTabStrip5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolTabStrip5.SuspendLayout()
        CType(Me.ToolTabStrip2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolTabStrip2.SuspendLayout()
        Me.RechercheProduit.SuspendLayout()
        Me.TabRecherche.SuspendLayout()
        Me.TabPageRecherche.SuspendLayout()
        CType(Me.DataGridMedList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabModeRecherche.SuspendLayout()
        Me.TabPageRechercheSpecia.SuspendLayout()
        Me.TabPageRechercheSubstance.SuspendLayout()
        CType(Me.DataGridMolecule, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageRechercheATC.SuspendLayout()
        CType(Me.DataGridATC, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageRechercheClassif.SuspendLayout()
        Me.TabpageIndication.SuspendLayout()
        CType(Me.DataGridIndication, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageHistorique.SuspendLayout()
        CType(Me.DataGridHistoList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuHistorique.SuspendLayout()
        Me.TabHisto.SuspendLayout()
        Me.TabPageHisto1.SuspendLayout()
        CType(Me.RadDropButtonDate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageHisto2.SuspendLayout()
        CType(Me.DataGridRecherche, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadDropButtonRecherche, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageTrtType.SuspendLayout()
        CType(Me.DataGridTrtType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelTrtType.SuspendLayout()
        CType(Me.RadSplitContainer3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RadSplitContainer3.SuspendLayout()
        CType(Me.DocumentContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DocumentContainer1.SuspendLayout()
        CType(Me.DocumentTabStrip1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DocumentTabStrip1.SuspendLayout()
        Me.ToolProduit.SuspendLayout()
        Me.PanelApercu.SuspendLayout()
        Me.PanelProduit.SuspendLayout()
        CType(Me.ToolTabStrip7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolTabStrip7.SuspendLayout()
        Me.OrdoEnCours.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.ToolTabStrip6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ToolTabStrip4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuPrescription.SuspendLayout()
        CType(Me.ToolTabStrip3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadSplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadCommandBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RadDock1
        '
        Me.RadDock1.ActiveWindow = Me.VoletPatient
        Me.RadDock1.CausesValidation = False
        Me.RadDock1.Controls.Add(Me.RadSplitContainer1)
        Me.RadDock1.Controls.Add(Me.RadSplitContainer3)
        Me.RadDock1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RadDock1.DocumentManager.DocumentInsertOrder = Telerik.WinControls.UI.Docking.DockWindowInsertOrder.InFront
        Me.RadDock1.IsCleanUpTarget = True
        Me.RadDock1.Location = New System.Drawing.Point(0, 0)
        Me.RadDock1.MainDocumentContainer = Me.DocumentContainer1
        Me.RadDock1.Name = "RadDock1"
        Me.RadDock1.Padding = New System.Windows.Forms.Padding(5)
        Me.RadDock1.RootElement.MinSize = New System.Drawing.Size(25, 25)
        Me.RadDock1.RootElement.Padding = New System.Windows.Forms.Padding(5)
        Me.RadDock1.Size = New System.Drawing.Size(966, 694)
        Me.RadDock1.SplitterWidth = 4
        Me.RadDock1.TabIndex = 1
        Me.RadDock1.TabStop = False
        Me.RadDock1.Text = "RadDock1"
        Me.RadDock1.Visible = False
        '
        'VoletPatient
        '
        Me.VoletPatient.Caption = Nothing
        Me.VoletPatient.Controls.Add(Me.TabPatient)
        Me.VoletPatient.Controls.Add(Me.RTFAdmin)
        Me.VoletPatient.Location = New System.Drawing.Point(1, 22)
        Me.VoletPatient.Name = "VoletPatient"
        Me.VoletPatient.PreviousDockState = Telerik.WinControls.UI.Docking.DockState.Docked
        Me.VoletPatient.Size = New System.Drawing.Size(448, 316)
        Me.VoletPatient.Text = "Volet Patient"
        Me.VoletPatient.ToolCaptionButtons = Telerik.WinControls.UI.Docking.ToolStripCaptionButtons.None
        '
        'TabPatient
        '
        Me.TabPatient.Controls.Add(Me.TabPageProfil)
        Me.TabPatient.Controls.Add(Me.TabPageTrt)
        Me.TabPatient.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabPatient.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPatient.Location = New System.Drawing.Point(0, 44)
        Me.TabPatient.Name = "TabPatient"
        Me.TabPatient.SelectedIndex = 0
        Me.TabPatient.Size = New System.Drawing.Size(448, 272)
        Me.TabPatient.TabIndex = 17
        '
        'TabPageProfil
        '
        Me.TabPageProfil.Controls.Add(Me.LabelProfilTherapeutique)
        Me.TabPageProfil.Controls.Add(Me.BtProfilPatho)
        Me.TabPageProfil.Controls.Add(Me.DataGridPathoList)
        Me.TabPageProfil.Location = New System.Drawing.Point(4, 22)
        Me.TabPageProfil.Name = "TabPageProfil"
        Me.TabPageProfil.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageProfil.Size = New System.Drawing.Size(440, 246)
        Me.TabPageProfil.TabIndex = 0
        Me.TabPageProfil.Text = "Antécédents - Profil Thérapeutique"
        Me.TabPageProfil.UseVisualStyleBackColor = True
        '
        'LabelProfilTherapeutique
        '
        Me.LabelProfilTherapeutique.AutoSize = True
        Me.LabelProfilTherapeutique.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelProfilTherapeutique.ForeColor = System.Drawing.Color.DarkRed
        Me.LabelProfilTherapeutique.Location = New System.Drawing.Point(4, 7)
        Me.LabelProfilTherapeutique.Name = "LabelProfilTherapeutique"
        Me.LabelProfilTherapeutique.Size = New System.Drawing.Size(114, 13)
        Me.LabelProfilTherapeutique.TabIndex = 14
        Me.LabelProfilTherapeutique.Text = "Profil Thérapeutique  :"
        '
        'BtProfilPatho
        '
        Me.BtProfilPatho.Location = New System.Drawing.Point(346, 3)
        Me.BtProfilPatho.Name = "BtProfilPatho"
        Me.BtProfilPatho.Size = New System.Drawing.Size(84, 21)
        Me.BtProfilPatho.TabIndex = 17
        Me.BtProfilPatho.Text = "Modifier..."
        Me.BtProfilPatho.UseVisualStyleBackColor = True
        '
        'DataGridPathoList
        '
        Me.DataGridPathoList.AllowUserToAddRows = False
        Me.DataGridPathoList.AllowUserToDeleteRows = False
        Me.DataGridPathoList.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Sunken
        Me.DataGridPathoList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridPathoList.ColumnHeadersVisible = False
        Me.DataGridPathoList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.pic, Me.libelle, Me.code, Me.pathotype, Me.compteur})
        Me.DataGridPathoList.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridPathoList.Location = New System.Drawing.Point(2, 26)
        Me.DataGridPathoList.MultiSelect = False
        Me.DataGridPathoList.Name = "DataGridPathoList"
        Me.DataGridPathoList.RowHeadersVisible = False
        Me.DataGridPathoList.RowTemplate.DefaultCellStyle.BackColor = System.Drawing.Color.Linen
        Me.DataGridPathoList.RowTemplate.DefaultCellStyle.ForeColor = System.Drawing.Color.Black
        Me.DataGridPathoList.RowTemplate.DefaultCellStyle.SelectionBackColor = System.Drawing.Color.DarkSlateGray
        Me.DataGridPathoList.RowTemplate.DefaultCellStyle.SelectionForeColor = System.Drawing.Color.Yellow
        Me.DataGridPathoList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridPathoList.Size = New System.Drawing.Size(428, 214)
        Me.DataGridPathoList.TabIndex = 18
        '
        'pic
        '
        Me.pic.HeaderText = "-"
        Me.pic.Name = "pic"
        Me.pic.Width = 50
        '
        'libelle
        '
        Me.libelle.DataPropertyName = "libelle"
        Me.libelle.HeaderText = "libelle"
        Me.libelle.Name = "libelle"
        '
        'code
        '
        Me.code.DataPropertyName = "code"
        Me.code.HeaderText = "code"
        Me.code.Name = "code"
        '
        'pathotype
        '
        Me.pathotype.DataPropertyName = "pathotype"
        Me.pathotype.HeaderText = "pathotype"
        Me.pathotype.Name = "pathotype"
        '
        'compteur
        '
        Me.compteur.DataPropertyName = "compteur"
        Me.compteur.HeaderText = "compteur"
        Me.compteur.Name = "compteur"
        '
        'TabPageTrt
        '
        Me.TabPageTrt.Controls.Add(Me.CbIndication)
        Me.TabPageTrt.Controls.Add(Me.BtNoSel)
        Me.TabPageTrt.Controls.Add(Me.BtSel)
        Me.TabPageTrt.Controls.Add(Me.DataGridEnCours)
        Me.TabPageTrt.Controls.Add(Me.BtArret)
        Me.TabPageTrt.Controls.Add(Me.BtRenouv)
        Me.TabPageTrt.Location = New System.Drawing.Point(4, 22)
        Me.TabPageTrt.Name = "TabPageTrt"
        Me.TabPageTrt.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageTrt.Size = New System.Drawing.Size(440, 244)
        Me.TabPageTrt.TabIndex = 1
        Me.TabPageTrt.Text = "Traitements en cours..."
        Me.TabPageTrt.UseVisualStyleBackColor = True
        '
        'CbIndication
        '
        Me.CbIndication.FormattingEnabled = True
        Me.CbIndication.Location = New System.Drawing.Point(3, 34)
        Me.CbIndication.Name = "CbIndication"
        Me.CbIndication.Size = New System.Drawing.Size(178, 21)
        Me.CbIndication.TabIndex = 13
        Me.ToolTipUser.SetToolTip(Me.CbIndication, "Filtrer sur  motif /  indication")
        '
        'BtNoSel
        '
        Me.BtNoSel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtNoSel.Location = New System.Drawing.Point(99, 7)
        Me.BtNoSel.Name = "BtNoSel"
        Me.BtNoSel.Size = New System.Drawing.Size(82, 21)
        Me.BtNoSel.TabIndex = 10
        Me.BtNoSel.Text = "Dé-sélect."
        Me.ToolTipUser.SetToolTip(Me.BtNoSel, "Annuler les sélections...")
        Me.BtNoSel.UseVisualStyleBackColor = True
        '
        'BtSel
        '
        Me.BtSel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtSel.Location = New System.Drawing.Point(3, 7)
        Me.BtSel.Name = "BtSel"
        Me.BtSel.Size = New System.Drawing.Size(90, 21)
        Me.BtSel.TabIndex = 9
        Me.BtSel.Text = "Tout Sélect."
        Me.ToolTipUser.SetToolTip(Me.BtSel, "Sélectionner tous les traitements en cours...")
        Me.BtSel.UseVisualStyleBackColor = True
        '
        'DataGridEnCours
        '
        Me.DataGridEnCours.AllowUserToAddRows = False
        Me.DataGridEnCours.AllowUserToDeleteRows = False
        Me.DataGridEnCours.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Sunken
        Me.DataGridEnCours.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridEnCours.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Id, Me.Med, Me.POSO, Me.BULK, Me.DateFin, Me.Sel})
        Me.DataGridEnCours.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridEnCours.Location = New System.Drawing.Point(2, 61)
        Me.DataGridEnCours.Name = "DataGridEnCours"
        Me.DataGridEnCours.RowTemplate.DefaultCellStyle.BackColor = System.Drawing.Color.Linen
        Me.DataGridEnCours.RowTemplate.DefaultCellStyle.ForeColor = System.Drawing.Color.Black
        Me.DataGridEnCours.RowTemplate.DefaultCellStyle.SelectionBackColor = System.Drawing.Color.DarkSlateGray
        Me.DataGridEnCours.RowTemplate.DefaultCellStyle.SelectionForeColor = System.Drawing.Color.Yellow
        Me.DataGridEnCours.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridEnCours.Size = New System.Drawing.Size(435, 182)
        Me.DataGridEnCours.TabIndex = 8
        '
        'Id
        '
        Me.Id.HeaderText = "Id"
        Me.Id.Name = "Id"
        Me.Id.Visible = False
        '
        'Med
        '
        Me.Med.HeaderText = "Nom"
        Me.Med.Name = "Med"
        '
        'POSO
        '
        Me.POSO.HeaderText = "POSO"
        Me.POSO.Name = "POSO"
        Me.POSO.Visible = False
        '
        'BULK
        '
        Me.BULK.HeaderText = "BULK"
        Me.BULK.Name = "BULK"
        Me.BULK.Visible = False
        '
        'DateFin
        '
        Me.DateFin.HeaderText = "Date Fin"
        Me.DateFin.Name = "DateFin"
        Me.DateFin.Width = 80
        '
        'Sel
        '
        Me.Sel.HeaderText = "Sél."
        Me.Sel.Name = "Sel"
        Me.Sel.Width = 60
        '
        'RTFAdmin
        '
        Me.RTFAdmin.BackColor = System.Drawing.Color.PowderBlue
        Me.RTFAdmin.Dock = System.Windows.Forms.DockStyle.Top
        Me.RTFAdmin.Location = New System.Drawing.Point(0, 0)
        Me.RTFAdmin.Name = "RTFAdmin"
        Me.RTFAdmin.Size = New System.Drawing.Size(448, 44)
        Me.RTFAdmin.TabIndex = 16
        Me.RTFAdmin.Text = ""
        '
        'RadSplitContainer1
        '
        Me.RadSplitContainer1.CausesValidation = False
        Me.RadSplitContainer1.Controls.Add(Me.ToolTabStrip5)
        Me.RadSplitContainer1.Controls.Add(Me.ToolTabStrip2)
        Me.RadSplitContainer1.IsCleanUpTarget = True
        Me.RadSplitContainer1.Location = New System.Drawing.Point(5, 5)
        Me.RadSplitContainer1.Name = "RadSplitContainer1"
        Me.RadSplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.RadSplitContainer1.Padding = New System.Windows.Forms.Padding(5)
        Me.RadSplitContainer1.RootElement.MinSize = New System.Drawing.Size(25, 25)
        Me.RadSplitContainer1.RootElement.Padding = New System.Windows.Forms.Padding(5)
        Me.RadSplitContainer1.Size = New System.Drawing.Size(450, 684)
        Me.RadSplitContainer1.SizeInfo.AbsoluteSize = New System.Drawing.Size(450, 200)
        Me.RadSplitContainer1.SizeInfo.SplitterCorrection = New System.Drawing.Size(250, 0)
        Me.RadSplitContainer1.SplitterWidth = 4
        Me.RadSplitContainer1.TabIndex = 1
        Me.RadSplitContainer1.TabStop = False
        '
        'ToolTabStrip5
        '
        Me.ToolTabStrip5.Controls.Add(Me.VoletPatient)
        Me.ToolTabStrip5.Location = New System.Drawing.Point(0, 0)
        Me.ToolTabStrip5.Name = "ToolTabStrip5"
        Me.ToolTabStrip5.RootElement.MinSize = New System.Drawing.Size(25, 25)
        Me.ToolTabStrip5.SelectedIndex = 0
        Me.ToolTabStrip5.Size = New System.Drawing.Size(450, 340)
        Me.ToolTabStrip5.TabIndex = 0
        Me.ToolTabStrip5.TabStop = False
        '
        'ToolTabStrip2
        '
        Me.ToolTabStrip2.Controls.Add(Me.RechercheProduit)
        Me.ToolTabStrip2.Location = New System.Drawing.Point(0, 344)
        Me.ToolTabStrip2.Name = "ToolTabStrip2"
        Me.ToolTabStrip2.RootElement.MinSize = New System.Drawing.Size(25, 25)
        Me.ToolTabStrip2.SelectedIndex = 0
        Me.ToolTabStrip2.Size = New System.Drawing.Size(450, 340)
        Me.ToolTabStrip2.SizeInfo.AutoSizeScale = New System.Drawing.SizeF(0!, 0.1462264!)
        Me.ToolTabStrip2.SizeInfo.SplitterCorrection = New System.Drawing.Size(0, 62)
        Me.ToolTabStrip2.TabIndex = 1
        Me.ToolTabStrip2.TabStop = False
        '
        'RechercheProduit
        '
        Me.RechercheProduit.Caption = Nothing
        Me.RechercheProduit.Controls.Add(Me.TabRecherche)
        Me.RechercheProduit.Location = New System.Drawing.Point(1, 24)
        Me.RechercheProduit.Name = "RechercheProduit"
        Me.RechercheProduit.PreviousDockState = Telerik.WinControls.UI.Docking.DockState.Docked
        Me.RechercheProduit.Size = New System.Drawing.Size(448, 314)
        Me.RechercheProduit.Text = "Recherche de Produit"
        '
        'TabRecherche
        '
        Me.TabRecherche.Controls.Add(Me.TabPageRecherche)
        Me.TabRecherche.Controls.Add(Me.TabPageHistorique)
        Me.TabRecherche.Controls.Add(Me.TabPageTrtType)
        Me.TabRecherche.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabRecherche.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabRecherche.Location = New System.Drawing.Point(0, 0)
        Me.TabRecherche.Name = "TabRecherche"
        Me.TabRecherche.SelectedIndex = 0
        Me.TabRecherche.Size = New System.Drawing.Size(448, 314)
        Me.TabRecherche.TabIndex = 3
        '
        'TabPageRecherche
        '
        Me.TabPageRecherche.BackColor = System.Drawing.Color.Transparent
        Me.TabPageRecherche.Controls.Add(Me.DataGridMedList)
        Me.TabPageRecherche.Controls.Add(Me.TabModeRecherche)
        Me.TabPageRecherche.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPageRecherche.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TabPageRecherche.Location = New System.Drawing.Point(4, 22)
        Me.TabPageRecherche.Name = "TabPageRecherche"
        Me.TabPageRecherche.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageRecherche.Size = New System.Drawing.Size(440, 288)
        Me.TabPageRecherche.TabIndex = 0
        Me.TabPageRecherche.Text = "Recherche de produits"
        Me.TabPageRecherche.UseVisualStyleBackColor = True
        '
        'DataGridMedList
        '
        Me.DataGridMedList.AllowUserToAddRows = False
        Me.DataGridMedList.AllowUserToDeleteRows = False
        Me.DataGridMedList.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Sunken
        Me.DataGridMedList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridMedList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.GR})
        Me.DataGridMedList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridMedList.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridMedList.Location = New System.Drawing.Point(3, 178)
        Me.DataGridMedList.MultiSelect = False
        Me.DataGridMedList.Name = "DataGridMedList"
        Me.DataGridMedList.RowTemplate.DefaultCellStyle.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.DataGridMedList.RowTemplate.DefaultCellStyle.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.DataGridMedList.RowTemplate.DefaultCellStyle.SelectionBackColor = System.Drawing.SystemColors.ControlLightLight
        Me.DataGridMedList.RowTemplate.DefaultCellStyle.SelectionForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridMedList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridMedList.Size = New System.Drawing.Size(434, 107)
        Me.DataGridMedList.TabIndex = 6
        Me.DataGridMedList.Visible = False
        '
        'GR
        '
        Me.GR.HeaderText = "-"
        Me.GR.Name = "GR"
        Me.GR.Width = 50
        '
        'TabModeRecherche
        '
        Me.TabModeRecherche.Controls.Add(Me.TabPageRechercheSpecia)
        Me.TabModeRecherche.Controls.Add(Me.TabPageRechercheSubstance)
        Me.TabModeRecherche.Controls.Add(Me.TabPageRechercheATC)
        Me.TabModeRecherche.Controls.Add(Me.TabPageRechercheClassif)
        Me.TabModeRecherche.Controls.Add(Me.TabpageIndication)
        Me.TabModeRecherche.Dock = System.Windows.Forms.DockStyle.Top
        Me.TabModeRecherche.Location = New System.Drawing.Point(3, 3)
        Me.TabModeRecherche.Name = "TabModeRecherche"
        Me.TabModeRecherche.SelectedIndex = 0
        Me.TabModeRecherche.Size = New System.Drawing.Size(434, 175)
        Me.TabModeRecherche.TabIndex = 0
        '
        'TabPageRechercheSpecia
        '
        Me.TabPageRechercheSpecia.Controls.Add(Me.BtFavoris)
        Me.TabPageRechercheSpecia.Controls.Add(Me.Label3)
        Me.TabPageRechercheSpecia.Controls.Add(Me.CbFavoris)
        Me.TabPageRechercheSpecia.Controls.Add(Me.OptDCI)
        Me.TabPageRechercheSpecia.Controls.Add(Me.txMed)
        Me.TabPageRechercheSpecia.Controls.Add(Me.OptNom)
        Me.TabPageRechercheSpecia.Location = New System.Drawing.Point(4, 22)
        Me.TabPageRechercheSpecia.Name = "TabPageRechercheSpecia"
        Me.TabPageRechercheSpecia.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageRechercheSpecia.Size = New System.Drawing.Size(426, 149)
        Me.TabPageRechercheSpecia.TabIndex = 0
        Me.TabPageRechercheSpecia.Text = "Spécialité  - DCI :"
        Me.TabPageRechercheSpecia.UseVisualStyleBackColor = True
        '
        'BtFavoris
        '
        Me.BtFavoris.BackColor = System.Drawing.Color.Bisque
        Me.BtFavoris.Location = New System.Drawing.Point(378, 26)
        Me.BtFavoris.Name = "BtFavoris"
        Me.BtFavoris.Size = New System.Drawing.Size(42, 25)
        Me.BtFavoris.TabIndex = 9
        Me.BtFavoris.Text = "..."
        Me.BtFavoris.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 32)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(49, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Favoris :"
        '
        'CbFavoris
        '
        Me.CbFavoris.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CbFavoris.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CbFavoris.BackColor = System.Drawing.Color.Bisque
        Me.CbFavoris.FormattingEnabled = True
        Me.CbFavoris.Location = New System.Drawing.Point(55, 29)
        Me.CbFavoris.Name = "CbFavoris"
        Me.CbFavoris.Size = New System.Drawing.Size(320, 21)
        Me.CbFavoris.TabIndex = 7
        Me.ToolTipUser.SetToolTip(Me.CbFavoris, "Saisir les premiers caractères...")
        Me.CbFavoris.Visible = False
        '
        'OptDCI
        '
        Me.OptDCI.AutoSize = True
        Me.OptDCI.Location = New System.Drawing.Point(107, 6)
        Me.OptDCI.Name = "OptDCI"
        Me.OptDCI.Size = New System.Drawing.Size(43, 17)
        Me.OptDCI.TabIndex = 5
        Me.OptDCI.Text = "DCI"
        Me.OptDCI.UseVisualStyleBackColor = True
        '
        'txMed
        '
        Me.txMed.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.txMed.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.txMed.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txMed.Location = New System.Drawing.Point(153, 4)
        Me.txMed.Name = "txMed"
        Me.txMed.Size = New System.Drawing.Size(267, 21)
        Me.txMed.TabIndex = 4
        '
        'OptNom
        '
        Me.OptNom.AutoSize = True
        Me.OptNom.Checked = True
        Me.OptNom.Location = New System.Drawing.Point(6, 6)
        Me.OptNom.Name = "OptNom"
        Me.OptNom.Size = New System.Drawing.Size(105, 17)
        Me.OptNom.TabIndex = 6
        Me.OptNom.TabStop = True
        Me.OptNom.Text = "Nom du Produit /"
        Me.OptNom.UseVisualStyleBackColor = True
        '
        'TabPageRechercheSubstance
        '
        Me.TabPageRechercheSubstance.Controls.Add(Me.DataGridMolecule)
        Me.TabPageRechercheSubstance.Controls.Add(Me.txMolecule)
        Me.TabPageRechercheSubstance.Location = New System.Drawing.Point(4, 22)
        Me.TabPageRechercheSubstance.Name = "TabPageRechercheSubstance"
        Me.TabPageRechercheSubstance.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageRechercheSubstance.Size = New System.Drawing.Size(426, 149)
        Me.TabPageRechercheSubstance.TabIndex = 1
        Me.TabPageRechercheSubstance.Text = "Substance :"
        Me.TabPageRechercheSubstance.UseVisualStyleBackColor = True
        '
        'DataGridMolecule
        '
        Me.DataGridMolecule.AllowUserToAddRows = False
        Me.DataGridMolecule.AllowUserToDeleteRows = False
        Me.DataGridMolecule.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Sunken
        Me.DataGridMolecule.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridMolecule.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewImageColumn1})
        Me.DataGridMolecule.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridMolecule.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridMolecule.Location = New System.Drawing.Point(3, 24)
        Me.DataGridMolecule.MultiSelect = False
        Me.DataGridMolecule.Name = "DataGridMolecule"
        Me.DataGridMolecule.RowTemplate.DefaultCellStyle.BackColor = System.Drawing.Color.Linen
        Me.DataGridMolecule.RowTemplate.DefaultCellStyle.ForeColor = System.Drawing.Color.Black
        Me.DataGridMolecule.RowTemplate.DefaultCellStyle.SelectionBackColor = System.Drawing.Color.DarkSlateGray
        Me.DataGridMolecule.RowTemplate.DefaultCellStyle.SelectionForeColor = System.Drawing.Color.Yellow
        Me.DataGridMolecule.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridMolecule.Size = New System.Drawing.Size(420, 122)
        Me.DataGridMolecule.TabIndex = 9
        Me.DataGridMolecule.Visible = False
        '
        'DataGridViewImageColumn1
        '
        Me.DataGridViewImageColumn1.HeaderText = "-"
        Me.DataGridViewImageColumn1.Name = "DataGridViewImageColumn1"
        Me.DataGridViewImageColumn1.Width = 50
        '
        'txMolecule
        '
        Me.txMolecule.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.txMolecule.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.txMolecule.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txMolecule.Dock = System.Windows.Forms.DockStyle.Top
        Me.txMolecule.Location = New System.Drawing.Point(3, 3)
        Me.txMolecule.Name = "txMolecule"
        Me.txMolecule.Size = New System.Drawing.Size(420, 21)
        Me.txMolecule.TabIndex = 5
        '
        'TabPageRechercheATC
        '
        Me.TabPageRechercheATC.Controls.Add(Me.DataGridATC)
        Me.TabPageRechercheATC.Controls.Add(Me.txATC)
        Me.TabPageRechercheATC.Controls.Add(Me.OptActLib)
        Me.TabPageRechercheATC.Controls.Add(Me.OptATCCode)
        Me.TabPageRechercheATC.Location = New System.Drawing.Point(4, 22)
        Me.TabPageRechercheATC.Name = "TabPageRechercheATC"
        Me.TabPageRechercheATC.Size = New System.Drawing.Size(426, 149)
        Me.TabPageRechercheATC.TabIndex = 2
        Me.TabPageRechercheATC.Text = "Classe ATC :"
        Me.TabPageRechercheATC.UseVisualStyleBackColor = True
        '
        'DataGridATC
        '
        Me.DataGridATC.AllowUserToAddRows = False
        Me.DataGridATC.AllowUserToDeleteRows = False
        Me.DataGridATC.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Sunken
        Me.DataGridATC.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridATC.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewImageColumn2})
        Me.DataGridATC.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.DataGridATC.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridATC.Location = New System.Drawing.Point(0, 27)
        Me.DataGridATC.MultiSelect = False
        Me.DataGridATC.Name = "DataGridATC"
        Me.DataGridATC.RowTemplate.DefaultCellStyle.BackColor = System.Drawing.Color.Linen
        Me.DataGridATC.RowTemplate.DefaultCellStyle.ForeColor = System.Drawing.Color.Black
        Me.DataGridATC.RowTemplate.DefaultCellStyle.SelectionBackColor = System.Drawing.Color.DarkSlateGray
        Me.DataGridATC.RowTemplate.DefaultCellStyle.SelectionForeColor = System.Drawing.Color.Yellow
        Me.DataGridATC.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridATC.Size = New System.Drawing.Size(426, 122)
        Me.DataGridATC.TabIndex = 10
        Me.DataGridATC.Visible = False
        '
        'DataGridViewImageColumn2
        '
        Me.DataGridViewImageColumn2.HeaderText = "-"
        Me.DataGridViewImageColumn2.Name = "DataGridViewImageColumn2"
        Me.DataGridViewImageColumn2.Width = 50
        '
        'txATC
        '
        Me.txATC.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txATC.Location = New System.Drawing.Point(146, 3)
        Me.txATC.Name = "txATC"
        Me.txATC.Size = New System.Drawing.Size(212, 21)
        Me.txATC.TabIndex = 2
        '
        'OptActLib
        '
        Me.OptActLib.AutoSize = True
        Me.OptActLib.Checked = True
        Me.OptActLib.Location = New System.Drawing.Point(1, 4)
        Me.OptActLib.Name = "OptActLib"
        Me.OptActLib.Size = New System.Drawing.Size(61, 17)
        Me.OptActLib.TabIndex = 1
        Me.OptActLib.TabStop = True
        Me.OptActLib.Text = "Libellé /"
        Me.OptActLib.UseVisualStyleBackColor = True
        '
        'OptATCCode
        '
        Me.OptATCCode.AutoSize = True
        Me.OptATCCode.Location = New System.Drawing.Point(70, 4)
        Me.OptATCCode.Name = "OptATCCode"
        Me.OptATCCode.Size = New System.Drawing.Size(80, 17)
        Me.OptATCCode.TabIndex = 0
        Me.OptATCCode.Text = "Code ATC :"
        Me.OptATCCode.UseVisualStyleBackColor = True
        '
        'TabPageRechercheClassif
        '
        Me.TabPageRechercheClassif.Controls.Add(Me.VidalArbo)
        Me.TabPageRechercheClassif.Controls.Add(Me.BtClassification)
        Me.TabPageRechercheClassif.Controls.Add(Me.RadioVIDAL)
        Me.TabPageRechercheClassif.Controls.Add(Me.RadioEphMRA)
        Me.TabPageRechercheClassif.Controls.Add(Me.RadioATC)
        Me.TabPageRechercheClassif.Location = New System.Drawing.Point(4, 22)
        Me.TabPageRechercheClassif.Name = "TabPageRechercheClassif"
        Me.TabPageRechercheClassif.Size = New System.Drawing.Size(426, 149)
        Me.TabPageRechercheClassif.TabIndex = 3
        Me.TabPageRechercheClassif.Text = "Classification :"
        Me.TabPageRechercheClassif.UseVisualStyleBackColor = True
        '
        'VidalArbo
        '
        Me.VidalArbo.Location = New System.Drawing.Point(3, 26)
        Me.VidalArbo.Name = "VidalArbo"
        Me.VidalArbo.Size = New System.Drawing.Size(420, 120)
        Me.VidalArbo.TabIndex = 4
        '
        'BtClassification
        '
        Me.BtClassification.Location = New System.Drawing.Point(187, 3)
        Me.BtClassification.Name = "BtClassification"
        Me.BtClassification.Size = New System.Drawing.Size(236, 23)
        Me.BtClassification.TabIndex = 3
        Me.BtClassification.Text = "Afficher la classification"
        Me.BtClassification.UseVisualStyleBackColor = True
        '
        'RadioVIDAL
        '
        Me.RadioVIDAL.AutoSize = True
        Me.RadioVIDAL.Location = New System.Drawing.Point(125, 3)
        Me.RadioVIDAL.Name = "RadioVIDAL"
        Me.RadioVIDAL.Size = New System.Drawing.Size(54, 17)
        Me.RadioVIDAL.TabIndex = 2
        Me.RadioVIDAL.Text = "VIDAL"
        Me.RadioVIDAL.UseVisualStyleBackColor = True
        '
        'RadioEphMRA
        '
        Me.RadioEphMRA.AutoSize = True
        Me.RadioEphMRA.Location = New System.Drawing.Point(54, 3)
        Me.RadioEphMRA.Name = "RadioEphMRA"
        Me.RadioEphMRA.Size = New System.Drawing.Size(65, 17)
        Me.RadioEphMRA.TabIndex = 1
        Me.RadioEphMRA.Text = "EphMRA"
        Me.RadioEphMRA.UseVisualStyleBackColor = True
        '
        'RadioATC
        '
        Me.RadioATC.AutoSize = True
        Me.RadioATC.Checked = True
        Me.RadioATC.Location = New System.Drawing.Point(3, 3)
        Me.RadioATC.Name = "RadioATC"
        Me.RadioATC.Size = New System.Drawing.Size(45, 17)
        Me.RadioATC.TabIndex = 0
        Me.RadioATC.TabStop = True
        Me.RadioATC.Text = "ATC"
        Me.RadioATC.UseVisualStyleBackColor = True
        '
        'TabpageIndication
        '
        Me.TabpageIndication.Controls.Add(Me.DataGridIndication)
        Me.TabpageIndication.Controls.Add(Me.txIndication)
        Me.TabpageIndication.Location = New System.Drawing.Point(4, 22)
        Me.TabpageIndication.Name = "TabpageIndication"
        Me.TabpageIndication.Size = New System.Drawing.Size(426, 149)
        Me.TabpageIndication.TabIndex = 4
        Me.TabpageIndication.Text = "Indication"
        Me.TabpageIndication.UseVisualStyleBackColor = True
        '
        'DataGridIndication
        '
        Me.DataGridIndication.AllowUserToAddRows = False
        Me.DataGridIndication.AllowUserToDeleteRows = False
        Me.DataGridIndication.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Sunken
        Me.DataGridIndication.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridIndication.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewImageColumn3})
        Me.DataGridIndication.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridIndication.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridIndication.Location = New System.Drawing.Point(0, 21)
        Me.DataGridIndication.MultiSelect = False
        Me.DataGridIndication.Name = "DataGridIndication"
        Me.DataGridIndication.RowTemplate.DefaultCellStyle.BackColor = System.Drawing.Color.Linen
        Me.DataGridIndication.RowTemplate.DefaultCellStyle.ForeColor = System.Drawing.Color.Black
        Me.DataGridIndication.RowTemplate.DefaultCellStyle.SelectionBackColor = System.Drawing.Color.DarkSlateGray
        Me.DataGridIndication.RowTemplate.DefaultCellStyle.SelectionForeColor = System.Drawing.Color.Yellow
        Me.DataGridIndication.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridIndication.Size = New System.Drawing.Size(426, 128)
        Me.DataGridIndication.TabIndex = 10
        Me.DataGridIndication.Visible = False
        '
        'DataGridViewImageColumn3
        '
        Me.DataGridViewImageColumn3.HeaderText = "-"
        Me.DataGridViewImageColumn3.Name = "DataGridViewImageColumn3"
        Me.DataGridViewImageColumn3.Width = 50
        '
        'txIndication
        '
        Me.txIndication.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.txIndication.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.txIndication.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txIndication.Dock = System.Windows.Forms.DockStyle.Top
        Me.txIndication.Location = New System.Drawing.Point(0, 0)
        Me.txIndication.Name = "txIndication"
        Me.txIndication.Size = New System.Drawing.Size(426, 21)
        Me.txIndication.TabIndex = 5
        '
        'TabPageHistorique
        '
        Me.TabPageHistorique.Controls.Add(Me.DataGridHistoList)
        Me.TabPageHistorique.Controls.Add(Me.TabHisto)
        Me.TabPageHistorique.Location = New System.Drawing.Point(4, 22)
        Me.TabPageHistorique.Name = "TabPageHistorique"
        Me.TabPageHistorique.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageHistorique.Size = New System.Drawing.Size(440, 286)
        Me.TabPageHistorique.TabIndex = 1
        Me.TabPageHistorique.Text = "Historique des prescriptions"
        Me.TabPageHistorique.UseVisualStyleBackColor = True
        '
        'DataGridHistoList
        '
        Me.DataGridHistoList.AllowUserToAddRows = False
        Me.DataGridHistoList.AllowUserToDeleteRows = False
        Me.DataGridHistoList.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Sunken
        Me.DataGridHistoList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridHistoList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewImageColumn4})
        Me.DataGridHistoList.ContextMenuStrip = Me.ContextMenuHistorique
        Me.DataGridHistoList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridHistoList.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridHistoList.Location = New System.Drawing.Point(3, 61)
        Me.DataGridHistoList.Name = "DataGridHistoList"
        Me.DataGridHistoList.RowTemplate.DefaultCellStyle.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.DataGridHistoList.RowTemplate.DefaultCellStyle.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.DataGridHistoList.RowTemplate.DefaultCellStyle.SelectionBackColor = System.Drawing.SystemColors.ControlLightLight
        Me.DataGridHistoList.RowTemplate.DefaultCellStyle.SelectionForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridHistoList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridHistoList.Size = New System.Drawing.Size(434, 222)
        Me.DataGridHistoList.TabIndex = 9
        Me.ToolTipUser.SetToolTip(Me.DataGridHistoList, "Clic droit pour le menu contextuel...")
        Me.DataGridHistoList.Visible = False
        '
        'DataGridViewImageColumn4
        '
        Me.DataGridViewImageColumn4.HeaderText = "-"
        Me.DataGridViewImageColumn4.Name = "DataGridViewImageColumn4"
        Me.DataGridViewImageColumn4.Width = 50
        '
        'ContextMenuHistorique
        '
        Me.ContextMenuHistorique.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HistoriqueRenouvellement, Me.HistoriqueSelectionner})
        Me.ContextMenuHistorique.Name = "ContextMenuHistorique"
        Me.ContextMenuHistorique.Size = New System.Drawing.Size(282, 48)
        '
        'HistoriqueRenouvellement
        '
        Me.HistoriqueRenouvellement.Name = "HistoriqueRenouvellement"
        Me.HistoriqueRenouvellement.Size = New System.Drawing.Size(281, 22)
        Me.HistoriqueRenouvellement.Text = "Renouveler les traitements sélectionnés"
        '
        'HistoriqueSelectionner
        '
        Me.HistoriqueSelectionner.Name = "HistoriqueSelectionner"
        Me.HistoriqueSelectionner.Size = New System.Drawing.Size(281, 22)
        Me.HistoriqueSelectionner.Text = "Sélectionner le produit"
        '
        'TabHisto
        '
        Me.TabHisto.Controls.Add(Me.TabPageHisto1)
        Me.TabHisto.Controls.Add(Me.TabPageHisto2)
        Me.TabHisto.Dock = System.Windows.Forms.DockStyle.Top
        Me.TabHisto.Location = New System.Drawing.Point(3, 3)
        Me.TabHisto.Name = "TabHisto"
        Me.TabHisto.SelectedIndex = 0
        Me.TabHisto.Size = New System.Drawing.Size(434, 58)
        Me.TabHisto.TabIndex = 8
        '
        'TabPageHisto1
        '
        Me.TabPageHisto1.Controls.Add(Me.RadDropButtonDate)
        Me.TabPageHisto1.Controls.Add(Me.CbHisto)
        Me.TabPageHisto1.Location = New System.Drawing.Point(4, 22)
        Me.TabPageHisto1.Name = "TabPageHisto1"
        Me.TabPageHisto1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageHisto1.Size = New System.Drawing.Size(426, 32)
        Me.TabPageHisto1.TabIndex = 0
        Me.TabPageHisto1.Text = "Dates et Prescriptions Chroniques"
        Me.TabPageHisto1.UseVisualStyleBackColor = True
        '
        'RadDropButtonDate
        '
        Me.RadDropButtonDate.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RadMenuItemDatePrescription, Me.RadMenuItemChronique})
        Me.RadDropButtonDate.Location = New System.Drawing.Point(6, 3)
        Me.RadDropButtonDate.Name = "RadDropButtonDate"
        Me.RadDropButtonDate.Size = New System.Drawing.Size(134, 23)
        Me.RadDropButtonDate.TabIndex = 8
        Me.RadDropButtonDate.Tag = "DATE"
        Me.RadDropButtonDate.Text = "Date de Prescription :"
        Me.RadDropButtonDate.TextAlignment = System.Drawing.ContentAlignment.TopRight
        Me.ToolTipUser.SetToolTip(Me.RadDropButtonDate, "Recherche par date ou prescription chronique...")
        '
        'RadMenuItemDatePrescription
        '
        Me.RadMenuItemDatePrescription.AccessibleDescription = "Date de Prescription :"
        Me.RadMenuItemDatePrescription.AccessibleName = "Date de Prescription :"
        Me.RadMenuItemDatePrescription.Name = "RadMenuItemDatePrescription"
        Me.RadMenuItemDatePrescription.Tag = "DATE"
        Me.RadMenuItemDatePrescription.Text = "Date de Prescription :"
        Me.RadMenuItemDatePrescription.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'RadMenuItemChronique
        '
        Me.RadMenuItemChronique.AccessibleDescription = "Prescription Chronique :"
        Me.RadMenuItemChronique.AccessibleName = "Prescription Chronique :"
        Me.RadMenuItemChronique.Name = "RadMenuItemChronique"
        Me.RadMenuItemChronique.Tag = "CHRONIQUE"
        Me.RadMenuItemChronique.Text = "Prescription Chronique :"
        Me.RadMenuItemChronique.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'CbHisto
        '
        Me.CbHisto.FormattingEnabled = True
        Me.CbHisto.Location = New System.Drawing.Point(146, 3)
        Me.CbHisto.Name = "CbHisto"
        Me.CbHisto.Size = New System.Drawing.Size(274, 21)
        Me.CbHisto.TabIndex = 0
        '
        'TabPageHisto2
        '
        Me.TabPageHisto2.Controls.Add(Me.BtHistorique)
        Me.TabPageHisto2.Controls.Add(Me.DataGridRecherche)
        Me.TabPageHisto2.Controls.Add(Me.txRecherche)
        Me.TabPageHisto2.Controls.Add(Me.RadDropButtonRecherche)
        Me.TabPageHisto2.Location = New System.Drawing.Point(4, 22)
        Me.TabPageHisto2.Name = "TabPageHisto2"
        Me.TabPageHisto2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageHisto2.Size = New System.Drawing.Size(420, 32)
        Me.TabPageHisto2.TabIndex = 1
        Me.TabPageHisto2.Text = "Autres critères"
        Me.TabPageHisto2.UseVisualStyleBackColor = True
        '
        'BtHistorique
        '
        Me.BtHistorique.Location = New System.Drawing.Point(291, 4)
        Me.BtHistorique.Name = "BtHistorique"
        Me.BtHistorique.Size = New System.Drawing.Size(129, 23)
        Me.BtHistorique.TabIndex = 12
        Me.BtHistorique.Text = "Historique détaillé..."
        Me.ToolTipUser.SetToolTip(Me.BtHistorique, "Accès à l'historique détaillé des prescriptions...")
        Me.BtHistorique.UseVisualStyleBackColor = True
        '
        'DataGridRecherche
        '
        Me.DataGridRecherche.AllowUserToAddRows = False
        Me.DataGridRecherche.AllowUserToDeleteRows = False
        Me.DataGridRecherche.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Sunken
        Me.DataGridRecherche.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridRecherche.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewImageColumn5})
        Me.DataGridRecherche.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridRecherche.Location = New System.Drawing.Point(3, 36)
        Me.DataGridRecherche.MultiSelect = False
        Me.DataGridRecherche.Name = "DataGridRecherche"
        Me.DataGridRecherche.RowTemplate.DefaultCellStyle.BackColor = System.Drawing.Color.Linen
        Me.DataGridRecherche.RowTemplate.DefaultCellStyle.ForeColor = System.Drawing.Color.Black
        Me.DataGridRecherche.RowTemplate.DefaultCellStyle.SelectionBackColor = System.Drawing.Color.DarkSlateGray
        Me.DataGridRecherche.RowTemplate.DefaultCellStyle.SelectionForeColor = System.Drawing.Color.Yellow
        Me.DataGridRecherche.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridRecherche.Size = New System.Drawing.Size(426, 78)
        Me.DataGridRecherche.TabIndex = 11
        Me.DataGridRecherche.Visible = False
        '
        'DataGridViewImageColumn5
        '
        Me.DataGridViewImageColumn5.HeaderText = "-"
        Me.DataGridViewImageColumn5.Name = "DataGridViewImageColumn5"
        Me.DataGridViewImageColumn5.Width = 50
        '
        'txRecherche
        '
        Me.txRecherche.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txRecherche.Location = New System.Drawing.Point(104, 5)
        Me.txRecherche.Name = "txRecherche"
        Me.txRecherche.Size = New System.Drawing.Size(181, 21)
        Me.txRecherche.TabIndex = 8
        '
        'RadDropButtonRecherche
        '
        Me.RadDropButtonRecherche.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RadMenuItemProduit, Me.RadMenuItemDCI, Me.RadMenuItemCodeATC, Me.RadMenuItemLIBATC, Me.RadMenuItemPrincipeActif})
        Me.RadDropButtonRecherche.Location = New System.Drawing.Point(6, 4)
        Me.RadDropButtonRecherche.Name = "RadDropButtonRecherche"
        Me.RadDropButtonRecherche.Size = New System.Drawing.Size(92, 24)
        Me.RadDropButtonRecherche.TabIndex = 7
        Me.RadDropButtonRecherche.Tag = "PRODUIT"
        Me.RadDropButtonRecherche.Text = "Produit :"
        Me.RadDropButtonRecherche.TextAlignment = System.Drawing.ContentAlignment.TopRight
        Me.ToolTipUser.SetToolTip(Me.RadDropButtonRecherche, "Choix du mode de recherche dans l'historique des prescriptions pour le patient...")
        '
        'RadMenuItemProduit
        '
        Me.RadMenuItemProduit.AccessibleDescription = "Produit :"
        Me.RadMenuItemProduit.AccessibleName = "Produit :"
        Me.RadMenuItemProduit.Name = "RadMenuItemProduit"
        Me.RadMenuItemProduit.Tag = "PRODUIT"
        Me.RadMenuItemProduit.Text = "Produit :"
        Me.RadMenuItemProduit.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'RadMenuItemDCI
        '
        Me.RadMenuItemDCI.AccessibleDescription = "DCI :"
        Me.RadMenuItemDCI.AccessibleName = "DCI :"
        Me.RadMenuItemDCI.Name = "RadMenuItemDCI"
        Me.RadMenuItemDCI.Tag = "DCI"
        Me.RadMenuItemDCI.Text = "DCI :"
        Me.RadMenuItemDCI.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'RadMenuItemCodeATC
        '
        Me.RadMenuItemCodeATC.AccessibleDescription = "Code ATC :"
        Me.RadMenuItemCodeATC.AccessibleName = "Code ATC :"
        Me.RadMenuItemCodeATC.Name = "RadMenuItemCodeATC"
        Me.RadMenuItemCodeATC.Tag = "CODEATC"
        Me.RadMenuItemCodeATC.Text = "Code ATC :"
        Me.RadMenuItemCodeATC.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'RadMenuItemLIBATC
        '
        Me.RadMenuItemLIBATC.AccessibleDescription = "Libellé ATC :"
        Me.RadMenuItemLIBATC.AccessibleName = "Libellé ATC :"
        Me.RadMenuItemLIBATC.Name = "RadMenuItemLIBATC"
        Me.RadMenuItemLIBATC.Tag = "LIBATC"
        Me.RadMenuItemLIBATC.Text = "Libellé ATC :"
        Me.RadMenuItemLIBATC.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'RadMenuItemPrincipeActif
        '
        Me.RadMenuItemPrincipeActif.AccessibleDescription = "Principe Actif :"
        Me.RadMenuItemPrincipeActif.AccessibleName = "Principe Actif :"
        Me.RadMenuItemPrincipeActif.Name = "RadMenuItemPrincipeActif"
        Me.RadMenuItemPrincipeActif.Tag = "MOLECULE"
        Me.RadMenuItemPrincipeActif.Text = "Principe Actif :"
        Me.RadMenuItemPrincipeActif.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'TabPageTrtType
        '
        Me.TabPageTrtType.Controls.Add(Me.DataGridTrtType)
        Me.TabPageTrtType.Controls.Add(Me.PanelTrtType)
        Me.TabPageTrtType.Location = New System.Drawing.Point(4, 22)
        Me.TabPageTrtType.Name = "TabPageTrtType"
        Me.TabPageTrtType.Size = New System.Drawing.Size(440, 286)
        Me.TabPageTrtType.TabIndex = 2
        Me.TabPageTrtType.Text = "Traitements Types"
        Me.TabPageTrtType.UseVisualStyleBackColor = True
        '
        'DataGridTrtType
        '
        Me.DataGridTrtType.AllowUserToAddRows = False
        Me.DataGridTrtType.AllowUserToDeleteRows = False
        Me.DataGridTrtType.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Sunken
        Me.DataGridTrtType.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridTrtType.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewImageColumn6})
        Me.DataGridTrtType.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridTrtType.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridTrtType.Location = New System.Drawing.Point(0, 66)
        Me.DataGridTrtType.Name = "DataGridTrtType"
        Me.DataGridTrtType.RowTemplate.DefaultCellStyle.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.DataGridTrtType.RowTemplate.DefaultCellStyle.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.DataGridTrtType.RowTemplate.DefaultCellStyle.SelectionBackColor = System.Drawing.SystemColors.ControlLightLight
        Me.DataGridTrtType.RowTemplate.DefaultCellStyle.SelectionForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTrtType.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridTrtType.Size = New System.Drawing.Size(440, 220)
        Me.DataGridTrtType.TabIndex = 12
        Me.ToolTipUser.SetToolTip(Me.DataGridTrtType, "Clic droit pour le menu contextuel...")
        Me.DataGridTrtType.Visible = False
        '
        'DataGridViewImageColumn6
        '
        Me.DataGridViewImageColumn6.HeaderText = "-"
        Me.DataGridViewImageColumn6.Name = "DataGridViewImageColumn6"
        Me.DataGridViewImageColumn6.Width = 50
        '
        'PanelTrtType
        '
        Me.PanelTrtType.Controls.Add(Me.BtTrtTypeDelete)
        Me.PanelTrtType.Controls.Add(Me.BtTrtTypeApply)
        Me.PanelTrtType.Controls.Add(Me.CbTrtType)
        Me.PanelTrtType.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelTrtType.Location = New System.Drawing.Point(0, 0)
        Me.PanelTrtType.Name = "PanelTrtType"
        Me.PanelTrtType.Size = New System.Drawing.Size(440, 66)
        Me.PanelTrtType.TabIndex = 11
        '
        'CbTrtType
        '
        Me.CbTrtType.Dock = System.Windows.Forms.DockStyle.Top
        Me.CbTrtType.FormattingEnabled = True
        Me.CbTrtType.Location = New System.Drawing.Point(0, 0)
        Me.CbTrtType.Name = "CbTrtType"
        Me.CbTrtType.Size = New System.Drawing.Size(440, 21)
        Me.CbTrtType.TabIndex = 1
        '
        'RadSplitContainer3
        '
        Me.RadSplitContainer3.CausesValidation = False
        Me.RadSplitContainer3.Controls.Add(Me.DocumentContainer1)
        Me.RadSplitContainer3.Controls.Add(Me.ToolTabStrip7)
        Me.RadSplitContainer3.IsCleanUpTarget = True
        Me.RadSplitContainer3.Location = New System.Drawing.Point(459, 5)
        Me.RadSplitContainer3.Name = "RadSplitContainer3"
        Me.RadSplitContainer3.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.RadSplitContainer3.Padding = New System.Windows.Forms.Padding(5)
        Me.RadSplitContainer3.RootElement.MinSize = New System.Drawing.Size(25, 25)
        Me.RadSplitContainer3.RootElement.Padding = New System.Windows.Forms.Padding(5)
        Me.RadSplitContainer3.Size = New System.Drawing.Size(502, 684)
        Me.RadSplitContainer3.SizeInfo.AbsoluteSize = New System.Drawing.Size(502, 483)
        Me.RadSplitContainer3.SizeInfo.SplitterCorrection = New System.Drawing.Size(-273, 65)
        Me.RadSplitContainer3.SplitterWidth = 4
        Me.RadSplitContainer3.TabIndex = 3
        Me.RadSplitContainer3.TabStop = False
        '
        'DocumentContainer1
        '
        Me.DocumentContainer1.CausesValidation = False
        Me.DocumentContainer1.Controls.Add(Me.DocumentTabStrip1)
        Me.DocumentContainer1.Location = New System.Drawing.Point(0, 0)
        Me.DocumentContainer1.Name = "DocumentContainer1"
        Me.DocumentContainer1.Padding = New System.Windows.Forms.Padding(5)
        Me.DocumentContainer1.RootElement.MinSize = New System.Drawing.Size(25, 25)
        Me.DocumentContainer1.RootElement.Padding = New System.Windows.Forms.Padding(5)
        Me.DocumentContainer1.Size = New System.Drawing.Size(502, 272)
        Me.DocumentContainer1.SizeInfo.AbsoluteSize = New System.Drawing.Size(56, 25)
        Me.DocumentContainer1.SizeInfo.SizeMode = Telerik.WinControls.UI.Docking.SplitPanelSizeMode.Fill
        Me.DocumentContainer1.SizeInfo.SplitterCorrection = New System.Drawing.Size(-115, -168)
        Me.DocumentContainer1.SplitterWidth = 4
        Me.DocumentContainer1.TabIndex = 0
        Me.DocumentContainer1.TabStop = False
        '
        'DocumentTabStrip1
        '
        Me.DocumentTabStrip1.CausesValidation = False
        Me.DocumentTabStrip1.Controls.Add(Me.ToolProduit)
        Me.DocumentTabStrip1.Location = New System.Drawing.Point(0, 0)
        Me.DocumentTabStrip1.Name = "DocumentTabStrip1"
        Me.DocumentTabStrip1.RootElement.MinSize = New System.Drawing.Size(25, 25)
        Me.DocumentTabStrip1.SelectedIndex = 0
        Me.DocumentTabStrip1.Size = New System.Drawing.Size(502, 272)
        Me.DocumentTabStrip1.TabIndex = 0
        Me.DocumentTabStrip1.TabStop = False
        '
        'ToolProduit
        '
        Me.ToolProduit.Caption = Nothing
        Me.ToolProduit.Controls.Add(Me.PanelApercu)
        Me.ToolProduit.Controls.Add(Me.PanelRubrique)
        Me.ToolProduit.Controls.Add(Me.PanelProduit)
        Me.ToolProduit.Location = New System.Drawing.Point(6, 31)
        Me.ToolProduit.Name = "ToolProduit"
        Me.ToolProduit.PreviousDockState = Telerik.WinControls.UI.Docking.DockState.Docked
        Me.ToolProduit.Size = New System.Drawing.Size(490, 235)
        Me.ToolProduit.Text = "Information sur le produit"
        Me.ToolProduit.ToolCaptionButtons = Telerik.WinControls.UI.Docking.ToolStripCaptionButtons.None
        '
        'PanelApercu
        '
        Me.PanelApercu.Controls.Add(Me.ElementApercu)
        Me.PanelApercu.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelApercu.Location = New System.Drawing.Point(0, 70)
        Me.PanelApercu.Name = "PanelApercu"
        Me.PanelApercu.Size = New System.Drawing.Size(490, 201)
        Me.PanelApercu.TabIndex = 16
        Me.PanelApercu.Visible = False
        '
        'ElementApercu
        '
        Me.ElementApercu.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ElementApercu.Location = New System.Drawing.Point(0, 0)
        Me.ElementApercu.Margin = New System.Windows.Forms.Padding(1)
        Me.ElementApercu.Name = "ElementApercu"
        Me.ElementApercu.Size = New System.Drawing.Size(490, 201)
        Me.ElementApercu.TabIndex = 4
        Me.ElementApercu.Text = "ElementHost1"
        Me.ElementApercu.Child = Me.DrugDetail2
        '
        'PanelRubrique
        '
        Me.PanelRubrique.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelRubrique.Location = New System.Drawing.Point(0, 44)
        Me.PanelRubrique.Name = "PanelRubrique"
        Me.PanelRubrique.Size = New System.Drawing.Size(490, 26)
        Me.PanelRubrique.TabIndex = 15
        Me.PanelRubrique.Visible = False
        '
        'PanelProduit
        '
        Me.PanelProduit.Controls.Add(Me.ElementIcons)
        Me.PanelProduit.Controls.Add(Me.CbRubrique)
        Me.PanelProduit.Controls.Add(Me.LinkNomduProduit)
        Me.PanelProduit.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelProduit.Location = New System.Drawing.Point(0, 0)
        Me.PanelProduit.Name = "PanelProduit"
        Me.PanelProduit.Size = New System.Drawing.Size(490, 44)
        Me.PanelProduit.TabIndex = 14
        '
        'ElementIcons
        '
        Me.ElementIcons.Location = New System.Drawing.Point(131, 19)
        Me.ElementIcons.Name = "ElementIcons"
        Me.ElementIcons.Size = New System.Drawing.Size(228, 21)
        Me.ElementIcons.TabIndex = 4
        Me.ElementIcons.Text = "ElementHost2"
        Me.ElementIcons.Child = Me.DrugIcons2
        '
        'CbRubrique
        '
        Me.CbRubrique.BackColor = System.Drawing.SystemColors.Window
        Me.CbRubrique.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CbRubrique.FormattingEnabled = True
        Me.CbRubrique.Items.AddRange(New Object() {"Aperçu", "Composition", "Classe VIDAL", "Classe ATC", "Classe EphMRA"})
        Me.CbRubrique.Location = New System.Drawing.Point(3, 19)
        Me.CbRubrique.Name = "CbRubrique"
        Me.CbRubrique.Size = New System.Drawing.Size(123, 21)
        Me.CbRubrique.TabIndex = 3
        '
        'LinkNomduProduit
        '
        Me.LinkNomduProduit.AutoSize = True
        Me.LinkNomduProduit.Dock = System.Windows.Forms.DockStyle.Top
        Me.LinkNomduProduit.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkNomduProduit.LinkColor = System.Drawing.SystemColors.ActiveCaption
        Me.LinkNomduProduit.Location = New System.Drawing.Point(0, 0)
        Me.LinkNomduProduit.Name = "LinkNomduProduit"
        Me.LinkNomduProduit.Size = New System.Drawing.Size(20, 16)
        Me.LinkNomduProduit.TabIndex = 2
        Me.LinkNomduProduit.TabStop = True
        Me.LinkNomduProduit.Text = "..."
        '
        'ToolTabStrip7
        '
        Me.ToolTabStrip7.Controls.Add(Me.OrdoEnCours)
        Me.ToolTabStrip7.Location = New System.Drawing.Point(0, 276)
        Me.ToolTabStrip7.Name = "ToolTabStrip7"
        Me.ToolTabStrip7.RootElement.MinSize = New System.Drawing.Size(25, 25)
        Me.ToolTabStrip7.SelectedIndex = 0
        Me.ToolTabStrip7.Size = New System.Drawing.Size(502, 408)
        Me.ToolTabStrip7.SizeInfo.AbsoluteSize = New System.Drawing.Size(200, 408)
        Me.ToolTabStrip7.SizeInfo.SplitterCorrection = New System.Drawing.Size(0, 241)
        Me.ToolTabStrip7.TabIndex = 6
        Me.ToolTabStrip7.TabStop = False
        '
        'OrdoEnCours
        '
        Me.OrdoEnCours.Caption = Nothing
        Me.OrdoEnCours.Controls.Add(Me.SplitContainer1)
        Me.OrdoEnCours.DocumentButtons = Telerik.WinControls.UI.Docking.DocumentStripButtons.None
        Me.OrdoEnCours.Location = New System.Drawing.Point(1, 22)
        Me.OrdoEnCours.Name = "OrdoEnCours"
        Me.OrdoEnCours.PreviousDockState = Telerik.WinControls.UI.Docking.DockState.Docked
        Me.OrdoEnCours.Size = New System.Drawing.Size(500, 384)
        Me.OrdoEnCours.Text = "Ordonnance en cours..."
        Me.OrdoEnCours.ToolCaptionButtons = Telerik.WinControls.UI.Docking.ToolStripCaptionButtons.None
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.CbDoc)
        Me.SplitContainer1.Panel1.Controls.Add(Me.BtAlerte)
        Me.SplitContainer1.Panel1.Controls.Add(Me.DT1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label1)
        Me.SplitContainer1.Panel1MinSize = 50
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.ElementHost3)
        Me.SplitContainer1.Size = New System.Drawing.Size(500, 384)
        Me.SplitContainer1.TabIndex = 11
        '
        'CbDoc
        '
        Me.CbDoc.FormattingEnabled = True
        Me.CbDoc.Location = New System.Drawing.Point(100, 25)
        Me.CbDoc.Name = "CbDoc"
        Me.CbDoc.Size = New System.Drawing.Size(394, 21)
        Me.CbDoc.TabIndex = 5
        '
        'DT1
        '
        Me.DT1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DT1.Location = New System.Drawing.Point(6, 26)
        Me.DT1.Name = "DT1"
        Me.DT1.Size = New System.Drawing.Size(86, 22)
        Me.DT1.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(97, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(52, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Modèle :"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(37, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Date :"
        '
        'ElementHost3
        '
        Me.ElementHost3.AutoSize = True
        Me.ElementHost3.BackColor = System.Drawing.Color.White
        Me.ElementHost3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ElementHost3.Location = New System.Drawing.Point(0, 0)
        Me.ElementHost3.Name = "ElementHost3"
        Me.ElementHost3.Size = New System.Drawing.Size(500, 330)
        Me.ElementHost3.TabIndex = 10
        Me.ElementHost3.Text = "ElementHost3"
        Me.ElementHost3.Child = Me.PrescripView1
        '
        'ToolTabStrip6
        '
        Me.ToolTabStrip6.Location = New System.Drawing.Point(0, 0)
        Me.ToolTabStrip6.Name = "ToolTabStrip6"
        Me.ToolTabStrip6.RootElement.MinSize = New System.Drawing.Size(25, 25)
        Me.ToolTabStrip6.Size = New System.Drawing.Size(200, 200)
        Me.ToolTabStrip6.SizeInfo.AbsoluteSize = New System.Drawing.Size(354, 200)
        Me.ToolTabStrip6.SizeInfo.SplitterCorrection = New System.Drawing.Size(154, 0)
        Me.ToolTabStrip6.TabIndex = 0
        Me.ToolTabStrip6.TabStop = False
        '
        'ToolTabStrip4
        '
        Me.ToolTabStrip4.Location = New System.Drawing.Point(0, 0)
        Me.ToolTabStrip4.Name = "ToolTabStrip4"
        Me.ToolTabStrip4.RootElement.MinSize = New System.Drawing.Size(25, 25)
        Me.ToolTabStrip4.Size = New System.Drawing.Size(200, 200)
        Me.ToolTabStrip4.SizeInfo.AbsoluteSize = New System.Drawing.Size(161, 233)
        Me.ToolTabStrip4.SizeInfo.SplitterCorrection = New System.Drawing.Size(-39, 126)
        Me.ToolTabStrip4.TabIndex = 0
        Me.ToolTabStrip4.TabStop = False
        '
        'ContextMenuPrescription
        '
        Me.ContextMenuPrescription.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ModifierPosologie, Me.DéfinirLindicationToolStripMenuItem, Me.DateFinDuTraitement, Me.SupprimerToolStripMenuItem, Me.ToolStripSeparator1, Me.RemonterDansLaListeToolStripMenuItem, Me.DescendreDansLaListeToolStripMenuItem, Me.ToolStripSeparator2, Me.ConvertirEnDCIToolStripMenuItem, Me.ToolStripSeparator3, Me.DéfinirCommeTraitementTypeToolStripMenuItem})
        Me.ContextMenuPrescription.Name = "ContextMenuStrip1"
        Me.ContextMenuPrescription.Size = New System.Drawing.Size(244, 198)
        '
        'ModifierPosologie
        '
        Me.ModifierPosologie.Name = "ModifierPosologie"
        Me.ModifierPosologie.Size = New System.Drawing.Size(243, 22)
        Me.ModifierPosologie.Text = "Modifier la Posologie"
        '
        'DéfinirLindicationToolStripMenuItem
        '
        Me.DéfinirLindicationToolStripMenuItem.Name = "DéfinirLindicationToolStripMenuItem"
        Me.DéfinirLindicationToolStripMenuItem.Size = New System.Drawing.Size(243, 22)
        Me.DéfinirLindicationToolStripMenuItem.Text = "Définir l'indication"
        '
        'DateFinDuTraitement
        '
        Me.DateFinDuTraitement.Name = "DateFinDuTraitement"
        Me.DateFinDuTraitement.Size = New System.Drawing.Size(243, 22)
        Me.DateFinDuTraitement.Text = "Date Fin du Traitement"
        '
        'SupprimerToolStripMenuItem
        '
        Me.SupprimerToolStripMenuItem.Name = "SupprimerToolStripMenuItem"
        Me.SupprimerToolStripMenuItem.Size = New System.Drawing.Size(243, 22)
        Me.SupprimerToolStripMenuItem.Text = "Supprimer le produit"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(240, 6)
        '
        'RemonterDansLaListeToolStripMenuItem
        '
        Me.RemonterDansLaListeToolStripMenuItem.Name = "RemonterDansLaListeToolStripMenuItem"
        Me.RemonterDansLaListeToolStripMenuItem.Size = New System.Drawing.Size(243, 22)
        Me.RemonterDansLaListeToolStripMenuItem.Text = "Remonter dans la liste"
        '
        'DescendreDansLaListeToolStripMenuItem
        '
        Me.DescendreDansLaListeToolStripMenuItem.Name = "DescendreDansLaListeToolStripMenuItem"
        Me.DescendreDansLaListeToolStripMenuItem.Size = New System.Drawing.Size(243, 22)
        Me.DescendreDansLaListeToolStripMenuItem.Text = "Descendre dans la liste"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(240, 6)
        '
        'ConvertirEnDCIToolStripMenuItem
        '
        Me.ConvertirEnDCIToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ModeDCIMenuItem, Me.ModeSPECIAMenuItem})
        Me.ConvertirEnDCIToolStripMenuItem.Name = "ConvertirEnDCIToolStripMenuItem"
        Me.ConvertirEnDCIToolStripMenuItem.Size = New System.Drawing.Size(243, 22)
        Me.ConvertirEnDCIToolStripMenuItem.Text = "Affichage"
        '
        'ModeDCIMenuItem
        '
        Me.ModeDCIMenuItem.Name = "ModeDCIMenuItem"
        Me.ModeDCIMenuItem.Size = New System.Drawing.Size(124, 22)
        Me.ModeDCIMenuItem.Text = "DCI"
        '
        'ModeSPECIAMenuItem
        '
        Me.ModeSPECIAMenuItem.Name = "ModeSPECIAMenuItem"
        Me.ModeSPECIAMenuItem.Size = New System.Drawing.Size(124, 22)
        Me.ModeSPECIAMenuItem.Text = "Spécialité"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(240, 6)
        '
        'DéfinirCommeTraitementTypeToolStripMenuItem
        '
        Me.DéfinirCommeTraitementTypeToolStripMenuItem.Name = "DéfinirCommeTraitementTypeToolStripMenuItem"
        Me.DéfinirCommeTraitementTypeToolStripMenuItem.Size = New System.Drawing.Size(243, 22)
        Me.DéfinirCommeTraitementTypeToolStripMenuItem.Text = "Définir comme Traitement Type"
        '
        'ToolTabStrip3
        '
        Me.ToolTabStrip3.Location = New System.Drawing.Point(0, 0)
        Me.ToolTabStrip3.Name = "ToolTabStrip3"
        Me.ToolTabStrip3.RootElement.MinSize = New System.Drawing.Size(25, 25)
        Me.ToolTabStrip3.Size = New System.Drawing.Size(292, 266)
        Me.ToolTabStrip3.TabIndex = 0
        Me.ToolTabStrip3.TabStop = False
        '
        'RadSplitContainer2
        '
        Me.RadSplitContainer2.IsCleanUpTarget = True
        Me.RadSplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.RadSplitContainer2.Name = "RadSplitContainer2"
        Me.RadSplitContainer2.RootElement.MinSize = New System.Drawing.Size(25, 25)
        Me.RadSplitContainer2.Size = New System.Drawing.Size(200, 200)
        Me.RadSplitContainer2.SplitterWidth = 4
        Me.RadSplitContainer2.TabIndex = 0
        Me.RadSplitContainer2.TabStop = False
        '
        'CommandBarRowElement1
        '
        Me.CommandBarRowElement1.Alignment = System.Drawing.ContentAlignment.TopLeft
        Me.CommandBarRowElement1.DisplayName = ""
        Me.CommandBarRowElement1.MinSize = New System.Drawing.Size(25, 50)
        Me.CommandBarRowElement1.Shape = Me.OfficeShape1
        Me.CommandBarRowElement1.Strips.AddRange(New Telerik.WinControls.UI.CommandBarStripElement() {Me.CommandBarStripElement1, Me.CommandBarStripElement2})
        Me.CommandBarRowElement1.Text = ""
        '
        'CommandBarStripElement1
        '
        Me.CommandBarStripElement1.DisplayName = "Options de présentation"
        Me.CommandBarStripElement1.FitToSizeMode = Telerik.WinControls.RadFitToSizeMode.FitToParentBounds
        Me.CommandBarStripElement1.FloatingForm = Nothing
        Me.CommandBarStripElement1.Items.AddRange(New Telerik.WinControls.UI.RadCommandBarBaseItem() {Me.CommandBarLabel1, Me.office2010SilverButton, Me.Office2010Black, Me.Office2010Blue, Me.ControlDefault, Me.telerikButton, Me.LabelCout, Me.DCI, Me.EnLettre})
        Me.CommandBarStripElement1.Name = "CommandBarStripElement1"
        Me.CommandBarStripElement1.Text = ""
        '
        'CommandBarLabel1
        '
        Me.CommandBarLabel1.AccessibleDescription = "Thème :"
        Me.CommandBarLabel1.AccessibleName = "Thème :"
        Me.CommandBarLabel1.CanFocus = False
        Me.CommandBarLabel1.DisplayName = "Thème"
        Me.CommandBarLabel1.Name = "CommandBarLabel1"
        Me.CommandBarLabel1.Text = "Thème :"
        Me.CommandBarLabel1.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'LabelCout
        '
        Me.LabelCout.AccessibleDescription = "€"
        Me.LabelCout.AccessibleName = "€"
        Me.LabelCout.AutoSizeMode = Telerik.WinControls.RadAutoSizeMode.FitToAvailableSize
        Me.LabelCout.DisplayName = "Coût"
        Me.LabelCout.Name = "LabelCout"
        Me.LabelCout.Shape = Nothing
        Me.LabelCout.ShowHorizontalLine = True
        Me.LabelCout.StretchHorizontally = False
        Me.LabelCout.Text = "Coût de la prescription €"
        Me.LabelCout.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.LabelCout.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'CommandBarStripElement2
        '
        Me.CommandBarStripElement2.DisplayName = "Panneau de Commandes"
        Me.CommandBarStripElement2.FloatingForm = Nothing
        Me.CommandBarStripElement2.Items.AddRange(New Telerik.WinControls.UI.RadCommandBarBaseItem() {Me.Enregistrer, Me.Annuler, Me.BtInfo, Me.Signaler, Me.Filtres, Me.BtAffichage, Me.CommandBarButton1, Me.BtAnnulePrescription})
        Me.CommandBarStripElement2.Name = "CommandBarStripElement2"
        Me.CommandBarStripElement2.Text = ""
        '
        'CommandBarButton1
        '
        Me.CommandBarButton1.AccessibleDescription = "Annuler"
        Me.CommandBarButton1.AccessibleName = "Annuler"
        Me.CommandBarButton1.DisplayName = "CommandBarButton1"
        Me.CommandBarButton1.Image = Nothing
        Me.CommandBarButton1.Name = "CommandBarButton1"
        Me.CommandBarButton1.Text = "Annuler"
        Me.CommandBarButton1.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'RadCommandBar1
        '
        Me.RadCommandBar1.AutoSize = True
        Me.RadCommandBar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.RadCommandBar1.Location = New System.Drawing.Point(0, 694)
        Me.RadCommandBar1.Name = "RadCommandBar1"
        Me.RadCommandBar1.Rows.AddRange(New Telerik.WinControls.UI.CommandBarRowElement() {Me.CommandBarRowElement1})
        Me.RadCommandBar1.Size = New System.Drawing.Size(966, 52)
        Me.RadCommandBar1.TabIndex = 0
        Me.RadCommandBar1.Text = "Barre de commandes"
        '
        'ContextMenuProduit
        '
        Me.ContextMenuProduit.Name = "ContextMenuProduit"
        Me.ContextMenuProduit.Size = New System.Drawing.Size(61, 4)
        '
        'BtArret
        '
        Me.BtArret.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtArret.Image = CType(resources.GetObject("BtArret.Image"), System.Drawing.Image)
        Me.BtArret.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtArret.Location = New System.Drawing.Point(299, 7)
        Me.BtArret.Name = "BtArret"
        Me.BtArret.Size = New System.Drawing.Size(135, 52)
        Me.BtArret.TabIndex = 12
        Me.BtArret.Text = "Arrêt du Traitement"
        Me.BtArret.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTipUser.SetToolTip(Me.BtArret, "Arrêt du traitement pour les produits sélectionnés...")
        Me.BtArret.UseVisualStyleBackColor = True
        '
        'BtRenouv
        '
        Me.BtRenouv.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtRenouv.Image = CType(resources.GetObject("BtRenouv.Image"), System.Drawing.Image)
        Me.BtRenouv.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtRenouv.Location = New System.Drawing.Point(187, 7)
        Me.BtRenouv.Name = "BtRenouv"
        Me.BtRenouv.Size = New System.Drawing.Size(107, 52)
        Me.BtRenouv.TabIndex = 11
        Me.BtRenouv.Text = "Renouveler"
        Me.BtRenouv.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTipUser.SetToolTip(Me.BtRenouv, "Renouveller les produits sélectionnés...")
        Me.BtRenouv.UseVisualStyleBackColor = True
        '
        'BtTrtTypeDelete
        '
        Me.BtTrtTypeDelete.Enabled = False
        Me.BtTrtTypeDelete.Image = CType(resources.GetObject("BtTrtTypeDelete.Image"), System.Drawing.Image)
        Me.BtTrtTypeDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtTrtTypeDelete.Location = New System.Drawing.Point(243, 26)
        Me.BtTrtTypeDelete.Name = "BtTrtTypeDelete"
        Me.BtTrtTypeDelete.Size = New System.Drawing.Size(190, 34)
        Me.BtTrtTypeDelete.TabIndex = 3
        Me.BtTrtTypeDelete.Text = "Supprimer ce Traitement Type"
        Me.BtTrtTypeDelete.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtTrtTypeDelete.UseVisualStyleBackColor = True
        '
        'BtTrtTypeApply
        '
        Me.BtTrtTypeApply.Enabled = False
        Me.BtTrtTypeApply.Image = CType(resources.GetObject("BtTrtTypeApply.Image"), System.Drawing.Image)
        Me.BtTrtTypeApply.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtTrtTypeApply.Location = New System.Drawing.Point(52, 26)
        Me.BtTrtTypeApply.Name = "BtTrtTypeApply"
        Me.BtTrtTypeApply.Size = New System.Drawing.Size(185, 34)
        Me.BtTrtTypeApply.TabIndex = 2
        Me.BtTrtTypeApply.Text = "Appliquer ce Traitement Type"
        Me.BtTrtTypeApply.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtTrtTypeApply.UseVisualStyleBackColor = True
        '
        'BtAlerte
        '
        Me.BtAlerte.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BtAlerte.BackColor = System.Drawing.Color.DarkRed
        Me.BtAlerte.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtAlerte.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.BtAlerte.Image = CType(resources.GetObject("BtAlerte.Image"), System.Drawing.Image)
        Me.BtAlerte.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtAlerte.Location = New System.Drawing.Point(188, 0)
        Me.BtAlerte.Name = "BtAlerte"
        Me.BtAlerte.Size = New System.Drawing.Size(336, 25)
        Me.BtAlerte.TabIndex = 4
        Me.BtAlerte.Text = "Alertes sur cette Ordonnance / Traitements en cours"
        Me.BtAlerte.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTipUser.SetToolTip(Me.BtAlerte, "Accès à la synthèse générale des alertes et de l'analyse de l'ordonnance...")
        Me.BtAlerte.UseVisualStyleBackColor = False
        Me.BtAlerte.Visible = False
        '
        'office2010SilverButton
        '
        Me.office2010SilverButton.AccessibleDescription = "office2010SilverButton"
        Me.office2010SilverButton.AccessibleName = "office2010SilverButton"
        Me.office2010SilverButton.DisplayName = "SilverButton"
        Me.office2010SilverButton.Image = CType(resources.GetObject("office2010SilverButton.Image"), System.Drawing.Image)
        Me.office2010SilverButton.Name = "office2010SilverButton"
        Me.office2010SilverButton.Text = "office2010Silver"
        Me.office2010SilverButton.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'Office2010Black
        '
        Me.Office2010Black.AccessibleDescription = "Office2010Black"
        Me.Office2010Black.AccessibleName = "Office2010Black"
        Me.Office2010Black.DisplayName = "Office2010Black"
        Me.Office2010Black.Image = CType(resources.GetObject("Office2010Black.Image"), System.Drawing.Image)
        Me.Office2010Black.Name = "Office2010Black"
        Me.Office2010Black.Text = "Office2010Black"
        Me.Office2010Black.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'Office2010Blue
        '
        Me.Office2010Blue.AccessibleDescription = "Office2010Blue"
        Me.Office2010Blue.AccessibleName = "Office2010Blue"
        Me.Office2010Blue.DisplayName = "Office2010Blue"
        Me.Office2010Blue.Image = CType(resources.GetObject("Office2010Blue.Image"), System.Drawing.Image)
        Me.Office2010Blue.Name = "Office2010Blue"
        Me.Office2010Blue.Text = "Office2010Blue"
        Me.Office2010Blue.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'ControlDefault
        '
        Me.ControlDefault.AccessibleDescription = "ControlDefault"
        Me.ControlDefault.AccessibleName = "ControlDefault"
        Me.ControlDefault.DisplayName = "Standard"
        Me.ControlDefault.Image = CType(resources.GetObject("ControlDefault.Image"), System.Drawing.Image)
        Me.ControlDefault.Name = "ControlDefault"
        Me.ControlDefault.Text = "ControlDefault"
        Me.ControlDefault.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'telerikButton
        '
        Me.telerikButton.AccessibleDescription = "telerikButton"
        Me.telerikButton.AccessibleName = "telerikButton"
        Me.telerikButton.DisplayName = "Telerik"
        Me.telerikButton.Image = CType(resources.GetObject("telerikButton.Image"), System.Drawing.Image)
        Me.telerikButton.Name = "telerikButton"
        Me.telerikButton.Text = "TelerikMetro"
        Me.telerikButton.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'DCI
        '
        Me.DCI.AccessibleDescription = "DCI"
        Me.DCI.AccessibleName = "DCI"
        Me.DCI.BorderBoxStyle = Telerik.WinControls.BorderBoxStyle.OuterInnerBorders
        Me.DCI.BorderGradientStyle = Telerik.WinControls.GradientStyles.Vista
        Me.DCI.DisplayName = "DCI"
        Me.DCI.Image = CType(resources.GetObject("DCI.Image"), System.Drawing.Image)
        Me.DCI.Name = "DCI"
        Me.DCI.ShowHorizontalLine = False
        Me.DCI.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighSpeed
        Me.DCI.Text = "CommandBarToggleButton1"
        Me.DCI.ToolTipText = "Prescrire en DCI"
        Me.DCI.Visibility = Telerik.WinControls.ElementVisibility.Visible
        Me.DCI.VisibleInOverflowMenu = False
        '
        'EnLettre
        '
        Me.EnLettre.AccessibleDescription = "En lettre"
        Me.EnLettre.AccessibleName = "En lettre"
        Me.EnLettre.BorderGradientStyle = Telerik.WinControls.GradientStyles.Vista
        Me.EnLettre.DisplayName = "En Lettre"
        Me.EnLettre.Image = My.Resources.ResourceLAP.EnlettreOff
        Me.EnLettre.Name = "EnLettre"
        Me.EnLettre.Text = "En lettre"
        Me.EnLettre.ToolTipText = "Posologie écrite en toute lettre ( ex : 1 comprimé = un comprimé...)"
        Me.EnLettre.Visibility = Telerik.WinControls.ElementVisibility.Visible
        Me.EnLettre.VisibleInOverflowMenu = False
        '
        'Enregistrer
        '
        Me.Enregistrer.AccessibleDescription = "Enregistrer"
        Me.Enregistrer.AccessibleName = "Enregistrer"
        Me.Enregistrer.DisplayName = "Enregistrer"
        Me.Enregistrer.Image = CType(resources.GetObject("Enregistrer.Image"), System.Drawing.Image)
        Me.Enregistrer.Name = "Enregistrer"
        Me.Enregistrer.Text = "Enregistrer"
        Me.Enregistrer.ToolTipText = "Enregistrer la prescription et fermer cet écran."
        Me.Enregistrer.Visibility = Telerik.WinControls.ElementVisibility.Visible
        Me.Enregistrer.VisibleInOverflowMenu = False
        '
        'Annuler
        '
        Me.Annuler.AccessibleDescription = "Annuler"
        Me.Annuler.AccessibleName = "Annuler"
        Me.Annuler.DisplayName = "Annuler"
        Me.Annuler.Image = CType(resources.GetObject("Annuler.Image"), System.Drawing.Image)
        Me.Annuler.Name = "Annuler"
        Me.Annuler.Text = "Annuler"
        Me.Annuler.ToolTipText = "Annuler la prescription"
        Me.Annuler.Visibility = Telerik.WinControls.ElementVisibility.Visible
        Me.Annuler.VisibleInOverflowMenu = False
        '
        'BtInfo
        '
        Me.BtInfo.AccessibleDescription = "Information"
        Me.BtInfo.AccessibleName = "Information"
        Me.BtInfo.DisplayName = "Information"
        Me.BtInfo.Image = CType(resources.GetObject("BtInfo.Image"), System.Drawing.Image)
        Me.BtInfo.Name = "BtInfo"
        Me.BtInfo.Text = "CommandBarButton1"
        Me.BtInfo.ToolTipText = "Information sur le module de prescription"
        Me.BtInfo.Visibility = Telerik.WinControls.ElementVisibility.Visible
        Me.BtInfo.VisibleInOverflowMenu = False
        '
        'Signaler
        '
        Me.Signaler.AccessibleDescription = "Signaler"
        Me.Signaler.AccessibleName = "Signaler"
        Me.Signaler.DisplayName = "Signaler"
        Me.Signaler.Image = CType(resources.GetObject("Signaler.Image"), System.Drawing.Image)
        Me.Signaler.Name = "Signaler"
        Me.Signaler.Text = "Signaler"
        Me.Signaler.ToolTipText = "accès au formulaire de signalement de pharmacovigilance de l'Afssaps"
        Me.Signaler.Visibility = Telerik.WinControls.ElementVisibility.Visible
        Me.Signaler.VisibleInOverflowMenu = False
        '
        'Filtres
        '
        Me.Filtres.AccessibleDescription = "Filtres"
        Me.Filtres.AccessibleName = "Filtres"
        Me.Filtres.DisplayName = "Filtres"
        Me.Filtres.Image = CType(resources.GetObject("Filtres.Image"), System.Drawing.Image)
        Me.Filtres.Name = "Filtres"
        Me.Filtres.Text = "Filtres"
        Me.Filtres.ToolTipText = "Filtres sur les produits..."
        Me.Filtres.Visibility = Telerik.WinControls.ElementVisibility.Visible
        Me.Filtres.VisibleInOverflowMenu = False
        '
        'BtAffichage
        '
        Me.BtAffichage.AccessibleDescription = "Affichage"
        Me.BtAffichage.AccessibleName = "Affichage"
        Me.BtAffichage.DisplayName = "Affichage"
        Me.BtAffichage.Image = My.Resources.Resources.window4
        Me.BtAffichage.Name = "BtAffichage"
        Me.BtAffichage.Text = "Affichage"
        Me.BtAffichage.ToolTipText = "Paramètres d'affichage"
        Me.BtAffichage.Visibility = Telerik.WinControls.ElementVisibility.Visible
        Me.BtAffichage.VisibleInOverflowMenu = False
        '
        'BtAnnulePrescription
        '
        Me.BtAnnulePrescription.AccessibleDescription = "BtAnnulePrescription"
        Me.BtAnnulePrescription.AccessibleName = "BtAnnulePrescription"
        Me.BtAnnulePrescription.DisplayName = "BtAnnulePrescription"
        Me.BtAnnulePrescription.Image = CType(resources.GetObject("BtAnnulePrescription.Image"), System.Drawing.Image)
        Me.BtAnnulePrescription.Name = "BtAnnulePrescription"
        Me.BtAnnulePrescription.Text = "BtAnnulePrescription"
        Me.BtAnnulePrescription.ToolTipText = "Annuler la prescription et revenir à la consultation"
        Me.BtAnnulePrescription.Visibility = Telerik.WinControls.ElementVisibility.Hidden
        '
        'RadDesktopAlert1
        '
        Me.RadDesktopAlert1.CanMove = False
        Me.RadDesktopAlert1.CaptionText = "Alerte"
        Me.RadDesktopAlert1.ContentImage = CType(resources.GetObject("RadDesktopAlert1.ContentImage"), System.Drawing.Image)
        Me.RadDesktopAlert1.FadeAnimationFrames = 50
        Me.RadDesktopAlert1.FadeAnimationSpeed = 1
        Me.RadDesktopAlert1.FixedSize = New System.Drawing.Size(500, 700)
        Me.RadDesktopAlert1.Opacity = 1.0!
        Me.RadDesktopAlert1.PlaySound = False
        Me.RadDesktopAlert1.PopupAnimation = True
        Me.RadDesktopAlert1.PopupAnimationFrames = 30
        Me.RadDesktopAlert1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RadDesktopAlert1.ShowOptionsButton = False
        Me.RadDesktopAlert1.ShowPinButton = False
        Me.RadDesktopAlert1.SoundToPlay = Nothing
        Me.RadDesktopAlert1.ThemeName = "Office2010Black"
        '
        'RadVidalPrescrip
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(966, 746)
        Me.Controls.Add(Me.RadDock1)
        Me.Controls.Add(Me.RadCommandBar1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "RadVidalPrescrip"
        Me.RootElement.ApplyShapeToControl = True
        Me.Text = "Interface Prescription"
        Me.ThemeName = "ControlDefault"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.RadDock1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RadDock1.ResumeLayout(False)
        Me.VoletPatient.ResumeLayout(False)
        Me.TabPatient.ResumeLayout(False)
        Me.TabPageProfil.ResumeLayout(False)
        Me.TabPageProfil.PerformLayout()
        CType(Me.DataGridPathoList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageTrt.ResumeLayout(False)
        CType(Me.DataGridEnCours, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadSplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RadSplitContainer1.ResumeLayout(False)
        CType(Me.ToolTabStrip5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolTabStrip5.ResumeLayout(False)
        CType(Me.ToolTabStrip2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolTabStrip2.ResumeLayout(False)
        Me.RechercheProduit.ResumeLayout(False)
        Me.TabRecherche.ResumeLayout(False)
        Me.TabPageRecherche.ResumeLayout(False)
        CType(Me.DataGridMedList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabModeRecherche.ResumeLayout(False)
        Me.TabPageRechercheSpecia.ResumeLayout(False)
        Me.TabPageRechercheSpecia.PerformLayout()
        Me.TabPageRechercheSubstance.ResumeLayout(False)
        Me.TabPageRechercheSubstance.PerformLayout()
        CType(Me.DataGridMolecule, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageRechercheATC.ResumeLayout(False)
        Me.TabPageRechercheATC.PerformLayout()
        CType(Me.DataGridATC, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageRechercheClassif.ResumeLayout(False)
        Me.TabPageRechercheClassif.PerformLayout()
        Me.TabpageIndication.ResumeLayout(False)
        Me.TabpageIndication.PerformLayout()
        CType(Me.DataGridIndication, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageHistorique.ResumeLayout(False)
        CType(Me.DataGridHistoList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuHistorique.ResumeLayout(False)
        Me.TabHisto.ResumeLayout(False)
        Me.TabPageHisto1.ResumeLayout(False)
        Me.TabPageHisto1.PerformLayout()
        CType(Me.RadDropButtonDate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageHisto2.ResumeLayout(False)
        Me.TabPageHisto2.PerformLayout()
        CType(Me.DataGridRecherche, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadDropButtonRecherche, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageTrtType.ResumeLayout(False)
        CType(Me.DataGridTrtType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelTrtType.ResumeLayout(False)
        CType(Me.RadSplitContainer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RadSplitContainer3.ResumeLayout(False)
        CType(Me.DocumentContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DocumentContainer1.ResumeLayout(False)
        CType(Me.DocumentTabStrip1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DocumentTabStrip1.ResumeLayout(False)
        Me.ToolProduit.ResumeLayout(False)
        Me.PanelApercu.ResumeLayout(False)
        Me.PanelProduit.ResumeLayout(False)
        Me.PanelProduit.PerformLayout()
        CType(Me.ToolTabStrip7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolTabStrip7.ResumeLayout(False)
        Me.OrdoEnCours.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.ToolTabStrip6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ToolTabStrip4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuPrescription.ResumeLayout(False)
        CType(Me.ToolTabStrip3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadSplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadCommandBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
