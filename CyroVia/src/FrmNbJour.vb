''' <summary>
''' Callers read NumericUpDownJ (2 to 99) after OK; Annuler returns Cancel.
''' </summary>
Public Class FrmNbJour

End Class
