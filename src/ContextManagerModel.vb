' Sets up a Telerik OpenAccess data context for the context-manager data model and exposes it as a
' unit of work. The shared constructor loads the mapping from the embedded
' ContextManagerModel.rlinq resource and builds one shared backend configuration, choosing the
' database backend and ADO.NET provider from the backend type of a connection context.
' Constructors that receive no BackendConfiguration or MetadataSource pass that shared state to
' the base class. Each queryable property returns GetAll for one entity type, and the IUnitOfWork
' members forward to the base. When the database opens, the shared backend and a cached metadata
' container with optimistic concurrency switched off take the place of the values the base offers.
Imports SOLNEVAN.ContextManager.Services.DataModels
Imports Telerik.OpenAccess
Imports Telerik.OpenAccess.Metadata
Imports Telerik.OpenAccess.Metadata.CodeMetaElements

Public Class ContextManagerModel
    Inherits OpenAccessContext
    Implements IContextManagerModelUnitOfWork

    ''' <summary>
    ''' Default connection string name used by the parameterless and backend-only constructors; the
    ''' ConnectionStringContextManager setter overwrites it for instances created afterwards.
    ''' </summary>
    Private Shared connectionStringName As String = "Connection"
    ''' <summary>
    ''' Passed to the base by every constructor that takes no BackendConfiguration, and again in
    ''' OnDatabaseOpen; GetBackendConfiguration(connectionContext) edits this same object in place.
    ''' </summary>
    Private Shared backend As BackendConfiguration
    Private Shared metadataSource As MetadataSource

    ''' <summary>
    '''  Constructor 
    ''' </summary>
    Shared Sub New()
        ' CustomizeBackendConfiguration sets IsBackendReady to True here. Resetting it right
        ' afterwards lets GetBackendConfiguration(connectionContext) apply its own backend choice
        ' and pool settings to this same shared object later.
        backend = GetBackendConfiguration()
        metadataSource = XmlMetadataSource.FromAssemblyResource("ContextManagerModel.rlinq")
        IsBackendReady = False
        MetaDataReady = False
    End Sub

    Public Sub New()
        MyBase.New(connectionStringName, backend, metadataSource)
    End Sub

    Public Sub New(ByVal connection As String)
        MyBase.New(connection, backend, metadataSource)
    End Sub

    Public Sub New(ByVal backendConfiguration As BackendConfiguration)
        MyBase.New(connectionStringName, backendConfiguration, metadataSource)
    End Sub

    ''' <summary>
    ''' The metadataSource parameter shadows the shared field, so the caller's source is combined
    ''' with the shared backend.
    ''' </summary>
    Public Sub New(ByVal connection As String, ByVal metadataSource As MetadataSource)
        MyBase.New(connection, backend, metadataSource)
    End Sub

    Public Sub New(ByVal connection As String, ByVal backendConfiguration As BackendConfiguration, ByVal metadataSource As MetadataSource)
        MyBase.New(connection, backendConfiguration, metadataSource)
    End Sub

    ''' <summary>
    ''' Each of these properties builds a new GetAll query over one persistent type, which callers
    ''' can filter further before it runs.
    ''' </summary>
    Public ReadOnly Property ImageServers() As IQueryable(Of ImageServer) Implements IContextManagerModelUnitOfWork.ImageServers
        Get
            Return MyBase.GetAll(Of ImageServer)()
        End Get
    End Property

    Public ReadOnly Property DataServers() As IQueryable(Of DataServer) Implements IContextManagerModelUnitOfWork.DataServers
        Get
            Return MyBase.GetAll(Of DataServer)()
        End Get
    End Property

    Public ReadOnly Property DataBaseProviders() As IQueryable(Of DataBaseProvider) Implements IContextManagerModelUnitOfWork.DataBaseProviders
        Get
            Return MyBase.GetAll(Of DataBaseProvider)()
        End Get
    End Property

    Public ReadOnly Property ConfigurationServices() As IQueryable(Of ConfigurationService) Implements IContextManagerModelUnitOfWork.ConfigurationServices
        Get
            Return MyBase.GetAll(Of ConfigurationService)()
        End Get
    End Property

    Public ReadOnly Property CompanyPIIData() As IQueryable(Of CompanyPIIDatum) Implements IContextManagerModelUnitOfWork.CompanyPIIData
        Get
            Return MyBase.GetAll(Of CompanyPIIDatum)()
        End Get
    End Property

    Public ReadOnly Property Companies() As IQueryable(Of Company) Implements IContextManagerModelUnitOfWork.Companies
        Get
            Return MyBase.GetAll(Of Company)()
        End Get
    End Property

    Public ReadOnly Property BackDoors() As IQueryable(Of BackDoor) Implements IContextManagerModelUnitOfWork.BackDoors
        Get
            Return MyBase.GetAll(Of BackDoor)()
        End Get
    End Property

    Public ReadOnly Property AutomatedTaskScheduleTypes() As IQueryable(Of AutomatedTaskScheduleType) Implements IContextManagerModelUnitOfWork.AutomatedTaskScheduleTypes
        Get
            Return MyBase.GetAll(Of AutomatedTaskScheduleType)()
        End Get
    End Property

    Public ReadOnly Property AutomatedTaskPerCompanies() As IQueryable(Of AutomatedTaskPerCompany) Implements IContextManagerModelUnitOfWork.AutomatedTaskPerCompanies
        Get
            Return MyBase.GetAll(Of AutomatedTaskPerCompany)()
        End Get
    End Property

    Public ReadOnly Property AutomatedTaskExecutionLogs() As IQueryable(Of AutomatedTaskExecutionLog) Implements IContextManagerModelUnitOfWork.AutomatedTaskExecutionLogs
        Get
            Return MyBase.GetAll(Of AutomatedTaskExecutionLog)()
        End Get
    End Property

    Public ReadOnly Property AutomatedTaskCatalogs() As IQueryable(Of AutomatedTaskCatalog) Implements IContextManagerModelUnitOfWork.AutomatedTaskCatalogs
        Get
            Return MyBase.GetAll(Of AutomatedTaskCatalog)()
        End Get
    End Property

    Public ReadOnly Property ApplicationVersionReleaseNotes() As IQueryable(Of ApplicationVersionReleaseNote) Implements IContextManagerModelUnitOfWork.ApplicationVersionReleaseNotes
        Get
            Return MyBase.GetAll(Of ApplicationVersionReleaseNote)()
        End Get
    End Property

    Public ReadOnly Property ApplicationVersionFiles() As IQueryable(Of ApplicationVersionFile) Implements IContextManagerModelUnitOfWork.ApplicationVersionFiles
        Get
            Return MyBase.GetAll(Of ApplicationVersionFile)()
        End Get
    End Property

    Public ReadOnly Property ApplicationVersions() As IQueryable(Of ApplicationVersion) Implements IContextManagerModelUnitOfWork.ApplicationVersions
        Get
            Return MyBase.GetAll(Of ApplicationVersion)()
        End Get
    End Property

    Public ReadOnly Property Applications() As IQueryable(Of Application) Implements IContextManagerModelUnitOfWork.Applications
        Get
            Return MyBase.GetAll(Of Application)()
        End Get
    End Property

    Public ReadOnly Property InternetServers() As IQueryable(Of InternetServer) Implements IContextManagerModelUnitOfWork.InternetServers
        Get
            Return MyBase.GetAll(Of InternetServer)()
        End Get
    End Property

    Public ReadOnly Property FrameworkSystems() As IQueryable(Of FrameworkSystem) Implements IContextManagerModelUnitOfWork.FrameworkSystems
        Get
            Return MyBase.GetAll(Of FrameworkSystem)()
        End Get
    End Property

    Public ReadOnly Property CompanySettings() As IQueryable(Of CompanySetting) Implements IContextManagerModelUnitOfWork.CompanySettings
        Get
            Return MyBase.GetAll(Of CompanySetting)()
        End Get
    End Property

    Public ReadOnly Property AutomatedTaskMaintenanceWindows() As IQueryable(Of AutomatedTaskMaintenanceWindow) Implements IContextManagerModelUnitOfWork.AutomatedTaskMaintenanceWindows
        Get
            Return MyBase.GetAll(Of AutomatedTaskMaintenanceWindow)()
        End Get
    End Property

    ''' <summary>
    ''' These members satisfy IUnitOfWork by forwarding to the OpenAccessContext methods of the same
    ''' name; Overloads keeps the base versions reachable as well.
    ''' </summary>
    Public Overloads Sub Add(ByVal entity As Object) Implements IUnitOfWork.Add
        MyBase.Add(entity)
    End Sub

    Public Overloads Sub ClearChanges() Implements IUnitOfWork.ClearChanges
        MyBase.ClearChanges()
    End Sub

    Public Overloads Sub Delete(ByVal entity As Object) Implements IUnitOfWork.Delete
        MyBase.Delete(entity)
    End Sub

    Public Overloads Function GetAll(Of T)() As IQueryable(Of T) Implements IUnitOfWork.GetAll
        Return MyBase.GetAll(Of T)()
    End Function

    Public Overloads Function GetObjectByKey(Of T)(ByVal key As ObjectKey) As T Implements IUnitOfWork.GetObjectByKey
        ' The base returns an Object, and CType converts it to T, so a key that belongs to an
        ' object of another type throws InvalidCastException.
        Return CType(MyBase.GetObjectByKey(key), T)
    End Function

    Public Overloads Sub SaveChanges() Implements IUnitOfWork.SaveChanges
        MyBase.SaveChanges()
    End Sub

    ''' <summary>
    ''' Starts from MsSql with System.Data.SqlClient, so these stay in place whenever
    ''' CustomizeBackendConfiguration skips its backend choice because IsBackendReady is already
    ''' True.
    ''' </summary>
    Public Shared Function GetBackendConfiguration() As BackendConfiguration
        Dim config As New BackendConfiguration()
        config.Backend = "MsSql"
        config.ProviderName = "System.Data.SqlClient"

        CustomizeBackendConfiguration(config)
        GetBackendConfiguration = config
    End Function

    ''' <summary>
    ''' Applies the backend type of ContextManagerConnectionContext.ConnectionContext only while
    ''' IsBackendReady is False, then marks it True; the pool and runtime settings after the If are
    ''' applied on every call. Example: POSTGRESQL gives PostgreSql with Npgsql, and an unlisted
    ''' type falls back to MsSql.
    ''' </summary>
    Private Shared Sub CustomizeBackendConfiguration(ByRef config As BackendConfiguration)
        If (IsBackendReady = False) Then
            Select Case ContextManagerConnectionContext.ConnectionContext.ConnectionBackend
                Case BackendTypeEnum.SQL
                    config.Backend = "MsSql"
                    config.ProviderName = "System.Data.SqlClient"
                Case BackendTypeEnum.POSTGRESQL
                    config.Backend = "PostgreSql"
                    config.ProviderName = "Npgsql"
                Case BackendTypeEnum.AZURE
                    config.Backend = "Azure"
                    config.ProviderName = "System.Data.SqlClient"
                Case BackendTypeEnum.MYSQL
                    config.Backend = "MySql"
                    config.ProviderName = "MySql.Data.MySqlClient"
                Case Else

                    config.Backend = "MsSql"
                    config.ProviderName = "System.Data.SqlClient"

            End Select

            IsBackendReady = True
        End If
        ' Up to 1500 active connections, and callers wait instead of failing when the pool is
        ' full. This path sets ActiveConnectionTimeout to 900.
        config.ConnectionPool.BlockWhenFull = True
        config.ConnectionPool.MaxActive = 1500
        config.ConnectionPool.Pool = ConnectionPoolType.Integrated
        config.ConnectionPool.ActiveConnectionTimeout = 900
        config.ConnectionPool.Reserved = 2
        config.ConnectionPool.Integrated.MaxIdle = 2
        config.ConnectionPool.Integrated.MinIdle = 2
        config.ConnectionPool.Integrated.MaxConnectionAge = 500
        ' ReadUncommitted lets reads see rows that other transactions have not yet committed.
        config.ConnectionPool.IsolationLevel = System.Data.IsolationLevel.ReadUncommitted
        config.SecondLevelCache.Enabled = False
        config.Runtime.ReturnNullForRowNotFound = True
        config.Runtime.ParallelFetchingEnabled = True
        config.Runtime.CommandTimeout = 900
        config.Runtime.LockTimeoutMSec = 30000
        config.Runtime.CacheReferenceType = CacheReferenceType.WeakReference
        config.Runtime.DefaultStreamBufferSize = 16384


    End Sub


#Region "Propiedades"
    Private Property _cnContextManager As String
    ''' <summary>
    ''' False means the next backend choice, in CustomizeBackendConfiguration or
    ''' GetBackendConfiguration(connectionContext), is applied; each choice sets it True, and the
    ''' shared constructor resets it to False after its own.
    ''' </summary>
    Private Shared Property IsBackendReady As Boolean
    ''' <summary>
    ''' The setter also writes the shared connectionStringName. That changes the connection used by
    ''' instances created afterwards through the parameterless or backend-only constructors, not by
    ''' this one, which passed its name to the base already.
    ''' </summary>
    Public Property ConnectionStringContextManager() As String
        Get
            Return _cnContextManager
        End Get
        Set(ByVal value As String)
            _cnContextManager = value
            connectionStringName = _cnContextManager
        End Set
    End Property
#End Region
    Private Shared _nMetadataContainer As MetadataContainer
    ''' <summary>
    ''' Guards the one-time build of the cached container below against concurrent first access.
    ''' </summary>
    Private Shared ReadOnly metadataLock As New Object()

    Public Shared ReadOnly Property nMetadataContainer() As MetadataContainer
        Get

            ' Built lazily and kept for the process, once, under a lock, so no thread gets it
            ' before concurrency is turned off. An exception from loading the model is passed
            ' on and leaves the field Nothing, so the next access tries again.
            SyncLock metadataLock
                If (_nMetadataContainer Is Nothing) Then
                    _nMetadataContainer = metadataSource.GetModel()
                    Dim persistentTypes As List(Of MetaPersistentType) = _nMetadataContainer.PersistentTypes.ToList()
                    persistentTypes.ForEach(Sub(x) x.OptimisticConcurrencyControlStrategy = OptimisticConcurrencyControlStrategy.None)
                End If
            End SyncLock
            Return _nMetadataContainer
        End Get
    End Property
    Private Shared Function ReturnMetadataContainer() As MetadataContainer
        ' Set before the container is read, so it is True even when nMetadataContainer throws.
        MetaDataReady = True
        Return nMetadataContainer
    End Function
    ''' <summary>
    ''' Set True on the first OnDatabaseOpen call, before the metadata container is loaded; only the
    ''' shared constructor sets it back to False.
    ''' </summary>
    Public Shared MetaDataReady As Boolean
    ''' <summary>
    ''' Substitutes both arguments the base offers: the shared backend instead of
    ''' backendConfiguration, and the cached container with optimistic concurrency off instead of
    ''' currentMetadataContainer. Only aggregatedMetadataContainer is passed through unchanged.
    ''' </summary>
    Protected Overrides Sub OnDatabaseOpen(backendConfiguration As BackendConfiguration, currentMetadataContainer As MetadataContainer, aggregatedMetadataContainer As MetadataContainer)
        MyBase.OnDatabaseOpen(backend, ReturnMetadataContainer(), aggregatedMetadataContainer)
    End Sub
    Protected nConnectionContext As ContextManagerConnectionContext
    ''' <summary>
    ''' Uses the context's connection string together with the shared backend and metadata source,
    ''' and keeps the context in nConnectionContext. A Nothing context throws NullReferenceException
    ''' while the base arguments are evaluated.
    ''' </summary>
    Public Sub New(ConnectionContext As ContextManagerConnectionContext)
        MyBase.New(ConnectionContext.ConnectionString, ContextManagerModel.backend, ContextManagerModel.metadataSource)
        nConnectionContext = ConnectionContext
    End Sub
    Private _objectScope As IObjectScope
    ''' <summary>
    ''' The scope is fetched once per instance and reused on every later read of this property.
    ''' </summary>
    Public ReadOnly Property BackendInfo() As BackendConfiguration.BackendInformation
        Get
            If (_objectScope Is Nothing) Then
                _objectScope = GetScope()
            End If
            Return _objectScope.Database.BackendConfiguration.BackendInfo
        End Get
    End Property
    ''' <summary>
    ''' Calls GetModel directly on each call instead of returning the cached nMetadataContainer, and
    ''' leaves optimistic concurrency as the model defines it.
    ''' </summary>
    Protected Shared Function GetModelMetada() As MetadataContainer
        Return metadataSource.GetModel()

    End Function
    ''' <summary>
    ''' Creates the shared backend if it is Nothing, then edits it in place, but only when a context
    ''' is given and IsBackendReady is False; otherwise backend is returned unchanged. Example:
    ''' after the shared constructor reset the flag, a MYSQL context sets MySql with
    ''' MySql.Data.MySqlClient and sets the flag, so a later POSTGRESQL context changes nothing.
    ''' </summary>
    Public Shared Function GetBackendConfiguration(connectionContext As ContextManagerConnectionContext) As Object
        If (backend Is Nothing) Then
            backend = New BackendConfiguration()
        End If
        If (connectionContext IsNot Nothing AndAlso IsBackendReady = False) Then
            Select Case connectionContext.ConnectionBackend
                Case BackendTypeEnum.POSTGRESQL
                    backend.Backend = "PostgreSql"
                    backend.ProviderName = "Npgsql"
                Case BackendTypeEnum.AZURE
                    backend.Backend = "Azure"
                    backend.ProviderName = "System.Data.SqlClient"
                Case BackendTypeEnum.MYSQL
                    backend.Backend = "MySql"
                    backend.ProviderName = "MySql.Data.MySqlClient"
                ' SQL has no case of its own and lands here, giving MsSql with
                ' System.Data.SqlClient.
                Case Else
                    backend.Backend = "MsSql"
                    backend.ProviderName = "System.Data.SqlClient"

            End Select
            ' Applied only together with the backend choice above. These values differ from
            ' CustomizeBackendConfiguration in ActiveConnectionTimeout (60 against 900) and
            ' DefaultStreamBufferSize (32768 against 16384).
            backend.ConnectionPool.BlockWhenFull = True
            backend.ConnectionPool.MaxActive = 1500
            backend.ConnectionPool.Pool = ConnectionPoolType.Integrated
            backend.ConnectionPool.ActiveConnectionTimeout = 60
            backend.ConnectionPool.Reserved = 2
            backend.ConnectionPool.Integrated.MaxIdle = 2
            backend.ConnectionPool.Integrated.MinIdle = 2
            backend.ConnectionPool.Integrated.MaxConnectionAge = 500
            backend.ConnectionPool.IsolationLevel = System.Data.IsolationLevel.ReadUncommitted
            backend.SecondLevelCache.Enabled = False
            backend.SecondLevelCache.Strategy = CacheStrategy.List
            backend.Runtime.ReturnNullForRowNotFound = True
            backend.Runtime.ParallelFetchingEnabled = True
            backend.Runtime.CommandTimeout = 900
            backend.Runtime.LockTimeoutMSec = 30000
            backend.Runtime.CacheReferenceType = CacheReferenceType.WeakReference
            backend.Runtime.DefaultStreamBufferSize = 32768


            IsBackendReady = True
        End If

        ' The shared object comes back typed as Object, so callers must cast it to
        ' BackendConfiguration before using its members.
        Return backend
    End Function

End Class
