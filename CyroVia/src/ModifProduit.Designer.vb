<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ModifProduit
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
        Me.LinkNomProduit = New System.Windows.Forms.LinkLabel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CbIndication = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.PanelCommande = New System.Windows.Forms.Panel()
        Me.BValid = New System.Windows.Forms.Button()
        Me.BtFermer = New System.Windows.Forms.Button()
        Me.DT1 = New System.Windows.Forms.DateTimePicker()
        Me.CheckIndicationTotal = New System.Windows.Forms.CheckBox()
        Me.PanelCommande.SuspendLayout()
        Me.SuspendLayout()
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
        Me.LinkNomProduit.TabIndex = 42
        Me.LinkNomProduit.TabStop = True
        Me.LinkNomProduit.Text = "..."
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(0, 29)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(95, 13)
        Me.Label1.TabIndex = 43
        Me.Label1.Text = "Motif / Indication :"
        '
        'CbIndication
        '
        Me.CbIndication.FormattingEnabled = True
        Me.CbIndication.Location = New System.Drawing.Point(3, 45)
        Me.CbIndication.Name = "CbIndication"
        Me.CbIndication.Size = New System.Drawing.Size(389, 21)
        Me.CbIndication.TabIndex = 44
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(395, 29)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 13)
        Me.Label2.TabIndex = 45
        Me.Label2.Text = "Fin de traitement :"
        '
        'PanelCommande
        '
        Me.PanelCommande.Controls.Add(Me.BValid)
        Me.PanelCommande.Controls.Add(Me.BtFermer)
        Me.PanelCommande.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelCommande.Location = New System.Drawing.Point(0, 102)
        Me.PanelCommande.Name = "PanelCommande"
        Me.PanelCommande.Size = New System.Drawing.Size(499, 48)
        Me.PanelCommande.TabIndex = 46
        '
        'BValid
        '
        Me.BValid.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.BValid.Location = New System.Drawing.Point(207, 4)
        Me.BValid.Name = "BValid"
        Me.BValid.Size = New System.Drawing.Size(185, 36)
        Me.BValid.TabIndex = 28
        Me.BValid.Text = "Valider"
        Me.BValid.UseVisualStyleBackColor = True
        '
        'BtFermer
        '
        Me.BtFermer.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtFermer.Location = New System.Drawing.Point(400, 4)
        Me.BtFermer.Name = "BtFermer"
        Me.BtFermer.Size = New System.Drawing.Size(94, 36)
        Me.BtFermer.TabIndex = 2
        Me.BtFermer.Text = "&Annuler"
        Me.BtFermer.UseVisualStyleBackColor = True
        '
        'DT1
        '
        Me.DT1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DT1.Location = New System.Drawing.Point(398, 44)
        Me.DT1.Name = "DT1"
        Me.DT1.Size = New System.Drawing.Size(96, 21)
        Me.DT1.TabIndex = 47
        '
        'CheckIndicationTotal
        '
        Me.CheckIndicationTotal.AutoSize = True
        Me.CheckIndicationTotal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckIndicationTotal.ForeColor = System.Drawing.Color.RoyalBlue
        Me.CheckIndicationTotal.Location = New System.Drawing.Point(3, 79)
        Me.CheckIndicationTotal.Name = "CheckIndicationTotal"
        Me.CheckIndicationTotal.Size = New System.Drawing.Size(401, 17)
        Me.CheckIndicationTotal.TabIndex = 48
        Me.CheckIndicationTotal.Text = "Associer cette Indication à la totalité des produits de l'ordonnance"
        Me.CheckIndicationTotal.UseVisualStyleBackColor = True
        '
        'ModifProduit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(499, 150)
        Me.ControlBox = False
        Me.Controls.Add(Me.CheckIndicationTotal)
        Me.Controls.Add(Me.DT1)
        Me.Controls.Add(Me.PanelCommande)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.CbIndication)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LinkNomProduit)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "ModifProduit"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ModifProduit"
        Me.PanelCommande.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LinkNomProduit As System.Windows.Forms.LinkLabel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CbIndication As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents PanelCommande As System.Windows.Forms.Panel
    Friend WithEvents BtFermer As System.Windows.Forms.Button
    Friend WithEvents BValid As System.Windows.Forms.Button
    Friend WithEvents DT1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents CheckIndicationTotal As System.Windows.Forms.CheckBox
End Class
