''' <summary>
''' Holds one image server record's settings: its key, an owning company key and object, connection
''' strings, active and default flags, a database provider key and object, and connection-pool
''' numbers. Each property reads and writes its own backing field directly, with no checks,
''' conversions or side effects, so a value that is set comes back unchanged. Key properties and
''' their matching object properties are stored separately, and setting one never updates the other,
''' so callers must keep each pair consistent. Every property is Overridable, so a derived class can
''' wrap any get or set.
''' </summary>
Public Class ImageServer
    ''' <summary>
    ''' Long is not nullable, so this reads 0 until assigned, and an unassigned key cannot be told
    ''' apart from an assigned 0.
    ''' </summary>
    Private _pK_ImageServer As Long

    Private _fK_Company As Long

    Private _connectionInfo As String

    ''' <summary>
    ''' Nullable Boolean, where Nothing means no value was given, which is distinct from False;
    ''' readers must handle all three states, for example with GetValueOrDefault.
    ''' </summary>
    Private _active As Boolean?

    ''' <summary>
    ''' The extra underscore keeps this field apart from the _Default property, because Visual Basic
    ''' names are case-insensitive and a field named _default would clash with it.
    ''' </summary>
    Private __default As Boolean?

    Private _fK_DataBaseProvider As Long?

    Private _reportingConnectionInfo As String

    ''' <summary>
    ''' Each pool setting is a nullable Integer that stays Nothing until set, and nothing here
    ''' checks ranges or order between them, such as min idle against max idle.
    ''' </summary>
    Private _connectionPoolReserved As Integer?

    Private _connectionPoolMinIdle As Integer?

    Private _connectionPoolMaxIdle As Integer?

    Private _connectionPoolMaxConnectionAge As Integer?

    Private _connectionPoolActiveConnectionTimeout As Integer?

    Private _company As Company

    Private _dataBaseProvider As DataBaseProvider

    Public Overridable Property PK_ImageServer() As Long
        Get
            Return Me._pK_ImageServer
        End Get
        Set(ByVal value As Long)
            Me._pK_ImageServer = value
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

    Public Overridable Property Active() As Boolean?
        Get
            Return Me._active
        End Get
        Set(ByVal value As Boolean?)
            Me._active = value
        End Set
    End Property

    ''' <summary>
    ''' The leading underscore is needed because Default is a reserved word in Visual Basic.
    ''' </summary>
    Public Overridable Property _Default() As Boolean?
        Get
            Return Me.__default
        End Get
        Set(ByVal value As Boolean?)
            Me.__default = value
        End Set
    End Property

    Public Overridable Property FK_DataBaseProvider() As Long?
        Get
            Return Me._fK_DataBaseProvider
        End Get
        Set(ByVal value As Long?)
            Me._fK_DataBaseProvider = value
        End Set
    End Property

    Public Overridable Property ReportingConnectionInfo() As String
        Get
            Return Me._reportingConnectionInfo
        End Get
        Set(ByVal value As String)
            Me._reportingConnectionInfo = value
        End Set
    End Property

    Public Overridable Property ConnectionPoolReserved() As Integer?
        Get
            Return Me._connectionPoolReserved
        End Get
        Set(ByVal value As Integer?)
            Me._connectionPoolReserved = value
        End Set
    End Property

    Public Overridable Property ConnectionPoolMinIdle() As Integer?
        Get
            Return Me._connectionPoolMinIdle
        End Get
        Set(ByVal value As Integer?)
            Me._connectionPoolMinIdle = value
        End Set
    End Property

    Public Overridable Property ConnectionPoolMaxIdle() As Integer?
        Get
            Return Me._connectionPoolMaxIdle
        End Get
        Set(ByVal value As Integer?)
            Me._connectionPoolMaxIdle = value
        End Set
    End Property

    Public Overridable Property ConnectionPoolMaxConnectionAge() As Integer?
        Get
            Return Me._connectionPoolMaxConnectionAge
        End Get
        Set(ByVal value As Integer?)
            Me._connectionPoolMaxConnectionAge = value
        End Set
    End Property

    Public Overridable Property ConnectionPoolActiveConnectionTimeout() As Integer?
        Get
            Return Me._connectionPoolActiveConnectionTimeout
        End Get
        Set(ByVal value As Integer?)
            Me._connectionPoolActiveConnectionTimeout = value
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

    Public Overridable Property DataBaseProvider() As DataBaseProvider
        Get
            Return Me._dataBaseProvider
        End Get
        Set(ByVal value As DataBaseProvider)
            Me._dataBaseProvider = value
        End Set
    End Property

End Class
