''' <summary>
''' No members here; the designer part only sets size and title.
''' </summary>
Public Class FrmComprime

End Class
