' The library's example: lists, adds and shows the companies of the configuration database.
'   Example <POSTGRESQL|MYSQL> <connection string, or Connection from App.config>           lists them
'   Example <POSTGRESQL|MYSQL> <connection string, or Connection from App.config> add <name>
'   Example <POSTGRESQL|MYSQL> <connection string, or Connection from App.config> show <key>
Module Program
    Function Main(args As String()) As Integer
        If args.Length < 2 Then
            Console.Error.WriteLine("Usage: Example <POSTGRESQL|MYSQL> <connection string|Connection> [add <name> | show <key>]")
            Return 2
        End If
        ContextManagerConnectionContext.ConnectionContext = New ContextManagerConnectionContext With {
            .ConnectionBackend = [Enum].Parse(Of BackendTypeEnum)(args(0), True), .ConnectionString = args(1)}
        Dim model As New ContextManagerModel(ContextManagerConnectionContext.ConnectionContext)
        Select Case If(args.Length > 3, args(2), "")
            Case "add"
                Dim company As New Company With {.Name = args(3), .Active = True}
                model.Add(company)
                model.SaveChanges()
                Console.WriteLine("Added company " & company.PK_Company)
            Case "show"
                Dim company = model.GetObjectByKey(Of Company)(New ObjectKey("Company", Long.Parse(args(3))))
                If company Is Nothing Then
                    Console.WriteLine("No company has the key " & args(3))
                    Return 1
                End If
                Show(company)
            Case Else
                For Each company In model.Companies
                    Show(company)
                Next
        End Select
        Return 0
    End Function

    Private Sub Show(company As Company)
        Dim version = If(company.ApplicationVersion Is Nothing, "none", company.ApplicationVersion.Version)
        Console.WriteLine($"{company.PK_Company}  {company.Name}  version: {version}  data servers: {company.DataServers.Count}")
    End Sub
End Module
