''' <summary>
''' Holds a patient's birth date, weight, height, hepatic insufficiency level and creatinine
''' clearance with its date, and exposes them to a property grid through ComponentModel attributes
''' that group, label and describe each value. Most properties just read and write a private field.
''' Age is the exception: it is worked out again from the birth date each time it is read, and
''' values written to it are dropped.
''' </summary>
Public Class ViewPatient
    ''' <summary>
    ''' Severity scale for Hepatic, where aucune = 0 is the default value of a new instance.
    ''' </summary>
    Public Enum TypeInsuffisance As Integer
        aucune = 0
        modérée = 1
        sévère = 2
    End Enum
    Dim _dateN As Date
    Dim _poids As Single
    Dim _age As Single
    Dim _taille As Single
    Dim _creatinclerance As Single
   Dim _datecreatine As DateTime

    <System.ComponentModel.Category("MorphoPhysiologie"), System.ComponentModel.DisplayName("Date de naissance"), System.ComponentModel.Description("Date de naissance")>
    Public Property daten As Date
        Get
            Return _dateN
        End Get
        Set(ByVal value As Date)
            _dateN = value
        End Set
    End Property
    ''' <summary>
    ''' ReadOnly(True) only locks the value in the grid. The empty setter means assignments from
    ''' code are also ignored.
    ''' </summary>
    <System.ComponentModel.Category("MorphoPhysiologie"), System.ComponentModel.DisplayName("Age"), System.ComponentModel.Description("Age"), System.ComponentModel.ReadOnly(True)>
    Public Property Age As String
        Get
            ' When daten has never been set, _dateN is Date.MinValue, and that default date is
            ' what gets passed on.
            Return Gbl_Module.Age_Patient(_dateN.ToShortDateString)
        End Get
        Set(ByVal value As String)

        End Set
    End Property
    <System.ComponentModel.Category("MorphoPhysiologie"), System.ComponentModel.DisplayName("Poids"), System.ComponentModel.Description("Poids en kg")>
    Public Property Poids As Single
        Get
            Return _poids
        End Get
        Set(ByVal value As Single)
            _poids = value
        End Set
    End Property
    <System.ComponentModel.Category("MorphoPhysiologie"), System.ComponentModel.DisplayName("Taille"), System.ComponentModel.Description("Taille en cm")>
    Public Property Taille As Single
        Get
            Return _taille
        End Get
        Set(ByVal value As Single)
            _taille = value
        End Set
    End Property

    <System.ComponentModel.Category("MorphoPhysiologie"), System.ComponentModel.DisplayName("Insuffisance hépatique"), System.ComponentModel.Description("Insufisance hépatique")>
    Public Property Hepatic As TypeInsuffisance

    ''' <summary>
    ''' ReadOnly(True) blocks editing in the grid only. Code can still assign a value through the
    ''' setter.
    ''' </summary>
    <System.ComponentModel.Category("Creatinine"), System.ComponentModel.DisplayName("Clairance"), System.ComponentModel.Description("Clairance de la créatinine"), System.ComponentModel.ReadOnly(True)>
    Public Property CreatinClerance As Single
        Get
            Return _creatinclerance
        End Get
        Set(ByVal value As Single)
            _creatinclerance = value
        End Set
    End Property
    <System.ComponentModel.Category("Creatinine"), System.ComponentModel.ReadOnly(True), System.ComponentModel.DisplayName("Date de la donnée"), System.ComponentModel.Description("Date de la donnée Clairance de la créatinine")>
    Public Property DateCreatine As DateTime
        Get
            Return _datecreatine
        End Get
        Set(ByVal value As DateTime)
            _datecreatine = value
        End Set
    End Property

End Class
