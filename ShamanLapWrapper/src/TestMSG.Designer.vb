<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TestMSG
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
      Me.Button1 = New System.Windows.Forms.Button
      Me.CbMSG = New System.Windows.Forms.ComboBox
      Me.txPathExe = New System.Windows.Forms.TextBox
      Me.Button2 = New System.Windows.Forms.Button
      Me.Button3 = New System.Windows.Forms.Button
      Me.SuspendLayout()
      '
      'Button1
      '
      Me.Button1.Location = New System.Drawing.Point(232, 12)
      Me.Button1.Name = "Button1"
      Me.Button1.Size = New System.Drawing.Size(108, 41)
      Me.Button1.TabIndex = 0
      Me.Button1.Text = "TestMSG"
      Me.Button1.UseVisualStyleBackColor = True
      '
      'CbMSG
      '
      Me.CbMSG.Font = New System.Drawing.Font("Tahoma", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.CbMSG.FormattingEnabled = True
      Me.CbMSG.Items.AddRange(New Object() {"0 OpenPatient", "1 ProfilPatho", "2 Prescription", "3 CloseBases", "4 End", "5 SetUSerCpt"})
      Me.CbMSG.Location = New System.Drawing.Point(12, 12)
      Me.CbMSG.Name = "CbMSG"
      Me.CbMSG.Size = New System.Drawing.Size(214, 41)
      Me.CbMSG.TabIndex = 1
      '
      'txPathExe
      '
      Me.txPathExe.Location = New System.Drawing.Point(12, 75)
      Me.txPathExe.Name = "txPathExe"
      Me.txPathExe.Size = New System.Drawing.Size(328, 21)
      Me.txPathExe.TabIndex = 2
      Me.txPathExe.Text = "E:\_JalneVel\Shaman\CyroVia.exe"
      '
      'Button2
      '
      Me.Button2.Location = New System.Drawing.Point(12, 102)
      Me.Button2.Name = "Button2"
      Me.Button2.Size = New System.Drawing.Size(108, 39)
      Me.Button2.TabIndex = 3
      Me.Button2.Text = "Run"
      Me.Button2.UseVisualStyleBackColor = True
      '
      'Button3
      '
      Me.Button3.Location = New System.Drawing.Point(126, 102)
      Me.Button3.Name = "Button3"
      Me.Button3.Size = New System.Drawing.Size(108, 39)
      Me.Button3.TabIndex = 4
      Me.Button3.Text = "Stop"
      Me.Button3.UseVisualStyleBackColor = True
      '
      'TestMSG
      '
      Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
      Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
      Me.ClientSize = New System.Drawing.Size(385, 184)
      Me.Controls.Add(Me.Button3)
      Me.Controls.Add(Me.Button2)
      Me.Controls.Add(Me.txPathExe)
      Me.Controls.Add(Me.CbMSG)
      Me.Controls.Add(Me.Button1)
      Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.Name = "TestMSG"
      Me.Text = "TestMsg"
      Me.ResumeLayout(False)
      Me.PerformLayout()

   End Sub
   Friend WithEvents Button1 As System.Windows.Forms.Button
   Friend WithEvents CbMSG As System.Windows.Forms.ComboBox
   Friend WithEvents txPathExe As System.Windows.Forms.TextBox
   Friend WithEvents Button2 As System.Windows.Forms.Button
   Friend WithEvents Button3 As System.Windows.Forms.Button

End Class
