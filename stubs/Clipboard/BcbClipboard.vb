' A stand-in for the Windows clipboard as CyroVia uses it: the channel through which bcb32.dll returns
' its results (and takes some inputs). Used because under Mono a native library cannot serve the X11
' clipboard while the program waits in its call. Compiled into CyroVia, it makes My.Computer.Clipboard
' resolve to BcbClipboard, which hands the text to and from the engine stand-in (stubs/native/bcb32)
' through that library's own SetString_Bcb, GetLenString_Bcb and GetString_Bcb exports.

Namespace My

    Partial Friend Class MyComputer
        Private ReadOnly _Clipboard As New BcbClipboard

        Public Shadows ReadOnly Property Clipboard As BcbClipboard
            Get
                Return _Clipboard
            End Get
        End Property
    End Class

    Friend Class BcbClipboard
        Public Function GetText() As String
            Dim Text As New String(" "c, BCB32.GetLenString_Bcb())
            BCB32.GetString_Bcb(Text)
            Return Text
        End Function

        Public Sub SetText(ByVal Text As String)
            BCB32.SetString_Bcb(Text)
        End Sub
    End Class

End Namespace
