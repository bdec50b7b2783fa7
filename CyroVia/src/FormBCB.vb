''' <summary>
''' Shows HTML pages in the embedded browser control named web. Each button or menu item loads one
''' fixed file name from the folder whose path is held in the form's Tag, so Tag must be set before
''' any click because every handler calls Tag.ToString. Only the BtCI handler chooses between pages,
''' based on its own caption.
''' </summary>
Public Class FormBCB


    Private Sub BtAllergies_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAllergies.Click
        Dim Path As String
        Path = Me.Tag.ToString & "\allergies.htm"
        web.Navigate(Path)
    End Sub

    Private Sub BtCI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCI.Click
        Dim Path As String
        Path = Me.Tag.ToString & "\ci.htm"
        ' The ToLower makes the caption test case-insensitive. For example, "CI" loads ci.htm,
        ' "Grossesse" loads grossesse.htm, and "CI + Grossesse" opens the menu.
        If InStr(BtCI.Text.ToLower, "grossesse") <> 0 Then
            If InStr(BtCI.Text.ToLower, "+ grossesse") = 0 Then
                Path = Me.Tag.ToString & "\grossesse.htm"
            Else
                ' MousePosition gives screen coordinates, so the menu opens at the cursor. Exit
                ' Sub skips navigation and leaves the choice to AfficherCI or AfficherGrossesse.
                ContexMenuCI.Show(Control.MousePosition.X, Control.MousePosition.Y)
                Exit Sub
            End If
        End If
        web.Navigate(Path)
    End Sub

    Private Sub BtInter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtInter.Click
        Dim Path As String
        Path = Me.Tag.ToString & "\interactions.htm"
        web.Navigate(Path)
    End Sub

    Private Sub BtRedondance_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtRedondance.Click
        Dim Path As String
        Path = Me.Tag.ToString & "\redondances.htm"
        web.Navigate(Path)
    End Sub

    Private Sub BtPE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPE.Click
        Dim Path As String
        Path = Me.Tag.ToString & "\pe.htm"
        web.Navigate(Path)
    End Sub

    Private Sub BtPhysico_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPhysico.Click
        Dim Path As String
        Path = Me.Tag.ToString & "\incompatibles.htm"
        web.Navigate(Path)
    End Sub

    Private Sub BtPoso_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPoso.Click
        Dim Path As String
        Path = Me.Tag.ToString & "\posologies.htm"
        web.Navigate(Path)
    End Sub

    Private Sub BtCout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCout.Click
        Dim Path As String
        Path = Me.Tag.ToString & "\cout.htm"
        web.Navigate(Path)
    End Sub

    ''' <summary>
    ''' Menu item for the combined caption case, loading the same page as a plain BtCI click.
    ''' </summary>
    Private Sub AfficherCI_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AfficherCI.Click
        Dim Path As String
        Path = Me.Tag.ToString & "\ci.htm"
        web.Navigate(Path)
    End Sub

    ''' <summary>
    ''' Menu item for the combined caption case, loading the page BtCI loads when its caption names
    ''' only grossesse.
    ''' </summary>
    Private Sub AfficherGrossesse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AfficherGrossesse.Click
        Dim Path As String
        Path = Me.Tag.ToString & "\grossesse.htm"
        web.Navigate(Path)
    End Sub
End Class
