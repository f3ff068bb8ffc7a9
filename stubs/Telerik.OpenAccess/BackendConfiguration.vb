' Stand-in for Telerik Data Access (OpenAccess ORM), which no registry serves: the backend settings
' that the data access library sets. Written from its callers; see the README.

''' <summary>
''' Which engine and ADO.NET provider a context uses, and the settings for its connections and
''' runtime. A new configuration has all its groups. The stand-in uses Backend, ProviderName,
''' ConnectionPool.IsolationLevel, Runtime.CommandTimeout and Runtime.ReturnNullForRowNotFound; the
''' other settings are kept only.
''' </summary>
Public Class BackendConfiguration
    ''' <summary>MsSql, Azure, PostgreSql or MySql.</summary>
    Public Property Backend As String
    ''' <summary>The ADO.NET invariant name of the provider.</summary>
    Public Property ProviderName As String
    ''' <summary>Filled from the open connection when a context opens its database.</summary>
    Public ReadOnly Property BackendInfo As New BackendInformation()
    Public ReadOnly Property ConnectionPool As New ConnectionPoolConfiguration()
    Public ReadOnly Property SecondLevelCache As New SecondLevelCacheConfiguration()
    Public ReadOnly Property Runtime As New RuntimeConfiguration()

    Public Class BackendInformation
        Public Property Backend As String
        Public Property ServerVersion As String
    End Class

    Public Class ConnectionPoolConfiguration
        Public Property BlockWhenFull As Boolean
        Public Property MaxActive As Integer
        Public Property Pool As ConnectionPoolType
        Public Property ActiveConnectionTimeout As Integer
        Public Property Reserved As Integer
        Public Property IsolationLevel As System.Data.IsolationLevel = System.Data.IsolationLevel.ReadCommitted
        Public ReadOnly Property Integrated As New IntegratedPoolConfiguration()
    End Class

    Public Class IntegratedPoolConfiguration
        Public Property MaxIdle As Integer
        Public Property MinIdle As Integer
        Public Property MaxConnectionAge As Integer
    End Class

    Public Class SecondLevelCacheConfiguration
        Public Property Enabled As Boolean
        Public Property Strategy As CacheStrategy
    End Class

    Public Class RuntimeConfiguration
        Public Property ReturnNullForRowNotFound As Boolean
        Public Property ParallelFetchingEnabled As Boolean
        ''' <summary>Seconds a command may run.</summary>
        Public Property CommandTimeout As Integer = 30
        Public Property LockTimeoutMSec As Integer
        Public Property CacheReferenceType As CacheReferenceType
        Public Property DefaultStreamBufferSize As Integer
    End Class
End Class

Public Enum ConnectionPoolType
    Integrated
End Enum

Public Enum CacheStrategy
    List
End Enum

Public Enum CacheReferenceType
    WeakReference
End Enum
