' Stand-in for Telerik Data Access (OpenAccess ORM), which no registry serves: the context that reads
' and writes the persistent classes over ADO.NET. Written from its callers; see the README.
' The configuration database is small, so a context reads all its model's tables on first use.
Imports System.Configuration
Imports System.Data.Common
Imports System.Globalization
Imports System.Reflection
Imports Telerik.OpenAccess.Metadata

''' <summary>
''' A unit of work over one database. A persistent class maps to its table; its key is its PK_
''' property, its columns its public scalar properties with a setter, a property of a persistent
''' class is a reference filled from the column FK_ and the property's name, and an IList of a
''' persistent class holds the rows whose column FK_ and the owner class's name holds the owner's
''' key. Add and Delete wait for SaveChanges.
''' </summary>
Public Class OpenAccessContext
    Private ReadOnly _connection As String
    Private ReadOnly _metadataSource As MetadataSource
    Private _backend As BackendConfiguration
    Private _model As MetadataContainer
    ' Nothing until the database is open.
    Private _mappings As Dictionary(Of Type, Mapping)
    Private ReadOnly _rows As New Dictionary(Of Type, List(Of Object))
    ' The column values of each row as last read or saved.
    Private ReadOnly _read As New Dictionary(Of Object, Object())(ReferenceEqualityComparer.Instance)
    Private ReadOnly _added As New List(Of Object)
    Private ReadOnly _deleted As New List(Of Object)

    Shared Sub New()
        DbProviderFactories.RegisterFactory("Npgsql", Npgsql.NpgsqlFactory.Instance)
        DbProviderFactories.RegisterFactory("MySql.Data.MySqlClient", MySql.Data.MySqlClient.MySqlClientFactory.Instance)
        DbProviderFactories.RegisterFactory("System.Data.SqlClient", System.Data.SqlClient.SqlClientFactory.Instance)
    End Sub

    ''' <param name="connection">A name among the configuration's connection strings, else a connection string.</param>
    Public Sub New(connection As String, backendConfiguration As BackendConfiguration, metadataSource As MetadataSource)
        _connection = connection
        _backend = backendConfiguration
        _metadataSource = metadataSource
    End Sub

    ''' <summary>
    ''' Called before the context opens its database, with its configuration and model. Puts the
    ''' configuration and the current container it is handed in force for the connection and all later work.
    ''' </summary>
    Protected Overridable Sub OnDatabaseOpen(backendConfiguration As BackendConfiguration, currentMetadataContainer As MetadataContainer, aggregatedMetadataContainer As MetadataContainer)
        _backend = backendConfiguration
        _model = currentMetadataContainer
    End Sub

    Public Function GetScope() As IObjectScope
        EnsureOpen()
        Return New Scope With {.Database = New Database(_backend)}
    End Function

    ''' <summary>T's rows, ordered by key.</summary>
    Public Function GetAll(Of T)() As IQueryable(Of T)
        EnsureOpen()
        Return _rows(GetType(T)).Cast(Of T)().ToList().AsQueryable()
    End Function

    Public Function GetObjectByKey(key As ObjectKey) As Object
        EnsureOpen()
        Dim mapping = _mappings.Values.First(Function(m) m.Name = key.TypeName OrElse m.Type.FullName = key.TypeName)
        Dim entity = Find(mapping, key.KeyValue)
        If entity Is Nothing AndAlso Not _backend.Runtime.ReturnNullForRowNotFound Then
            Throw New KeyNotFoundException("No " & key.TypeName & " has the key " & Convert.ToString(key.KeyValue, CultureInfo.InvariantCulture))
        End If
        Return entity
    End Function

    Public Sub Add(entity As Object)
        _added.Add(entity)
    End Sub

    Public Sub Delete(entity As Object)
        _deleted.Add(entity)
    End Sub

    ''' <summary>
    ''' Writes in one transaction: INSERT for what was added (the database makes the key where it is
    ''' 0, and the new key is put into it), UPDATE of the columns that differ from what was read,
    ''' DELETE for what was deleted. Then fills references and collections again.
    ''' </summary>
    Public Sub SaveChanges()
        EnsureOpen()
        Using connection = OpenConnection(), transaction = connection.BeginTransaction(_backend.ConnectionPool.IsolationLevel)
            For Each entity In _added
                Insert(_mappings(entity.GetType()), entity, connection, transaction)
            Next
            For Each pair In _read.Where(Function(r) Not _deleted.Contains(r.Key))
                Update(_mappings(pair.Key.GetType()), pair.Key, pair.Value, connection, transaction)
            Next
            For Each entity In _deleted
                Dim mapping = _mappings(entity.GetType())
                Dim command = NewCommand(connection, transaction)
                command.CommandText = "DELETE FROM " & Quote(mapping.Table) & " WHERE " & Quote(mapping.Key.Name) & " = " & Parameter(command, mapping.Key.GetValue(entity))
                command.ExecuteNonQuery()
            Next
            transaction.Commit()
        End Using
        For Each entity In _deleted
            _rows(entity.GetType()).Remove(entity)
            _read.Remove(entity)
        Next
        For Each entity In _added
            _rows(entity.GetType()).Add(entity)
        Next
        For Each mapping In _mappings.Values
            _rows(mapping.Type).Sort(Function(a, b) CLng(mapping.Key.GetValue(a)).CompareTo(CLng(mapping.Key.GetValue(b))))
            For Each entity In _rows(mapping.Type)
                _read(entity) = Snapshot(mapping, entity)
            Next
        Next
        _added.Clear()
        _deleted.Clear()
        Link()
    End Sub

    ''' <summary>Drops what waits for SaveChanges and puts back the values read from the database.</summary>
    Public Sub ClearChanges()
        _added.Clear()
        _deleted.Clear()
        If _mappings Is Nothing Then Return
        For Each pair In _read
            Dim mapping = _mappings(pair.Key.GetType())
            For i = 0 To mapping.Columns.Length - 1
                mapping.Columns(i).SetValue(pair.Key, Copy(pair.Value(i)))
            Next
        Next
        Link()
    End Sub

    Private Sub EnsureOpen()
        If _mappings IsNot Nothing Then Return
        Dim model = _metadataSource.GetModel()
        OnDatabaseOpen(_backend, model, model)
        Using connection = OpenConnection()
            _backend.BackendInfo.Backend = _backend.Backend
            _backend.BackendInfo.ServerVersion = connection.ServerVersion
            Dim mappings = _model.PersistentTypes.ToDictionary(Function(t) t.ClrType, Function(t) New Mapping With {.Name = t.Name, .Type = t.ClrType, .Table = t.Table})
            For Each mapping In mappings.Values
                mapping.Map(mappings)
                _rows(mapping.Type) = ReadTable(mapping, connection)
            Next
            _mappings = mappings
        End Using
        Link()
    End Sub

    Private Function ReadTable(mapping As Mapping, connection As DbConnection) As List(Of Object)
        Dim rows As New List(Of Object)
        Dim command = NewCommand(connection, Nothing)
        command.CommandText = "SELECT " & String.Join(", ", mapping.Columns.Select(Function(c) Quote(c.Name))) &
            " FROM " & Quote(mapping.Table) & " ORDER BY " & Quote(mapping.Key.Name)
        Using reader = command.ExecuteReader()
            While reader.Read()
                Dim entity = Activator.CreateInstance(mapping.Type)
                For i = 0 To mapping.Columns.Length - 1
                    Dim value = reader.GetValue(i)
                    Dim column = mapping.Columns(i)
                    If value IsNot DBNull.Value Then
                        value = Convert.ChangeType(value, If(Nullable.GetUnderlyingType(column.PropertyType), column.PropertyType), CultureInfo.InvariantCulture)
                        column.SetValue(entity, value)
                    End If
                Next
                _read(entity) = Snapshot(mapping, entity)
                rows.Add(entity)
            End While
        End Using
        Return rows
    End Function

    Private Sub Insert(mapping As Mapping, entity As Object, connection As DbConnection, transaction As DbTransaction)
        Dim generated = CLng(mapping.Key.GetValue(entity)) = 0
        Dim columns = mapping.Columns.Where(Function(c) Not (generated AndAlso c Is mapping.Key)).ToList()
        Dim command = NewCommand(connection, transaction)
        Dim values = If(columns.Count = 0 AndAlso _backend.Backend <> "MySql", " DEFAULT VALUES",
            " (" & String.Join(", ", columns.Select(Function(c) Quote(c.Name))) & ") VALUES (" &
            String.Join(", ", columns.Select(Function(c) Parameter(command, c.GetValue(entity)))) & ")")
        command.CommandText = "INSERT INTO " & Quote(mapping.Table) & values
        If Not generated Then
            command.ExecuteNonQuery()
            Return
        End If
        Select Case _backend.Backend
            Case "PostgreSql"
                command.CommandText &= " RETURNING " & Quote(mapping.Key.Name)
            Case "MySql"
                command.CommandText &= "; SELECT LAST_INSERT_ID()"
            Case Else
                command.CommandText &= "; SELECT SCOPE_IDENTITY()"
        End Select
        mapping.Key.SetValue(entity, Convert.ToInt64(command.ExecuteScalar(), CultureInfo.InvariantCulture))
    End Sub

    Private Sub Update(mapping As Mapping, entity As Object, read As Object(), connection As DbConnection, transaction As DbTransaction)
        Dim command = NewCommand(connection, transaction)
        Dim changes As New List(Of String)
        For i = 0 To mapping.Columns.Length - 1
            Dim value = mapping.Columns(i).GetValue(entity)
            Dim same = If(TypeOf value Is Byte() AndAlso TypeOf read(i) Is Byte(),
                CType(value, Byte()).AsSpan().SequenceEqual(CType(read(i), Byte())), Equals(value, read(i)))
            If Not same Then changes.Add(Quote(mapping.Columns(i).Name) & " = " & Parameter(command, value))
        Next
        If changes.Count = 0 Then Return
        command.CommandText = "UPDATE " & Quote(mapping.Table) & " SET " & String.Join(", ", changes) &
            " WHERE " & Quote(mapping.Key.Name) & " = " & Parameter(command, read(Array.IndexOf(mapping.Columns, mapping.Key)))
        command.ExecuteNonQuery()
    End Sub

    ''' <summary>Fills every reference and collection from the FK_ values.</summary>
    Private Sub Link()
        For Each mapping In _mappings.Values
            For Each entity In _rows(mapping.Type)
                For Each reference In mapping.References
                    reference.SetValue(entity, Find(_mappings(reference.PropertyType), mapping.Type.GetProperty("FK_" & reference.Name).GetValue(entity)))
                Next
                For Each collection In mapping.Collections
                    Dim itemType = collection.PropertyType.GetGenericArguments()(0)
                    Dim foreignKey = itemType.GetProperty("FK_" & mapping.Type.Name)
                    Dim key = mapping.Key.GetValue(entity)
                    Dim list = CType(collection.GetValue(entity), IList)
                    list.Clear()
                    For Each item In _rows(itemType).Where(Function(x) Equals(foreignKey.GetValue(x), key))
                        list.Add(item)
                    Next
                Next
            Next
        Next
    End Sub

    Private Function Find(mapping As Mapping, key As Object) As Object
        If key Is Nothing Then Return Nothing
        Dim wanted = Convert.ToInt64(key, CultureInfo.InvariantCulture)
        Return _rows(mapping.Type).FirstOrDefault(Function(x) CLng(mapping.Key.GetValue(x)) = wanted)
    End Function

    Private Function OpenConnection() As DbConnection
        Dim connection = DbProviderFactories.GetFactory(_backend.ProviderName).CreateConnection()
        Dim setting = ConfigurationManager.ConnectionStrings(_connection)
        connection.ConnectionString = If(setting Is Nothing, _connection, setting.ConnectionString)
        connection.Open()
        Return connection
    End Function

    Private Function NewCommand(connection As DbConnection, transaction As DbTransaction) As DbCommand
        Dim command = connection.CreateCommand()
        command.Transaction = transaction
        command.CommandTimeout = _backend.Runtime.CommandTimeout
        Return command
    End Function

    Private Shared Function Parameter(command As DbCommand, value As Object) As String
        Dim p = command.CreateParameter()
        p.ParameterName = "@p" & command.Parameters.Count
        p.Value = If(value, DBNull.Value)
        command.Parameters.Add(p)
        Return p.ParameterName
    End Function

    Private Function Quote(name As String) As String
        Select Case _backend.Backend
            Case "PostgreSql"
                Return """" & name & """"
            Case "MySql"
                Return "`" & name & "`"
            Case Else
                Return "[" & name & "]"
        End Select
    End Function

    Private Shared Function Snapshot(mapping As Mapping, entity As Object) As Object()
        Return mapping.Columns.Select(Function(c) Copy(c.GetValue(entity))).ToArray()
    End Function

    ''' <summary>A byte array is copied, so that a change made in place is seen.</summary>
    Private Shared Function Copy(value As Object) As Object
        Return If(TypeOf value Is Byte(), CType(value, Byte()).Clone(), value)
    End Function

    Private Class Scope
        Implements IObjectScope
        Public Property Database As Database Implements IObjectScope.Database
    End Class

    ''' <summary>How one persistent class maps to its table.</summary>
    Private Class Mapping
        Public Name As String
        Public Type As Type
        Public Table As String
        Public Key As PropertyInfo
        Public Columns As PropertyInfo()
        Public References As PropertyInfo()
        Public Collections As PropertyInfo()

        Public Sub Map(mappings As Dictionary(Of Type, Mapping))
            Dim properties = Type.GetProperties(BindingFlags.Public Or BindingFlags.Instance)
            Columns = properties.Where(Function(p) p.CanWrite AndAlso IsScalar(p.PropertyType)).ToArray()
            Key = Columns.First(Function(p) p.Name.StartsWith("PK_", StringComparison.Ordinal))
            References = properties.Where(Function(p) p.CanWrite AndAlso mappings.ContainsKey(p.PropertyType)).ToArray()
            Collections = properties.Where(Function(p) p.PropertyType.IsGenericType AndAlso
                p.PropertyType.GetGenericTypeDefinition() Is GetType(IList(Of )) AndAlso
                mappings.ContainsKey(p.PropertyType.GetGenericArguments()(0))).ToArray()
        End Sub

        Private Shared Function IsScalar(type As Type) As Boolean
            type = If(Nullable.GetUnderlyingType(type), type)
            Return type.IsPrimitive OrElse type Is GetType(String) OrElse type Is GetType(Decimal) OrElse
                type Is GetType(Date) OrElse type Is GetType(Byte())
        End Function
    End Class
End Class
