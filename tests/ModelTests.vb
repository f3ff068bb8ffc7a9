Imports Telerik.OpenAccess.Metadata

Public Class ModelTests
    Public Sub New()
        ContextManagerConnectionContext.ConnectionContext = TestDatabase.Context
    End Sub

    <Fact>
    Public Sub BackendIsChosenOnceFromTheConnectionContext()
        Dim backend = CType(ContextManagerModel.GetBackendConfiguration(Nothing), BackendConfiguration)
        Assert.Equal("PostgreSql", backend.Backend)
        Assert.Equal("Npgsql", backend.ProviderName)
        Assert.Equal(900, backend.ConnectionPool.ActiveConnectionTimeout)
        Assert.Equal(System.Data.IsolationLevel.ReadUncommitted, backend.ConnectionPool.IsolationLevel)
        Assert.True(backend.Runtime.ReturnNullForRowNotFound)
        Assert.Equal(16384, backend.Runtime.DefaultStreamBufferSize)

        Dim postgres As New ContextManagerConnectionContext With {.ConnectionBackend = BackendTypeEnum.POSTGRESQL}
        Assert.Same(backend, ContextManagerModel.GetBackendConfiguration(postgres))
        Assert.Equal(60, backend.ConnectionPool.ActiveConnectionTimeout)
        Assert.Equal(CacheStrategy.List, backend.SecondLevelCache.Strategy)
        Assert.Equal(32768, backend.Runtime.DefaultStreamBufferSize)

        ContextManagerModel.GetBackendConfiguration(New ContextManagerConnectionContext With {.ConnectionBackend = BackendTypeEnum.MYSQL})
        Assert.Equal("PostgreSql", backend.Backend)
        Assert.Equal("Npgsql", backend.ProviderName)

        Dim fresh = ContextManagerModel.GetBackendConfiguration()
        Assert.Equal("MsSql", fresh.Backend)
        Assert.Equal("System.Data.SqlClient", fresh.ProviderName)
        Assert.Equal(900, fresh.ConnectionPool.ActiveConnectionTimeout)
    End Sub

    <Fact>
    Public Sub MetadataContainerTurnsOffConcurrencyOnEveryPersistentType()
        Dim types = ContextManagerModel.nMetadataContainer.PersistentTypes
        Assert.Equal(19, types.Count)
        Assert.All(types, Sub(t) Assert.Equal(OptimisticConcurrencyControlStrategy.None, t.OptimisticConcurrencyControlStrategy))
        Assert.All(FreshModel.Read().PersistentTypes, Sub(t) Assert.Equal(OptimisticConcurrencyControlStrategy.Changed, t.OptimisticConcurrencyControlStrategy))
    End Sub

    Private Class FreshModel
        Inherits ContextManagerModel

        Public Shared Function Read() As MetadataContainer
            Return GetModelMetada()
        End Function
    End Class
End Class
