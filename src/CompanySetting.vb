''' <summary>
''' Holds one company's settings record: its own key, the owning company's key and object, and an
''' EnforceVersion flag, each kept in a private field behind an overridable property that stores
''' values without checks.
''' </summary>
Public Class CompanySetting

    Private _pK_CompanySetting As Long
    Private _fK_Company As Long
    Private _enforceVersion As Boolean
    Private _company As Company

    ''' <summary>
    ''' Leaves both keys at zero, EnforceVersion False and Company Nothing until set.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Overridable Property PK_CompanySetting As Long
        Get
            Return _pK_CompanySetting
        End Get
        Set(value As Long)
            _pK_CompanySetting = value
        End Set
    End Property

    ''' <summary>
    ''' Stored apart from Company, so setting either leaves the other unchanged and callers must
    ''' keep them matching.
    ''' </summary>
    Public Overridable Property FK_Company As Long
        Get
            Return _fK_Company
        End Get
        Set(value As Long)
            _fK_Company = value
        End Set
    End Property

    Public Overridable Property EnforceVersion As Boolean
        Get
            Return _enforceVersion
        End Get
        Set(value As Boolean)
            _enforceVersion = value
        End Set
    End Property

    Public Overridable Property Company As Company
        Get
            Return _company
        End Get
        Set(value As Company)
            _company = value
        End Set
    End Property

End Class
