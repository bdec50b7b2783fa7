''' <summary>
''' Nom du Traitement Type : CbIndication propose les Traitements Types existants (Liste_TrtType)
''' ou reçoit un nom nouveau. L'appelant lit CbIndication.Text quand le dialogue rend OK.
''' </summary>
Public Class FrmTrtType

    ''' <summary>
    ''' Sans nom, le dialogue reste ouvert.
    ''' </summary>
    Private Sub BValid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BValid.Click
        If Trim(CbIndication.Text) = "" Then
            MsgBox("Saisir le nom du Traitement Type !", MsgBoxStyle.Exclamation, "Traitement Type")
            Me.DialogResult = Windows.Forms.DialogResult.None
        End If
    End Sub
End Class
