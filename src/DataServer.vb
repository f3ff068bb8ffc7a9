' Holds one data-server record as plain field-backed properties: a Long key, a company key, two
' connection text values, an optional active flag, an optional provider key, five optional
' connection-pool numbers, and object references to the related Company and DataBaseProvider.
' Every accessor only reads or writes its own private field, with no validation or defaults, so
' callers get back exactly what they stored. Key values and navigation objects are kept
' independently: assigning Company does not change FK_Company, nor the reverse, so code that sets
' one must keep the other consistent itself. All properties are Overridable, letting a derived
' type replace any accessor.
#Region "Imports"

Imports System

Imports Telerik.OpenAccess

#End Region

Partial Public Class DataServer

#Region "Primitive Properties"

    ''' <summary>
    ''' Long-typed key with no guard; a new instance holds 0 until assigned.
    ''' </summary>
    Private _pK_DataServer As Long
    Public Overridable Property PK_DataServer As Long
        Get
            Return Me._pK_DataServer
        End Get
        Set(value As Long)
            Me._pK_DataServer = value
        End Set
    End Property

    Private _fK_Company As Long
    Public Overridable Property FK_Company As Long
        Get
            Return Me._fK_Company
        End Get
        Set(value As Long)
            Me._fK_Company = value
        End Set
    End Property

    Private _connectionInfo As String
    Public Overridable Property ConnectionInfo As String
        Get
            Return Me._connectionInfo
        End Get
        Set(value As String)
            Me._connectionInfo = value
        End Set
    End Property

    ''' <summary>
    ''' Nullable, so the flag has three states: True, False, and Nothing when no value was ever set;
    ''' callers testing it must handle Nothing separately.
    ''' </summary>
    Private _active As Nullable(Of Boolean)
    Public Overridable Property Active As Nullable(Of Boolean)
        Get
            Return Me._active
        End Get
        Set(value As Nullable(Of Boolean))
            Me._active = value
        End Set
    End Property

    ''' <summary>
    ''' Nothing here means no provider key is recorded, unlike FK_Company, which is a plain Long and
    ''' can never be Nothing.
    ''' </summary>
    Private _fK_DataBaseProvider As Nullable(Of Long)
    Public Overridable Property FK_DataBaseProvider As Nullable(Of Long)
        Get
            Return Me._fK_DataBaseProvider
        End Get
        Set(value As Nullable(Of Long))
            Me._fK_DataBaseProvider = value
        End Set
    End Property

    ''' <summary>
    ''' Stored separately from ConnectionInfo; neither value falls back to the other when it is
    ''' Nothing.
    ''' </summary>
    Private _reportingConnectionInfo As String
    Public Overridable Property ReportingConnectionInfo As String
        Get
            Return Me._reportingConnectionInfo
        End Get
        Set(value As String)
            Me._reportingConnectionInfo = value
        End Set
    End Property

    ''' <summary>
    ''' Each of the five pool settings is a nullable Integer with no range check, so zero or
    ''' negative values are stored as given, and Nothing marks an unset setting.
    ''' </summary>
    Private _connectionPoolReserved As Nullable(Of Integer)
    Public Overridable Property ConnectionPoolReserved As Nullable(Of Integer)
        Get
            Return Me._connectionPoolReserved
        End Get
        Set(value As Nullable(Of Integer))
            Me._connectionPoolReserved = value
        End Set
    End Property

    Private _connectionPoolMinIdle As Nullable(Of Integer)
    Public Overridable Property ConnectionPoolMinIdle As Nullable(Of Integer)
        Get
            Return Me._connectionPoolMinIdle
        End Get
        Set(value As Nullable(Of Integer))
            Me._connectionPoolMinIdle = value
        End Set
    End Property

    Private _connectionPoolMaxIdle As Nullable(Of Integer)
    Public Overridable Property ConnectionPoolMaxIdle As Nullable(Of Integer)
        Get
            Return Me._connectionPoolMaxIdle
        End Get
        Set(value As Nullable(Of Integer))
            Me._connectionPoolMaxIdle = value
        End Set
    End Property

    Private _connectionPoolMaxConnectionAge As Nullable(Of Integer)
    Public Overridable Property ConnectionPoolMaxConnectionAge As Nullable(Of Integer)
        Get
            Return Me._connectionPoolMaxConnectionAge
        End Get
        Set(value As Nullable(Of Integer))
            Me._connectionPoolMaxConnectionAge = value
        End Set
    End Property

    Private _connectionPoolActiveConnectionTimeout As Nullable(Of Integer)
    Public Overridable Property ConnectionPoolActiveConnectionTimeout As Nullable(Of Integer)
        Get
            Return Me._connectionPoolActiveConnectionTimeout
        End Get
        Set(value As Nullable(Of Integer))
            Me._connectionPoolActiveConnectionTimeout = value
        End Set
    End Property


#End Region

#Region "Navigation Properties"

    ''' <summary>
    ''' Starts as Nothing; reading it before assignment yields Nothing even when FK_Company is
    ''' nonzero.
    ''' </summary>
    Private _company As Company
    Public Overridable Property Company As Company
        Get
            Return Me._company
        End Get
        Set(value As Company)
            Me._company = value
        End Set
    End Property

    Private _dataBaseProvider As DataBaseProvider
    Public Overridable Property DataBaseProvider As DataBaseProvider
        Get
            Return Me._dataBaseProvider
        End Get
        Set(value As DataBaseProvider)
            Me._dataBaseProvider = value
        End Set
    End Property

#End Region

End Class
