<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmComposition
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
        Me.ElementComposition = New System.Windows.Forms.Integration.ElementHost()
        Me.CompositionView1 = New CyroVia.CompositionView()
        Me.SuspendLayout()
        '
        'ElementComposition
        '
        Me.ElementComposition.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ElementComposition.Location = New System.Drawing.Point(0, 0)
        Me.ElementComposition.Name = "ElementComposition"
        Me.ElementComposition.Size = New System.Drawing.Size(490, 201)
        Me.ElementComposition.TabIndex = 0
        Me.ElementComposition.Text = "ElementHost1"
        Me.ElementComposition.Child = Me.CompositionView1
        '
        'FrmComposition
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(490, 201)
        Me.Controls.Add(Me.ElementComposition)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "FrmComposition"
        Me.Text = "Composition"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ElementComposition As System.Windows.Forms.Integration.ElementHost
    Friend CompositionView1 As CyroVia.CompositionView
End Class
