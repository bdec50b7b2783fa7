''' <summary>
''' The wrapper as the host program drives it, with no CyroVia window to receive its messages.
''' </summary>
Public Class LAPWrapperTests

   <Fact>
   Public Sub OpenPatientWritesTheRequestFileAndSkipsThePostWithoutReceiver()
      Dim wrapper As New ShamanLapWrapper.LAPWrapper()
      wrapper.OpenPatient(1, "991004219", 1, 0, "DSN=Shaman;UID=sa", "c:\y.mdb")
      Dim request As String = File.ReadAllText(Path.Combine(wrapper.CheminLocal(), "CYROVIA.txt"))
      Assert.Equal("1;991004219;1;0;DSN=Shaman#UID=sa;c:\y.mdb;", request)
   End Sub

End Class
