''' <summary>
''' The command bar's Annuler, Information and Signaler buttons.
''' </summary>
Partial Public Class RadVidalPrescrip
    Inherits Telerik.WinControls.UI.RadForm

    ' The program holds no address for the reporting form; this is the national portal for
    ' reporting adverse effects to the health agency.
    Private Const UrlSignalement As String = "https://signalement.social-sante.gouv.fr/"

    ''' <summary>
    ''' "Annuler la prescription": closes without Poser_LesProduits, so nothing is written, and
    ''' InterfacePrescription then empties the lists.
    ''' </summary>
    Private Sub Annuler_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Annuler.Click, CommandBarButton1.Click
        If LesProduits.Count > 0 AndAlso MsgBox("Abandonner cette prescription ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Annuler") <> MsgBoxResult.Yes Then Exit Sub
        Close()
    End Sub

    ''' <summary>"Information sur le module de prescription": its version and the drug base in use.</summary>
    Private Sub BtInfo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtInfo.Click
        If VersionBanqueVidal = "" Then VersionBanqueVidal = GblShLAP.Base_HAS_Info()
        MsgBox("Module de prescription v " & VersionInterface & vbCrLf & "Base : " & VersionBanqueVidal, MsgBoxStyle.Information, "Information")
    End Sub

    ''' <summary>Opens the pharmacovigilance reporting form in the browser.</summary>
    Private Sub Signaler_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Signaler.Click
        Process.Start(UrlSignalement)
    End Sub

End Class
