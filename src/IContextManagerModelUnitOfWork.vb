Imports Telerik.OpenAccess

''' <summary>
''' Each collection is a read-only IQueryable, so filters composed on it run only when the query
''' is enumerated. Changes go through the inherited IUnitOfWork members.
''' </summary>
Public Interface IContextManagerModelUnitOfWork
    Inherits IUnitOfWork

    ''' <summary>
    ''' Like the other collections here, it yields objects of one persistent class; to add or remove
    ''' one, call the inherited Add or Delete and then SaveChanges.
    ''' </summary>
    ReadOnly Property ImageServers As IQueryable(Of ImageServer)

    ReadOnly Property DataServers As IQueryable(Of DataServer)

    ReadOnly Property DataBaseProviders As IQueryable(Of DataBaseProvider)

    ''' <summary>
    ''' ConfigurationService exposes only its key, so a query over this collection can filter or
    ''' sort on PK_ConfigurationService alone.
    ''' </summary>
    ReadOnly Property ConfigurationServices As IQueryable(Of ConfigurationService)

    ReadOnly Property CompanyPIIData As IQueryable(Of CompanyPIIDatum)

    ''' <summary>
    ''' The example program enumerates this collection when it gets no add or show command, printing
    ''' each company's key, name, version and count of data servers.
    ''' </summary>
    ReadOnly Property Companies As IQueryable(Of Company)

    ''' <summary>
    ''' BackDoor exposes only PK_BackDoor, so that key is the only property a query here can use.
    ''' </summary>
    ReadOnly Property BackDoors As IQueryable(Of BackDoor)

    ReadOnly Property AutomatedTaskScheduleTypes As IQueryable(Of AutomatedTaskScheduleType)

    ReadOnly Property AutomatedTaskPerCompanies As IQueryable(Of AutomatedTaskPerCompany)

    ReadOnly Property AutomatedTaskExecutionLogs As IQueryable(Of AutomatedTaskExecutionLog)

    ReadOnly Property AutomatedTaskCatalogs As IQueryable(Of AutomatedTaskCatalog)

    ReadOnly Property ApplicationVersionReleaseNotes As IQueryable(Of ApplicationVersionReleaseNote)

    ReadOnly Property ApplicationVersionFiles As IQueryable(Of ApplicationVersionFile)

    ReadOnly Property ApplicationVersions As IQueryable(Of ApplicationVersion)

    ReadOnly Property Applications As IQueryable(Of Application)

    ReadOnly Property InternetServers As IQueryable(Of InternetServer)

    ReadOnly Property FrameworkSystems As IQueryable(Of FrameworkSystem)

    ReadOnly Property CompanySettings As IQueryable(Of CompanySetting)

    ReadOnly Property AutomatedTaskMaintenanceWindows As IQueryable(Of AutomatedTaskMaintenanceWindow)

End Interface
