<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ArretProduit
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
        Me.PanelCommande = New System.Windows.Forms.Panel()
        Me.BValid = New System.Windows.Forms.Button()
        Me.BtFermer = New System.Windows.Forms.Button()
        Me.RadCalendar1 = New Telerik.WinControls.UI.RadCalendar()
        Me.PanelCommande.SuspendLayout()
        CType(Me.RadCalendar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelCommande
        '
        Me.PanelCommande.Controls.Add(Me.BValid)
        Me.PanelCommande.Controls.Add(Me.BtFermer)
        Me.PanelCommande.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelCommande.Location = New System.Drawing.Point(0, 254)
        Me.PanelCommande.Name = "PanelCommande"
        Me.PanelCommande.Size = New System.Drawing.Size(278, 48)
        Me.PanelCommande.TabIndex = 47
        '
        'BValid
        '
        Me.BValid.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.BValid.Location = New System.Drawing.Point(12, 3)
        Me.BValid.Name = "BValid"
        Me.BValid.Size = New System.Drawing.Size(153, 36)
        Me.BValid.TabIndex = 28
        Me.BValid.Text = "Valider"
        Me.BValid.UseVisualStyleBackColor = True
        '
        'BtFermer
        '
        Me.BtFermer.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtFermer.Location = New System.Drawing.Point(175, 3)
        Me.BtFermer.Name = "BtFermer"
        Me.BtFermer.Size = New System.Drawing.Size(94, 36)
        Me.BtFermer.TabIndex = 2
        Me.BtFermer.Text = "&Annuler"
        Me.BtFermer.UseVisualStyleBackColor = True
        '
        'RadCalendar1
        '
        Me.RadCalendar1.CellAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.RadCalendar1.CellMargin = New System.Windows.Forms.Padding(0)
        Me.RadCalendar1.CellPadding = New System.Windows.Forms.Padding(0)
        Me.RadCalendar1.HeaderHeight = 17
        Me.RadCalendar1.HeaderWidth = 17
        Me.RadCalendar1.Location = New System.Drawing.Point(12, 12)
        Me.RadCalendar1.Name = "RadCalendar1"
        Me.RadCalendar1.RangeMaxDate = New Date(2099, 12, 30, 0, 0, 0, 0)
        Me.RadCalendar1.SelectedDates.AddRange(New Date() {New Date(1900, 1, 10, 0, 0, 0, 0)})
        Me.RadCalendar1.Size = New System.Drawing.Size(257, 227)
        Me.RadCalendar1.TabIndex = 49
        Me.RadCalendar1.Text = "RadCalendar1"
        CType(Me.RadCalendar1, Telerik.WinControls.RadControl).ThemeName = "Office2010Blue"
        '
        'ArretProduit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(278, 302)
        Me.ControlBox = False
        Me.Controls.Add(Me.RadCalendar1)
        Me.Controls.Add(Me.PanelCommande)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "ArretProduit"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Arrêt du traitement"
        Me.PanelCommande.ResumeLayout(False)
        CType(Me.RadCalendar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents PanelCommande As System.Windows.Forms.Panel
    Friend WithEvents BValid As System.Windows.Forms.Button
    Friend WithEvents BtFermer As System.Windows.Forms.Button
    Friend WithEvents RadCalendar1 As Telerik.WinControls.UI.RadCalendar
End Class
