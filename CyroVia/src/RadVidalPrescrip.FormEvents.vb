' Form-level handlers for the prescription form: activation reloads the pathology list, closing
' saves sort, filter and dosage-in-words preferences to user settings, disposal releases
' resources, and gaining focus repaints.
Imports Telerik.WinControls.UI
Imports System.Drawing.Drawing2D
Imports ICSharpCode.SharpZipLib.Zip

Partial Public Class RadVidalPrescrip
    Inherits Telerik.WinControls.UI.RadForm

    Public WithEvents FPosologieProduit As ProduitPosologie


    Private Sub RadVidalPrescrip_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' With no patient pathologies, a placeholder item is added so Charger_PathoList runs once
        ' on a one-entry list; it is then removed before the normal reload.
        If LesPathosDuPatient.Count = 0 Then
            LesPathosDuPatient.Add(New PathoItem("Aallergie", "1", 0, 500))
            Charger_PathoList()
            LesPathosDuPatient.Clear()
        End If
        Charger_PathoList()
    End Sub


    Private Sub RadVidalPrescrip_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        CleanRessources()
    End Sub

    Private Sub RadVidalPrescrip_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Dim settings As My.MySettings = My.Settings

        settings.CurTri = CurTri

        settings.FiltreCommercialisation = FiltreCommercialisation
        settings.FiltreDelivrance = FiltreDelivrance
        settings.FiltreGenerique = FiltreGenerique
        settings.FiltreProduit = FiltreProduit

        ' Stored as true only when the toggle is On; Off or Indeterminate store false.
        settings.PosoEnLettre = Me.EnLettre.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On
        settings.FiltreAlertes = FiltreAlertes
        settings.Save()
        settings = Nothing
    End Sub

    Private Sub RadVidalPrescrip_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        Me.Refresh()
    End Sub


End Class
