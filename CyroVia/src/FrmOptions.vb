''' <summary>
''' Loads saved settings into the option controls when the form opens; each radio pair is set from
''' one Boolean setting and its opposite. The close and layout-change handlers are empty.
''' </summary>
Public Class FrmOptions

    Private Sub FrmOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Checked when the CustomLayout setting is true, for example True checks RadioPerso and
        ' unchecks RadioAuto.
        RadioPerso.Checked = My.Settings.CustomLayout
        RadioAuto.Checked = Not RadioPerso.Checked
        CheckDCINomCommercial.Checked = My.Settings.DCIPlusNomCommercial
        RadioPredicitive.Checked = My.Settings.RecherchePredictive
        ' Negating the predictive choice leaves exactly one search-mode radio checked.
        RadioDemande.Checked = Not RadioPredicitive.Checked
    End Sub


    Private Sub BtFermer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtFermer.Click
    End Sub

    Private Sub RadioPerso_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioPerso.CheckedChanged

    End Sub
End Class
