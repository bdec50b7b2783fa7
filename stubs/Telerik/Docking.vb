' Stand-in for Telerik WinControls (no registry serves it), over plain WinForms.
' Split containers and the docking layout that CyroVia uses: split containers share their
' length among their children along Orientation, with draggable splitters; tool windows are tab pages.

Imports Telerik.WinControls
Imports Telerik.WinControls.UI.Docking

Namespace Global.Telerik.WinControls.UI

    ''' <summary>
    ''' SizeInfo is only stored here: the stub's OnLayout never reads it and shares the length out
    ''' in proportion to the children's current sizes, unlike Telerik, whose split containers size
    ''' their panels from SizeMode, AbsoluteSize and AutoSizeScale.
    ''' </summary>
    Public Class SplitPanelSizeInfo
        Public Property AbsoluteSize As Size
        Public Property SplitterCorrection As Size
        Public Property AutoSizeScale As SizeF
        Public Property SizeMode As SplitPanelSizeMode
    End Class

    Public Class SplitPanel
        Inherits RadControl

        Public ReadOnly Property SizeInfo As New SplitPanelSizeInfo
    End Class

    ''' <summary>
    ''' Orientation.Horizontal stacks the children top to bottom, Vertical left to right, in
    ''' Controls order; the lengths keep their proportions when the container is resized.
    ''' </summary>
    Public Class RadSplitContainer
        Inherits SplitPanel

        Private inLayout As Boolean
        Private drag As Integer = -1
        Private dragFrom As Integer
        Private _orientation As Orientation = Orientation.Vertical

        ''' <summary>
        ''' Telerik's default splitter width is also 4, so layouts match in spacing; here the value
        ''' is subtracted once per gap between children before the rest is shared out.
        ''' </summary>
        Public Property SplitterWidth As Integer = 4
        Public Property IsCleanUpTarget As Boolean

        Public Event SplitterMoved As SplitterEventHandler

        Public Property Orientation As Orientation
            Get
                Return _orientation
            End Get
            Set(value As Orientation)
                _orientation = value
                PerformLayout()
            End Set
        End Property

        Public ReadOnly Property SplitPanels As List(Of SplitPanel)
            Get
                Return Controls.OfType(Of SplitPanel)().ToList()
            End Get
        End Property

        Private ReadOnly Property Stacked As Boolean
            Get
                Return _orientation = Orientation.Horizontal
            End Get
        End Property

        Private Function Length(c As Control) As Integer
            Return If(Stacked, c.Height, c.Width)
        End Function

        Protected Overrides Sub OnLayout(e As LayoutEventArgs)
            MyBase.OnLayout(e)
            Dim n = Controls.Count
            If inLayout OrElse n = 0 Then Return
            inLayout = True
            Dim r = DisplayRectangle
            Dim total = 0L
            For Each c As Control In Controls
                total += Math.Max(Length(c), 1)
            Next
            Dim avail = If(Stacked, r.Height, r.Width) - SplitterWidth * (n - 1)
            Dim pos = If(Stacked, r.Top, r.Left)
            For i = 0 To n - 1
                Dim c = Controls(i)
                Dim len = If(i = n - 1, If(Stacked, r.Bottom, r.Right) - pos, CInt(Math.Max(Length(c), 1) * avail \ total))
                len = Math.Max(len, 0)
                If Stacked Then c.SetBounds(r.Left, pos, r.Width, len) Else c.SetBounds(pos, r.Top, len, r.Height)
                pos += len + SplitterWidth
            Next
            inLayout = False
        End Sub

        ''' <summary>Index of the child just before the splitter under p, or -1.</summary>
        Private Function SplitterAt(p As Point) As Integer
            Dim at = If(Stacked, p.Y, p.X)
            For i = 0 To Controls.Count - 2
                Dim c = Controls(i)
                Dim edge = If(Stacked, c.Bottom, c.Right)
                If at >= edge AndAlso at < edge + SplitterWidth Then Return i
            Next
            Return -1
        End Function

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            drag = SplitterAt(e.Location)
            dragFrom = If(Stacked, e.Y, e.X)
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            If drag < 0 Then
                Cursor = If(SplitterAt(e.Location) < 0, Cursors.Default, If(Stacked, Cursors.HSplit, Cursors.VSplit))
                Return
            End If
            Dim a = Controls(drag), b = Controls(drag + 1)
            Dim delta = If(Stacked, e.Y, e.X) - dragFrom
            delta = Math.Max(delta, 25 - Length(a))
            delta = Math.Min(delta, Length(b) - 25)
            If delta = 0 Then Return
            inLayout = True
            If Stacked Then
                a.Height += delta
                b.SetBounds(b.Left, b.Top + delta, b.Width, b.Height - delta)
            Else
                a.Width += delta
                b.SetBounds(b.Left + delta, b.Top, b.Width - delta, b.Height)
            End If
            inLayout = False
            dragFrom += delta
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            If drag < 0 Then Return
            Dim a = Controls(drag)
            drag = -1
            PerformLayout()
            Dim args = If(Stacked, New SplitterEventArgs(e.X, e.Y, 0, a.Bottom), New SplitterEventArgs(e.X, e.Y, a.Right, 0))
            ' The enclosing containers (the RadDock) hear of it too: their panels changed size.
            Dim p As Control = Me
            Do While p IsNot Nothing
                If TypeOf p Is RadSplitContainer Then DirectCast(p, RadSplitContainer).OnSplitterMoved(args)
                p = p.Parent
            Loop
        End Sub

        Protected Overridable Sub OnSplitterMoved(e As SplitterEventArgs)
            RaiseEvent SplitterMoved(Me, e)
        End Sub
    End Class

End Namespace

Namespace Global.Telerik.WinControls.UI.Docking

    Public Enum SplitPanelSizeMode
        Auto
        Absolute
        Relative
        Fill
    End Enum

    Public Enum DockState
        Docked
        TabbedDocument
        Hidden
        AutoHide
        Floating
    End Enum

    <Flags>
    Public Enum ToolStripCaptionButtons
        None = 0
        Close = 1
        AutoHide = 2
        SystemMenu = 4
        All = 7
    End Enum

    <Flags>
    Public Enum DocumentStripButtons
        None = 0
        Close = 1
        SystemMenu = 2
        All = 3
    End Enum

    Public Enum DockWindowInsertOrder
        [Default]
        ToBack
        InFront
    End Enum

    Public Class DocumentManager
        Public Property DocumentInsertOrder As DockWindowInsertOrder
    End Class

    Public Class DocumentContainer
        Inherits RadSplitContainer
    End Class

    ''' <summary>A tab control whose pages are the dock windows.</summary>
    Public Class DockTabStrip
        Inherits TabControl
        Implements ISupportInitialize

        Public ReadOnly Property RootElement As New RootRadElement
        Public ReadOnly Property SizeInfo As New SplitPanelSizeInfo

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class ToolTabStrip
        Inherits DockTabStrip
    End Class

    Public Class DocumentTabStrip
        Inherits DockTabStrip
    End Class

    Public MustInherit Class DockWindow
        Inherits TabPage

        Public Property Caption As String
        Public Property DockState As DockState
        Public Property PreviousDockState As DockState
        Public Property ToolCaptionButtons As ToolStripCaptionButtons
        Public Property DocumentButtons As DocumentStripButtons

        ''' <summary>Takes the window off its tab strip; a second call, or one after Dispose, does nothing.</summary>
        Public Overridable Sub Close()
            If IsDisposed OrElse DockState = DockState.Hidden Then Return
            PreviousDockState = DockState
            DockState = DockState.Hidden
            If Parent IsNot Nothing Then Parent.Controls.Remove(Me)
        End Sub
    End Class

    Public Class ToolWindow
        Inherits DockWindow
    End Class

    ''' <summary>A document window is disposed when closed.</summary>
    Public Class DocumentWindow
        Inherits DockWindow

        Public Overrides Sub Close()
            MyBase.Close()
            Dispose()
        End Sub
    End Class

    Public Class RadDock
        Inherits RadSplitContainer

        Private active As DockWindow

        Public ReadOnly Property DocumentManager As New DocumentManager
        Public Property MainDocumentContainer As DocumentContainer

        Public Property ActiveWindow As DockWindow
            Get
                Return active
            End Get
            Set(value As DockWindow)
                active = value
                Dim strip = TryCast(value?.Parent, TabControl)
                If strip IsNot Nothing Then strip.SelectedTab = value
            End Set
        End Property

        ''' <summary>The dock windows now placed anywhere inside the dock.</summary>
        Public ReadOnly Property DockWindows As List(Of DockWindow)
            Get
                Dim found As New List(Of DockWindow)
                Collect(Me, found)
                Return found
            End Get
        End Property

        Private Shared Sub Collect(c As Control, found As List(Of DockWindow))
            For Each child As Control In c.Controls
                If TypeOf child Is DockWindow Then found.Add(child) Else Collect(child, found)
            Next
        End Sub

        Public Sub RemoveAllWindows()
            For Each w In DockWindows
                w.Parent.Controls.Remove(w)
            Next
        End Sub

        Public Sub RemoveAllDocumentWindows()
            For Each w In DockWindows.OfType(Of DocumentWindow)()
                w.Parent.Controls.Remove(w)
            Next
        End Sub

        ''' <summary>Writes the size of every named panel and tab strip inside the dock.</summary>
        Public Sub SaveToXml(fileName As String)
            Dim root As New XElement("DockLayout")
            For Each c In Panes(Me)
                root.Add(New XElement("Pane", New XAttribute("Name", c.Name), New XAttribute("Width", c.Width), New XAttribute("Height", c.Height)))
            Next
            root.Save(fileName)
        End Sub

        ''' <summary>Gives the panes saved by SaveToXml their sizes back; any other file is ignored.</summary>
        Public Sub LoadFromXml(fileName As String)
            Dim root As XElement
            Try
                root = XElement.Load(fileName)
            Catch ex As Xml.XmlException
                Return
            End Try
            If root.Name <> "DockLayout" Then Return
            Dim all = Panes(Me)
            Dim byName = all.ToDictionary(Function(c) c.Name)
            SuspendLayout()
            all.ForEach(Sub(c) c.SuspendLayout())
            For Each p In root.Elements("Pane")
                Dim c As Control = Nothing
                Dim w, h As Integer
                If byName.TryGetValue(CStr(p.Attribute("Name")), c) AndAlso Integer.TryParse(CStr(p.Attribute("Width")), w) AndAlso Integer.TryParse(CStr(p.Attribute("Height")), h) Then
                    c.Size = New Size(w, h)
                End If
            Next
            ResumeLayout(True)
            all.ForEach(Sub(c) c.ResumeLayout(True))
        End Sub

        Private Shared Function Panes(c As Control) As List(Of Control)
            Dim found As New List(Of Control)
            For Each child As Control In c.Controls
                If child.Name <> "" AndAlso (TypeOf child Is SplitPanel OrElse TypeOf child Is DockTabStrip) Then
                    found.Add(child)
                    found.AddRange(Panes(child))
                End If
            Next
            Return found
        End Function
    End Class

End Namespace
