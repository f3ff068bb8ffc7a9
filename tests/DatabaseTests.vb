''' <summary>
''' Runs ContextManagerModel against a live database. Each test writes rows through Add and
''' SaveChanges on one model, then reads them back through a second, new model, so the checks see
''' what the database holds rather than the first model's tracked objects. Company names are new
''' GUIDs, so rows left by other tests or earlier runs don't match the queries. The constructor sets
''' the static connection context before any model is created, because the later tests build models
''' from it.
''' </summary>
<Trait("Category", "Database")>
Public Class DatabaseTests
    Public Sub New()
        ContextManagerConnectionContext.ConnectionContext = TestDatabase.Context
    End Sub

    Private Shared Function NewModel() As ContextManagerModel
        Return New ContextManagerModel(TestDatabase.Context)
    End Function

    ''' <summary>
    ''' Saves one active company through its own model and returns that object, whose PK_Company
    ''' holds the key assigned by SaveChanges.
    ''' </summary>
    Private Shared Function SavedCompany() As Company
        Dim model = NewModel()
        Dim company As New Company With {.Name = Guid.NewGuid().ToString(), .Active = True}
        model.Add(company)
        model.SaveChanges()
        Return company
    End Function

    <Fact>
    Public Sub SetIsReadWithFilterAndReferencesAndCollectionsFilled()
        Dim model = NewModel()
        Dim application As New Application With {.Name = "Back office"}
        model.Add(application)
        ' Each parent is saved before its child is built, because the child's foreign key is
        ' copied from the parent's generated key; without the save that key would not yet be set.
        model.SaveChanges()
        Dim version As New ApplicationVersion With {.FK_Application = application.PK_Application, .Version = "2.1", .PublishDate = New Date(2024, 5, 1, 10, 30, 0)}
        model.Add(version)
        model.SaveChanges()
        ' The file row is not saved here but together with the company in the next SaveChanges.
        model.Add(New ApplicationVersionFile With {.FK_ApplicationVersion = version.PK_ApplicationVersion, .FileContent = {1, 2, 3}, .IsZipped = True})
        Dim company As New Company With {.Name = Guid.NewGuid().ToString(), .FK_ApplicationVersion = version.PK_ApplicationVersion}
        model.Add(company)
        model.SaveChanges()
        model.Add(New DataServer With {.FK_Company = company.PK_Company, .ConnectionInfo = "first"})
        model.Add(New DataServer With {.FK_Company = company.PK_Company, .ConnectionInfo = "second"})
        model.Add(New CompanyPIIDatum With {.FK_Company = company.PK_Company, .PIITable = "Customer"})
        model.SaveChanges()

        ' A new model loads the reference chain and collections from the database, so the asserts
        ' below check lazy loading and back-references as well as the stored values.
        Dim read = NewModel().Companies.Where(Function(c) c.Name = company.Name).Single()
        Assert.Equal("2.1", read.ApplicationVersion.Version)
        Assert.Equal("Back office", read.ApplicationVersion.Application.Name)
        Assert.Contains(read.ApplicationVersion, read.ApplicationVersion.Application.ApplicationVersions)
        Assert.Contains(read, read.ApplicationVersion.Companies)
        Assert.Equal(New Date(2024, 5, 1, 10, 30, 0), read.ApplicationVersion.PublishDate)
        Assert.Equal(New Byte() {1, 2, 3}, read.ApplicationVersion.ApplicationVersionFiles.Single().FileContent)
        ' Assert.Equal compares the sequences element by element, so the servers must come back in
        ' insertion order.
        Assert.Equal({"first", "second"}, read.DataServers.Select(Function(s) s.ConnectionInfo))
        ' Assert.Same requires the child's back-reference to be the very object returned by the
        ' query, not a second copy of the same row.
        Assert.Same(read, read.DataServers(0).Company)
        Assert.Equal("Customer", read.CompanyPIIData.Single().PIITable)
        Assert.Same(read, read.CompanyPIIData.Single().Company)
    End Sub

    <Fact>
    Public Sub AddAndSaveChangesGiveTheGeneratedKey()
        Dim first = SavedCompany()
        Dim second = SavedCompany()
        Assert.True(first.PK_Company > 0)
        ' The second company was saved after the first, so its generated key must be larger.
        Assert.True(second.PK_Company > first.PK_Company)
        Dim read = NewModel().GetObjectByKey(Of Company)(New ObjectKey("Company", second.PK_Company))
        Assert.Equal(second.Name, read.Name)
    End Sub

    <Fact>
    Public Sub ChangeIsSavedAndReadBackByNewContext()
        Dim key = SavedCompany().PK_Company
        Dim model = NewModel()
        Dim company = model.GetObjectByKey(Of Company)(New ObjectKey("Company", key))
        company.BillingIdentifier = "B-17"
        ' Active is nullable, and the read-back below checks that a null is written rather than
        ' left unchanged.
        company.Active = Nothing
        model.SaveChanges()

        Dim read = NewModel().GetObjectByKey(Of Company)(New ObjectKey("Company", key))
        Assert.Equal("B-17", read.BillingIdentifier)
        Assert.Null(read.Active)
        Assert.Equal(company.Name, read.Name)
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheRow()
        Dim key = SavedCompany().PK_Company
        Dim model = NewModel()
        model.Delete(model.GetObjectByKey(Of Company)(New ObjectKey("Company", key)))
        ' Delete only marks the object, so until SaveChanges the same model still finds it by key.
        Assert.NotNull(model.GetObjectByKey(Of Company)(New ObjectKey("Company", key)))
        model.SaveChanges()

        Assert.Null(model.GetObjectByKey(Of Company)(New ObjectKey("Company", key)))
        Assert.False(NewModel().Companies.Any(Function(c) c.PK_Company = key))
    End Sub

    <Fact>
    Public Sub ClearChangesPutsBackTheValuesRead()
        Dim saved = SavedCompany()
        Dim model = NewModel()
        Dim company = model.Companies.Single(Function(c) c.PK_Company = saved.PK_Company)
        company.Name = "changed"
        Dim added As New Company With {.Name = Guid.NewGuid().ToString()}
        model.Add(added)
        ' ClearChanges drops both the pending edit and the pending add, so the SaveChanges that
        ' follows has nothing to write, as the new model below confirms.
        model.ClearChanges()
        Assert.Equal(saved.Name, company.Name)
        model.SaveChanges()

        Dim read = NewModel()
        Assert.Equal(saved.Name, read.GetObjectByKey(Of Company)(New ObjectKey("Company", saved.PK_Company)).Name)
        Assert.False(read.Companies.Any(Function(c) c.Name = added.Name))
    End Sub

    <Fact>
    Public Sub GetObjectByKeyOfMissingRowGivesNothing()
        ' No row has key Long.MaxValue; the expected result is Nothing rather than an exception.
        Assert.Null(NewModel().GetObjectByKey(Of Company)(New ObjectKey("Company", Long.MaxValue)))
    End Sub

    <Fact>
    Public Sub OpeningPutsTheSharedBackendInForceOverTheContextsOwn()
        Dim sharedBackend = CType(ContextManagerModel.GetBackendConfiguration(Nothing), BackendConfiguration)
        ' This configuration asks for an exception on a missing row, but the model built from it
        ' must still return Nothing and share BackendInfo with the shared configuration, showing
        ' the shared one is in force.
        Dim own As New BackendConfiguration With {.Backend = "MsSql", .ProviderName = "System.Data.SqlClient"}
        own.Runtime.ReturnNullForRowNotFound = False
        ' The property is set on a throwaway model; it still gives the model built from a bare
        ' configuration a connection string to open with.
        NewModel().ConnectionStringContextManager = TestDatabase.Context.ConnectionString
        Dim model As New ContextManagerModel(own)
        Assert.Null(model.GetObjectByKey(Of Company)(New ObjectKey("Company", Long.MaxValue)))
        Assert.Same(sharedBackend.BackendInfo, model.BackendInfo)
    End Sub

    <Fact>
    Public Sub ConnectionStringContextManagerPointsLaterModelsAtThatConnection()
        Dim saved = SavedCompany()
        Dim model = New ContextManagerModel(TestDatabase.Context.ConnectionString)
        model.ConnectionStringContextManager = TestDatabase.Context.ConnectionString
        ' The parameterless constructor finds the saved row, so it uses the connection string
        ' given earlier through ConnectionStringContextManager.
        Assert.True(New ContextManagerModel().Companies.Any(Function(c) c.Name = saved.Name))
    End Sub

    <Fact>
    Public Sub BackendInfoNamesTheEngine()
        Dim info = NewModel().BackendInfo
        ' The expected engine name follows the engine TestDatabase picked from DATAACCESS_BACKEND.
        Assert.Equal(If(TestDatabase.Context.ConnectionBackend = BackendTypeEnum.MYSQL, "MySql", "PostgreSql"), info.Backend)
        Assert.False(String.IsNullOrEmpty(info.ServerVersion))
    End Sub
End Class
