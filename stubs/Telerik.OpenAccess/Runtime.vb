' Stand-in for Telerik Data Access (OpenAccess ORM), which no registry serves: the types that the
' persistent classes and the unit of work name. Written from their callers; see the README.

''' <summary>The operations of a unit of work over the database.</summary>
Public Interface IUnitOfWork
    Sub Add(entity As Object)
    Sub ClearChanges()
    Sub Delete(entity As Object)
    Function GetAll(Of T)() As IQueryable(Of T)
    Function GetObjectByKey(Of T)(key As ObjectKey) As T
    Sub SaveChanges()
End Interface

''' <summary>Names one persistent object: its type's name and its key value.</summary>
Public Class ObjectKey
    Public Sub New(typeName As String, keyValue As Object)
        Me.TypeName = typeName
        Me.KeyValue = keyValue
    End Sub

    Friend ReadOnly Property TypeName As String
    Friend ReadOnly Property KeyValue As Object
End Class

Public Interface IObjectScope
    ReadOnly Property Database As Database
End Interface

''' <summary>The database a context has open, with the configuration in force for it.</summary>
Public Class Database
    Friend Sub New(backendConfiguration As BackendConfiguration)
        Me.BackendConfiguration = backendConfiguration
    End Sub

    Public ReadOnly Property BackendConfiguration As BackendConfiguration
End Class

Public Interface IObjectId
End Interface

Namespace SPI
    Public Interface IPersistenceManager
    End Interface
End Namespace

Namespace SPI.dataobjects
    ''' <summary>
    ''' What a persistent class that keeps its own state offers. The stand-in attaches no state
    ''' manager, so such a class keeps its values in its own fields.
    ''' </summary>
    Public Interface PersistenceCapable
        Function OpenAccessEnhancedIsPersistent() As Boolean
        Function OpenAccessEnhancedIsTransactional() As Boolean
        Function OpenAccessEnhancedIsNew() As Boolean
        Function OpenAccessEnhancedIsDirty(fieldName As String) As Boolean
        Function OpenAccessEnhancedIsDeleted() As Boolean
        Sub OpenAccessEnhancedMakeDirty(fieldName As String)
        Function OpenAccessEnhancedGetPersistenceManager() As SPI.IPersistenceManager
        Function OpenAccessEnhancedGetObjectId() As IObjectId
        Sub OpenAccessEnhancedReplaceStateManager(stateManager As StateManager)
        Sub OpenAccessEnhancedReplaceField(fieldNumber As Integer)
        Sub OpenAccessEnhancedProvideField(fieldNumber As Integer)
        Sub OpenAccessEnhancedPreSerialize()
        Sub OpenAccessEnhancedReplaceFlags()
        Sub OpenAccessEnhancedReplaceFields(fieldNumbers() As Integer)
        Sub OpenAccessEnhancedProvideFields(fieldNumbers() As Integer)
        Sub OpenAccessEnhancedCopyKeyFieldsToObjectId(id As IObjectId)
        Sub OpenAccessEnhancedCopyKeyFieldsFromObjectId(id As IObjectId)
        Function OpenAccessEnhancedNewObjectIdInstance() As IObjectId
        Function OpenAccessEnhancedNewObjectIdInstance(idString As String) As IObjectId
        Function OpenAccessEnhancedNewInstance(stateManager As StateManager, id As IObjectId) As PersistenceCapable
        Function OpenAccessEnhancedNewInstance(stateManager As StateManager) As PersistenceCapable
    End Interface

    ''' <summary>Tracks the state of a persistent object that keeps its own state.</summary>
    Public Interface StateManager
        Function IsPersistent(pc As PersistenceCapable) As Boolean
        Function IsTransactional(pc As PersistenceCapable) As Boolean
        Function IsNew(pc As PersistenceCapable) As Boolean
        Function IsDirty(pc As PersistenceCapable, fieldName As String) As Boolean
        Function IsDeleted(pc As PersistenceCapable) As Boolean
        Sub MakeDirty(pc As PersistenceCapable, fieldName As String)
        Function GetPersistenceManager(pc As PersistenceCapable) As SPI.IPersistenceManager
        Function GetObjectId(pc As PersistenceCapable) As IObjectId
        Function IsLoaded(pc As PersistenceCapable, fieldNumber As Integer) As Boolean
        Function GetField(Of T)(pc As PersistenceCapable, fieldNumber As Integer, currentValue As T) As T
        Sub SetField(Of T)(pc As PersistenceCapable, fieldNumber As Integer, currentValue As T, newValue As T)
        Function GetStringField(pc As PersistenceCapable, fieldNumber As Integer, currentValue As String) As String
        Sub SetStringField(pc As PersistenceCapable, fieldNumber As Integer, currentValue As String, newValue As String)
        Function GetObjectField(pc As PersistenceCapable, fieldNumber As Integer, currentValue As Object) As Object
        Sub SetObjectField(pc As PersistenceCapable, fieldNumber As Integer, currentValue As Object, newValue As Object)
        Function ReplacingStateManager(pc As PersistenceCapable, stateManager As StateManager) As StateManager
        Function ReplacingFlags(pc As PersistenceCapable) As Short
        Function ReplacingField(Of T)(pc As PersistenceCapable, fieldNumber As Integer) As T
        Function ReplacingStringField(pc As PersistenceCapable, fieldNumber As Integer) As String
        Function ReplacingObjectField(pc As PersistenceCapable, fieldNumber As Integer) As Object
        Sub ProvidedField(Of T)(pc As PersistenceCapable, fieldNumber As Integer, value As T)
        Sub ProvidedStringField(pc As PersistenceCapable, fieldNumber As Integer, value As String)
        Sub ProvidedObjectField(pc As PersistenceCapable, fieldNumber As Integer, value As Object)
        Sub PreSerialize(pc As PersistenceCapable)
    End Interface
End Namespace

Namespace RT
    ''' <summary>Keeps the persistent classes and field tables that the classes register.</summary>
    Public Class PersistentClassesRegistry
        Friend Shared ReadOnly Types As New Dictionary(Of Type, RegistryFieldInfo())
        Friend Shared ReadOnly Factories As New Dictionary(Of Type, Func(Of SPI.dataobjects.PersistenceCapable))
        Friend Shared ReadOnly Assemblies As New List(Of Type())

        Public Shared Sub RegisterType(type As Type, objectIdType As Type, fields() As RegistryFieldInfo, baseType As Type, factory As Func(Of SPI.dataobjects.PersistenceCapable))
            SyncLock Types
                Types(type) = fields
                Factories(type) = factory
            End SyncLock
        End Sub

        Public Shared Sub RegisterAssembly(types() As Type)
            SyncLock Types
                Assemblies.Add(types)
            End SyncLock
        End Sub

        ''' <summary>One persisted field: the field itself, whether it is the key, whether it is a plain value, and its property's name.</summary>
        Public Class RegistryFieldInfo
            Public Sub New(field As Reflection.FieldInfo, isKey As Boolean, isValue As Boolean, flag As Boolean, name As String)
                Me.Field = field
                Me.IsKey = isKey
                Me.IsValue = isValue
                Me.Flag = flag
                Me.Name = name
            End Sub

            Friend ReadOnly Property Field As Reflection.FieldInfo
            Friend ReadOnly Property IsKey As Boolean
            Friend ReadOnly Property IsValue As Boolean
            Friend ReadOnly Property Flag As Boolean
            Friend ReadOnly Property Name As String
        End Class
    End Class
End Namespace

Namespace RT.OID
    ''' <summary>The identity of an object whose key is one Long.</summary>
    Public Class LongIdentity
        Implements IObjectId

        Private ReadOnly _type As Type
        Private ReadOnly _key As Long

        Public Sub New(type As Type, key As Long)
            _type = type
            _key = key
        End Sub

        Public Sub New(type As Type, key As String)
            Me.New(type, Long.Parse(key, Globalization.CultureInfo.InvariantCulture))
        End Sub

        Public Function getKey() As Long
            Return _key
        End Function
    End Class
End Namespace
