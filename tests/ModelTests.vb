Imports Telerik.OpenAccess.Metadata

''' <summary>
''' Tests the backend configuration and metadata container that ContextManagerModel keeps in shared
''' state for the whole process.
''' </summary>
Public Class ModelTests
    Public Sub New()
        ContextManagerConnectionContext.ConnectionContext = TestDatabase.Context
    End Sub

    <Fact>
    Public Sub BackendIsChosenOnceFromTheConnectionContext()
        ' Passing Nothing returns the shared configuration as it was first built from the
        ' connection context.
        Dim backend = CType(ContextManagerModel.GetBackendConfiguration(Nothing), BackendConfiguration)
        Assert.Equal("PostgreSql", backend.Backend)
        Assert.Equal("Npgsql", backend.ProviderName)
        Assert.Equal(900, backend.ConnectionPool.ActiveConnectionTimeout)
        Assert.Equal(System.Data.IsolationLevel.ReadUncommitted, backend.ConnectionPool.IsolationLevel)
        Assert.True(backend.Runtime.ReturnNullForRowNotFound)
        Assert.Equal(16384, backend.Runtime.DefaultStreamBufferSize)

        ' A PostgreSQL context returns the same shared object and retunes it in place, so the
        ' earlier 900 becomes 60 on the variable already held.
        Dim postgres As New ContextManagerConnectionContext With {.ConnectionBackend = BackendTypeEnum.POSTGRESQL}
        Assert.Same(backend, ContextManagerModel.GetBackendConfiguration(postgres))
        Assert.Equal(60, backend.ConnectionPool.ActiveConnectionTimeout)
        Assert.Equal(CacheStrategy.List, backend.SecondLevelCache.Strategy)
        Assert.Equal(32768, backend.Runtime.DefaultStreamBufferSize)

        ' A MySQL context after the fact does not switch the engine already chosen.
        ContextManagerModel.GetBackendConfiguration(New ContextManagerConnectionContext With {.ConnectionBackend = BackendTypeEnum.MYSQL})
        Assert.Equal("PostgreSql", backend.Backend)
        Assert.Equal("Npgsql", backend.ProviderName)

        ' The parameterless overload builds a separate configuration with MsSql defaults, leaving
        ' the shared one untouched.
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
        ' Metadata read straight from the model keeps Changed, so switching to None is done by the
        ' container alone.
        Assert.All(FreshModel.Read().PersistentTypes, Sub(t) Assert.Equal(OptimisticConcurrencyControlStrategy.Changed, t.OptimisticConcurrencyControlStrategy))
    End Sub

    <Fact>
    Public Sub MetadataContainerPassesOnALoadFailureAndIsBuiltOnceAcrossThreads()
        Dim flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static
        Dim source = GetType(ContextManagerModel).GetField("metadataSource", flags)
        Dim container = GetType(ContextManagerModel).GetField("_nMetadataContainer", flags)
        Dim original = CType(source.GetValue(Nothing), MetadataSource), built = container.GetValue(Nothing)
        Try
            ' Clearing the private cached field forces the next read to rebuild the container from
            ' the swapped source.
            container.SetValue(Nothing, Nothing)
            source.SetValue(Nothing, XmlMetadataSource.FromAssemblyResource("Missing.rlinq"))
            Assert.Throws(Of InvalidOperationException)(Function() ContextManagerModel.nMetadataContainer)

            Dim slow As New SlowSource With {.Inner = original}
            source.SetValue(Nothing, slow)
            Dim results(1) As MetadataContainer
            ' Both threads start before either finishes the slow GetModel, so one call and one
            ' shared result show that the container is built only once.
            Dim readers = {0, 1}.Select(Function(i) New Threading.Thread(Sub() results(i) = ContextManagerModel.nMetadataContainer)).ToList()
            readers.ForEach(Sub(t) t.Start())
            readers.ForEach(Sub(t) t.Join())
            Assert.Equal(1, slow.Calls)
            Assert.Same(results(0), results(1))
            Assert.All(results(0).PersistentTypes, Sub(t) Assert.Equal(OptimisticConcurrencyControlStrategy.None, t.OptimisticConcurrencyControlStrategy))
        Finally
            ' Both private fields are restored so later tests get the original container.
            source.SetValue(Nothing, original)
            container.SetValue(Nothing, built)
        End Try
    End Sub

    ''' <summary>The model's own source, slowed so that two threads ask for the container at once.</summary>
    Private Class SlowSource
        Inherits MetadataSource
        Public Inner As MetadataSource
        ''' <summary>
        ''' Changed through Interlocked because both reader threads may enter GetModel.
        ''' </summary>
        Public Calls As Integer

        Public Overrides Function GetModel() As MetadataContainer
            Threading.Interlocked.Increment(Calls)
            Threading.Thread.Sleep(300)
            Return Inner.GetModel()
        End Function
    End Class

    Private Class FreshModel
        Inherits ContextManagerModel

        Public Shared Function Read() As MetadataContainer
            ' Calls GetModelMetada from inside a subclass to get the model's metadata without the
            ' container's concurrency change.
            Return GetModelMetada()
        End Function
    End Class
End Class
