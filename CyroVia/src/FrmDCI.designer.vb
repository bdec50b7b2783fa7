<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDCI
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmDCI))
        Me.DataGridEnCours = New System.Windows.Forms.DataGridView()
        Me.DCI = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Med = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.POSO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BValid = New System.Windows.Forms.Button()
        Me.BtFermer = New System.Windows.Forms.Button()
        Me.CheckDCINomCommercial = New System.Windows.Forms.CheckBox()
        Me.CheckDCIDef = New System.Windows.Forms.CheckBox()
        CType(Me.DataGridEnCours, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGridEnCours
        '
        Me.DataGridEnCours.AllowUserToAddRows = False
        Me.DataGridEnCours.AllowUserToDeleteRows = False
        Me.DataGridEnCours.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Sunken]
        Me.DataGridEnCours.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridEnCours.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DCI, Me.Med, Me.POSO})
        Me.DataGridEnCours.Dock = System.Windows.Forms.DockStyle.Top
        Me.DataGridEnCours.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridEnCours.Location = New System.Drawing.Point(0, 0)
        Me.DataGridEnCours.MultiSelect = False
        Me.DataGridEnCours.Name = "DataGridEnCours"
        Me.DataGridEnCours.RowTemplate.DefaultCellStyle.BackColor = System.Drawing.Color.Linen
        Me.DataGridEnCours.RowTemplate.DefaultCellStyle.ForeColor = System.Drawing.Color.Black
        Me.DataGridEnCours.RowTemplate.DefaultCellStyle.SelectionBackColor = System.Drawing.Color.DarkSlateGray
        Me.DataGridEnCours.RowTemplate.DefaultCellStyle.SelectionForeColor = System.Drawing.Color.Yellow
        Me.DataGridEnCours.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.DataGridEnCours.Size = New System.Drawing.Size(964, 204)
        Me.DataGridEnCours.TabIndex = 9
        '
        'DCI
        '
        Me.DCI.HeaderText = "DCI"
        Me.DCI.Name = "DCI"
        Me.DCI.Width = 60
        '
        'Med
        '
        Me.Med.HeaderText = "Produit"
        Me.Med.Name = "Med"
        Me.Med.ReadOnly = True
        Me.Med.Width = 400
        '
        'POSO
        '
        Me.POSO.HeaderText = "Posologie"
        Me.POSO.Name = "POSO"
        Me.POSO.ReadOnly = True
        Me.POSO.Width = 450
        '
        'BValid
        '
        Me.BValid.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.BValid.Location = New System.Drawing.Point(675, 214)
        Me.BValid.Name = "BValid"
        Me.BValid.Size = New System.Drawing.Size(185, 36)
        Me.BValid.TabIndex = 48
        Me.BValid.Text = "Valider"
        Me.BValid.UseVisualStyleBackColor = True
        '
        'BtFermer
        '
        Me.BtFermer.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtFermer.Location = New System.Drawing.Point(868, 214)
        Me.BtFermer.Name = "BtFermer"
        Me.BtFermer.Size = New System.Drawing.Size(94, 36)
        Me.BtFermer.TabIndex = 47
        Me.BtFermer.Text = "&Annuler"
        Me.BtFermer.UseVisualStyleBackColor = True
        '
        'CheckDCINomCommercial
        '
        Me.CheckDCINomCommercial.AutoSize = True
        Me.CheckDCINomCommercial.Checked = My.MySettings.Default.DCIPlusNomCommercial
        Me.CheckDCINomCommercial.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckDCINomCommercial.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "DCIPlusNomCommercial", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.CheckDCINomCommercial.Location = New System.Drawing.Point(12, 210)
        Me.CheckDCINomCommercial.Name = "CheckDCINomCommercial"
        Me.CheckDCINomCommercial.Size = New System.Drawing.Size(213, 17)
        Me.CheckDCINomCommercial.TabIndex = 49
        Me.CheckDCINomCommercial.Text = "Ajouter le nom commercial après la DCI"
        Me.CheckDCINomCommercial.UseVisualStyleBackColor = True
        '
        'CheckDCIDef
        '
        Me.CheckDCIDef.AutoSize = True
        Me.CheckDCIDef.Checked = My.MySettings.Default.DCIParDefaut
        Me.CheckDCIDef.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "DCIParDefaut", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.CheckDCIDef.Location = New System.Drawing.Point(12, 233)
        Me.CheckDCIDef.Name = "CheckDCIDef"
        Me.CheckDCIDef.Size = New System.Drawing.Size(436, 17)
        Me.CheckDCIDef.TabIndex = 50
        Me.CheckDCIDef.Text = "Prescription en DCI par défaut (si la case est cochée cet écran ne sera plus prése" & _
            "nté)"
        Me.CheckDCIDef.UseVisualStyleBackColor = True
        '
        'FrmDCI
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(964, 262)
        Me.Controls.Add(Me.CheckDCIDef)
        Me.Controls.Add(Me.CheckDCINomCommercial)
        Me.Controls.Add(Me.BValid)
        Me.Controls.Add(Me.BtFermer)
        Me.Controls.Add(Me.DataGridEnCours)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmDCI"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Synthèse de la prescription DCI"
        CType(Me.DataGridEnCours, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DataGridEnCours As System.Windows.Forms.DataGridView
    Friend WithEvents BValid As System.Windows.Forms.Button
    Friend WithEvents BtFermer As System.Windows.Forms.Button
    Friend WithEvents CheckDCINomCommercial As System.Windows.Forms.CheckBox
    Friend WithEvents DCI As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Med As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents POSO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CheckDCIDef As System.Windows.Forms.CheckBox
End Class
