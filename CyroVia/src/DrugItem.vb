''' <summary>
''' Pairs two strings, rubrique and valeur, which the constructor sets and which can be read and
''' written through Object-typed properties.
''' </summary>
Public Class DrugItem


    Private _rubrique As String
    Private _valeur As String

    ''' <summary>
    ''' Values assigned through these setters convert implicitly to String, so assigning 7 stores
    ''' "7".
    ''' </summary>
    Public Property rubrique() As Object
        Get
            Return _rubrique
        End Get
        Set(ByVal value As Object)
            _rubrique = value
        End Set
    End Property

    Public Property valeur() As Object
        Get
            Return _valeur
        End Get
        Set(ByVal value As Object)
            _valeur = value
        End Set
    End Property

    
    Public Sub New(ByVal _rub As String, ByVal _val As String)
        _rubrique = _rub
        _valeur = _val
    End Sub


End Class
