''' <summary>
''' Properties have no declared type; they expose Object and convert values to the field type when
''' set.
''' </summary>
Public Class PathoItem
    Private _libelle As String
    Private _code As String
    Private _pathotype As ePathoType
    Private _compteur As Long

    Public Property libelle
        Get
            Return _libelle
        End Get
        Set(ByVal Value)
            _libelle = Value
        End Set
    End Property
    Public Property code
        Get
            Return _code
        End Get
        Set(ByVal Value)
            _code = Value
        End Set
    End Property

    Public Property pathotype
        Get
            Return _pathotype
        End Get
        Set(ByVal Value)
            _pathotype = Value
        End Set
    End Property

    Public Property compteur
        Get
            Return _compteur
        End Get
        Set(ByVal Value)
            _compteur = Value
        End Set
    End Property


    ''' <summary>
    ''' pathotype arrives as Integer and is converted to ePathoType; Compteur is stored as given.
    ''' </summary>
    Sub New(ByVal libelle As String, ByVal code As String, ByVal pathotype As Integer, ByVal Compteur As Long)
        _libelle = libelle
        _code = code
        _pathotype = pathotype
        _compteur = Compteur

    End Sub

End Class

''' <summary>
''' Kind of a patient's item; the values are those that Lire_Patient gives the PathoItem of each
''' DICO code of X_PAT_VIDAL, with 14 for the physiological states (pregnancy, breastfeeding, liver).
''' </summary>
Public Enum ePathoType
    allergie = 10
    pathologie = 11
    chronique = 12
    textelibre = 13
    etatphysio = 14
End Enum
