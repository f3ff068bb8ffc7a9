Public Class Company
    Private _pK_Company As Long
    ''' <summary>
    ''' Nullable, so Nothing means no value is set. This id is held apart from _applicationVersion,
    ''' and neither setter updates the other, so code that changes one must keep the two in step
    ''' itself.
    ''' </summary>
    Private _fK_ApplicationVersion As Long?
    Private _name As String
    Private _billingIdentifier As String
    ''' <summary>
    ''' A nullable Boolean has three states: True, False, or Nothing when unset. Callers reading
    ''' Active must handle Nothing; for example, Active.GetValueOrDefault() gives False for an unset
    ''' value.
    ''' </summary>
    Private _active As Boolean?
    Private _aesHash As String
    Private _masterKey As String
    Private _applicationVersion As ApplicationVersion
    ''' <summary>
    ''' Each collection field starts as an empty List, so the read-only properties below return an
    ''' empty list, not Nothing, for a newly created Company.
    ''' </summary>
    Private _imageServers As IList(Of ImageServer) = New List(Of ImageServer)
    Private _dataServers As IList(Of DataServer) = New List(Of DataServer)
    Private _companyPIIData As IList(Of CompanyPIIDatum) = New List(Of CompanyPIIDatum)
    Private _automatedTaskPerCompanies As IList(Of AutomatedTaskPerCompany) = New List(Of AutomatedTaskPerCompany)
    Private _internetServers As IList(Of InternetServer) = New List(Of InternetServer)
    Private _companySettings As IList(Of CompanySetting) = New List(Of CompanySetting)

    ''' <summary>
    ''' Every member is Overridable, so a subclass can replace any accessor. The setters here store
    ''' values exactly as given, with no validation or trimming.
    ''' </summary>
    Public Overridable Property PK_Company As Long
        Get
            Return Me._pK_Company
        End Get
        Set(value As Long)
            Me._pK_Company = value
        End Set
    End Property

    Public Overridable Property FK_ApplicationVersion As Long?
        Get
            Return Me._fK_ApplicationVersion
        End Get
        Set(value As Long?)
            Me._fK_ApplicationVersion = value
        End Set
    End Property

    Public Overridable Property Name As String
        Get
            Return Me._name
        End Get
        Set(value As String)
            Me._name = value
        End Set
    End Property

    Public Overridable Property BillingIdentifier As String
        Get
            Return Me._billingIdentifier
        End Get
        Set(value As String)
            Me._billingIdentifier = value
        End Set
    End Property

    Public Overridable Property Active As Boolean?
        Get
            Return Me._active
        End Get
        Set(value As Boolean?)
            Me._active = value
        End Set
    End Property

    Public Overridable Property AesHash As String
        Get
            Return Me._aesHash
        End Get
        Set(value As String)
            Me._aesHash = value
        End Set
    End Property

    Public Overridable Property MasterKey As String
        Get
            Return Me._masterKey
        End Get
        Set(value As String)
            Me._masterKey = value
        End Set
    End Property

    Public Overridable Property ApplicationVersion As ApplicationVersion
        Get
            Return Me._applicationVersion
        End Get
        Set(value As ApplicationVersion)
            Me._applicationVersion = value
        End Set
    End Property

    ''' <summary>
    ''' Read-only only stops callers from swapping the list. The getter returns the same instance
    ''' every time, so Add, Remove or Clear on the result change this Company's contents directly.
    ''' </summary>
    Public Overridable ReadOnly Property ImageServers As IList(Of ImageServer)
        Get
            Return Me._imageServers
        End Get
    End Property

    Public Overridable ReadOnly Property DataServers As IList(Of DataServer)
        Get
            Return Me._dataServers
        End Get
    End Property

    Public Overridable ReadOnly Property CompanyPIIData As IList(Of CompanyPIIDatum)
        Get
            Return Me._companyPIIData
        End Get
    End Property

    Public Overridable ReadOnly Property AutomatedTaskPerCompanies As IList(Of AutomatedTaskPerCompany)
        Get
            Return Me._automatedTaskPerCompanies
        End Get
    End Property

    Public Overridable ReadOnly Property InternetServers As IList(Of InternetServer)
        Get
            Return Me._internetServers
        End Get
    End Property

    Public Overridable ReadOnly Property CompanySettings As IList(Of CompanySetting)
        Get
            Return Me._companySettings
        End Get
    End Property

End Class
