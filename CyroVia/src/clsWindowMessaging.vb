''' <summary>
''' Runs a hidden window that exchanges registered Windows messages with two other processes, each
''' found by its window title. When the id registered from MSG_VB6_TO_VBNET arrives, WndProc takes a
''' command number from LParam, reads any arguments from the first line of CYROVIA.TXT in the
''' startup folder, calls the matching Test method and writes a reply to CYROVIA.OUT. The C# message
''' id is matched but does nothing. Outgoing calls only post a bare registered message with zero
''' parameters, so any data has to travel through those files. Message ids are registered on first
''' use and cached per instance, and the window exists from construction until Dispose.
''' </summary>
Public Class clsWindowMessaging
Inherits NativeWindow
Implements IDisposable


    '****************      VB6 SERVER WINDOW                       *******************
    Private Const MSG_VB6_TO_VBNET As String = "MCL_VB6_TO_VBNET"    ' VB6 SENDS MESSAGE TO VBNET'
    Private Const MSG_VBNET_TO_VB6 As String = "MCL_VBNET_TO_VB6"    ' VBNET SENDS MESSAGE TO VB6'

    ' Gets the id of fn/v messages issued by VB
    Public ReadOnly Property VB6_TO_VBNET_MessageId() As IntPtr
        Get
            ' RegisterWindowMessage gives every process the same id for the same string, which is
            ' how both sides agree on it. A zero result is not cached, so a failed registration is
            ' tried again on the next read.
            If VB6_TO_VBNET_MessageId_ = IntPtr.Zero Then
                VB6_TO_VBNET_MessageId_ = RegisterWindowMessage(MSG_VB6_TO_VBNET)
            End If
            Return VB6_TO_VBNET_MessageId_
        End Get
    End Property
    ' Gets the id of fn/v messages issued by .NET
    Public ReadOnly Property VBNET_TO_VB6_MessageId() As IntPtr
        Get
            If VBNET_TO_VB6_MessageId_ = IntPtr.Zero Then
                VBNET_TO_VB6_MessageId_ = RegisterWindowMessage(MSG_VBNET_TO_VB6)
            End If
            Return VBNET_TO_VB6_MessageId_
        End Get
    End Property

    ''' <summary>
    ''' Zero means not registered yet; the properties above fill these fields.
    ''' </summary>
    Private VB6_TO_VBNET_MessageId_ As IntPtr
    Private VBNET_TO_VB6_MessageId_ As IntPtr

    Private Const VB6_WINDOWTITLE_SERVER = "SHAMAN-MessageServer"

    Public ReadOnly Property VB6_WindowHandle() As IntPtr
        Get
            ' The handle is looked up on every read and not cached, so a peer window that was
            ' recreated is found again. The result is zero when no top-level window has exactly
            ' this title.
            Return FindWindow(vbNullString, VB6_WINDOWTITLE_SERVER)
        End Get
    End Property
    '****************   VB6 SERVER WINDOW  *******************

    '****************   VBNET SERVER WINDOW  *****************
    Private Const VBNET_WINDOWTITLE_SERVER As String = "SHAMANLAP-MessageServer"


    Public Sub New()

        ' Create NativeWindow-derived object in Windows Forms application:
        Dim p As New CreateParams

        ' The dimensions of 0 will indicate that the window is hidden. '
        ' Other parameters are given default parameters of the window. '
        p.Caption = VBNET_WINDOWTITLE_SERVER

        ' The window only exists, and can only be found by FindWindow under
        ' VBNET_WINDOWTITLE_SERVER, once this handle is created. WndProc receives nothing before
        ' this call.
        Me.CreateHandle(p)

    End Sub

    Protected Overrides Sub WndProc(ByRef m As Message)
        Dim pluginsString As String
        ' Msg is compared with the registered ids on every message, so the first message received
        ' triggers their registration.
        Select Case m.Msg

            ' LParam carries the command number from 0 to 5. Any other value falls through without
            ' writing a reply file.
            Case VB6_TO_VBNET_MessageId.ToInt32
                'TRAITEMENT DES PROGRAMMES issus de VB6'

                Select Case m.LParam

                    ' Needs at least six ';'-separated fields on the first line, with fields 0, 2
                    ' and 3 numeric. For example, "12;AB;3;4;x#y;Z" gives OpenPatient(12, "AB", 3,
                    ' 4, "x;y", "Z"). Too few fields, a non-numeric value or an empty file raises
                    ' an exception out of WndProc, and then no READY is written.
                    Case 0
                        Dim sr As New IO.StreamReader(Application.StartupPath & "\CYROVIA.TXT")
                        pluginsString = sr.ReadLine()
                        sr.Close()
                        Dim split() As String = pluginsString.Split(";")
                        Dim medicament As String
                        ' ';' separates the fields, so semicolons inside field 4 arrive encoded as
                        ' '#' and are turned back into ';' here.
                        medicament = (split(4)).Replace("#", ";")
                        Test.OpenPatient(CInt(split(0)), split(1), CInt(split(2)), CInt(split(3)), medicament, split(5))
                        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(1252)

                        ' False overwrites the file, so CYROVIA.OUT holds only the latest reply.
                        ' READY is written only after OpenPatient has returned.
                        Using writer As New System.IO.StreamWriter(Application.StartupPath & "\CYROVIA.OUT", False, enc)
                            writer.Write("READY")
                        End Using

                    Case 1
                        ' Reads nothing from CYROVIA.TXT; only the READY reply follows the call.
                        Test.ProfilTherapeutique()
                        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(1252)

                        Using writer As New System.IO.StreamWriter(Application.StartupPath & "\CYROVIA.OUT", False, enc)
                            writer.Write("READY")
                        End Using
                    Case 2
                        Dim sr As New IO.StreamReader(Application.StartupPath & "\CYROVIA.TXT", System.Text.Encoding.GetEncoding(1252))
                        pluginsString = sr.ReadLine()
                        sr.Close()
                        Dim split() As String = pluginsString.Split(";")
                        Dim resultats As String
                        ' Fields 0 and 1 are passed as strings and field 2 as an integer; any
                        ' further fields are ignored.
                        resultats = Test.InterfacePrescription(split(0), split(1), CInt(split(2)))
                        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(1252)
                        Using writer As New System.IO.StreamWriter(Application.StartupPath & "\CYROVIA.OUT", False, enc)
                            writer.Write(resultats)
                        End Using

                        ' The same result also goes to CYROVIARET.OUT, in code page 1252.
                        Using writer As New System.IO.StreamWriter(Application.StartupPath & "\CYROVIARET.OUT", False, enc)
                            writer.Write(resultats)
                        End Using

                    Case 3

                        ' Calls Test.CloseBases and answers READY while the process keeps running;
                        ' command 4 does the same and then exits.
                        Test.CloseBases()
                        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(1252)
                        Using writer As New System.IO.StreamWriter(Application.StartupPath & "\CYROVIA.OUT", False, enc)
                            writer.Write("READY")
                        End Using


                    Case 4

                        ' The Using block closes CYROVIA.OUT before Application.Exit, so the READY
                        ' reply is on disk before the application ends.
                        Test.CloseBases()
                        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(1252)
                        Using writer As New System.IO.StreamWriter(Application.StartupPath & "\CYROVIA.OUT", False, enc)
                            writer.Write("READY")
                        End Using
                        Application.Exit()

                    Case 5
                        Dim sr As New IO.StreamReader(Application.StartupPath & "\CYROVIA.TXT")
                        pluginsString = sr.ReadLine()
                        sr.Close()
                        ' The whole first line has to parse as a single integer, or CInt throws.
                        Test.SetPosoUsercpt(CInt(pluginsString))
                        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(1252)
                        Using writer As New System.IO.StreamWriter(Application.StartupPath & "\CYROVIA.OUT", False, enc)
                            writer.Write("READY")
                        End Using
                End Select

            ' Matched but ignored; the message still goes on to MyBase.WndProc below.
            Case CSHARP_TO_VBNET_MessageId.ToInt32
                'TRAITEMENT DES PROGRAMMES issus de C# '
            Case Else

        End Select

        ' Every message, handled here or not, goes on to default processing.
        MyBase.WndProc(m)
    End Sub

    ''' <summary>
    ''' PostMessage queues the message and returns at once, with wParam and lParam both 0, so the
    ''' message carries no data and brings back no answer. Nothing is sent when the peer window is
    ''' not found. The function has no return type and returns Nothing.
    ''' </summary>
    Public Function SendMessageToVB6()
        With Me
            Dim hWnd = .VB6_WindowHandle
            Dim msgId = .VBNET_TO_VB6_MessageId
            If Not hWnd.Equals(IntPtr.Zero) Then
                PostMessage(hWnd, msgId, 0, 0)

            End If

        End With
    End Function

    ''' <summary>
    ''' Works like SendMessageToVB6, but targets the window titled CSHARP_WINDOWTITLE_SERVER and
    ''' uses the VBNET_TO_CSHARP id.
    ''' </summary>
    Public Function SendMessageToCSHARP()
        With Me
            Dim hWnd = .CSHARP_WindowHandle
            Dim msgId = .VBNET_TO_CSHARP_MessageId
            If Not hWnd.Equals(IntPtr.Zero) Then
                PostMessage(hWnd, msgId, 0, 0)

            End If

        End With
    End Function

    '****************   VB6 SERVER WINDOW  *******************

    '****************   C# SERVER WINDOW   *******************

    Private Const MSG_CSHARP_TO_VBNET As String = "MCL_C#_TO_VBNET"    ' C# SENDS MESSAGE TO VBNET'
    Private Const MSG_VBNET_TO_CSHARP As String = "MCL_VBNET_TO_C#"    ' VBNET SENDS MESSAGE TO C#'

    ' Gets the id of fn/c# messages issued by .NET
    Public ReadOnly Property VBNET_TO_CSHARP_MessageId() As IntPtr
        Get
            ' Registers on first use and tries again after a zero result, like the VB6 ids.
            If VBNET_TO_CSHARP_MessageId_ = IntPtr.Zero Then
                VBNET_TO_CSHARP_MessageId_ = RegisterWindowMessage(MSG_VBNET_TO_CSHARP)
            End If
            Return VBNET_TO_CSHARP_MessageId_
        End Get
    End Property
    Private VBNET_TO_CSHARP_MessageId_ As IntPtr

    '****************   C# SERVER WINDOW  *******************

    ' Gets the id of fn/c# messages issued by C#
    Public ReadOnly Property CSHARP_TO_VBNET_MessageId() As IntPtr
        Get
            If CSHARP_TO_VBNET_MessageId_ = IntPtr.Zero Then
                CSHARP_TO_VBNET_MessageId_ = RegisterWindowMessage(MSG_CSHARP_TO_VBNET)
            End If
            Return CSHARP_TO_VBNET_MessageId_
        End Get
    End Property
    Private CSHARP_TO_VBNET_MessageId_ As IntPtr

    Private Const CSHARP_WINDOWTITLE_SERVER = "C#-MessageServer"

    Public ReadOnly Property CSHARP_WindowHandle() As IntPtr
        Get
            ' Like VB6_WindowHandle, this is looked up by title on each read, and vbNullString as
            ' the class name lets a window of any class match.
            Return FindWindow(vbNullString, CSHARP_WINDOWTITLE_SERVER)
        End Get
    End Property
    '****************   C# SERVER WINDOW  *******************
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Only an existing window is destroyed. After that Handle is zero, so a second Dispose does
        ' nothing.
        If Not Handle.Equals(IntPtr.Zero) Then
            DestroyHandle()
        End If

    End Sub

#Region "Win32 API Imports"
    ''' <summary>
    ''' Ansi together with the A-suffixed entry points passes the String arguments as ANSI text.
    ''' </summary>
    Private Declare Ansi Function RegisterWindowMessage Lib "user32" Alias "RegisterWindowMessageA" (ByVal lpString As String) As IntPtr

    ' This is a preparation for what is to come: we find the window to which messages need 
    ' be sent.
    Private Declare Ansi Function FindWindow Lib "user32" Alias "FindWindowA" (ByVal lpClassName As String, ByVal lpWindowName As String) As IntPtr

    ' Posts a message '
    Private Declare Ansi Function PostMessage Lib "user32" Alias "PostMessageA" (ByVal hwnd As IntPtr, _
                                       ByVal wMsg As IntPtr, _
                                       ByVal wParam As Int32, _
                                       ByVal lParam As Int32) As IntPtr
#End Region


End Class
