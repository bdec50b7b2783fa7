''' <summary>
''' Holds one prescribed product as a plain data record. The constructor sets every value at once,
''' and each private field then gets a read/write property with no checks between them. The
''' presentation text starts as a copy of the product name. The product id is kept as text but is
''' read and written as an integer. Several properties are declared without a type, so callers and
''' data binding see them as Object.
''' </summary>
Public Class PrescriptionItem
    Private _nomproduit As String
    Private _produitpresentation As String
    Private _posologie As String
    Private _vigilance As String
    ''' <summary>
    ''' Stored as text even though the constructor and ProductId both pass integers, so every read
    ''' converts it back to Integer.
    ''' </summary>
    Private _productid As String
    Private _dopant As String
    Private _genref As String
    Private _toxique As String
    Private _indications As String
    Private _ald As Integer
    Private _chronique As Integer
    Private _market As String
    Private _alerte As Integer
    Private _uniteid As Integer
    ''' <summary>
    ''' Single precision, so a dose such as 0.1 is held only approximately.
    ''' </summary>
    Private _dose As Single
    Private _bulk As String
    ''' <summary>
    ''' DateTime cannot be null, so a Date argument of Nothing arrives here as DateTime.MinValue.
    ''' </summary>
    Private _datefin As DateTime
    Private _drugtype As String
    Private _food As String
    Private _restreint As String
    ''' <summary>
    ''' Has no As clause, so the property is Object, and whatever is assigned is converted to String
    ''' when it is stored in the field.
    ''' </summary>
    Public Property ProduitPresentation()
        Get
            Return Me._produitpresentation
        End Get
        Set(ByVal value)
            Me._produitpresentation = value
        End Set
    End Property
    ''' <summary>
    ''' Declared between properties rather than with the other fields, but it is set by the
    ''' constructor like them.
    ''' </summary>
    Private _unitdosage As String
    ''' <summary>
    ''' Object-typed like ProduitPresentation, and it backs the unitdosage text, which is separate
    ''' from the integer unitID.
    ''' </summary>
    Public Property unitdosage()
        Get
            Return Me._unitdosage
        End Get
        Set(ByVal value)
            Me._unitdosage = value
        End Set
    End Property
    Public Property food()
        Get
            Return Me._food
        End Get
        Set(ByVal value)
            Me._food = value
        End Set
    End Property

    Public Property datefin() As DateTime
        Get
            Return Me._datefin
        End Get
        Set(ByVal value As DateTime)
            Me._datefin = value
        End Set
    End Property
    ''' <summary>
    ''' Object-typed, so an assigned value is converted to String on storage.
    ''' </summary>
    Public Property bulk()
        Get
            Return Me._bulk
        End Get
        Set(ByVal value)
            Me._bulk = value
        End Set
    End Property


    Public Property Dose() As Single
        Get
            Return Me._dose
        End Get
        Set(ByVal value As Single)
            Me._dose = value
        End Set
    End Property


    ''' <summary>
    ''' Backed by _uniteid, which the constructor fills from its unite argument.
    ''' </summary>
    Public Property unitID() As Integer
        Get
            Return Me._uniteid
        End Get
        Set(ByVal value As Integer)
            Me._uniteid = value
        End Set
    End Property
    ''' <summary>
    ''' Object-typed, and it returns the stored String unchanged.
    ''' </summary>
    Public Property market()
        Get
            Return Me._market
        End Get
        Set(ByVal value)
            Me._market = value
        End Set
    End Property


    Public Property Ald() As Integer
        Get
            Return Me._ald
        End Get
        Set(ByVal value As Integer)
            Me._ald = value
        End Set
    End Property

    Public Property Chronique() As Integer
        Get
            Return Me._chronique
        End Get
        Set(ByVal value As Integer)
            Me._chronique = value
        End Set
    End Property

    Public Property dopant() As String
        Get
            Return Me._dopant
        End Get
        Set(ByVal value As String)
            Me._dopant = value
        End Set
    End Property

    Public Property genref() As String
        Get
            Return Me._genref
        End Get
        Set(ByVal value As String)
            Me._genref = value
        End Set
    End Property
    Public Property toxique() As String
        Get
            Return Me._toxique
        End Get
        Set(ByVal value As String)
            Me._toxique = value
        End Set
    End Property
    Public Property restreint() As String
        Get
            Return Me._restreint
        End Get
        Set(ByVal value As String)
            Me._restreint = value
        End Set
    End Property

    Public Property Indications() As String
        Get
            Return Me._indications
        End Get
        Set(ByVal value As String)
            Me._indications = value
        End Set
    End Property
    Public Property NomProduit() As String
        Get
            Return Me._nomproduit
        End Get
        Set(ByVal value As String)
            Me._nomproduit = value
        End Set
    End Property
    Public Property Posologie() As String
        Get
            Return Me._posologie
        End Get
        Set(ByVal value As String)
            Me._posologie = value
        End Set
    End Property

    Public Property vigilance() As String
        Get
            Return Me._vigilance
        End Get
        Set(ByVal value As String)
            Me._vigilance = value
        End Set
    End Property
    ''' <summary>
    ''' Converts between the Integer that callers use and the String field: setting 42 stores "42",
    ''' and reading parses it back to 42.
    ''' </summary>
    Public Property ProductId() As Integer
        Get
            Return Me._productid
        End Get
        Set(ByVal value As Integer)
            Me._productid = value
        End Set
    End Property

    Public Property alerte() As Integer
        Get
            Return Me._alerte
        End Get
        Set(ByVal value As Integer)
            Me._alerte = value
        End Set
    End Property
    ''' <summary>
    ''' Object-typed like ProduitPresentation, and it returns the stored string.
    ''' </summary>
    Public Property DrugType()
        Get
            Return Me._drugtype
        End Get
        Set(ByVal value)
            Me._drugtype = value
        End Set
    End Property

    ''' <summary>
    ''' Declared near the end but set by the constructor from its last argument.
    ''' </summary>
    Private _cip13 As String
    Public Property CIP13() As String
        Get
            Return Me._cip13
        End Get
        Set(ByVal value As String)
            Me._cip13 = value
        End Set
    End Property

    ''' <summary>
    ''' Every field is filled positionally from 21 arguments, and many of them are String. Swapping
    ''' two string arguments, such as dopant and toxique, still compiles but stores each value under
    ''' the wrong property. Indications comes after restreint and before the product id.
    ''' </summary>
    Public Sub New(ByVal nomproduit As String, _
                   ByVal posologie As String, _
                   ByVal market As String, _
                   ByVal dopant As String, _
                   ByVal toxique As String, _
                   ByVal vigilance As String, _
                   ByVal genref As String, _
                   ByVal restreint As String, _
                   ByVal _indics As String, _
                   ByVal _prodid As Integer, _
                   ByVal alerte As Integer, _
                   ByVal unite As Integer, _
                   ByVal Dose As Single, _
                   ByVal bulk As String, _
                   ByVal datefin As Date, _
                   ByVal drugtype As String,
                   ByVal food As String,
                   ByVal chronique As Integer, _
                   ByVal unitdosage As String, _
                   ByVal ald As Integer, _
                   ByVal cip13 As String)
        _nomproduit = nomproduit
        ' Presentation starts equal to the product name, and only a later ProduitPresentation
        ' assignment makes the two differ.
        _produitpresentation = nomproduit
        _posologie = posologie
        _vigilance = vigilance
        _genref = genref
        _toxique = toxique
        _dopant = dopant
        _indications = _indics
        _market = market
        ' Integer-to-String conversion, so an id of 42 is kept as "42".
        _productid = _prodid
        _alerte = alerte
        _uniteid = unite
        _dose = Dose
        _datefin = datefin
        _bulk = bulk
        _drugtype = drugtype
        _food = food
        _chronique = chronique
        _unitdosage = unitdosage
        _restreint = restreint
        _ald = ald
        _cip13 = cip13
    End Sub
End Class
