' Exposes a COM class that drives a separate executable, finding or starting its process. For each
' request it overwrites CYROVIA.txt next to this assembly with the parameters as
' semicolon-separated text. It then posts a window message whose lParam is the request code: 0
' patient, 1 profile, 2 prescription, 3 close bases, 4 close job, 5 posology.
Imports VB = Microsoft.VisualBasic
Imports ShamanLapWrapper.clsWindowMessaging
Imports System
Imports System.Text
Imports System.IO
Imports System.Diagnostics

<ComClass(LAPWrapper.ClassId, LAPWrapper.InterfaceID, LAPWrapper.EventId)> _
Public Class LAPWrapper

    ''' <summary>
    ''' These GUIDs are the COM identities of the class, its interface and its events; changing one
    ''' breaks clients registered against the old value.
    ''' </summary>
    Public Const ClassId As String = "e7609dfe-9197-43fc-a0e7-c42c9c83718b"
    Public Const InterfaceID As String = "37ef2983-5a60-44d7-94e1-b4cc97fc8739"
    Public Const EventId As String = "fa6cc9dd-2010-4d14-b926-b3ccee1e130b"
   ' DECLARATION OF THE MESSAGING OBJECT
    Private msgme As New clsWindowMessaging
    Private IDEProcess As Process
    ''' <summary>
    ''' Stays 0 until IDE_Start launches a new process, then becomes -1; finding a running process
    ''' leaves it unchanged.
    ''' </summary>
    Private LapLoad As Integer = 0
   ReadOnly Property IsLapLoaded() As Object
      Get
         Return LapLoad
      End Get
   End Property
   Public Sub SendMsgToLap(ByVal api As Integer)
      msgme.SendMessageToVBNET(api)
   End Sub
   Function CheminLocal() As String
      Return (Directory.GetParent(GetType(clsWindowMessaging).Assembly.Location).FullName)
   End Function


   ''' <summary>
   ''' The match is a case-insensitive prefix, so "CYROVIA" matches "CyroVia". The first match is
   ''' reused, returning True; otherwise CheminComplet starts with Mode as its arguments and False
   ''' is returned.
   ''' </summary>
   Function IDE_Start(ByVal name As String, ByVal CheminComplet As String, ByVal Mode As String) As Boolean

      Dim zep As Process
      For Each zep In Process.GetProcesses
         If zep.ProcessName.ToLower.StartsWith(name.ToLower) Then
            IDEProcess = zep
            Return True
         End If
      Next zep

      IDEProcess = Process.Start(CheminComplet, Mode)
      LapLoad = -1
      Return False

   End Function


   Public Sub IDE_Stop()
      If (IDEProcess) Is Nothing OrElse IDEProcess.HasExited Then Return
      ' This only asks the main window to close, so the process may keep running.
      IDEProcess.CloseMainWindow()
   End Sub

   Public Sub CloseBases()
      msgme.SendMessageToVBNET(3)
   End Sub
   Public Sub SetBaseHAS(ByVal Mode As Integer)

   End Sub
   Public Sub OpenPatient(ByVal ANumpa As Long, ByVal IdNat As String, ByVal UserBanque As Integer, ByVal IsSQL As Integer, _
                      ByVal DossDborOdbcName As String, ByVal OrdoDbName As String)


      Dim AsciiEncoding As Encoding = System.Text.Encoding.GetEncoding(1252)
      Using streamWriter As New StreamWriter(CheminLocal() & "\CYROVIA.txt", False, AsciiEncoding)
         ' Semicolons separate the fields, so any inside the name become '#': "a;b" is written
         ' "a#b".
         Dim strDossDborOdbcName As String = Replace(DossDborOdbcName, ";", "#")
         ' With 1, "991004219", 1, 0 the text starts "1;991004219;1;0;", and every field, the last
         ' included, ends with ';'.
         Dim _string As String = _
            ANumpa.ToString & ";" & IdNat & ";" & UserBanque.ToString & ";" & IsSQL.ToString & _
            ";" & strDossDborOdbcName & ";" & _
            OrdoDbName & ";"
         streamWriter.Write(_string)

      End Using
      ' The message is posted after the Using block has closed the file, so its content is already
      ' written.
      msgme.SendMessageToVBNET(0)
   End Sub

   Public Sub InitVidal()
      Me.IDE_Start("CYROVIA", Path.Combine(Me.CheminLocal, "CyroVia.exe"), "VIDAL")
   End Sub

   Public Sub CloseJob()
      msgme.SendMessageToVBNET(4)
   End Sub

   Public Sub InitBCB()
      Me.IDE_Start("CYROVIA", Path.Combine(Me.CheminLocal, "CyroVia.exe"), "BCB")
   End Sub

   Public Sub SetPosoUsercpt(ByVal IdCPT As Integer)
      Dim AsciiEncoding As Encoding = System.Text.Encoding.GetEncoding(1252)
      Using streamWriter As New StreamWriter(CheminLocal() & "\CYROVIA.txt", False, AsciiEncoding)
         Dim _string As String = _
            IdCPT.ToString
         streamWriter.Write(_string)
      End Using

      msgme.SendMessageToVBNET(5)
   End Sub

   Public Sub ProfilTherapeutique()
      msgme.SendMessageToVBNET(1)

   End Sub



   Public Function InterfacePrescription(ByVal _ExamDbName As String, ByVal _CurClasseur As String, ByVal _CurModele As Integer) As String

      Dim AsciiEncoding As Encoding = System.Text.Encoding.GetEncoding(1252)
      Using streamWriter As New StreamWriter(CheminLocal() & "\CYROVIA.txt", False, AsciiEncoding)
         Dim _string As String = _
            _ExamDbName & ";" & _CurClasseur & ";" & _CurModele.ToString & ";"
         streamWriter.Write(_string)
      End Using

      msgme.SendMessageToVBNET(2)
      ' PostMessage does not wait for a reply, so the result is always empty.
      Return String.Empty
   End Function


End Class
