''' <summary>
''' Lets the user edit four flag strings, FiltreProduit, FiltreGenerique, FiltreDelivrance and
''' FiltreCommercialisation, through checkboxes spread over four pages. Each string holds one "1" or
''' "0" per position. Each checkbox's Tag gives its 1-based position in the string for its page. On
''' load, the Check_ routines copy characters into checkbox states. Preset buttons overwrite a whole
''' string and then rerun the matching Check_ routine. BtFermer runs the Set_ routines, which write
''' checkbox states back one character at a time.
''' </summary>
Public Class FiltreVidal


    Private Sub RadPageView1_SelectedPageChanged(sender As Object, e As EventArgs) Handles RadPageView1.SelectedPageChanged

    End Sub

    Private Sub FiltreVidal_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load


        ' Page5 is removed from the page view on every load, so it is not shown.
        RadPageView1.Pages.Remove(Page5)


        ' An all-zero string would leave every box on the page unchecked, so it is replaced before
        ' the boxes are filled; for products, only position 1 is kept set.
        If FiltreProduit = "00000000" Then
            FiltreProduit = "10000000"
        End If

        ' The other three strings fall back to every position set, for example "000" becomes
        ' "111".
        If FiltreGenerique = "000" Then
            FiltreGenerique = "111"
        End If

        If FiltreDelivrance = "00" Then
            FiltreDelivrance = "11"
        End If

        If FiltreCommercialisation = "0000" Then
            FiltreCommercialisation = "1111"
        End If


        ' The strings must already be normalised above, because each Check_ routine only reads its
        ' own string and never corrects it.
        Check_FiltreProduit()
        Check_FiltreGenerique()
        Check_FiltreDelivrance()
        Check_FiltreCommercialisation()
        Check_FiltreAlertes()

    End Sub

    Private Sub BtFermer_Click(sender As System.Object, e As System.EventArgs) Handles BtFermer.Click
        ' Checkbox states are copied back without any check that a box stays ticked, so an
        ' all-zero string can be stored here; it is replaced only on the next load.
        Set_FiltreProduit()
        Set_FiltreGenerique()
        Set_FiltreDelivrance()
        Set_FiltreCommercialisation()
        Set_FiltreAlertes()

    End Sub

    Public Sub Check_FiltreCommercialisation()

        For Each ctrl As Control In Page4.Controls
            ' Controls are matched by exact type name, so only plain CheckBox controls are used
            ' and any other control on the page is ignored.
            If LCase(ctrl.GetType.Name.ToString) = "checkbox" Then
                Dim ck As CheckBox = ctrl
                ' A checkbox with no Tag converts to 0 and is skipped. A positive Tag is the
                ' character index passed to Mid. For example, Tag 3 with FiltreGenerique "001"
                ' reads "1", so that box is checked.
                If CInt(ck.Tag) > 0 Then
                    ' If the Tag is larger than the string length, Mid returns an empty string and
                    ' the box ends up unchecked.
                    ck.Checked = (Mid(FiltreCommercialisation, ck.Tag, 1) = "1")
                End If
            End If
        Next

    End Sub

    Public Sub Check_FiltreDelivrance()

        For Each ctrl As Control In Page3.Controls
            If LCase(ctrl.GetType.Name.ToString) = "checkbox" Then
                Dim ck As CheckBox = ctrl
                If CInt(ck.Tag) > 0 Then
                    ck.Checked = (Mid(FiltreDelivrance, ck.Tag, 1) = "1")
                End If
            End If
        Next

    End Sub

    Public Sub Check_FiltreProduit()

        For Each ctrl As Control In Page1.Controls
            If LCase(ctrl.GetType.Name.ToString) = "checkbox" Then
                Dim ck As CheckBox = ctrl
                If CInt(ck.Tag) > 0 Then
                    ck.Checked = (Mid(FiltreProduit, ck.Tag, 1) = "1")
                End If
            End If
        Next

    End Sub

    Public Sub Check_FiltreGenerique()

        For Each ctrl As Control In Page2.Controls
            If LCase(ctrl.GetType.Name.ToString) = "checkbox" Then
                Dim ck As CheckBox = ctrl
                If CInt(ck.Tag) > 0 Then
                    ck.Checked = (Mid(FiltreGenerique, ck.Tag, 1) = "1")
                End If
            End If
        Next

    End Sub

    Public Sub Check_FiltreAlertes()

    End Sub

    Public Sub Set_FiltreAlertes()

    End Sub

    Public Sub Set_FiltreCommercialisation()

        For Each ctrl As Control In Page4.Controls
            If LCase(ctrl.GetType.Name.ToString) = "checkbox" Then
                Dim ck As CheckBox = ctrl
                If CInt(ck.Tag) > 0 Then
                    If ck.Checked Then
                        ' The Mid statement replaces one character in place and leaves the string
                        ' length unchanged, so positions with no checkbox keep their previous
                        ' value.
                        Mid(FiltreCommercialisation, ck.Tag, 1) = "1"
                    Else
                        Mid(FiltreCommercialisation, ck.Tag, 1) = "0"
                    End If
                End If
            End If
        Next

    End Sub

    Public Sub Set_FiltreDelivrance()

        For Each ctrl As Control In Page3.Controls
            If LCase(ctrl.GetType.Name.ToString) = "checkbox" Then
                Dim ck As CheckBox = ctrl
                If CInt(ck.Tag) > 0 Then
                    If ck.Checked Then
                        Mid(FiltreDelivrance, ck.Tag, 1) = "1"
                    Else
                        Mid(FiltreDelivrance, ck.Tag, 1) = "0"
                    End If
                End If
            End If
        Next

    End Sub

    Public Sub Set_FiltreProduit()

        For Each ctrl As Control In Page1.Controls
            If LCase(ctrl.GetType.Name.ToString) = "checkbox" Then
                Dim ck As CheckBox = ctrl
                If CInt(ck.Tag) > 0 Then
                    If ck.Checked Then
                        ' For example, with FiltreProduit "10000000" and the box tagged 2 checked,
                        ' the string becomes "11000000".
                        Mid(FiltreProduit, ck.Tag, 1) = "1"
                    Else
                        Mid(FiltreProduit, ck.Tag, 1) = "0"
                    End If
                End If
            End If
        Next

    End Sub

    Public Sub Set_FiltreGenerique()

        For Each ctrl As Control In Page2.Controls
            If LCase(ctrl.GetType.Name.ToString) = "checkbox" Then
                Dim ck As CheckBox = ctrl
                If CInt(ck.Tag) > 0 Then
                    If ck.Checked Then
                        Mid(FiltreGenerique, ck.Tag, 1) = "1"
                    Else
                        Mid(FiltreGenerique, ck.Tag, 1) = "0"
                    End If
                End If
            End If
        Next

    End Sub

    Private Sub BtTousPage1_Click(sender As System.Object, e As System.EventArgs) Handles BtTousPage1.Click
        ' The preset writes the string directly, so it takes effect even if BtFermer is not
        ' clicked afterwards; Check_ then shows it on the boxes.
        FiltreProduit = "11111111"
        Check_FiltreProduit()
    End Sub

    Private Sub BtSpeciaPage1_Click(sender As System.Object, e As System.EventArgs) Handles BtSpeciaPage1.Click
        ' Keeps only position 1, the same value Load uses when the product string is all zeros.
        FiltreProduit = "10000000"
        Check_FiltreProduit()
    End Sub

    Private Sub BTousPage4_Click(sender As System.Object, e As System.EventArgs) Handles BTousPage4.Click
        FiltreCommercialisation = "1111"
        Check_FiltreCommercialisation()
    End Sub

    Private Sub BTousPage3_Click(sender As System.Object, e As System.EventArgs) Handles BTousPage3.Click
        FiltreDelivrance = "11"
        Check_FiltreDelivrance()
    End Sub

    Private Sub BTousPage2_Click(sender As System.Object, e As System.EventArgs) Handles BTousPage2.Click
        FiltreGenerique = "111"
        Check_FiltreGenerique()
    End Sub

    Private Sub BUniquePage2_Click(sender As System.Object, e As System.EventArgs) Handles BUniquePage2.Click
        ' Only the third generic position stays set.
        FiltreGenerique = "001"
        Check_FiltreGenerique()
    End Sub

    Private Sub BUniquePage3_Click(sender As System.Object, e As System.EventArgs) Handles BUniquePage3.Click
        ' Only the first delivery position stays set.
        FiltreDelivrance = "10"
        Check_FiltreDelivrance()
    End Sub

    Private Sub BUniquePage4_Click(sender As System.Object, e As System.EventArgs) Handles BUniquePage4.Click
        ' The first two commercialisation positions are set and the last two are cleared.
        FiltreCommercialisation = "1100"
        Check_FiltreCommercialisation()
    End Sub

    Private Sub BTousAlertes_Click(sender As System.Object, e As System.EventArgs) Handles BTousAlertes.Click
        FiltreAlertes = "111111"
        Check_FiltreAlertes()
    End Sub

    Private Sub BUniquePage5_Click(sender As System.Object, e As System.EventArgs) Handles BUniquePage5.Click
        FiltreAlertes = "100000"
        Check_FiltreAlertes()
    End Sub

End Class
