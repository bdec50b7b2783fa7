<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSMR_ASMR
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
        Me.DataGridInfo = New System.Windows.Forms.DataGridView()
        CType(Me.DataGridInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGridInfo
        '
        Me.DataGridInfo.AllowUserToAddRows = False
        Me.DataGridInfo.AllowUserToDeleteRows = False
        Me.DataGridInfo.BackgroundColor = System.Drawing.SystemColors.Window
        Me.DataGridInfo.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridInfo.Location = New System.Drawing.Point(0, 0)
        Me.DataGridInfo.Name = "DataGridInfo"
        Me.DataGridInfo.ReadOnly = True
        Me.DataGridInfo.RowHeadersVisible = False
        Me.DataGridInfo.Size = New System.Drawing.Size(900, 400)
        Me.DataGridInfo.TabIndex = 0
        '
        'FrmSMR_ASMR
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(900, 400)
        Me.Controls.Add(Me.DataGridInfo)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "FrmSMR_ASMR"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "SMR / ASMR"
        CType(Me.DataGridInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DataGridInfo As System.Windows.Forms.DataGridView
End Class
