Namespace Global.SOLNEVAN.ContextManager.Services.DataModels
    ''' <summary>
    ''' The engine and connection string through which the configuration database is reached.
    ''' ConnectionContext is the current one: ContextManagerModel chooses its shared backend from it
    ''' when first used, so a caller sets it before that. It starts with no backend (0), which
    ''' ContextManagerModel treats as SQL Server.
    ''' </summary>
    Public Class ContextManagerConnectionContext
        Public Shared Property ConnectionContext As New ContextManagerConnectionContext()

        Public Property ConnectionBackend As DataAccess.BackendTypeEnum

        Public Property ConnectionString As String
    End Class
End Namespace
