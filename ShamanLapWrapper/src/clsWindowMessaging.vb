Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System

''' <summary>
''' Hidden native window titled with the VB6 server title, so other processes can find this one with
''' FindWindow. Dispose releases it.
''' </summary>
Public Class clsWindowMessaging
    Inherits NativeWindow
    Implements IDisposable

    ''' <summary>
    ''' RegisterWindowMessage gives the same id to every process that registers the same string, so
    ''' these names must match the peer programs exactly.
    ''' </summary>
    Private Const MSG_VB6_TO_VBNET As String = "MCL_VB6_TO_VBNET"
    Private Const MSG_VBNET_TO_VB6 As String = "MCL_VBNET_TO_VB6"
    Private Const MSG_CSHARP_TO_VBNET As String = "MCL_C#_TO_VBNET"
    Private Const MSG_VBNET_TO_CSHARP As String = "MCL_VBNET_TO_C#"

    ''' <summary>
    ''' FindWindow matches these titles exactly. If several windows share a title, any one of them
    ''' may be returned.
    ''' </summary>
    Private Const VB6_WINDOWTITLE_SERVER As String = "SHAMAN-MessageServer"
    Private Const VBNET_WINDOWTITLE_SERVER As String = "SHAMANLAP-MessageServer"
    Private Const CSHARP_WINDOWTITLE_SERVER As String = "C#-MessageServer"

    ' NATIVE WINDOWS FUNCTIONS 
    Private Declare Function RegisterWindowMessage Lib "user32" Alias "RegisterWindowMessageA" (ByVal lpString As String) As IntPtr
    Private Declare Function FindWindow Lib "user32" Alias "FindWindowA" (<MarshalAs(UnmanagedType.LPStr)> ByVal lpClassName As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpWindowName As String) As IntPtr
    ''' <summary>
    ''' PostMessage queues the message and returns at once, so the sender never learns whether the
    ''' receiver handled it.
    ''' </summary>
    Private Declare Function PostMessage Lib "user32" Alias "PostMessageA" (ByVal hwnd As IntPtr, ByVal wMsg As IntPtr, ByVal wParam As Integer, ByVal lParam As Integer) As IntPtr

    ' SENDING MESSAGE TO VB6 MAIN WINDOW HANDLE VIA USER FUNCTION
    Public Function SendMessageToVB6() As Object

        ' DECLARATIONS AND DEFINITIONS
        Dim hwndReceiver As IntPtr = Me.VB6_WindowHandle
        Dim msgId As IntPtr = Me.VBNET_TO_VB6_MessageId

        ' POSTING (FINALLY SENDING) MESSAGE...
        If Not IntPtr.Zero.Equals(hwndReceiver) Then PostMessage(hwndReceiver, msgId, 0, 0)

    End Function
    ' SENDING MESSAGE TO VBNET MAIN WINDOW HANDLE VIA USER FUNCTION
    Public Function SendMessageToVBNET(api As Integer) As Object

        ' DECLARATIONS AND DEFINITIONS
        Dim hwndReceiver As IntPtr = Me.VBNET_WindowHandle
        ' The action code travels in lParam with wParam always zero; the receiver tells actions
        ' apart by lParam.
        Dim msgId As IntPtr = Me.VB6_TO_VBNET_MessageId

        ' POSTING (FINALLY SENDING) MESSAGE...
        If Not IntPtr.Zero.Equals(hwndReceiver) Then PostMessage(hwndReceiver, msgId, 0, api)

    End Function

    Public Function SendMessageToCSHARP() As Object

        ' DECLARATIONS AND DEFINITIONS
        Dim hwndReceiver As IntPtr = Me.CSHARP_WindowHandle
        Dim msgId As IntPtr = Me.VBNET_TO_CSHARP_MessageId

        ' POSTING (FINALLY SENDING) MESSAGE...
        If Not IntPtr.Zero.Equals(hwndReceiver) Then PostMessage(hwndReceiver, msgId, 0, 0)

    End Function

    ' IDENTIFY RECEIVER'S WINDOW.HANDLE (WORKS BECAUSE WINDOW'S TITLE IS UNIQUE)
    Public ReadOnly Property VBNET_WindowHandle() As IntPtr
        Get
            ' The lookup runs on every read, so a restarted receiver is found again. It gives Zero
            ' when no window has this title, and the send is then skipped.
            Return FindWindow(Nothing, VBNET_WINDOWTITLE_SERVER)
        End Get
    End Property
    ' IDENTIFY RECEIVER'S WINDOW.HANDLE (WORKS BECAUSE WINDOW'S TITLE IS UNIQUE)
    Public ReadOnly Property VB6_WindowHandle() As IntPtr
        Get
            Return FindWindow(Nothing, VB6_WINDOWTITLE_SERVER)
        End Get
    End Property

    Public ReadOnly Property CSHARP_WindowHandle() As IntPtr
        Get
            Return FindWindow(Nothing, CSHARP_WINDOWTITLE_SERVER)
        End Get
    End Property
    ' GETTING  VB6_TO_VBNET MESSAGE ID
    Public ReadOnly Property VB6_TO_VBNET_MessageId() As IntPtr
        Get
            ' Static locals here are kept per instance, so the name is registered once, on the
            ' first read. Zero means not yet registered, so a failed registration (which returns
            ' zero) is retried on the next read.
            Static mSentMsgId As IntPtr ' LOCAL STATIC VARIABLE...
            ' IF NOT REGISTERED YET, WE DO IT NOW
            If IntPtr.Zero.Equals(mSentMsgId) Then mSentMsgId = RegisterWindowMessage(MSG_VB6_TO_VBNET)
            ' DONE, RETURN VALUE AS READ_ONLY PROPERTY...
            Return mSentMsgId
        End Get
    End Property

    ' GETTING  CSHARP_TO_VBNET MESSAGE ID
    Public ReadOnly Property CSHARP_TO_VBNET_MessageId() As IntPtr
        Get
            Static mSentMsgId As IntPtr ' LOCAL STATIC VARIABLE...
            ' IF NOT REGISTERED YET, WE DO IT NOW
            If IntPtr.Zero.Equals(mSentMsgId) Then mSentMsgId = RegisterWindowMessage(MSG_CSHARP_TO_VBNET)
            ' DONE, RETURN VALUE AS READ_ONLY PROPERTY...
            Return mSentMsgId
        End Get
    End Property
    ' GETTING  VBNET_TO_VB6 MESSAGE ID
    Public ReadOnly Property VBNET_TO_VB6_MessageId() As IntPtr
        Get
            Static mSentMsgId As IntPtr ' LOCAL STATIC VARIABLE...
            ' IF NOT REGISTERED YET, WE DO IT NOW
            If IntPtr.Zero.Equals(mSentMsgId) Then mSentMsgId = RegisterWindowMessage(MSG_VBNET_TO_VB6)
            ' DONE, RETURN VALUE AS READ_ONLY PROPERTY...
            Return mSentMsgId
        End Get
    End Property
    ' GETTING  VBNET_TO_CSHARP MESSAGE ID
    Public ReadOnly Property VBNET_TO_CSHARP_MessageId() As IntPtr
        Get
            Static mSentMsgId As IntPtr ' LOCAL STATIC VARIABLE...
            ' IF NOT REGISTERED YET, WE DO IT NOW
            If IntPtr.Zero.Equals(mSentMsgId) Then mSentMsgId = RegisterWindowMessage(MSG_VBNET_TO_CSHARP)
            ' DONE, RETURN VALUE AS READ_ONLY PROPERTY...
            Return mSentMsgId
        End Get
    End Property

    ''' <summary>
    ''' Any process looking up VB6_WINDOWTITLE_SERVER can find this window, including this one
    ''' through VB6_WindowHandle.
    ''' </summary>
    Sub New()
        Dim CP As New CreateParams
        ' TITLE OF THE WINDOW WE'LL CREATE NOW (WE NEED IT TO IDENTIFY IT AS RECEIVER)
        CP.Caption = VB6_WINDOWTITLE_SERVER
        ' CREATING A NEW WINDOW IN THE CALLER APP, TO RECEIVE MESSAGES
        MyBase.CreateHandle(CP)
    End Sub

    ''' <summary>
    ''' DestroyHandle sets Handle back to Zero, so a second Dispose does nothing.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' DISPOSING THE WINDOW (WHEN DONE WITH IT)
        If Not Me.Handle.Equals(IntPtr.Zero) Then MyBase.DestroyHandle()
    End Sub

End Class
