''' <summary>
''' Pairs a counter string with a label, both exposed as untyped Object properties. ToString returns
''' the label, so controls that show items by their string form display it.
''' </summary>
Public Class ValueDescription
    Private _compteur As String

    Private _libelle As String
    Public Property Libelle()
        Get
            Return Me._libelle
        End Get
        Set(ByVal value)
            Me._libelle = value
        End Set
    End Property
    Public Property Compteur()
        Get
            Return Me._compteur
        End Get
        Set(ByVal value)
            Me._compteur = value
        End Set
    End Property

    Public Sub New(ByVal Compteur As String, ByVal Libelle As String)
        _libelle = Libelle
        _compteur = Compteur
    End Sub
    Public Overrides Function ToString() As String
        Return Libelle
    End Function

End Class
