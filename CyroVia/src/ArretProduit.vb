''' <summary>
''' Wires handlers to the BValid click and its own Load event; neither handler contains any
''' statements.
''' </summary>
Public Class ArretProduit

    Private Sub BValid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BValid.Click

    End Sub

    Private Sub ArretProduit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
