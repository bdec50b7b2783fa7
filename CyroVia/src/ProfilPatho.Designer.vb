<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProfilPatho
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
        Me.PanelRecherche = New System.Windows.Forms.Panel()
        Me.LabelType = New System.Windows.Forms.Label()
        Me.CbType = New System.Windows.Forms.ComboBox()
        Me.txRecherche = New System.Windows.Forms.TextBox()
        Me.BtRechercher = New System.Windows.Forms.Button()
        Me.BtAjouter = New System.Windows.Forms.Button()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.DataGridRecherche = New System.Windows.Forms.DataGridView()
        Me.DataGridPatho = New System.Windows.Forms.DataGridView()
        Me.ColType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColLibelle = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColCode = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BtSupprimer = New System.Windows.Forms.Button()
        Me.GrillePatient = New System.Windows.Forms.PropertyGrid()
        Me.PanelCommande = New System.Windows.Forms.Panel()
        Me.BtFermer = New System.Windows.Forms.Button()
        Me.BtAnnuler = New System.Windows.Forms.Button()
        Me.PanelRecherche.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.DataGridRecherche, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridPatho, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelCommande.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelRecherche
        '
        Me.PanelRecherche.Controls.Add(Me.LabelType)
        Me.PanelRecherche.Controls.Add(Me.CbType)
        Me.PanelRecherche.Controls.Add(Me.txRecherche)
        Me.PanelRecherche.Controls.Add(Me.BtRechercher)
        Me.PanelRecherche.Controls.Add(Me.BtAjouter)
        Me.PanelRecherche.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelRecherche.Location = New System.Drawing.Point(0, 0)
        Me.PanelRecherche.Name = "PanelRecherche"
        Me.PanelRecherche.Size = New System.Drawing.Size(880, 36)
        Me.PanelRecherche.TabIndex = 0
        '
        'LabelType
        '
        Me.LabelType.AutoSize = True
        Me.LabelType.Location = New System.Drawing.Point(6, 11)
        Me.LabelType.Name = "LabelType"
        Me.LabelType.Size = New System.Drawing.Size(55, 13)
        Me.LabelType.TabIndex = 0
        Me.LabelType.Text = "Rubrique :"
        '
        'CbType
        '
        Me.CbType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CbType.Location = New System.Drawing.Point(67, 7)
        Me.CbType.Name = "CbType"
        Me.CbType.Size = New System.Drawing.Size(160, 21)
        Me.CbType.TabIndex = 1
        '
        'txRecherche
        '
        Me.txRecherche.Location = New System.Drawing.Point(233, 7)
        Me.txRecherche.Name = "txRecherche"
        Me.txRecherche.Size = New System.Drawing.Size(240, 21)
        Me.txRecherche.TabIndex = 2
        '
        'BtRechercher
        '
        Me.BtRechercher.Location = New System.Drawing.Point(479, 5)
        Me.BtRechercher.Name = "BtRechercher"
        Me.BtRechercher.Size = New System.Drawing.Size(90, 25)
        Me.BtRechercher.TabIndex = 3
        Me.BtRechercher.Text = "Rechercher"
        Me.BtRechercher.UseVisualStyleBackColor = True
        '
        'BtAjouter
        '
        Me.BtAjouter.Location = New System.Drawing.Point(575, 5)
        Me.BtAjouter.Name = "BtAjouter"
        Me.BtAjouter.Size = New System.Drawing.Size(90, 25)
        Me.BtAjouter.TabIndex = 4
        Me.BtAjouter.Text = "Ajouter >>"
        Me.BtAjouter.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 36)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.DataGridRecherche)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.DataGridPatho)
        Me.SplitContainer1.Panel2.Controls.Add(Me.BtSupprimer)
        Me.SplitContainer1.Size = New System.Drawing.Size(620, 478)
        Me.SplitContainer1.SplitterDistance = 300
        Me.SplitContainer1.TabIndex = 1
        '
        'DataGridRecherche
        '
        Me.DataGridRecherche.AllowUserToAddRows = False
        Me.DataGridRecherche.AllowUserToDeleteRows = False
        Me.DataGridRecherche.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridRecherche.BackgroundColor = System.Drawing.SystemColors.Window
        Me.DataGridRecherche.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridRecherche.Location = New System.Drawing.Point(0, 0)
        Me.DataGridRecherche.MultiSelect = False
        Me.DataGridRecherche.Name = "DataGridRecherche"
        Me.DataGridRecherche.ReadOnly = True
        Me.DataGridRecherche.RowHeadersVisible = False
        Me.DataGridRecherche.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridRecherche.Size = New System.Drawing.Size(300, 478)
        Me.DataGridRecherche.TabIndex = 0
        '
        'DataGridPatho
        '
        Me.DataGridPatho.AllowUserToAddRows = False
        Me.DataGridPatho.AllowUserToDeleteRows = False
        Me.DataGridPatho.AutoGenerateColumns = False
        Me.DataGridPatho.BackgroundColor = System.Drawing.SystemColors.Window
        Me.DataGridPatho.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColType, Me.ColLibelle, Me.ColCode})
        Me.DataGridPatho.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridPatho.Location = New System.Drawing.Point(0, 0)
        Me.DataGridPatho.MultiSelect = False
        Me.DataGridPatho.Name = "DataGridPatho"
        Me.DataGridPatho.ReadOnly = True
        Me.DataGridPatho.RowHeadersVisible = False
        Me.DataGridPatho.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridPatho.Size = New System.Drawing.Size(316, 453)
        Me.DataGridPatho.TabIndex = 0
        '
        'ColType
        '
        Me.ColType.DataPropertyName = "pathotype"
        Me.ColType.HeaderText = "Type"
        Me.ColType.Name = "ColType"
        Me.ColType.Width = 80
        '
        'ColLibelle
        '
        Me.ColLibelle.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.ColLibelle.DataPropertyName = "libelle"
        Me.ColLibelle.HeaderText = "Profil du patient"
        Me.ColLibelle.Name = "ColLibelle"
        '
        'ColCode
        '
        Me.ColCode.DataPropertyName = "code"
        Me.ColCode.HeaderText = "Code"
        Me.ColCode.Name = "ColCode"
        Me.ColCode.Width = 70
        '
        'BtSupprimer
        '
        Me.BtSupprimer.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BtSupprimer.Location = New System.Drawing.Point(0, 453)
        Me.BtSupprimer.Name = "BtSupprimer"
        Me.BtSupprimer.Size = New System.Drawing.Size(316, 25)
        Me.BtSupprimer.TabIndex = 1
        Me.BtSupprimer.Text = "Supprimer la ligne sélectionnée"
        Me.BtSupprimer.UseVisualStyleBackColor = True
        '
        'GrillePatient
        '
        Me.GrillePatient.Dock = System.Windows.Forms.DockStyle.Right
        Me.GrillePatient.HelpVisible = False
        Me.GrillePatient.Location = New System.Drawing.Point(620, 36)
        Me.GrillePatient.Name = "GrillePatient"
        Me.GrillePatient.Size = New System.Drawing.Size(260, 478)
        Me.GrillePatient.TabIndex = 2
        Me.GrillePatient.ToolbarVisible = False
        '
        'PanelCommande
        '
        Me.PanelCommande.Controls.Add(Me.BtFermer)
        Me.PanelCommande.Controls.Add(Me.BtAnnuler)
        Me.PanelCommande.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelCommande.Location = New System.Drawing.Point(0, 514)
        Me.PanelCommande.Name = "PanelCommande"
        Me.PanelCommande.Size = New System.Drawing.Size(880, 48)
        Me.PanelCommande.TabIndex = 3
        '
        'BtFermer
        '
        Me.BtFermer.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.BtFermer.Location = New System.Drawing.Point(588, 6)
        Me.BtFermer.Name = "BtFermer"
        Me.BtFermer.Size = New System.Drawing.Size(185, 36)
        Me.BtFermer.TabIndex = 0
        Me.BtFermer.Text = "Enregistrer et fermer"
        Me.BtFermer.UseVisualStyleBackColor = True
        '
        'BtAnnuler
        '
        Me.BtAnnuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtAnnuler.Location = New System.Drawing.Point(781, 6)
        Me.BtAnnuler.Name = "BtAnnuler"
        Me.BtAnnuler.Size = New System.Drawing.Size(94, 36)
        Me.BtAnnuler.TabIndex = 1
        Me.BtAnnuler.Text = "&Annuler"
        Me.BtAnnuler.UseVisualStyleBackColor = True
        '
        'ProfilPatho
        '
        Me.AcceptButton = Me.BtRechercher
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(880, 562)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.GrillePatient)
        Me.Controls.Add(Me.PanelCommande)
        Me.Controls.Add(Me.PanelRecherche)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "ProfilPatho"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Profil thérapeutique du patient"
        Me.PanelRecherche.ResumeLayout(False)
        Me.PanelRecherche.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.DataGridRecherche, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridPatho, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelCommande.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelRecherche As System.Windows.Forms.Panel
    Friend WithEvents LabelType As System.Windows.Forms.Label
    Friend WithEvents CbType As System.Windows.Forms.ComboBox
    Friend WithEvents txRecherche As System.Windows.Forms.TextBox
    Friend WithEvents BtRechercher As System.Windows.Forms.Button
    Friend WithEvents BtAjouter As System.Windows.Forms.Button
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents DataGridRecherche As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridPatho As System.Windows.Forms.DataGridView
    Friend WithEvents ColType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColLibelle As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColCode As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BtSupprimer As System.Windows.Forms.Button
    Friend WithEvents GrillePatient As System.Windows.Forms.PropertyGrid
    Friend WithEvents PanelCommande As System.Windows.Forms.Panel
    Friend WithEvents BtFermer As System.Windows.Forms.Button
    Friend WithEvents BtAnnuler As System.Windows.Forms.Button
End Class
