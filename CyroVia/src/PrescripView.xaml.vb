' Code-behind for a list view that re-raises every change of selection in MedListBox as the
' parameterless Selection event.
Imports System.Windows
Imports System.Windows.Controls
Partial Public Class PrescripView
    Inherits UserControl
    Public Event Selection()

    Private Sub MedListBox_SelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles MedListBox.SelectionChanged
        RaiseEvent Selection()
    End Sub
End Class
