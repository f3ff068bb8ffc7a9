' The model chooses its engine once per process, so every test runs in one collection, and the
' connection context is set before the first ContextManagerModel: PostgreSQL, or MariaDB where
' DATAACCESS_BACKEND is MYSQL. scripts/start-databases.sh makes both databases.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Module TestDatabase
    Public ReadOnly Property Context As ContextManagerConnectionContext

    Sub New()
        If Environment.GetEnvironmentVariable("DATAACCESS_BACKEND") = "MYSQL" Then
            Context = New ContextManagerConnectionContext With {.ConnectionBackend = BackendTypeEnum.MYSQL,
                .ConnectionString = "Server=localhost;Database=contextmanager;Uid=contextmanager;Pwd=contextmanager"}
        Else
            Context = New ContextManagerConnectionContext With {.ConnectionBackend = BackendTypeEnum.POSTGRESQL,
                .ConnectionString = "Host=localhost;Database=contextmanager;Username=contextmanager;Password=contextmanager"}
        End If
        ContextManagerConnectionContext.ConnectionContext = Context
    End Sub
End Module
