' Stand-in for Telerik WinControls (no registry serves it), over plain WinForms.
' The form, page view, calendar, editors and desktop alert that CyroVia uses.

Imports Telerik.WinControls

Namespace Global.Telerik.WinControls.UI

    Public Class RadForm
        Inherits Form
        Implements ISupportInitialize

        Public Property ThemeName As String
        Public ReadOnly Property RootElement As New RootRadElement

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Enum PageViewMode
        Strip
        Stack
        Outlook
        ExplorerBar
        Backstage
    End Enum

    Public Class RadPageViewStackElement
        Public Property Tag As Object
    End Class

    Public Class RadPageViewPage
        Inherits TabPage
    End Class

    ''' <summary>A tab control: its pages are RadPageViewPages.</summary>
    Public Class RadPageView
        Inherits TabControl
        Implements ISupportInitialize

        Public Property ThemeName As String
        ''' <summary>
        ''' ViewMode is only stored: the pages always show as ordinary tabs, unlike Telerik, where
        ''' Stack, Outlook and the other modes change the layout.
        ''' </summary>
        Public Property ViewMode As PageViewMode
        Public ReadOnly Property ViewElement As New RadPageViewStackElement

        Public Event SelectedPageChanged As EventHandler

        Public ReadOnly Property Pages As TabPageCollection
            Get
                Return TabPages
            End Get
        End Property

        Public Property SelectedPage As RadPageViewPage
            Get
                Return TryCast(SelectedTab, RadPageViewPage)
            End Get
            Set(value As RadPageViewPage)
                SelectedTab = value
            End Set
        End Property

        Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            RaiseEvent SelectedPageChanged(Me, EventArgs.Empty)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>
    ''' A month calendar. SelectedDate is the last date the user clicked; until then it is the
    ''' first preset of SelectedDates (Date.MinValue when none). The calendar opens on today.
    ''' </summary>
    Public Class RadCalendar
        Inherits RadControl

        Private WithEvents cal As New MonthCalendar With {.MaxSelectionCount = 1}

        Public ReadOnly Property SelectedDates As New List(Of Date)
        ''' <summary>
        ''' These cell and header settings are only kept; the MonthCalendar does not use them as
        ''' Telerik's calendar does.
        ''' </summary>
        Public Property CellAlign As ContentAlignment
        Public Property CellMargin As Padding
        Public Property CellPadding As Padding
        Public Property HeaderHeight As Integer
        Public Property HeaderWidth As Integer

        Public Sub New()
            Controls.Add(cal)
        End Sub

        Public Property SelectedDate As Date
            Get
                Return If(SelectedDates.Count > 0, SelectedDates(0), Date.MinValue)
            End Get
            Set(value As Date)
                ' Setting the date in code changes only SelectedDates, and the MonthCalendar on
                ' screen is neither moved to it nor highlighted, unlike Telerik's calendar, which
                ' shows its selection.
                SelectedDates.Clear()
                SelectedDates.Add(value)
            End Set
        End Property

        Public Property RangeMaxDate As Date
            Get
                Return cal.MaxDate
            End Get
            Set(value As Date)
                cal.MaxDate = value
            End Set
        End Property

        Private Sub cal_DateSelected(sender As Object, e As DateRangeEventArgs) Handles cal.DateSelected
            SelectedDate = e.Start.Date
        End Sub
    End Class

    Public Class RadSpinEditor
        Inherits NumericUpDown

        Public ReadOnly Property RootElement As New RootRadElement

        Public Property ShowBorder As Boolean
            Get
                Return BorderStyle <> BorderStyle.None
            End Get
            Set(value As Boolean)
                BorderStyle = If(value, BorderStyle.Fixed3D, BorderStyle.None)
            End Set
        End Property
    End Class

    Public Enum MaskType
        None
        DateTime
        Numeric
        Standard
        Regex
        IP
        EMail
    End Enum

    ''' <summary>Only standard masks exist here: Mask is the MaskedTextBox's own.</summary>
    Public Class RadMaskedEditBox
        Inherits MaskedTextBox
        Implements ISupportInitialize

        ''' <summary>
        ''' MaskType is ignored: Mask is always read as a MaskedTextBox mask, whereas Telerik reads
        ''' it by MaskType, for instance as a numeric format string under Numeric.
        ''' </summary>
        Public Property MaskType As MaskType

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>
    ''' A small always-on-top window at the bottom right of the screen, shown without taking the
    ''' focus, holding the caption, the image and the text. Animation and sound settings are kept only.
    ''' </summary>
    Public Class RadDesktopAlert
        Inherits Component

        Private popup As AlertWindow

        Public Property CaptionText As String
        Public Property ContentText As String
        Public Property ContentImage As Image
        Public Property FixedSize As Size = New Size(330, 100)
        Public Property Opacity As Single = 1
        Public Property CanMove As Boolean = True
        Public Property RightToLeft As RightToLeft
        Public Property ThemeName As String
        Public Property PopupAnimation As Boolean
        Public Property PopupAnimationFrames As Integer
        Public Property FadeAnimationFrames As Integer
        Public Property FadeAnimationSpeed As Integer
        Public Property PlaySound As Boolean
        Public Property SoundToPlay As Object
        ''' <summary>
        ''' The window has no options or pin button, and these flags change nothing, unlike
        ''' Telerik's alert.
        ''' </summary>
        Public Property ShowOptionsButton As Boolean
        Public Property ShowPinButton As Boolean

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        Public Sub Show()
            If popup Is Nothing OrElse popup.IsDisposed Then popup = New AlertWindow
            With popup
                .Text = CaptionText
                .Body.Text = ContentText
                .Body.Image = ContentImage
                .Body.RightToLeft = RightToLeft
                .Size = FixedSize
                .Opacity = Opacity
                Dim area = Screen.PrimaryScreen.WorkingArea
                .Location = New Point(area.Right - .Width, area.Bottom - .Height)
                .Show()
            End With
        End Sub

        Public Sub Hide()
            If popup IsNot Nothing AndAlso Not popup.IsDisposed Then popup.Hide()
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing AndAlso popup IsNot Nothing Then popup.Dispose()
            MyBase.Dispose(disposing)
        End Sub

        Private Class AlertWindow
            Inherits Form

            Public ReadOnly Body As New Label With {.Dock = DockStyle.Fill, .ImageAlign = ContentAlignment.MiddleLeft, .TextAlign = ContentAlignment.MiddleCenter}

            Public Sub New()
                FormBorderStyle = FormBorderStyle.FixedToolWindow
                ShowInTaskbar = False
                StartPosition = FormStartPosition.Manual
                TopMost = True
                Controls.Add(Body)
            End Sub

            Protected Overrides ReadOnly Property ShowWithoutActivation As Boolean
                Get
                    Return True
                End Get
            End Property
        End Class
    End Class

End Namespace
