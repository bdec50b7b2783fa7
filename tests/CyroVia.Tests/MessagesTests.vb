''' <summary>
''' The wrapper of ShamanLapWrapper driving a real "CyroVia.exe VIDAL" started from out/: the wrapper writes CYROVIA.txt and
''' posts the command, CyroVia answers in CYROVIA.OUT (both beside the two programs, in out/).
''' </summary>
Public Class MessagesTests

   Private ReadOnly Wrapper As New ShamanLapWrapper.LAPWrapper()
   Private ReadOnly Reponse As String = Path.Combine(Sortie(), "CYROVIA.OUT")

   ''' <summary>
   ''' Starts CyroVia as the host does (InitVidal), waits for its READY and runs the commands; TestMSG's "Stop"
   ''' (IDE_Stop) then ends it if it still runs (under Mono, CloseMainWindow terminates the process).
   ''' </summary>
   Private Sub AvecCyroVia(ByVal Commandes As Action(Of Process))
      File.Delete(Reponse)
      Wrapper.InitVidal()
      Dim p As Process = GetType(ShamanLapWrapper.LAPWrapper).GetField("IDEProcess", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Wrapper)
      Try
         Assert.True(Pret(), "no READY at start")
         Commandes(p)
      Finally
         Wrapper.IDE_Stop()
         p.WaitForExit(10000)
      End Try
   End Sub

   ''' <summary>True once CYROVIA.OUT holds the answer (within 30 s); the file is then removed for the next one.</summary>
   Private Function Pret(Optional ByVal Attendu As String = "READY") As Boolean
      Dim Fin As Date = Now.AddSeconds(30)
      Do
         Try
            If File.ReadAllText(Reponse) = Attendu Then
               File.Delete(Reponse)
               Return True
            End If
         Catch ex As IOException
         End Try
         Threading.Thread.Sleep(10)
      Loop While Now < Fin
      Return False
   End Function

   <Fact>
   Sub OpenPatientPuisCloseBases_RepondentReady()
      AvecCyroVia(Sub(p)
                     Wrapper.OpenPatient(1, "991004219", 1, 0, "c:\Program files\Shaman\ordonnance.mdb", "c:\program files\shaman\patients.mdb")
                     Assert.True(Pret(), "OpenPatient")
                     Wrapper.CloseBases()
                     Assert.True(Pret(), "CloseBases")
                  End Sub)
   End Sub

   <Fact>
   Sub SetPosoUsercpt_RepondReady()
      AvecCyroVia(Sub(p)
                     Wrapper.SetPosoUsercpt(2)
                     Assert.True(Pret())
                  End Sub)
   End Sub

   ''' <summary>
   ''' Prescription: under Mono the screen's type does not load (WPF views); CyroVia still answers the model, the
   ''' chronic flag and the recall, in both answer files, and keeps running.
   ''' </summary>
   <Fact>
   Sub Prescription_SansEcran_RepondModeleChroniqueRappel()
      AvecCyroVia(Sub(p)
                     File.Delete(Path.Combine(Sortie(), "CYROVIARET.OUT"))
                     Wrapper.InterfacePrescription("c:\Program files\Shaman\Examens.mdb", "Médicaments", 3)
                     Assert.True(Pret("3;;0;"))
                     Assert.Equal("3;;0;", File.ReadAllText(Path.Combine(Sortie(), "CYROVIARET.OUT")))
                     Wrapper.CloseBases()
                     Assert.True(Pret())
                  End Sub)
   End Sub

   ''' <summary>
   ''' End answers READY and ends CyroVia; a command posted after that finds no window and is skipped, and "Stop"
   ''' on the ended process raises no error.
   ''' </summary>
   <Fact>
   Sub End_RepondReadyEtTermineCyroVia_LaCommandeSuivanteEstIgnoree()
      AvecCyroVia(Sub(p)
                     Wrapper.CloseJob()
                     Assert.True(Pret())
                     Assert.True(p.WaitForExit(10000))
                     Wrapper.CloseBases()
                  End Sub)
   End Sub

End Class
