' Stand-in for Telerik WinControls (no registry serves it), over plain WinForms.
' Base types, enums, shapes and themes that CyroVia uses.

Namespace Global.Telerik.WinControls

    Public Enum ElementVisibility
        Visible
        Hidden
        Collapsed
    End Enum

    Public Enum RadAutoSizeMode
        Auto
        WrapAroundChildren
        FitToAvailableSize
    End Enum

    Public Enum RadFitToSizeMode
        FitToParentBounds
        FitToParentPadding
        FitToParentContent
    End Enum

    Public Enum BorderBoxStyle
        SingleBorder
        FourBorders
        OuterInnerBorders
    End Enum

    Public Enum GradientStyles
        Solid
        Linear
        Radial
        Glass
        OfficeGlass
        OfficeGlassRect
        Gel
        Vista
    End Enum

    ''' <summary>Look settings of a control's root element; stored only.</summary>
    Public Class RootRadElement
        Public Property MinSize As Size
        Public Property Padding As Padding
        Public Property AutoSizeMode As RadAutoSizeMode
        Public Property ApplyShapeToControl As Boolean
    End Class

    Public Class ElementShape
        Inherits Component
    End Class

    ''' <summary>Theme names are recorded, not drawn: plain WinForms keeps its own look.</summary>
    Public Class ThemeResolutionService
        Public Shared Property ApplicationThemeName As String
    End Class

    Public Class RadControl
        Inherits ScrollableControl
        Implements ISupportInitialize

        Public Property ThemeName As String
        Public ReadOnly Property RootElement As New RootRadElement

        Public Overridable Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Overridable Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>
    ''' Common base of menu and command-bar items (the designer puts both kinds in RadItem arrays),
    ''' a ToolStripButton so it works both on a ToolStrip and in a drop-down menu.
    ''' </summary>
    Public Class RadItem
        Inherits ToolStripButton

        Private vis As ElementVisibility

        Public Property DisplayName As String
        Public Property Opacity As Double = 1
        Public Property Shape As ElementShape
        Public Property AutoSizeMode As RadAutoSizeMode

        ''' <summary>Hidden and Collapsed both take the item off its strip.</summary>
        Public Property Visibility As ElementVisibility
            Get
                Return vis
            End Get
            Set(value As ElementVisibility)
                vis = value
                Available = (value = ElementVisibility.Visible)
            End Set
        End Property

        Public Sub ResumeLayout(performLayout As Boolean)
            If performLayout Then Invalidate()
        End Sub
    End Class

End Namespace

Namespace Global.Telerik.WinControls.Enumerations
    Public Enum ToggleState
        Off
        [On]
        Indeterminate
    End Enum
End Namespace

Namespace Global.Telerik.WinControls.Tests
    Public Class QAShape
        Inherits ElementShape
    End Class

    Public Class DonutShape
        Inherits ElementShape
    End Class
End Namespace

Namespace Global.Telerik.WinControls.Themes

    ''' <summary>A theme component only names its theme.</summary>
    Public MustInherit Class RadThemeComponentBase
        Inherits Component

        Private ReadOnly name As String

        Protected Sub New(themeName As String)
            name = themeName
        End Sub

        Public ReadOnly Property ThemeName As String
            Get
                Return name
            End Get
        End Property
    End Class

    Public Class Office2007SilverTheme
        Inherits RadThemeComponentBase
        Public Sub New()
            MyBase.New("Office2007Silver")
        End Sub
    End Class

    Public Class Office2010BlackTheme
        Inherits RadThemeComponentBase
        Public Sub New()
            MyBase.New("Office2010Black")
        End Sub
    End Class

    Public Class Office2010BlueTheme
        Inherits RadThemeComponentBase
        Public Sub New()
            MyBase.New("Office2010Blue")
        End Sub
    End Class

    Public Class TelerikMetroTheme
        Inherits RadThemeComponentBase
        Public Sub New()
            MyBase.New("TelerikMetro")
        End Sub
    End Class

End Namespace
