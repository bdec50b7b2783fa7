<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProduitPosologie
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ProduitPosologie))
        Me.BValid = New System.Windows.Forms.Button()
        Me.PanelQuand = New System.Windows.Forms.Panel()
        Me.BQuandRAZ = New System.Windows.Forms.Button()
        Me.BQuand7 = New System.Windows.Forms.Button()
        Me.BQuand6 = New System.Windows.Forms.Button()
        Me.BQuand5 = New System.Windows.Forms.Button()
        Me.BQuand4 = New System.Windows.Forms.Button()
        Me.BQuand3 = New System.Windows.Forms.Button()
        Me.BQuand2 = New System.Windows.Forms.Button()
        Me.BQuand1 = New System.Windows.Forms.Button()
        Me.CbPosologie = New System.Windows.Forms.ComboBox()
        Me.PanelDuree = New System.Windows.Forms.Panel()
        Me.BDureeRAZ = New System.Windows.Forms.Button()
        Me.BDuree3 = New System.Windows.Forms.Button()
        Me.BDuree2 = New System.Windows.Forms.Button()
        Me.BDuree1 = New System.Windows.Forms.Button()
        Me.BDuree4 = New System.Windows.Forms.Button()
        Me.NumericUpDownHeure = New System.Windows.Forms.NumericUpDown()
        Me.PanelQte = New System.Windows.Forms.Panel()
        Me.BRAZ = New System.Windows.Forms.Button()
        Me.Qte = New System.Windows.Forms.NumericUpDown()
        Me.Opt12 = New CyroVia.RadioButtonYM()
        Me.Opt11 = New CyroVia.RadioButtonYM()
        Me.Opt3 = New CyroVia.RadioButtonYM()
        Me.Opt10 = New CyroVia.RadioButtonYM()
        Me.Opt2 = New CyroVia.RadioButtonYM()
        Me.Opt9 = New CyroVia.RadioButtonYM()
        Me.Opt1 = New CyroVia.RadioButtonYM()
        Me.Opt8 = New CyroVia.RadioButtonYM()
        Me.Opt7 = New CyroVia.RadioButtonYM()
        Me.Opt6 = New CyroVia.RadioButtonYM()
        Me.Opt5 = New CyroVia.RadioButtonYM()
        Me.Opt4 = New CyroVia.RadioButtonYM()
        Me.Button21 = New System.Windows.Forms.Button()
        Me.PanelRepas = New System.Windows.Forms.Panel()
        Me.BRepasRAZ = New System.Windows.Forms.Button()
        Me.BRepas3 = New System.Windows.Forms.Button()
        Me.BRepas2 = New System.Windows.Forms.Button()
        Me.BRepas1 = New System.Windows.Forms.Button()
        Me.txAlert = New System.Windows.Forms.TextBox()
        Me.LinkNomProduit = New System.Windows.Forms.LinkLabel()
        Me.CbMention = New System.Windows.Forms.ComboBox()
        Me.LabelMention = New System.Windows.Forms.Label()
        Me.ToolTipUser = New System.Windows.Forms.ToolTip(Me.components)
        Me.CheckDosage = New System.Windows.Forms.CheckBox()
        Me.BtFormeLibre = New System.Windows.Forms.Button()
        Me.BRaz2 = New System.Windows.Forms.Button()
        Me.BHeureRAZ = New System.Windows.Forms.Button()
        Me.BRazSemaine = New System.Windows.Forms.Button()
        Me.RadPoids = New Telerik.WinControls.UI.RadSpinEditor()
        Me.RadTaille = New Telerik.WinControls.UI.RadMaskedEditBox()
        Me.BtEnregPosoBCB = New System.Windows.Forms.Button()
        Me.BtSelBCBPoso = New System.Windows.Forms.Button()
        Me.CheckDecimal = New System.Windows.Forms.CheckBox()
        Me.GroupPAnterieure = New System.Windows.Forms.GroupBox()
        Me.CheckChronique = New System.Windows.Forms.CheckBox()
        Me.CbIndication = New System.Windows.Forms.ComboBox()
        Me.BtCalc = New System.Windows.Forms.Button()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.DT2 = New System.Windows.Forms.DateTimePicker()
        Me.DT1 = New System.Windows.Forms.DateTimePicker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TabControlFrequence = New System.Windows.Forms.TabControl()
        Me.TabPageHeure = New System.Windows.Forms.TabPage()
        Me.LabelFrequence = New System.Windows.Forms.Label()
        Me.CbHeure = New System.Windows.Forms.ComboBox()
        Me.BHeure1 = New System.Windows.Forms.Button()
        Me.TabPageJour = New System.Windows.Forms.TabPage()
        Me.TabPageSemaine = New System.Windows.Forms.TabPage()
        Me.BSemaine9 = New System.Windows.Forms.Button()
        Me.BSemaine8 = New System.Windows.Forms.Button()
        Me.BSemaine7 = New System.Windows.Forms.Button()
        Me.BSemaine6 = New System.Windows.Forms.Button()
        Me.BSemaine5 = New System.Windows.Forms.Button()
        Me.BSemaine4 = New System.Windows.Forms.Button()
        Me.BSemaine3 = New System.Windows.Forms.Button()
        Me.BSemaine2 = New System.Windows.Forms.Button()
        Me.BSemaine1 = New System.Windows.Forms.Button()
        Me.GroupDosage = New System.Windows.Forms.GroupBox()
        Me.CbDosage = New System.Windows.Forms.ComboBox()
        Me.txAideCI = New System.Windows.Forms.TextBox()
        Me.NumericUpDosage = New System.Windows.Forms.NumericUpDown()
        Me.CheckALD = New System.Windows.Forms.CheckBox()
        Me.RadioPosoLibre = New System.Windows.Forms.RadioButton()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.RadioPosoControl = New System.Windows.Forms.RadioButton()
        Me.CbComprime = New System.Windows.Forms.ComboBox()
        Me.PanelLibre = New System.Windows.Forms.Panel()
        Me.CbDosageLibre = New System.Windows.Forms.ComboBox()
        Me.NumericUpDosageLibre = New System.Windows.Forms.NumericUpDown()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txPosologie = New System.Windows.Forms.TextBox()
        Me.BtNew = New System.Windows.Forms.Button()
        Me.BtSave = New System.Windows.Forms.Button()
        Me.BtDelete = New System.Windows.Forms.Button()
        Me.TabPosologiesInfo = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.LabelVoie = New System.Windows.Forms.Label()
        Me.CbVoie = New System.Windows.Forms.ComboBox()
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txPosologieBCB = New System.Windows.Forms.TextBox()
        Me.ListPosoBCB = New System.Windows.Forms.ListBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txComment = New System.Windows.Forms.TextBox()
        Me.btEt = New System.Windows.Forms.Button()
        Me.PanelQuand.SuspendLayout()
        Me.PanelDuree.SuspendLayout()
        CType(Me.NumericUpDownHeure, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelQte.SuspendLayout()
        CType(Me.Qte, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelRepas.SuspendLayout()
        CType(Me.RadPoids, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadTaille, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupPAnterieure.SuspendLayout()
        Me.TabControlFrequence.SuspendLayout()
        Me.TabPageHeure.SuspendLayout()
        Me.TabPageJour.SuspendLayout()
        Me.TabPageSemaine.SuspendLayout()
        Me.GroupDosage.SuspendLayout()
        CType(Me.NumericUpDosage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelLibre.SuspendLayout()
        CType(Me.NumericUpDosageLibre, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPosologiesInfo.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.SuspendLayout()
        '
        'BValid
        '
        Me.BValid.Location = New System.Drawing.Point(3, 582)
        Me.BValid.Name = "BValid"
        Me.BValid.Size = New System.Drawing.Size(327, 36)
        Me.BValid.TabIndex = 27
        Me.BValid.Text = "Valider la posologie"
        Me.ToolTipUser.SetToolTip(Me.BValid, "Ceci valide la posologie sélectionnée et ferme cet écran.")
        Me.BValid.UseVisualStyleBackColor = True
        '
        'PanelQuand
        '
        Me.PanelQuand.Controls.Add(Me.BQuandRAZ)
        Me.PanelQuand.Controls.Add(Me.BQuand7)
        Me.PanelQuand.Controls.Add(Me.BQuand6)
        Me.PanelQuand.Controls.Add(Me.BQuand5)
        Me.PanelQuand.Controls.Add(Me.BQuand4)
        Me.PanelQuand.Controls.Add(Me.BQuand3)
        Me.PanelQuand.Controls.Add(Me.BQuand2)
        Me.PanelQuand.Controls.Add(Me.BQuand1)
        Me.PanelQuand.Location = New System.Drawing.Point(0, 0)
        Me.PanelQuand.Name = "PanelQuand"
        Me.PanelQuand.Size = New System.Drawing.Size(203, 105)
        Me.PanelQuand.TabIndex = 34
        '
        'BQuandRAZ
        '
        Me.BQuandRAZ.BackColor = System.Drawing.Color.White
        Me.BQuandRAZ.Image = My.Resources.ResourceLAP.wire
        Me.BQuandRAZ.Location = New System.Drawing.Point(148, 52)
        Me.BQuandRAZ.Name = "BQuandRAZ"
        Me.BQuandRAZ.Size = New System.Drawing.Size(50, 50)
        Me.BQuandRAZ.TabIndex = 7
        Me.ToolTipUser.SetToolTip(Me.BQuandRAZ, "remise à zéro moment")
        Me.BQuandRAZ.UseVisualStyleBackColor = False
        '
        'BQuand7
        '
        Me.BQuand7.BackColor = System.Drawing.Color.LightCyan
        Me.BQuand7.Image = My.Resources.ResourceLAP.board
        Me.BQuand7.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BQuand7.Location = New System.Drawing.Point(99, 52)
        Me.BQuand7.Name = "BQuand7"
        Me.BQuand7.Size = New System.Drawing.Size(50, 50)
        Me.BQuand7.TabIndex = 6
        Me.BQuand7.Tag = "1 fois par jour"
        Me.ToolTipUser.SetToolTip(Me.BQuand7, "dans la journée pou x fois / jour...")
        Me.BQuand7.UseVisualStyleBackColor = False
        '
        'BQuand6
        '
        Me.BQuand6.Image = My.Resources.ResourceLAP.Nuit
        Me.BQuand6.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BQuand6.Location = New System.Drawing.Point(50, 52)
        Me.BQuand6.Name = "BQuand6"
        Me.BQuand6.Size = New System.Drawing.Size(50, 50)
        Me.BQuand6.TabIndex = 5
        Me.BQuand6.Tag = "au coucher"
        Me.ToolTipUser.SetToolTip(Me.BQuand6, "au coucher")
        Me.BQuand6.UseVisualStyleBackColor = True
        '
        'BQuand5
        '
        Me.BQuand5.BackColor = System.Drawing.Color.DarkCyan
        Me.BQuand5.Image = My.Resources.ResourceLAP.night
        Me.BQuand5.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BQuand5.Location = New System.Drawing.Point(0, 51)
        Me.BQuand5.Name = "BQuand5"
        Me.BQuand5.Size = New System.Drawing.Size(50, 50)
        Me.BQuand5.TabIndex = 4
        Me.BQuand5.Tag = "le soir"
        Me.ToolTipUser.SetToolTip(Me.BQuand5, "le soir")
        Me.BQuand5.UseVisualStyleBackColor = False
        '
        'BQuand4
        '
        Me.BQuand4.BackColor = System.Drawing.Color.DarkCyan
        Me.BQuand4.Image = My.Resources.ResourceLAP._18h
        Me.BQuand4.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BQuand4.Location = New System.Drawing.Point(148, 3)
        Me.BQuand4.Name = "BQuand4"
        Me.BQuand4.Size = New System.Drawing.Size(50, 50)
        Me.BQuand4.TabIndex = 3
        Me.BQuand4.Tag = "l'après-midi"
        Me.ToolTipUser.SetToolTip(Me.BQuand4, "l'après-midi")
        Me.BQuand4.UseVisualStyleBackColor = False
        '
        'BQuand3
        '
        Me.BQuand3.BackColor = System.Drawing.Color.LightCyan
        Me.BQuand3.Image = My.Resources.ResourceLAP.sun
        Me.BQuand3.Location = New System.Drawing.Point(99, 3)
        Me.BQuand3.Name = "BQuand3"
        Me.BQuand3.Size = New System.Drawing.Size(50, 50)
        Me.BQuand3.TabIndex = 2
        Me.BQuand3.Tag = "à midi"
        Me.ToolTipUser.SetToolTip(Me.BQuand3, "à midi")
        Me.BQuand3.UseVisualStyleBackColor = False
        '
        'BQuand2
        '
        Me.BQuand2.BackColor = System.Drawing.Color.LightCyan
        Me.BQuand2.Image = My.Resources.ResourceLAP._10h
        Me.BQuand2.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BQuand2.Location = New System.Drawing.Point(50, 3)
        Me.BQuand2.Name = "BQuand2"
        Me.BQuand2.Size = New System.Drawing.Size(50, 50)
        Me.BQuand2.TabIndex = 1
        Me.BQuand2.Tag = "le matin"
        Me.ToolTipUser.SetToolTip(Me.BQuand2, "le matin")
        Me.BQuand2.UseVisualStyleBackColor = False
        '
        'BQuand1
        '
        Me.BQuand1.BackColor = System.Drawing.Color.LightCyan
        Me.BQuand1.Image = My.Resources.ResourceLAP._8h
        Me.BQuand1.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BQuand1.Location = New System.Drawing.Point(1, 3)
        Me.BQuand1.Name = "BQuand1"
        Me.BQuand1.Size = New System.Drawing.Size(50, 50)
        Me.BQuand1.TabIndex = 0
        Me.BQuand1.Tag = "à jeun"
        Me.ToolTipUser.SetToolTip(Me.BQuand1, "à jeun")
        Me.BQuand1.UseVisualStyleBackColor = False
        '
        'CbPosologie
        '
        Me.CbPosologie.FormattingEnabled = True
        Me.CbPosologie.Location = New System.Drawing.Point(0, 67)
        Me.CbPosologie.Name = "CbPosologie"
        Me.CbPosologie.Size = New System.Drawing.Size(329, 21)
        Me.CbPosologie.TabIndex = 32
        '
        'PanelDuree
        '
        Me.PanelDuree.Controls.Add(Me.BDureeRAZ)
        Me.PanelDuree.Controls.Add(Me.BDuree3)
        Me.PanelDuree.Controls.Add(Me.BDuree2)
        Me.PanelDuree.Controls.Add(Me.BDuree1)
        Me.PanelDuree.Controls.Add(Me.BDuree4)
        Me.PanelDuree.Location = New System.Drawing.Point(123, 520)
        Me.PanelDuree.Name = "PanelDuree"
        Me.PanelDuree.Size = New System.Drawing.Size(206, 57)
        Me.PanelDuree.TabIndex = 35
        '
        'BDureeRAZ
        '
        Me.BDureeRAZ.BackColor = System.Drawing.Color.White
        Me.BDureeRAZ.Image = My.Resources.ResourceLAP.wire
        Me.BDureeRAZ.Location = New System.Drawing.Point(153, 0)
        Me.BDureeRAZ.Name = "BDureeRAZ"
        Me.BDureeRAZ.Size = New System.Drawing.Size(50, 55)
        Me.BDureeRAZ.TabIndex = 8
        Me.ToolTipUser.SetToolTip(Me.BDureeRAZ, "remise à zéro durée")
        Me.BDureeRAZ.UseVisualStyleBackColor = False
        '
        'BDuree3
        '
        Me.BDuree3.BackColor = System.Drawing.Color.Thistle
        Me.BDuree3.Image = My.Resources.ResourceLAP.month
        Me.BDuree3.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BDuree3.Location = New System.Drawing.Point(104, 0)
        Me.BDuree3.Name = "BDuree3"
        Me.BDuree3.Size = New System.Drawing.Size(50, 55)
        Me.BDuree3.TabIndex = 7
        Me.BDuree3.Tag = "mois"
        Me.ToolTipUser.SetToolTip(Me.BDuree3, "mois")
        Me.BDuree3.UseVisualStyleBackColor = False
        '
        'BDuree2
        '
        Me.BDuree2.BackColor = System.Drawing.Color.Thistle
        Me.BDuree2.Image = My.Resources.ResourceLAP.week
        Me.BDuree2.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BDuree2.Location = New System.Drawing.Point(55, 0)
        Me.BDuree2.Name = "BDuree2"
        Me.BDuree2.Size = New System.Drawing.Size(50, 55)
        Me.BDuree2.TabIndex = 6
        Me.BDuree2.Tag = "semaine"
        Me.ToolTipUser.SetToolTip(Me.BDuree2, "nb de semaines")
        Me.BDuree2.UseVisualStyleBackColor = False
        '
        'BDuree1
        '
        Me.BDuree1.BackColor = System.Drawing.Color.Thistle
        Me.BDuree1.Image = My.Resources.ResourceLAP.jourc
        Me.BDuree1.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BDuree1.Location = New System.Drawing.Point(5, 0)
        Me.BDuree1.Name = "BDuree1"
        Me.BDuree1.Size = New System.Drawing.Size(50, 55)
        Me.BDuree1.TabIndex = 5
        Me.BDuree1.Tag = "jour"
        Me.BDuree1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTipUser.SetToolTip(Me.BDuree1, "nb de jour")
        Me.BDuree1.UseVisualStyleBackColor = False
        '
        'BDuree4
        '
        Me.BDuree4.BackColor = System.Drawing.Color.Thistle
        Me.BDuree4.Image = My.Resources.ResourceLAP.year
        Me.BDuree4.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BDuree4.Location = New System.Drawing.Point(154, 0)
        Me.BDuree4.Name = "BDuree4"
        Me.BDuree4.Size = New System.Drawing.Size(50, 55)
        Me.BDuree4.TabIndex = 9
        Me.BDuree4.Tag = "an"
        Me.ToolTipUser.SetToolTip(Me.BDuree4, "année")
        Me.BDuree4.UseVisualStyleBackColor = False
        '
        'NumericUpDownHeure
        '
        Me.NumericUpDownHeure.Font = New System.Drawing.Font("Tahoma", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NumericUpDownHeure.Location = New System.Drawing.Point(83, 58)
        Me.NumericUpDownHeure.Maximum = New Decimal(New Integer() {72, 0, 0, 0})
        Me.NumericUpDownHeure.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDownHeure.Name = "NumericUpDownHeure"
        Me.NumericUpDownHeure.Size = New System.Drawing.Size(66, 43)
        Me.NumericUpDownHeure.TabIndex = 13
        Me.NumericUpDownHeure.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericUpDownHeure.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'PanelQte
        '
        Me.PanelQte.Controls.Add(Me.BRAZ)
        Me.PanelQte.Controls.Add(Me.Qte)
        Me.PanelQte.Controls.Add(Me.Opt12)
        Me.PanelQte.Controls.Add(Me.Opt11)
        Me.PanelQte.Controls.Add(Me.Opt3)
        Me.PanelQte.Controls.Add(Me.Opt10)
        Me.PanelQte.Controls.Add(Me.Opt2)
        Me.PanelQte.Controls.Add(Me.Opt9)
        Me.PanelQte.Controls.Add(Me.Opt1)
        Me.PanelQte.Controls.Add(Me.Opt8)
        Me.PanelQte.Controls.Add(Me.Opt7)
        Me.PanelQte.Controls.Add(Me.Opt6)
        Me.PanelQte.Controls.Add(Me.Opt5)
        Me.PanelQte.Controls.Add(Me.Opt4)
        Me.PanelQte.Location = New System.Drawing.Point(0, 336)
        Me.PanelQte.Name = "PanelQte"
        Me.PanelQte.Size = New System.Drawing.Size(124, 195)
        Me.PanelQte.TabIndex = 33
        '
        'BRAZ
        '
        Me.BRAZ.BackColor = System.Drawing.Color.White
        Me.BRAZ.Image = My.Resources.ResourceLAP.wire
        Me.BRAZ.Location = New System.Drawing.Point(82, 153)
        Me.BRAZ.Name = "BRAZ"
        Me.BRAZ.Size = New System.Drawing.Size(40, 43)
        Me.BRAZ.TabIndex = 9
        Me.ToolTipUser.SetToolTip(Me.BRAZ, "remise à zéro dose")
        Me.BRAZ.UseVisualStyleBackColor = False
        '
        'Qte
        '
        Me.Qte.DecimalPlaces = 1
        Me.Qte.Font = New System.Drawing.Font("Tahoma", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Qte.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.Qte.Location = New System.Drawing.Point(5, 154)
        Me.Qte.Maximum = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.Qte.Name = "Qte"
        Me.Qte.Size = New System.Drawing.Size(72, 40)
        Me.Qte.TabIndex = 12
        Me.Qte.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Opt12
        '
        Me.Opt12.Appearance = System.Windows.Forms.Appearance.Button
        Me.Opt12.BackColor = System.Drawing.Color.Cornsilk
        Me.Opt12.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Opt12.Location = New System.Drawing.Point(82, 114)
        Me.Opt12.Name = "Opt12"
        Me.Opt12.Size = New System.Drawing.Size(40, 40)
        Me.Opt12.TabIndex = 11
        Me.Opt12.Text = "9"
        Me.Opt12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Opt12.UseVisualStyleBackColor = False
        '
        'Opt11
        '
        Me.Opt11.Appearance = System.Windows.Forms.Appearance.Button
        Me.Opt11.BackColor = System.Drawing.Color.Cornsilk
        Me.Opt11.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Opt11.Location = New System.Drawing.Point(42, 114)
        Me.Opt11.Name = "Opt11"
        Me.Opt11.Size = New System.Drawing.Size(40, 40)
        Me.Opt11.TabIndex = 10
        Me.Opt11.Text = "8"
        Me.Opt11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Opt11.UseVisualStyleBackColor = False
        '
        'Opt3
        '
        Me.Opt3.Appearance = System.Windows.Forms.Appearance.Button
        Me.Opt3.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Opt3.Location = New System.Drawing.Point(82, 2)
        Me.Opt3.Name = "Opt3"
        Me.Opt3.Size = New System.Drawing.Size(40, 35)
        Me.Opt3.TabIndex = 2
        Me.Opt3.Text = "3/4"
        Me.Opt3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Opt3.UseVisualStyleBackColor = True
        '
        'Opt10
        '
        Me.Opt10.Appearance = System.Windows.Forms.Appearance.Button
        Me.Opt10.BackColor = System.Drawing.Color.Cornsilk
        Me.Opt10.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Opt10.Location = New System.Drawing.Point(3, 114)
        Me.Opt10.Name = "Opt10"
        Me.Opt10.Size = New System.Drawing.Size(40, 40)
        Me.Opt10.TabIndex = 9
        Me.Opt10.Text = "7"
        Me.Opt10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Opt10.UseVisualStyleBackColor = False
        '
        'Opt2
        '
        Me.Opt2.Appearance = System.Windows.Forms.Appearance.Button
        Me.Opt2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Opt2.Location = New System.Drawing.Point(42, 2)
        Me.Opt2.Name = "Opt2"
        Me.Opt2.Size = New System.Drawing.Size(40, 35)
        Me.Opt2.TabIndex = 1
        Me.Opt2.Text = "1/2"
        Me.Opt2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Opt2.UseVisualStyleBackColor = True
        '
        'Opt9
        '
        Me.Opt9.Appearance = System.Windows.Forms.Appearance.Button
        Me.Opt9.BackColor = System.Drawing.Color.Cornsilk
        Me.Opt9.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Opt9.Location = New System.Drawing.Point(82, 75)
        Me.Opt9.Name = "Opt9"
        Me.Opt9.Size = New System.Drawing.Size(40, 40)
        Me.Opt9.TabIndex = 8
        Me.Opt9.Text = "6"
        Me.Opt9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Opt9.UseVisualStyleBackColor = False
        '
        'Opt1
        '
        Me.Opt1.Appearance = System.Windows.Forms.Appearance.Button
        Me.Opt1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Opt1.Location = New System.Drawing.Point(2, 2)
        Me.Opt1.Name = "Opt1"
        Me.Opt1.Size = New System.Drawing.Size(40, 35)
        Me.Opt1.TabIndex = 0
        Me.Opt1.Text = "1/4"
        Me.Opt1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Opt1.UseVisualStyleBackColor = True
        '
        'Opt8
        '
        Me.Opt8.Appearance = System.Windows.Forms.Appearance.Button
        Me.Opt8.BackColor = System.Drawing.Color.Cornsilk
        Me.Opt8.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Opt8.Location = New System.Drawing.Point(42, 75)
        Me.Opt8.Name = "Opt8"
        Me.Opt8.Size = New System.Drawing.Size(40, 40)
        Me.Opt8.TabIndex = 7
        Me.Opt8.Text = "5"
        Me.Opt8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Opt8.UseVisualStyleBackColor = False
        '
        'Opt7
        '
        Me.Opt7.Appearance = System.Windows.Forms.Appearance.Button
        Me.Opt7.BackColor = System.Drawing.Color.Cornsilk
        Me.Opt7.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Opt7.Location = New System.Drawing.Point(3, 75)
        Me.Opt7.Name = "Opt7"
        Me.Opt7.Size = New System.Drawing.Size(40, 40)
        Me.Opt7.TabIndex = 6
        Me.Opt7.Text = "4"
        Me.Opt7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Opt7.UseVisualStyleBackColor = False
        '
        'Opt6
        '
        Me.Opt6.Appearance = System.Windows.Forms.Appearance.Button
        Me.Opt6.BackColor = System.Drawing.Color.Cornsilk
        Me.Opt6.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Opt6.Location = New System.Drawing.Point(82, 36)
        Me.Opt6.Name = "Opt6"
        Me.Opt6.Size = New System.Drawing.Size(40, 40)
        Me.Opt6.TabIndex = 5
        Me.Opt6.Text = "3"
        Me.Opt6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Opt6.UseVisualStyleBackColor = False
        '
        'Opt5
        '
        Me.Opt5.Appearance = System.Windows.Forms.Appearance.Button
        Me.Opt5.BackColor = System.Drawing.Color.Cornsilk
        Me.Opt5.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Opt5.Location = New System.Drawing.Point(42, 36)
        Me.Opt5.Name = "Opt5"
        Me.Opt5.Size = New System.Drawing.Size(40, 40)
        Me.Opt5.TabIndex = 4
        Me.Opt5.Text = "2"
        Me.Opt5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Opt5.UseVisualStyleBackColor = False
        '
        'Opt4
        '
        Me.Opt4.Appearance = System.Windows.Forms.Appearance.Button
        Me.Opt4.BackColor = System.Drawing.Color.Cornsilk
        Me.Opt4.Checked = True
        Me.Opt4.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Opt4.Location = New System.Drawing.Point(3, 36)
        Me.Opt4.Name = "Opt4"
        Me.Opt4.Size = New System.Drawing.Size(40, 40)
        Me.Opt4.TabIndex = 3
        Me.Opt4.TabStop = True
        Me.Opt4.Tag = "1"
        Me.Opt4.Text = "1"
        Me.Opt4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Opt4.UseVisualStyleBackColor = False
        '
        'Button21
        '
        Me.Button21.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button21.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button21.Location = New System.Drawing.Point(74, 552)
        Me.Button21.Name = "Button21"
        Me.Button21.Size = New System.Drawing.Size(48, 30)
        Me.Button21.TabIndex = 37
        Me.Button21.Text = "Puis"
        Me.Button21.UseVisualStyleBackColor = True
        '
        'PanelRepas
        '
        Me.PanelRepas.Controls.Add(Me.BRepasRAZ)
        Me.PanelRepas.Controls.Add(Me.BRepas3)
        Me.PanelRepas.Controls.Add(Me.BRepas2)
        Me.PanelRepas.Controls.Add(Me.BRepas1)
        Me.PanelRepas.Location = New System.Drawing.Point(125, 470)
        Me.PanelRepas.Name = "PanelRepas"
        Me.PanelRepas.Size = New System.Drawing.Size(203, 50)
        Me.PanelRepas.TabIndex = 39
        '
        'BRepasRAZ
        '
        Me.BRepasRAZ.BackColor = System.Drawing.Color.White
        Me.BRepasRAZ.Image = My.Resources.ResourceLAP.wire
        Me.BRepasRAZ.Location = New System.Drawing.Point(151, 0)
        Me.BRepasRAZ.Name = "BRepasRAZ"
        Me.BRepasRAZ.Size = New System.Drawing.Size(50, 50)
        Me.BRepasRAZ.TabIndex = 8
        Me.ToolTipUser.SetToolTip(Me.BRepasRAZ, "remise à zéro repas")
        Me.BRepasRAZ.UseVisualStyleBackColor = False
        '
        'BRepas3
        '
        Me.BRepas3.Image = My.Resources.ResourceLAP.after
        Me.BRepas3.Location = New System.Drawing.Point(102, 0)
        Me.BRepas3.Name = "BRepas3"
        Me.BRepas3.Size = New System.Drawing.Size(50, 50)
        Me.BRepas3.TabIndex = 7
        Me.BRepas3.Tag = "après le repas"
        Me.ToolTipUser.SetToolTip(Me.BRepas3, "après le repas")
        Me.BRepas3.UseVisualStyleBackColor = True
        '
        'BRepas2
        '
        Me.BRepas2.Image = My.Resources.ResourceLAP.restaurant
        Me.BRepas2.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BRepas2.Location = New System.Drawing.Point(52, 0)
        Me.BRepas2.Name = "BRepas2"
        Me.BRepas2.Size = New System.Drawing.Size(50, 50)
        Me.BRepas2.TabIndex = 6
        Me.BRepas2.Tag = "au cours du repas"
        Me.ToolTipUser.SetToolTip(Me.BRepas2, "au cours du repas")
        Me.BRepas2.UseVisualStyleBackColor = True
        '
        'BRepas1
        '
        Me.BRepas1.Image = My.Resources.ResourceLAP.before
        Me.BRepas1.Location = New System.Drawing.Point(3, 0)
        Me.BRepas1.Name = "BRepas1"
        Me.BRepas1.Size = New System.Drawing.Size(50, 50)
        Me.BRepas1.TabIndex = 5
        Me.BRepas1.Tag = "avant le repas"
        Me.ToolTipUser.SetToolTip(Me.BRepas1, "avant le repas")
        Me.BRepas1.UseVisualStyleBackColor = True
        '
        'txAlert
        '
        Me.txAlert.BackColor = System.Drawing.SystemColors.Control
        Me.txAlert.ForeColor = System.Drawing.Color.Red
        Me.txAlert.Location = New System.Drawing.Point(2, 183)
        Me.txAlert.Multiline = True
        Me.txAlert.Name = "txAlert"
        Me.txAlert.ReadOnly = True
        Me.txAlert.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txAlert.Size = New System.Drawing.Size(327, 95)
        Me.txAlert.TabIndex = 40
        Me.ToolTipUser.SetToolTip(Me.txAlert, "alertes et signalement.")
        '
        'LinkNomProduit
        '
        Me.LinkNomProduit.AutoSize = True
        Me.LinkNomProduit.Dock = System.Windows.Forms.DockStyle.Top
        Me.LinkNomProduit.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkNomProduit.LinkColor = System.Drawing.SystemColors.ActiveCaption
        Me.LinkNomProduit.Location = New System.Drawing.Point(0, 0)
        Me.LinkNomProduit.Name = "LinkNomProduit"
        Me.LinkNomProduit.Size = New System.Drawing.Size(20, 16)
        Me.LinkNomProduit.TabIndex = 41
        Me.LinkNomProduit.TabStop = True
        Me.LinkNomProduit.Text = "..."
        Me.ToolTipUser.SetToolTip(Me.LinkNomProduit, "Clic pour accéder à la monographie du produit...")
        '
        'CbMention
        '
        Me.CbMention.FormattingEnabled = True
        Me.CbMention.Items.AddRange(New Object() {"à avaler sans mâcher", "à la fin du repas", "à ne prendre qu'en cas de besoin", "au moment du repas", "en cas d'urticaire"})
        Me.CbMention.Location = New System.Drawing.Point(1, 304)
        Me.CbMention.Name = "CbMention"
        Me.CbMention.Size = New System.Drawing.Size(329, 21)
        Me.CbMention.Sorted = True
        Me.CbMention.TabIndex = 44
        '
        'LabelMention
        '
        Me.LabelMention.AutoSize = True
        Me.LabelMention.Location = New System.Drawing.Point(0, 288)
        Me.LabelMention.Name = "LabelMention"
        Me.LabelMention.Size = New System.Drawing.Size(191, 13)
        Me.LabelMention.TabIndex = 45
        Me.LabelMention.Text = "Précaution / Mention complémentaire :"
        '
        'CheckDosage
        '
        Me.CheckDosage.AutoSize = True
        Me.CheckDosage.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckDosage.Location = New System.Drawing.Point(4, 562)
        Me.CheckDosage.Name = "CheckDosage"
        Me.CheckDosage.Size = New System.Drawing.Size(69, 20)
        Me.CheckDosage.TabIndex = 49
        Me.CheckDosage.Text = "Dosage"
        Me.ToolTipUser.SetToolTip(Me.CheckDosage, "Bascule vers la saisie en mode dosage...")
        Me.CheckDosage.UseVisualStyleBackColor = True
        '
        'BtFormeLibre
        '
        Me.BtFormeLibre.Location = New System.Drawing.Point(283, 5)
        Me.BtFormeLibre.Name = "BtFormeLibre"
        Me.BtFormeLibre.Size = New System.Drawing.Size(38, 37)
        Me.BtFormeLibre.TabIndex = 63
        Me.BtFormeLibre.Text = "..."
        Me.ToolTipUser.SetToolTip(Me.BtFormeLibre, "Ajouter / Supprimer des formes...")
        Me.BtFormeLibre.UseVisualStyleBackColor = True
        '
        'BRaz2
        '
        Me.BRaz2.BackColor = System.Drawing.Color.White
        Me.BRaz2.Image = My.Resources.ResourceLAP.wire
        Me.BRaz2.Location = New System.Drawing.Point(51, 151)
        Me.BRaz2.Name = "BRaz2"
        Me.BRaz2.Size = New System.Drawing.Size(62, 46)
        Me.BRaz2.TabIndex = 10
        Me.ToolTipUser.SetToolTip(Me.BRaz2, "remise à zéro dose")
        Me.BRaz2.UseVisualStyleBackColor = False
        '
        'BHeureRAZ
        '
        Me.BHeureRAZ.BackColor = System.Drawing.Color.White
        Me.BHeureRAZ.Image = My.Resources.ResourceLAP.wire
        Me.BHeureRAZ.Location = New System.Drawing.Point(148, 58)
        Me.BHeureRAZ.Name = "BHeureRAZ"
        Me.BHeureRAZ.Size = New System.Drawing.Size(50, 43)
        Me.BHeureRAZ.TabIndex = 14
        Me.ToolTipUser.SetToolTip(Me.BHeureRAZ, "remise à zéro durée")
        Me.BHeureRAZ.UseVisualStyleBackColor = False
        '
        'BRazSemaine
        '
        Me.BRazSemaine.BackColor = System.Drawing.Color.White
        Me.BRazSemaine.Image = My.Resources.ResourceLAP.wire
        Me.BRazSemaine.Location = New System.Drawing.Point(132, 43)
        Me.BRazSemaine.Name = "BRazSemaine"
        Me.BRazSemaine.Size = New System.Drawing.Size(66, 40)
        Me.BRazSemaine.TabIndex = 9
        Me.ToolTipUser.SetToolTip(Me.BRazSemaine, "remise à zéro repas")
        Me.BRazSemaine.UseVisualStyleBackColor = False
        '
        'RadPoids
        '
        Me.RadPoids.DecimalPlaces = 1
        Me.RadPoids.Location = New System.Drawing.Point(356, 396)
        Me.RadPoids.Maximum = New Decimal(New Integer() {250, 0, 0, 0})
        Me.RadPoids.Name = "RadPoids"
        '
        '
        '
        Me.RadPoids.RootElement.AutoSizeMode = Telerik.WinControls.RadAutoSizeMode.WrapAroundChildren
        Me.RadPoids.ShowBorder = True
        Me.RadPoids.Size = New System.Drawing.Size(54, 20)
        Me.RadPoids.TabIndex = 63
        Me.RadPoids.TabStop = False
        Me.ToolTipUser.SetToolTip(Me.RadPoids, "Poids en Kg")
        '
        'RadTaille
        '
        Me.RadTaille.AutoSize = True
        Me.RadTaille.Location = New System.Drawing.Point(250, 396)
        Me.RadTaille.Mask = "999"
        Me.RadTaille.MaskType = Telerik.WinControls.UI.MaskType.Standard
        Me.RadTaille.Name = "RadTaille"
        Me.RadTaille.Size = New System.Drawing.Size(46, 20)
        Me.RadTaille.TabIndex = 62
        Me.RadTaille.TabStop = False
        Me.RadTaille.Text = "___"
        Me.RadTaille.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        Me.ToolTipUser.SetToolTip(Me.RadTaille, "Taille en cm")
        '
        'BtEnregPosoBCB
        '
        Me.BtEnregPosoBCB.Location = New System.Drawing.Point(3, 546)
        Me.BtEnregPosoBCB.Name = "BtEnregPosoBCB"
        Me.BtEnregPosoBCB.Size = New System.Drawing.Size(284, 36)
        Me.BtEnregPosoBCB.TabIndex = 64
        Me.BtEnregPosoBCB.Text = "Enregistrer la posologie dans la base personnelle"
        Me.ToolTipUser.SetToolTip(Me.BtEnregPosoBCB, "Ceci permet de mémoriser cette posologie dans la base personnelle...")
        Me.BtEnregPosoBCB.UseVisualStyleBackColor = True
        '
        'BtSelBCBPoso
        '
        Me.BtSelBCBPoso.Location = New System.Drawing.Point(293, 546)
        Me.BtSelBCBPoso.Name = "BtSelBCBPoso"
        Me.BtSelBCBPoso.Size = New System.Drawing.Size(143, 36)
        Me.BtSelBCBPoso.TabIndex = 65
        Me.BtSelBCBPoso.Text = "Sélectionner"
        Me.ToolTipUser.SetToolTip(Me.BtSelBCBPoso, "Sélectionner la posologie standard...")
        Me.BtSelBCBPoso.UseVisualStyleBackColor = True
        '
        'CheckDecimal
        '
        Me.CheckDecimal.AutoSize = True
        Me.CheckDecimal.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckDecimal.Location = New System.Drawing.Point(11, 151)
        Me.CheckDecimal.Name = "CheckDecimal"
        Me.CheckDecimal.Size = New System.Drawing.Size(35, 27)
        Me.CheckDecimal.TabIndex = 47
        Me.CheckDecimal.Text = "."
        Me.ToolTipUser.SetToolTip(Me.CheckDecimal, "Active / désactive la saisie de valeur décimale")
        Me.CheckDecimal.UseVisualStyleBackColor = True
        '
        'GroupPAnterieure
        '
        Me.GroupPAnterieure.BackColor = System.Drawing.Color.DarkSlateGray
        Me.GroupPAnterieure.Controls.Add(Me.CheckChronique)
        Me.GroupPAnterieure.Controls.Add(Me.CbIndication)
        Me.GroupPAnterieure.Controls.Add(Me.BtCalc)
        Me.GroupPAnterieure.Controls.Add(Me.CheckBox1)
        Me.GroupPAnterieure.Controls.Add(Me.Label3)
        Me.GroupPAnterieure.Controls.Add(Me.DT2)
        Me.GroupPAnterieure.Controls.Add(Me.DT1)
        Me.GroupPAnterieure.Controls.Add(Me.Label2)
        Me.GroupPAnterieure.Controls.Add(Me.Label1)
        Me.GroupPAnterieure.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupPAnterieure.Location = New System.Drawing.Point(0, 2)
        Me.GroupPAnterieure.Name = "GroupPAnterieure"
        Me.GroupPAnterieure.Size = New System.Drawing.Size(329, 88)
        Me.GroupPAnterieure.TabIndex = 46
        Me.GroupPAnterieure.TabStop = False
        Me.GroupPAnterieure.Visible = False
        '
        'CheckChronique
        '
        Me.CheckChronique.AutoSize = True
        Me.CheckChronique.CheckAlign = System.Drawing.ContentAlignment.TopRight
        Me.CheckChronique.ForeColor = System.Drawing.Color.Beige
        Me.CheckChronique.Location = New System.Drawing.Point(251, 25)
        Me.CheckChronique.Name = "CheckChronique"
        Me.CheckChronique.Size = New System.Drawing.Size(75, 17)
        Me.CheckChronique.TabIndex = 57
        Me.CheckChronique.Text = "Chronique"
        Me.CheckChronique.UseVisualStyleBackColor = True
        '
        'CbIndication
        '
        Me.CbIndication.ForeColor = System.Drawing.SystemColors.InfoText
        Me.CbIndication.FormattingEnabled = True
        Me.CbIndication.Location = New System.Drawing.Point(6, 60)
        Me.CbIndication.Name = "CbIndication"
        Me.CbIndication.Size = New System.Drawing.Size(320, 21)
        Me.CbIndication.TabIndex = 56
        '
        'BtCalc
        '
        Me.BtCalc.Image = CType(resources.GetObject("BtCalc.Image"), System.Drawing.Image)
        Me.BtCalc.Location = New System.Drawing.Point(108, 23)
        Me.BtCalc.Name = "BtCalc"
        Me.BtCalc.Size = New System.Drawing.Size(39, 20)
        Me.BtCalc.TabIndex = 47
        Me.BtCalc.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.CheckAlign = System.Drawing.ContentAlignment.TopRight
        Me.CheckBox1.ForeColor = System.Drawing.Color.Beige
        Me.CheckBox1.Location = New System.Drawing.Point(207, 44)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(120, 17)
        Me.CheckBox1.TabIndex = 55
        Me.CheckBox1.Text = "Prescrit par un tiers"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Beige
        Me.Label3.Location = New System.Drawing.Point(151, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(28, 13)
        Me.Label3.TabIndex = 53
        Me.Label3.Text = "Fin :"
        '
        'DT2
        '
        Me.DT2.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DT2.Location = New System.Drawing.Point(154, 22)
        Me.DT2.Name = "DT2"
        Me.DT2.Size = New System.Drawing.Size(91, 21)
        Me.DT2.TabIndex = 52
        '
        'DT1
        '
        Me.DT1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DT1.Location = New System.Drawing.Point(5, 23)
        Me.DT1.Name = "DT1"
        Me.DT1.Size = New System.Drawing.Size(96, 21)
        Me.DT1.TabIndex = 51
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Beige
        Me.Label2.Location = New System.Drawing.Point(1, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(111, 13)
        Me.Label2.TabIndex = 50
        Me.Label2.Text = "Début du traitement :"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Beige
        Me.Label1.Location = New System.Drawing.Point(6, 45)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(97, 13)
        Me.Label1.TabIndex = 48
        Me.Label1.Text = "Modif / Indication :"
        '
        'TabControlFrequence
        '
        Me.TabControlFrequence.Controls.Add(Me.TabPageHeure)
        Me.TabControlFrequence.Controls.Add(Me.TabPageJour)
        Me.TabControlFrequence.Controls.Add(Me.TabPageSemaine)
        Me.TabControlFrequence.Location = New System.Drawing.Point(124, 336)
        Me.TabControlFrequence.Name = "TabControlFrequence"
        Me.TabControlFrequence.SelectedIndex = 0
        Me.TabControlFrequence.Size = New System.Drawing.Size(206, 130)
        Me.TabControlFrequence.TabIndex = 47
        '
        'TabPageHeure
        '
        Me.TabPageHeure.BackColor = System.Drawing.Color.Khaki
        Me.TabPageHeure.Controls.Add(Me.LabelFrequence)
        Me.TabPageHeure.Controls.Add(Me.CbHeure)
        Me.TabPageHeure.Controls.Add(Me.BHeureRAZ)
        Me.TabPageHeure.Controls.Add(Me.NumericUpDownHeure)
        Me.TabPageHeure.Controls.Add(Me.BHeure1)
        Me.TabPageHeure.Location = New System.Drawing.Point(4, 22)
        Me.TabPageHeure.Name = "TabPageHeure"
        Me.TabPageHeure.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageHeure.Size = New System.Drawing.Size(198, 104)
        Me.TabPageHeure.TabIndex = 0
        Me.TabPageHeure.Text = "Heure"
        '
        'LabelFrequence
        '
        Me.LabelFrequence.AutoSize = True
        Me.LabelFrequence.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelFrequence.Location = New System.Drawing.Point(3, 8)
        Me.LabelFrequence.Name = "LabelFrequence"
        Me.LabelFrequence.Size = New System.Drawing.Size(138, 16)
        Me.LabelFrequence.TabIndex = 46
        Me.LabelFrequence.Text = "Préciser la fréquence :"
        '
        'CbHeure
        '
        Me.CbHeure.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CbHeure.FormattingEnabled = True
        Me.CbHeure.Items.AddRange(New Object() {"", "toutes les 2 heures", "toutes les 4 heures", "toutes les 6 heures", "toutes les 12 heures"})
        Me.CbHeure.Location = New System.Drawing.Point(2, 27)
        Me.CbHeure.Name = "CbHeure"
        Me.CbHeure.Size = New System.Drawing.Size(194, 27)
        Me.CbHeure.TabIndex = 45
        '
        'BHeure1
        '
        Me.BHeure1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.BHeure1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BHeure1.ForeColor = System.Drawing.Color.Black
        Me.BHeure1.Image = My.Resources.ResourceLAP.redo
        Me.BHeure1.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BHeure1.Location = New System.Drawing.Point(0, 58)
        Me.BHeure1.Name = "BHeure1"
        Me.BHeure1.Size = New System.Drawing.Size(77, 43)
        Me.BHeure1.TabIndex = 12
        Me.BHeure1.Text = "Toutes les"
        Me.BHeure1.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.BHeure1.UseVisualStyleBackColor = False
        '
        'TabPageJour
        '
        Me.TabPageJour.Controls.Add(Me.PanelQuand)
        Me.TabPageJour.Location = New System.Drawing.Point(4, 22)
        Me.TabPageJour.Name = "TabPageJour"
        Me.TabPageJour.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageJour.Size = New System.Drawing.Size(198, 104)
        Me.TabPageJour.TabIndex = 1
        Me.TabPageJour.Text = "Jour"
        Me.TabPageJour.UseVisualStyleBackColor = True
        '
        'TabPageSemaine
        '
        Me.TabPageSemaine.Controls.Add(Me.BSemaine9)
        Me.TabPageSemaine.Controls.Add(Me.BRazSemaine)
        Me.TabPageSemaine.Controls.Add(Me.BSemaine8)
        Me.TabPageSemaine.Controls.Add(Me.BSemaine7)
        Me.TabPageSemaine.Controls.Add(Me.BSemaine6)
        Me.TabPageSemaine.Controls.Add(Me.BSemaine5)
        Me.TabPageSemaine.Controls.Add(Me.BSemaine4)
        Me.TabPageSemaine.Controls.Add(Me.BSemaine3)
        Me.TabPageSemaine.Controls.Add(Me.BSemaine2)
        Me.TabPageSemaine.Controls.Add(Me.BSemaine1)
        Me.TabPageSemaine.Location = New System.Drawing.Point(4, 22)
        Me.TabPageSemaine.Name = "TabPageSemaine"
        Me.TabPageSemaine.Size = New System.Drawing.Size(198, 104)
        Me.TabPageSemaine.TabIndex = 2
        Me.TabPageSemaine.Text = "Semaine"
        Me.TabPageSemaine.UseVisualStyleBackColor = True
        '
        'BSemaine9
        '
        Me.BSemaine9.BackColor = System.Drawing.Color.DarkSeaGreen
        Me.BSemaine9.Location = New System.Drawing.Point(0, 80)
        Me.BSemaine9.Name = "BSemaine9"
        Me.BSemaine9.Size = New System.Drawing.Size(195, 25)
        Me.BSemaine9.TabIndex = 10
        Me.BSemaine9.Tag = "une fois par semaine ce jour"
        Me.BSemaine9.Text = "une fois par semaine ce jour"
        Me.BSemaine9.UseVisualStyleBackColor = False
        '
        'BSemaine8
        '
        Me.BSemaine8.BackColor = System.Drawing.Color.DarkSeaGreen
        Me.BSemaine8.Location = New System.Drawing.Point(33, 43)
        Me.BSemaine8.Name = "BSemaine8"
        Me.BSemaine8.Size = New System.Drawing.Size(100, 40)
        Me.BSemaine8.TabIndex = 7
        Me.BSemaine8.Tag = "une fois par semaine"
        Me.BSemaine8.Text = "par semaine"
        Me.BSemaine8.UseVisualStyleBackColor = False
        '
        'BSemaine7
        '
        Me.BSemaine7.BackColor = System.Drawing.Color.DarkSeaGreen
        Me.BSemaine7.Location = New System.Drawing.Point(0, 43)
        Me.BSemaine7.Name = "BSemaine7"
        Me.BSemaine7.Size = New System.Drawing.Size(34, 40)
        Me.BSemaine7.TabIndex = 6
        Me.BSemaine7.Tag = "dimanche"
        Me.BSemaine7.Text = "Di"
        Me.BSemaine7.UseVisualStyleBackColor = False
        '
        'BSemaine6
        '
        Me.BSemaine6.BackColor = System.Drawing.Color.DarkSeaGreen
        Me.BSemaine6.Location = New System.Drawing.Point(164, 3)
        Me.BSemaine6.Name = "BSemaine6"
        Me.BSemaine6.Size = New System.Drawing.Size(34, 43)
        Me.BSemaine6.TabIndex = 5
        Me.BSemaine6.Tag = "samedi"
        Me.BSemaine6.Text = "Sa"
        Me.BSemaine6.UseVisualStyleBackColor = False
        '
        'BSemaine5
        '
        Me.BSemaine5.BackColor = System.Drawing.Color.DarkSeaGreen
        Me.BSemaine5.Location = New System.Drawing.Point(132, 3)
        Me.BSemaine5.Name = "BSemaine5"
        Me.BSemaine5.Size = New System.Drawing.Size(34, 43)
        Me.BSemaine5.TabIndex = 4
        Me.BSemaine5.Tag = "vendredi"
        Me.BSemaine5.Text = "Ve"
        Me.BSemaine5.UseVisualStyleBackColor = False
        '
        'BSemaine4
        '
        Me.BSemaine4.BackColor = System.Drawing.Color.DarkSeaGreen
        Me.BSemaine4.Location = New System.Drawing.Point(99, 3)
        Me.BSemaine4.Name = "BSemaine4"
        Me.BSemaine4.Size = New System.Drawing.Size(34, 43)
        Me.BSemaine4.TabIndex = 3
        Me.BSemaine4.Tag = "jeudi"
        Me.BSemaine4.Text = "Je"
        Me.BSemaine4.UseVisualStyleBackColor = False
        '
        'BSemaine3
        '
        Me.BSemaine3.BackColor = System.Drawing.Color.DarkSeaGreen
        Me.BSemaine3.Location = New System.Drawing.Point(66, 3)
        Me.BSemaine3.Name = "BSemaine3"
        Me.BSemaine3.Size = New System.Drawing.Size(34, 43)
        Me.BSemaine3.TabIndex = 2
        Me.BSemaine3.Tag = "mercredi"
        Me.BSemaine3.Text = "Me"
        Me.BSemaine3.UseVisualStyleBackColor = False
        '
        'BSemaine2
        '
        Me.BSemaine2.BackColor = System.Drawing.Color.DarkSeaGreen
        Me.BSemaine2.Location = New System.Drawing.Point(33, 3)
        Me.BSemaine2.Name = "BSemaine2"
        Me.BSemaine2.Size = New System.Drawing.Size(34, 43)
        Me.BSemaine2.TabIndex = 1
        Me.BSemaine2.Tag = "mardi"
        Me.BSemaine2.Text = "Ma"
        Me.BSemaine2.UseVisualStyleBackColor = False
        '
        'BSemaine1
        '
        Me.BSemaine1.BackColor = System.Drawing.Color.DarkSeaGreen
        Me.BSemaine1.Location = New System.Drawing.Point(0, 3)
        Me.BSemaine1.Name = "BSemaine1"
        Me.BSemaine1.Size = New System.Drawing.Size(34, 43)
        Me.BSemaine1.TabIndex = 0
        Me.BSemaine1.Tag = "lundi"
        Me.BSemaine1.Text = "Lu"
        Me.BSemaine1.UseVisualStyleBackColor = False
        '
        'GroupDosage
        '
        Me.GroupDosage.BackColor = System.Drawing.Color.Cornsilk
        Me.GroupDosage.Controls.Add(Me.CheckDecimal)
        Me.GroupDosage.Controls.Add(Me.CbDosage)
        Me.GroupDosage.Controls.Add(Me.txAideCI)
        Me.GroupDosage.Controls.Add(Me.NumericUpDosage)
        Me.GroupDosage.Controls.Add(Me.BRaz2)
        Me.GroupDosage.Location = New System.Drawing.Point(1, 331)
        Me.GroupDosage.Name = "GroupDosage"
        Me.GroupDosage.Size = New System.Drawing.Size(113, 203)
        Me.GroupDosage.TabIndex = 50
        Me.GroupDosage.TabStop = False
        Me.GroupDosage.Text = "Dosage :"
        Me.GroupDosage.Visible = False
        '
        'CbDosage
        '
        Me.CbDosage.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CbDosage.FormattingEnabled = True
        Me.CbDosage.Location = New System.Drawing.Point(7, 26)
        Me.CbDosage.Name = "CbDosage"
        Me.CbDosage.Size = New System.Drawing.Size(105, 27)
        Me.CbDosage.TabIndex = 16
        '
        'txAideCI
        '
        Me.txAideCI.BackColor = System.Drawing.Color.LemonChiffon
        Me.txAideCI.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txAideCI.Location = New System.Drawing.Point(7, 106)
        Me.txAideCI.Multiline = True
        Me.txAideCI.Name = "txAideCI"
        Me.txAideCI.ReadOnly = True
        Me.txAideCI.Size = New System.Drawing.Size(100, 39)
        Me.txAideCI.TabIndex = 15
        Me.txAideCI.Text = "Préciser le dosage  pour la posologie en cours..."
        '
        'NumericUpDosage
        '
        Me.NumericUpDosage.Font = New System.Drawing.Font("Tahoma", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NumericUpDosage.Location = New System.Drawing.Point(6, 59)
        Me.NumericUpDosage.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.NumericUpDosage.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.NumericUpDosage.Name = "NumericUpDosage"
        Me.NumericUpDosage.Size = New System.Drawing.Size(106, 43)
        Me.NumericUpDosage.TabIndex = 13
        Me.NumericUpDosage.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericUpDosage.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'CheckALD
        '
        Me.CheckALD.AutoSize = True
        Me.CheckALD.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckALD.Location = New System.Drawing.Point(285, 284)
        Me.CheckALD.Name = "CheckALD"
        Me.CheckALD.Size = New System.Drawing.Size(45, 17)
        Me.CheckALD.TabIndex = 52
        Me.CheckALD.Text = "ALD"
        Me.CheckALD.UseVisualStyleBackColor = True
        '
        'RadioPosoLibre
        '
        Me.RadioPosoLibre.AutoSize = True
        Me.RadioPosoLibre.Location = New System.Drawing.Point(238, 91)
        Me.RadioPosoLibre.Name = "RadioPosoLibre"
        Me.RadioPosoLibre.Size = New System.Drawing.Size(91, 17)
        Me.RadioPosoLibre.TabIndex = 54
        Me.RadioPosoLibre.Text = "personnalisée"
        Me.RadioPosoLibre.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(0, 93)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(168, 13)
        Me.Label4.TabIndex = 55
        Me.Label4.Text = "Détermination de l'unité de prise :"
        '
        'RadioPosoControl
        '
        Me.RadioPosoControl.AutoSize = True
        Me.RadioPosoControl.Checked = True
        Me.RadioPosoControl.Location = New System.Drawing.Point(171, 91)
        Me.RadioPosoControl.Name = "RadioPosoControl"
        Me.RadioPosoControl.Size = New System.Drawing.Size(61, 17)
        Me.RadioPosoControl.TabIndex = 56
        Me.RadioPosoControl.TabStop = True
        Me.RadioPosoControl.Text = "déduite"
        Me.RadioPosoControl.UseVisualStyleBackColor = True
        '
        'CbComprime
        '
        Me.CbComprime.FormattingEnabled = True
        Me.CbComprime.Items.AddRange(New Object() {"ampoule", "application", "aspiration", "boîte", "bouffée", "capsule", "comprimé"})
        Me.CbComprime.Location = New System.Drawing.Point(103, 3)
        Me.CbComprime.Name = "CbComprime"
        Me.CbComprime.Size = New System.Drawing.Size(172, 21)
        Me.CbComprime.TabIndex = 57
        '
        'PanelLibre
        '
        Me.PanelLibre.Controls.Add(Me.BtFormeLibre)
        Me.PanelLibre.Controls.Add(Me.CbDosageLibre)
        Me.PanelLibre.Controls.Add(Me.NumericUpDosageLibre)
        Me.PanelLibre.Controls.Add(Me.Label7)
        Me.PanelLibre.Controls.Add(Me.Label5)
        Me.PanelLibre.Controls.Add(Me.CbComprime)
        Me.PanelLibre.Location = New System.Drawing.Point(2, 163)
        Me.PanelLibre.Name = "PanelLibre"
        Me.PanelLibre.Size = New System.Drawing.Size(330, 54)
        Me.PanelLibre.TabIndex = 58
        Me.PanelLibre.Visible = False
        '
        'CbDosageLibre
        '
        Me.CbDosageLibre.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CbDosageLibre.FormattingEnabled = True
        Me.CbDosageLibre.Location = New System.Drawing.Point(169, 26)
        Me.CbDosageLibre.Name = "CbDosageLibre"
        Me.CbDosageLibre.Size = New System.Drawing.Size(106, 21)
        Me.CbDosageLibre.TabIndex = 62
        '
        'NumericUpDosageLibre
        '
        Me.NumericUpDosageLibre.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NumericUpDosageLibre.Location = New System.Drawing.Point(103, 27)
        Me.NumericUpDosageLibre.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.NumericUpDosageLibre.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDosageLibre.Name = "NumericUpDosageLibre"
        Me.NumericUpDosageLibre.Size = New System.Drawing.Size(60, 21)
        Me.NumericUpDosageLibre.TabIndex = 61
        Me.NumericUpDosageLibre.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericUpDosageLibre.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(59, 6)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(44, 13)
        Me.Label7.TabIndex = 60
        Me.Label7.Text = "Forme :"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(5, 29)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(96, 13)
        Me.Label5.TabIndex = 58
        Me.Label5.Text = "Dosage de l'unité :"
        '
        'txPosologie
        '
        Me.txPosologie.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txPosologie.Location = New System.Drawing.Point(2, 109)
        Me.txPosologie.Multiline = True
        Me.txPosologie.Name = "txPosologie"
        Me.txPosologie.Size = New System.Drawing.Size(329, 68)
        Me.txPosologie.TabIndex = 59
        '
        'BtNew
        '
        Me.BtNew.Image = CType(resources.GetObject("BtNew.Image"), System.Drawing.Image)
        Me.BtNew.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtNew.Location = New System.Drawing.Point(2, 22)
        Me.BtNew.Name = "BtNew"
        Me.BtNew.Size = New System.Drawing.Size(97, 44)
        Me.BtNew.TabIndex = 28
        Me.BtNew.Text = "Nouvelle posologie"
        Me.BtNew.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtNew.UseVisualStyleBackColor = True
        '
        'BtSave
        '
        Me.BtSave.Image = My.Resources.ResourceLAP.save
        Me.BtSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtSave.Location = New System.Drawing.Point(103, 23)
        Me.BtSave.Name = "BtSave"
        Me.BtSave.Size = New System.Drawing.Size(102, 44)
        Me.BtSave.TabIndex = 29
        Me.BtSave.Text = "Enregistrer"
        Me.BtSave.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtSave.UseVisualStyleBackColor = True
        '
        'BtDelete
        '
        Me.BtDelete.Image = My.Resources.ResourceLAP.remove
        Me.BtDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtDelete.Location = New System.Drawing.Point(208, 22)
        Me.BtDelete.Name = "BtDelete"
        Me.BtDelete.Size = New System.Drawing.Size(120, 44)
        Me.BtDelete.TabIndex = 30
        Me.BtDelete.Text = "Supprimer la posologie"
        Me.BtDelete.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtDelete.UseVisualStyleBackColor = True
        '
        'TabPosologiesInfo
        '
        Me.TabPosologiesInfo.Alignment = System.Windows.Forms.TabAlignment.Bottom
        Me.TabPosologiesInfo.Controls.Add(Me.TabPage1)
        Me.TabPosologiesInfo.Controls.Add(Me.TabPage2)
        Me.TabPosologiesInfo.Location = New System.Drawing.Point(334, 4)
        Me.TabPosologiesInfo.Name = "TabPosologiesInfo"
        Me.TabPosologiesInfo.SelectedIndex = 0
        Me.TabPosologiesInfo.Size = New System.Drawing.Size(451, 614)
        Me.TabPosologiesInfo.TabIndex = 60
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.LabelVoie)
        Me.TabPage1.Controls.Add(Me.CbVoie)
        Me.TabPage1.Controls.Add(Me.WebBrowser1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 4)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(443, 588)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Texte de référence AMM"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'LabelVoie
        '
        Me.LabelVoie.AutoSize = True
        Me.LabelVoie.ForeColor = System.Drawing.Color.MidnightBlue
        Me.LabelVoie.Location = New System.Drawing.Point(3, 9)
        Me.LabelVoie.Name = "LabelVoie"
        Me.LabelVoie.Size = New System.Drawing.Size(34, 13)
        Me.LabelVoie.TabIndex = 52
        Me.LabelVoie.Text = "Voie :"
        Me.LabelVoie.Visible = False
        '
        'CbVoie
        '
        Me.CbVoie.FormattingEnabled = True
        Me.CbVoie.Location = New System.Drawing.Point(38, 6)
        Me.CbVoie.Name = "CbVoie"
        Me.CbVoie.Size = New System.Drawing.Size(399, 21)
        Me.CbVoie.TabIndex = 50
        Me.CbVoie.Visible = False
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Location = New System.Drawing.Point(6, 34)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.Size = New System.Drawing.Size(433, 548)
        Me.WebBrowser1.TabIndex = 49
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.Beige
        Me.TabPage2.Controls.Add(Me.BtSelBCBPoso)
        Me.TabPage2.Controls.Add(Me.BtEnregPosoBCB)
        Me.TabPage2.Controls.Add(Me.RadPoids)
        Me.TabPage2.Controls.Add(Me.RadTaille)
        Me.TabPage2.Controls.Add(Me.Label9)
        Me.TabPage2.Controls.Add(Me.txPosologieBCB)
        Me.TabPage2.Controls.Add(Me.ListPosoBCB)
        Me.TabPage2.Controls.Add(Me.Label8)
        Me.TabPage2.Controls.Add(Me.Label6)
        Me.TabPage2.Controls.Add(Me.txComment)
        Me.TabPage2.Location = New System.Drawing.Point(4, 4)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(443, 588)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Posologies Standards"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(0, 401)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(436, 13)
        Me.Label9.TabIndex = 61
        Me.Label9.Text = "Posologie sélectionnée appliquée au patient (Taille :                cm) (Poids :                     kg)"
        '
        'txPosologieBCB
        '
        Me.txPosologieBCB.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txPosologieBCB.Location = New System.Drawing.Point(3, 419)
        Me.txPosologieBCB.Multiline = True
        Me.txPosologieBCB.Name = "txPosologieBCB"
        Me.txPosologieBCB.Size = New System.Drawing.Size(433, 125)
        Me.txPosologieBCB.TabIndex = 60
        '
        'ListPosoBCB
        '
        Me.ListPosoBCB.FormattingEnabled = True
        Me.ListPosoBCB.Location = New System.Drawing.Point(3, 166)
        Me.ListPosoBCB.Name = "ListPosoBCB"
        Me.ListPosoBCB.Size = New System.Drawing.Size(437, 225)
        Me.ListPosoBCB.TabIndex = 3
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(0, 150)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(160, 13)
        Me.Label8.TabIndex = 2
        Me.Label8.Text = "Liste des posologies standards :"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(0, 1)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(154, 13)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "Commentaire sur la posologie :"
        '
        'txComment
        '
        Me.txComment.BackColor = System.Drawing.Color.LemonChiffon
        Me.txComment.Location = New System.Drawing.Point(3, 19)
        Me.txComment.Multiline = True
        Me.txComment.Name = "txComment"
        Me.txComment.Size = New System.Drawing.Size(437, 128)
        Me.txComment.TabIndex = 0
        '
        'btEt
        '
        Me.btEt.BackColor = System.Drawing.Color.Cornsilk
        Me.btEt.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btEt.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btEt.Location = New System.Drawing.Point(33, 534)
        Me.btEt.Name = "btEt"
        Me.btEt.Size = New System.Drawing.Size(40, 27)
        Me.btEt.TabIndex = 61
        Me.btEt.Text = "et"
        Me.btEt.UseVisualStyleBackColor = False
        '
        'ProduitPosologie
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(789, 622)
        Me.Controls.Add(Me.btEt)
        Me.Controls.Add(Me.TabPosologiesInfo)
        Me.Controls.Add(Me.PanelLibre)
        Me.Controls.Add(Me.txPosologie)
        Me.Controls.Add(Me.RadioPosoControl)
        Me.Controls.Add(Me.GroupDosage)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.RadioPosoLibre)
        Me.Controls.Add(Me.CheckDosage)
        Me.Controls.Add(Me.CbMention)
        Me.Controls.Add(Me.TabControlFrequence)
        Me.Controls.Add(Me.GroupPAnterieure)
        Me.Controls.Add(Me.LinkNomProduit)
        Me.Controls.Add(Me.txAlert)
        Me.Controls.Add(Me.PanelRepas)
        Me.Controls.Add(Me.Button21)
        Me.Controls.Add(Me.BValid)
        Me.Controls.Add(Me.BtNew)
        Me.Controls.Add(Me.BtSave)
        Me.Controls.Add(Me.CbPosologie)
        Me.Controls.Add(Me.BtDelete)
        Me.Controls.Add(Me.PanelDuree)
        Me.Controls.Add(Me.PanelQte)
        Me.Controls.Add(Me.LabelMention)
        Me.Controls.Add(Me.CheckALD)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "ProduitPosologie"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ProduitPosologie"
        Me.PanelQuand.ResumeLayout(False)
        Me.PanelDuree.ResumeLayout(False)
        CType(Me.NumericUpDownHeure, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelQte.ResumeLayout(False)
        CType(Me.Qte, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelRepas.ResumeLayout(False)
        CType(Me.RadPoids, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadTaille, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupPAnterieure.ResumeLayout(False)
        Me.GroupPAnterieure.PerformLayout()
        Me.TabControlFrequence.ResumeLayout(False)
        Me.TabPageHeure.ResumeLayout(False)
        Me.TabPageHeure.PerformLayout()
        Me.TabPageJour.ResumeLayout(False)
        Me.TabPageSemaine.ResumeLayout(False)
        Me.GroupDosage.ResumeLayout(False)
        Me.GroupDosage.PerformLayout()
        CType(Me.NumericUpDosage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelLibre.ResumeLayout(False)
        Me.PanelLibre.PerformLayout()
        CType(Me.NumericUpDosageLibre, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPosologiesInfo.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
