' Code-behind for a WPF user control whose constructor only loads the content defined in its XAML.
Imports System.Windows.Controls
Partial Public Class CompositionView
    Inherits System.Windows.Controls.UserControl

    Public Sub New()
        InitializeComponent()
    End Sub
End Class
