''' <summary>
''' Radio button of the posology screen's number pad (Opt1 to Opt12).
''' </summary>
Public Class RadioButtonYM
    Inherits System.Windows.Forms.RadioButton
End Class
