<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmNbJour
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
        Me.NumericUpDownJ = New System.Windows.Forms.NumericUpDown()
        Me.BValid = New System.Windows.Forms.Button()
        Me.BtFermer = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        CType(Me.NumericUpDownJ, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'NumericUpDownJ
        '
        Me.NumericUpDownJ.Font = New System.Drawing.Font("Tahoma", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NumericUpDownJ.Location = New System.Drawing.Point(119, 41)
        Me.NumericUpDownJ.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.NumericUpDownJ.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.NumericUpDownJ.Name = "NumericUpDownJ"
        Me.NumericUpDownJ.Size = New System.Drawing.Size(112, 43)
        Me.NumericUpDownJ.TabIndex = 14
        Me.NumericUpDownJ.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericUpDownJ.Value = New Decimal(New Integer() {16, 0, 0, 0})
        '
        'BValid
        '
        Me.BValid.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.BValid.Location = New System.Drawing.Point(12, 90)
        Me.BValid.Name = "BValid"
        Me.BValid.Size = New System.Drawing.Size(119, 36)
        Me.BValid.TabIndex = 48
        Me.BValid.Text = "Valider"
        Me.BValid.UseVisualStyleBackColor = True
        '
        'BtFermer
        '
        Me.BtFermer.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtFermer.Location = New System.Drawing.Point(137, 90)
        Me.BtFermer.Name = "BtFermer"
        Me.BtFermer.Size = New System.Drawing.Size(94, 36)
        Me.BtFermer.TabIndex = 47
        Me.BtFermer.Text = "&Annuler"
        Me.BtFermer.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(7, 51)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(108, 25)
        Me.Label1.TabIndex = 49
        Me.Label1.Text = "Nb Jours :"
        '
        'FrmNbJour
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(240, 154)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.BValid)
        Me.Controls.Add(Me.BtFermer)
        Me.Controls.Add(Me.NumericUpDownJ)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmNbJour"
        Me.Text = "Précisez le nb de jours :"
        CType(Me.NumericUpDownJ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents NumericUpDownJ As System.Windows.Forms.NumericUpDown
    Friend WithEvents BValid As System.Windows.Forms.Button
    Friend WithEvents BtFermer As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
