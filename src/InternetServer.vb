''' <summary>
''' Holds one internet server record as plain state: each property reads or writes its own backing
''' field with no validation, defaulting or side effects. Key values and the matching object
''' references are stored separately, so setting FK_Company does not change Company, and the reverse
''' is also true; callers must keep each pair consistent. Every member is Overridable, so a subclass
''' can replace any accessor.
''' </summary>
Public Class InternetServer

    ''' <summary>
    ''' Because Long is not nullable, this key reads 0 until it is assigned.
    ''' </summary>
    Private _pK_InternetServer As Long

    ''' <summary>
    ''' Unlike the provider key, the company key cannot be Nothing, so a new instance reports 0
    ''' rather than no value.
    ''' </summary>
    Private _fK_Company As Long

    ''' <summary>
    ''' Stored exactly as given, with no format check here, and it is Nothing until set.
    ''' </summary>
    Private _connectionInfo As String

    ''' <summary>
    ''' Has three states: True, False, or Nothing when never assigned. For example,
    ''' Active.GetValueOrDefault() treats Nothing as False.
    ''' </summary>
    Private _active As System.Nullable(Of Boolean)

    ''' <summary>
    ''' Nullable, so a server may have no provider key; this value is kept apart from
    ''' _dataBaseProvider.
    ''' </summary>
    Private _fK_DataBaseProvider As System.Nullable(Of Long)

    ''' <summary>
    ''' All pool values are nullable, and no range or ordering is enforced between them, so MinIdle
    ''' may exceed MaxIdle if a caller sets them that way.
    ''' </summary>
    Private _connectionPoolReserved As System.Nullable(Of Integer)

    Private _connectionPoolMinIdle As System.Nullable(Of Integer)

    Private _connectionPoolMaxIdle As System.Nullable(Of Integer)

    Private _connectionPoolMaxConnectionAge As System.Nullable(Of Integer)

    Private _connectionPoolActiveConnectionTimeout As System.Nullable(Of Integer)

    ''' <summary>
    ''' Provider reference that is not loaded or checked against _fK_DataBaseProvider here.
    ''' </summary>
    Private _dataBaseProvider As DataBaseProvider

    ''' <summary>
    ''' Company reference that is not derived from _fK_Company.
    ''' </summary>
    Private _company As Company

    Public Overridable Property PK_InternetServer() As Long
        Get
            Return Me._pK_InternetServer
        End Get
        Set(ByVal value As Long)
            Me._pK_InternetServer = value
        End Set
    End Property

    Public Overridable Property FK_Company() As Long
        Get
            Return Me._fK_Company
        End Get
        Set(ByVal value As Long)
            Me._fK_Company = value
        End Set
    End Property

    Public Overridable Property ConnectionInfo() As String
        Get
            Return Me._connectionInfo
        End Get
        Set(ByVal value As String)
            Me._connectionInfo = value
        End Set
    End Property

    Public Overridable Property Active() As System.Nullable(Of Boolean)
        Get
            Return Me._active
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            Me._active = value
        End Set
    End Property

    Public Overridable Property FK_DataBaseProvider() As System.Nullable(Of Long)
        Get
            Return Me._fK_DataBaseProvider
        End Get
        Set(ByVal value As System.Nullable(Of Long))
            Me._fK_DataBaseProvider = value
        End Set
    End Property

    Public Overridable Property ConnectionPoolReserved() As System.Nullable(Of Integer)
        Get
            Return Me._connectionPoolReserved
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            Me._connectionPoolReserved = value
        End Set
    End Property

    Public Overridable Property ConnectionPoolMinIdle() As System.Nullable(Of Integer)
        Get
            Return Me._connectionPoolMinIdle
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            Me._connectionPoolMinIdle = value
        End Set
    End Property

    Public Overridable Property ConnectionPoolMaxIdle() As System.Nullable(Of Integer)
        Get
            Return Me._connectionPoolMaxIdle
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            Me._connectionPoolMaxIdle = value
        End Set
    End Property

    Public Overridable Property ConnectionPoolMaxConnectionAge() As System.Nullable(Of Integer)
        Get
            Return Me._connectionPoolMaxConnectionAge
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            Me._connectionPoolMaxConnectionAge = value
        End Set
    End Property

    Public Overridable Property ConnectionPoolActiveConnectionTimeout() As System.Nullable(Of Integer)
        Get
            Return Me._connectionPoolActiveConnectionTimeout
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            Me._connectionPoolActiveConnectionTimeout = value
        End Set
    End Property

    ''' <summary>
    ''' Returns whatever reference was last set, which may be Nothing even when FK_DataBaseProvider
    ''' has a value.
    ''' </summary>
    Public Overridable Property DataBaseProvider() As DataBaseProvider
        Get
            Return Me._dataBaseProvider
        End Get
        Set(ByVal value As DataBaseProvider)
            Me._dataBaseProvider = value
        End Set
    End Property

    Public Overridable Property Company() As Company
        Get
            Return Me._company
        End Get
        Set(ByVal value As Company)
            Me._company = value
        End Set
    End Property

End Class
