''' <summary>
''' Holds one alert: an alert kind, a product name and a label, set by the constructor and read or
''' replaced through untyped properties. eTypeAlert numbers the kinds.
''' </summary>
Public Class AlerteItem
    Private _typealert As eTypeAlert
    Private _nomproduit As String
    Private _libelle As String

    Public Property libelle
        Get
            Return _libelle
        End Get
        Set(ByVal Value)
            _libelle = Value
        End Set
    End Property

    Public Property nomproduit

        Get
            Return _nomproduit
        End Get
        Set(ByVal Value)
            _nomproduit = Value
        End Set
    End Property

    Public Property typealert
        Get
            Return _typealert
        End Get
        Set(ByVal Value)
            _typealert = Value
        End Set
    End Property


    Sub New(ByVal typealert As Integer, ByVal nomproduit As String, ByVal libelle As String)
        _libelle = libelle
        _nomproduit = nomproduit
        ' The Integer is converted to eTypeAlert without a range check, so a value outside 0 to 4
        ' is stored as it is.
        _typealert = typealert

    End Sub
End Class

''' <summary>
''' Kind of an alert, as the Job checks number them.
''' </summary>
Public Enum eTypeAlert
    redondance = 0
    interaction = 1
    allergie = 2
    contreindication = 3
    donneepatient = 4
End Enum
