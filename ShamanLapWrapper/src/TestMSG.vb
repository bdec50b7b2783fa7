' Test form that sends each LAPWrapper request chosen in a combo box and starts or closes the
' external process with buttons.
Option Explicit On


Public Class TestMSG

 Private test As New LAPWrapper()

 Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
      If CbMSG.SelectedItem Is Nothing Then
         MsgBox("Il faut sélectionner un message !", MsgBoxStyle.Information, "Information")
         CbMSG.Select()
      Else

         ' The combo index picks the request, from 0 for a patient to 5 for posology, and each
         ' request passes fixed sample arguments.
         Select Case CbMSG.SelectedIndex
            Case 0
               Beep()
               test.OpenPatient(1, "991004219", 1, 0, "c:\Program files\Shaman\ordonnance.mdb", "c:\program files\shaman\patients.mdb")
            Case 1
               Beep()
               test.ProfilTherapeutique()
            Case 2
               Beep()
               test.InterfacePrescription("c:\Program files\Shaman\Examens.mdb", "Médicaments", 1)
            Case 3
               Beep()
               test.CloseBases()
            Case 4
               Beep()
               test.CloseJob()
            Case 5
               Beep()
               test.SetPosoUsercpt(0)
         End Select
      End If
   End Sub

  Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
      ' The result is unused, and if a CYROVIA process is already running, nothing starts even
      ' when txPathExe names another file.
      Dim r As Boolean = test.IDE_Start("CYROVIA", txPathExe.Text, "VIDAL")
   End Sub

   Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

      test.IDE_Stop()
   End Sub
End Class
