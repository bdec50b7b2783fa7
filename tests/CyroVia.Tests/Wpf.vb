' Stand-in for the few WPF types of PresentationCore, PresentationFramework and WindowsFormsIntegration that the
' prescription screen (RadVidalPrescrip) and its four XAML views use. Mono has none of these assemblies, so the
' screen's type does not load in the program (README); in the tests, Banc hands this assembly to the runtime in their
' place, so that the screen's own code runs. Nothing is drawn: an element only holds what the code sets on it.

Namespace Global.System.Windows

   Public Class UIElement
      Public Sub UpdateLayout()
      End Sub
   End Class

   Public Class FrameworkElement
      Inherits UIElement
      Public Property DataContext As Object
   End Class

   Public Class Application
      ''' <summary>
      ''' Connects a view's named elements as its markup would: each field of an element type, in the order of the
      ''' markup (the order of the fields), gets a new element of that type under the next connection id.
      ''' </summary>
      Public Shared Sub LoadComponent(ByVal component As Object, ByVal resourceLocator As Uri)
         Dim Id As Integer = 0
         For Each F As FieldInfo In component.GetType().GetFields(BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly)
            If GetType(UIElement).IsAssignableFrom(F.FieldType) Then
               Id += 1
               CType(component, Markup.IComponentConnector).Connect(Id, Activator.CreateInstance(F.FieldType))
            End If
         Next
      End Sub
   End Class

End Namespace

Namespace Global.System.Windows.Controls

   Public Class Control
      Inherits FrameworkElement
   End Class

   Public Class UserControl
      Inherits Control
   End Class

   Public Class ItemCollection
      Public ReadOnly Property SortDescriptions As New ComponentModel.SortDescriptionCollection
   End Class

   Public Class ItemsControl
      Inherits Control
      Public Property ItemsSource As Collections.IEnumerable
      Public ReadOnly Property Items As New ItemCollection
   End Class

   Public Class SelectionChangedEventArgs
      Inherits EventArgs
   End Class

   Public Delegate Sub SelectionChangedEventHandler(ByVal sender As Object, ByVal e As SelectionChangedEventArgs)

   Public Class ListBox
      Inherits Primitives.Selector
   End Class

End Namespace

Namespace Global.System.Windows.Controls.Primitives

   Public Class Selector
      Inherits ItemsControl
      Public Property SelectedItem As Object
      Public Event SelectionChanged As SelectionChangedEventHandler
   End Class

End Namespace

Namespace Global.System.Windows.Forms.Integration

   Public Class ElementHost
      Inherits Global.System.Windows.Forms.Control
      Public Property Child As UIElement

      Public Overrides Property AutoSize As Boolean
         Get
            Return MyBase.AutoSize
         End Get
         Set(ByVal value As Boolean)
            MyBase.AutoSize = value
         End Set
      End Property
   End Class

End Namespace
