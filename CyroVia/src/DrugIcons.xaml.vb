' Holds the DrugIcons user control, whose constructor only loads its XAML content, and
' DrugIconItem, a plain holder of seven string values. The constructor sets all seven values at
' once, and each value can be read and written through an Object-typed property. The two types
' share no state in this file.
Partial Public Class DrugIcons
    Inherits System.Windows.Controls.UserControl

    Public Sub New()
        InitializeComponent()
    End Sub
End Class
''' <summary>
''' Each property reads and writes one backing field of the same name with an underscore, so a value
''' set through the constructor can later be replaced through its property.
''' </summary>
Public Class DrugIconItem
    Private _market As String
    Private _dopant As String
    Private _toxique As String
    Private _vigilance As String
    Private _genref As String

    Private _food As String
    Private _restreint As String

    ''' <summary>
    ''' The Object setter converts implicitly to the String field, so assigning the number 3 stores
    ''' "3" and reading it back gives a String, not an Integer. Nothing stays Nothing.
    ''' </summary>
    Public Property restreint() As Object
        Get
            Return _restreint
        End Get
        Set(ByVal value As Object)
            _restreint = value
        End Set
    End Property


    Public Property market() As Object
        Get
            Return _market
        End Get
        Set(ByVal value As Object)
            _market = value
        End Set
    End Property

    Public Property dopant() As Object
        Get
            Return _dopant
        End Get
        Set(ByVal value As Object)
            _dopant = value
        End Set
    End Property

    Public Property toxique() As Object
        Get
            Return _toxique
        End Get
        Set(ByVal value As Object)
            _toxique = value
        End Set
    End Property

    Public Property vigilance() As Object
        Get
            Return _vigilance
        End Get
        Set(ByVal value As Object)
            _vigilance = value
        End Set
    End Property

    Public Property genref() As Object
        Get
            Return _genref
        End Get
        Set(ByVal value As Object)
            _genref = value
        End Set
    End Property

    Public Property food() As Object
        Get
            Return _food
        End Get
        Set(ByVal value As Object)
            _food = value
        End Set
    End Property

    ''' <summary>
    ''' The arguments are stored in the fields as given.
    ''' </summary>
    Public Sub New(ByVal market As String, ByVal dopant As String, ByVal toxique As String, ByVal vigilance As String, ByVal genref As String, ByVal food As String, ByVal restreint As String)
        Me._market = market
        Me._dopant = dopant
        Me._toxique = toxique
        Me._vigilance = vigilance
        Me._genref = genref
        Me._food = food
        Me._restreint = restreint
    End Sub

End Class
