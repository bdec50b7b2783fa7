' Stand-in for Telerik WinControls (no registry serves it), over plain WinForms.
' Menu items, the drop-down button and the command bar that CyroVia uses.

Imports Telerik.WinControls
Imports Telerik.WinControls.Enumerations

Namespace Global.Telerik.WinControls.UI

    Public Class RadMenuItem
        Inherits RadItem
    End Class

    Public Class RadButtonElement
        Inherits RadItem
    End Class

    Public Class OfficeShape
        Inherits ElementShape
    End Class

    ''' <summary>A button whose click pops up its Items under it.</summary>
    Public Class RadDropDownButton
        Inherits Button
        Implements ISupportInitialize

        Private ReadOnly menu As New ToolStripDropDownMenu

        Public ReadOnly Property Items As ToolStripItemCollection
            Get
                Return menu.Items
            End Get
        End Property

        Public Property TextAlignment As ContentAlignment
            Get
                Return TextAlign
            End Get
            Set(value As ContentAlignment)
                TextAlign = value
            End Set
        End Property

        Protected Overrides Sub OnClick(e As EventArgs)
            MyBase.OnClick(e)
            menu.Show(Me, New Point(0, Height))
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then menu.Dispose()
            MyBase.Dispose(disposing)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class RadCommandBarBaseItem
        Inherits RadItem

        ''' <summary>An item with an image shows the image alone, its text being the tooltip.</summary>
        Public Shadows Property Image As Image
            Get
                Return MyBase.Image
            End Get
            Set(value As Image)
                MyBase.Image = value
                DisplayStyle = If(value Is Nothing, ToolStripItemDisplayStyle.Text, ToolStripItemDisplayStyle.Image)
            End Set
        End Property

        ''' <summary>
        ''' These two are only stored; nothing in this stub sizes or draws the item by them, unlike
        ''' Telerik.
        ''' </summary>
        Public Property StretchHorizontally As Boolean
        Public Property ShowHorizontalLine As Boolean

        Public Property VisibleInOverflowMenu As Boolean
            Get
                Return Overflow <> ToolStripItemOverflow.Never
            End Get
            Set(value As Boolean)
                Overflow = If(value, ToolStripItemOverflow.AsNeeded, ToolStripItemOverflow.Never)
            End Set
        End Property
    End Class

    Public Class CommandBarButton
        Inherits RadCommandBarBaseItem
    End Class

    Public Class CommandBarLabel
        Inherits RadCommandBarBaseItem

        Public Property CanFocus As Boolean = True

        Public Sub New()
            DoubleClickEnabled = True
        End Sub

        Public Property TextAlignment As ContentAlignment
            Get
                Return TextAlign
            End Get
            Set(value As ContentAlignment)
                TextAlign = value
            End Set
        End Property
    End Class

    Public Class StateChangedEventArgs
        Inherits EventArgs

        Public ReadOnly Property ToggleState As ToggleState

        Public Sub New(state As ToggleState)
            ToggleState = state
        End Sub
    End Class

    ''' <summary>ToggleState is the button's CheckState; a change, by click or in code, raises ToggleStateChanged.</summary>
    Public Class CommandBarToggleButton
        Inherits RadCommandBarBaseItem

        Public Event ToggleStateChanged(sender As Object, args As StateChangedEventArgs)

        ''' <summary>
        ''' These style settings are only stored and do not change how the button is drawn, as they
        ''' do in Telerik.
        ''' </summary>
        Public Property BorderBoxStyle As BorderBoxStyle
        Public Property BorderGradientStyle As GradientStyles
        Public Property SmoothingMode As SmoothingMode

        Public Sub New()
            CheckOnClick = True
        End Sub

        Public Property ToggleState As ToggleState
            Get
                Return CType(CheckState, ToggleState)
            End Get
            Set(value As ToggleState)
                CheckState = CType(value, CheckState)
            End Set
        End Property

        Protected Overrides Sub OnCheckStateChanged(e As EventArgs)
            MyBase.OnCheckStateChanged(e)
            RaiseEvent ToggleStateChanged(Me, New StateChangedEventArgs(ToggleState))
        End Sub
    End Class

    Public Class CommandBarStripElement
        Inherits ToolStrip

        Public Property DisplayName As String
        Public Property FitToSizeMode As RadFitToSizeMode
        Public Property FloatingForm As Form

        Public Sub New()
            MyBase.New()
            Dock = DockStyle.None
        End Sub
    End Class

    Public Class CommandBarRowElement
        Inherits Component

        Public ReadOnly Property Strips As New List(Of CommandBarStripElement)
        Public Property Alignment As ContentAlignment
        Public Property DisplayName As String
        Public Property MinSize As Size
        Public Property Shape As ElementShape
        Public Property Text As String
    End Class

    ''' <summary>Shows the strips of its rows side by side.</summary>
    Public Class RadCommandBar
        Inherits FlowLayoutPanel
        Implements ISupportInitialize

        Public ReadOnly Property Rows As RowCollection

        Public Sub New()
            Rows = New RowCollection(Me)
        End Sub

        Public Class RowCollection
            Inherits Collection(Of CommandBarRowElement)

            Private ReadOnly bar As RadCommandBar

            Friend Sub New(owner As RadCommandBar)
                bar = owner
            End Sub

            Public Sub AddRange(rows As CommandBarRowElement())
                For Each r In rows
                    Add(r)
                Next
            End Sub

            ''' <summary>
            ''' Strips are copied into the panel only when the row is inserted, so a strip added to
            ''' Strips afterwards is never shown, and removing a row leaves its strips in place;
            ''' Telerik's rows also show strips added later.
            ''' </summary>
            Protected Overrides Sub InsertItem(index As Integer, item As CommandBarRowElement)
                MyBase.InsertItem(index, item)
                For Each s In item.Strips
                    bar.Controls.Add(s)
                Next
            End Sub
        End Class

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
