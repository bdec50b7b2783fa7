<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmTrtType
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CbIndication = New System.Windows.Forms.ComboBox()
        Me.PanelCommande = New System.Windows.Forms.Panel()
        Me.BValid = New System.Windows.Forms.Button()
        Me.BtFermer = New System.Windows.Forms.Button()
        Me.PanelCommande.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(0, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(300, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Nom du Traitement Type (nouveau ou existant à remplacer) :"
        '
        'CbIndication
        '
        Me.CbIndication.FormattingEnabled = True
        Me.CbIndication.Location = New System.Drawing.Point(3, 25)
        Me.CbIndication.Name = "CbIndication"
        Me.CbIndication.Size = New System.Drawing.Size(389, 21)
        Me.CbIndication.TabIndex = 1
        '
        'PanelCommande
        '
        Me.PanelCommande.Controls.Add(Me.BValid)
        Me.PanelCommande.Controls.Add(Me.BtFermer)
        Me.PanelCommande.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelCommande.Location = New System.Drawing.Point(0, 56)
        Me.PanelCommande.Name = "PanelCommande"
        Me.PanelCommande.Size = New System.Drawing.Size(396, 48)
        Me.PanelCommande.TabIndex = 2
        '
        'BValid
        '
        Me.BValid.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.BValid.Location = New System.Drawing.Point(104, 4)
        Me.BValid.Name = "BValid"
        Me.BValid.Size = New System.Drawing.Size(185, 36)
        Me.BValid.TabIndex = 0
        Me.BValid.Text = "Valider"
        Me.BValid.UseVisualStyleBackColor = True
        '
        'BtFermer
        '
        Me.BtFermer.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtFermer.Location = New System.Drawing.Point(297, 4)
        Me.BtFermer.Name = "BtFermer"
        Me.BtFermer.Size = New System.Drawing.Size(94, 36)
        Me.BtFermer.TabIndex = 1
        Me.BtFermer.Text = "&Annuler"
        Me.BtFermer.UseVisualStyleBackColor = True
        '
        'FrmTrtType
        '
        Me.AcceptButton = Me.BValid
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtFermer
        Me.ClientSize = New System.Drawing.Size(396, 104)
        Me.ControlBox = False
        Me.Controls.Add(Me.CbIndication)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PanelCommande)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "FrmTrtType"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Définir comme Traitement Type"
        Me.PanelCommande.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CbIndication As System.Windows.Forms.ComboBox
    Friend WithEvents PanelCommande As System.Windows.Forms.Panel
    Friend WithEvents BValid As System.Windows.Forms.Button
    Friend WithEvents BtFermer As System.Windows.Forms.Button
End Class
