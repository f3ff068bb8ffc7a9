' Defines a persistent record that ties a company to the name of a table and a column, plus its
' own long primary key. Each public property goes through a shared accessor pair. That pair asks
' the attached Telerik OpenAccess state manager to load or track the value, and falls back to the
' private backing field when no manager is attached. The shared constructor registers the five
' fields with the OpenAccess registry under fixed slot numbers 0 to 4. Those numbers must stay in
' step with the accessors and with the ReplaceField and ProvideField switches. A manager attaches
' through OpenAccessEnhancedNewInstance, which sets the manager first, then the flags, then the
' key.
Option Strict Off
Option Explicit On
Imports Telerik.OpenAccess
Imports Telerik.OpenAccess.Metadata
Imports Telerik.OpenAccess.Metadata.Fluent
Imports Telerik.OpenAccess.Data.Common
Imports Telerik.OpenAccess.Query
Imports Telerik.OpenAccess.Query.Linq
Imports Telerik.OpenAccess.SPI

''' <summary>
''' Serializable, but the state manager and flags fields below are NonSerialized. A deserialized
''' copy therefore starts with no manager and flags 0, and its accessors read and write only the
''' plain backing fields.
''' </summary>
<System.Serializable> _
Public Class CompanyPIIDatum
    Implements Telerik.OpenAccess.SPI.dataobjects.PersistenceCapable


	''' <summary>
	''' Primary key, held in slot 4. Its value is the one wrapped in the LongIdentity object id and
	''' copied back in by OpenAccessEnhancedCopyKeyFieldsFromObjectId.
	''' </summary>
	Private _pK_CompanyPIIData As Long
''' <summary>
''' Slot 1. It is stored separately from _company (slot 0), and nothing in this class keeps the two
''' in step when either one is set.
''' </summary>
Private _fK_Company As Long
''' <summary>
''' Slot 3, even though it is declared before _pIIColumn. Slot order follows the registry array in
''' the shared constructor, not the declaration order here.
''' </summary>
Private _pIITable As String
''' <summary>
''' Slot 2 in the registry array and in the ReplaceField and ProvideField switches.
''' </summary>
Private _pIIColumn As String
''' <summary>
''' Slot 0. Its getter checks only for a manager, not the flags, so an unloaded reference is fetched
''' through GetObjectField whenever a manager is attached.
''' </summary>
Private _company As Company

	''' <summary>
	''' The getter ignores the state manager entirely and returns the raw field. The setter routes
	''' through the manager when one is attached.
	''' </summary>
	Public Overridable Property PK_CompanyPIIData() As Long
    Get
        Return OpenAccessEnhancedGet_pK_CompanyPIIData(Me)
    End Get
    Set(value As Long)
        OpenAccessEnhancedSet_pK_CompanyPIIData(Me, value)
    End Set
End Property
''' <summary>
''' Reading and writing the foreign key depends on OpenAccessEnhancedFlags as well as the manager;
''' see the accessor pair below.
''' </summary>
Public Overridable Property FK_Company() As Long
    Get
        Return OpenAccessEnhancedGet_fK_Company(Me)
    End Get
    Set(value As Long)
        OpenAccessEnhancedSet_fK_Company(Me, value)
    End Set
End Property
''' <summary>
''' Goes through the slot 3 string accessors, which use GetStringField and SetStringField rather
''' than the generic field calls.
''' </summary>
Public Overridable Property PIITable() As String
    Get
        Return OpenAccessEnhancedGet_pIITable(Me)
    End Get
    Set(value As String)
        OpenAccessEnhancedSet_pIITable(Me, value)
    End Set
End Property
''' <summary>
''' Goes through the slot 2 string accessors, which have the same flag checks as PIITable.
''' </summary>
Public Overridable Property PIIColumn() As String
    Get
        Return OpenAccessEnhancedGet_pIIColumn(Me)
    End Get
    Set(value As String)
        OpenAccessEnhancedSet_pIIColumn(Me, value)
    End Set
End Property
	
''' <summary>
''' Object reference accessors: loading uses GetObjectField and a cast to Company, and writes use
''' SetObjectField.
''' </summary>
Public Overridable Property Company() As Company
    Get
        Return OpenAccessEnhancedGet_company(Me)
    End Get
    Set(value As Company)
        OpenAccessEnhancedSet_company(Me, value)
    End Set
End Property

#Region "OpenAccess Enhanced Code"
    ''' <summary>Defines the number of fields inherited from base classes.</summary>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Private Shared ReadOnly OpenAccessEnhancedInheritedFieldCount As Integer

    ''' <summary>Holds the state manager (if any) managing this object instance.</summary>
    <System.NonSerialized> _
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Protected OpenAccessEnhancedStateManager As Telerik.OpenAccess.SPI.dataobjects.StateManager

    ''' <summary>Holds flags used for change tracking and to implement the object state.</summary>
    <System.NonSerialized> _
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Protected OpenAccessEnhancedFlags As Short

    ''' <summary>Defines the number of fields this class declares.</summary>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Private Shared ReadOnly OpenAccessEnhancedSlotCount As Integer

    ''' <summary>Checks if the object instance is made persistent.</summary>
    ''' <returns>true if the object is persistent, false otherwise</returns>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Public Function OpenAccessEnhancedIsPersistent() As Boolean Implements Telerik.OpenAccess.SPI.dataobjects.PersistenceCapable.OpenAccessEnhancedIsPersistent
        ' The field is copied into a local once, so the null test and the call below see the same
        ' reference. The other query methods follow the same pattern.
        Dim sm As Telerik.OpenAccess.SPI.dataobjects.StateManager = OpenAccessEnhancedStateManager
        If sm Is Nothing Then
            Return False
        End If
        ' With no manager attached this returns False. A plain newly constructed object, or a
        ' deserialized one, therefore reports not persistent.
        Return sm.IsPersistent(Me)
    End Function

    ''' <summary>Checks if the object instance is transactional.</summary>
    ''' <returns>true if the object is transactional, false otherwise</returns>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Public Function OpenAccessEnhancedIsTransactional() As Boolean Implements Telerik.OpenAccess.SPI.dataobjects.PersistenceCapable.OpenAccessEnhancedIsTransactional
        Dim sm As Telerik.OpenAccess.SPI.dataobjects.StateManager = OpenAccessEnhancedStateManager
        If sm Is Nothing Then
            Return False
        End If
        ' Transactional state comes wholly from the manager. Without one the answer is False.
        Return sm.IsTransactional(Me)
    End Function


    ''' <summary>Checks if the object instance is new (no reference in the datastore).</summary>
    ''' <returns>true if this object instance is new and not yet part of the underlying datastore.</returns>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Public Function OpenAccessEnhancedIsNew() As Boolean Implements Telerik.OpenAccess.SPI.dataobjects.PersistenceCapable.OpenAccessEnhancedIsNew
        Dim sm As Telerik.OpenAccess.SPI.dataobjects.StateManager = OpenAccessEnhancedStateManager
        If sm Is Nothing Then
            Return False
        End If
        ' With no manager this returns False even for an object that has never been stored. So
        ' False here does not prove the object exists in the datastore.
        Return sm.IsNew(Me)
    End Function

    ''' <summary>Checks if the object instance was changed.</summary>
    ''' <param name="fieldName">A field name.</param>
    ''' <returns>true if the field was modified, false otherwise.</returns>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Public Function OpenAccessEnhancedIsDirty(fieldName As String) As Boolean Implements Telerik.OpenAccess.SPI.dataobjects.PersistenceCapable.OpenAccessEnhancedIsDirty
        Dim sm As Telerik.OpenAccess.SPI.dataobjects.StateManager = OpenAccessEnhancedStateManager
        If sm Is Nothing Then
            Return False
        End If
        ' The field name is passed through unchanged. Without a manager every field reports clean.
        Return sm.IsDirty(Me, fieldName)
    End Function

    ''' <summary>Checks if the Object is marked for Deletion.</summary>
    ''' <returns>true if the object is marked for deletion, otherwise false</returns>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Public Function OpenAccessEnhancedIsDeleted() As Boolean Implements Telerik.OpenAccess.SPI.dataobjects.PersistenceCapable.OpenAccessEnhancedIsDeleted
        Dim sm As Telerik.OpenAccess.SPI.dataobjects.StateManager = OpenAccessEnhancedStateManager
        If sm Is Nothing Then
            Return False
        End If
        ' The deletion mark lives only in the manager, so a detached instance always reports
        ' False.
        Return sm.IsDeleted(Me)
    End Function

    ''' <summary>Sets the specified field to be modified.</summary>
    ''' <param name="fieldName">Name of the field to be marked dirty.</param>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Public Sub OpenAccessEnhancedMakeDirty(fieldName As String) Implements Telerik.OpenAccess.SPI.dataobjects.PersistenceCapable.OpenAccessEnhancedMakeDirty
        Dim sm As Telerik.OpenAccess.SPI.dataobjects.StateManager = OpenAccessEnhancedStateManager
        If sm Is Nothing Then
            Return
        End If
        ' With no manager the call does nothing. Marking a field dirty on a detached object leaves
        ' no trace.
        sm.MakeDirty(Me, fieldName)
    End Sub

    ''' <summary>Returns the IPersistenceManager managing the object.</summary>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Public Function OpenAccessEnhancedGetPersistenceManager() As Telerik.OpenAccess.SPI.IPersistenceManager Implements Telerik.OpenAccess.SPI.dataobjects.PersistenceCapable.OpenAccessEnhancedGetPersistenceManager
        Dim sm As Telerik.OpenAccess.SPI.dataobjects.StateManager = OpenAccessEnhancedStateManager
        If sm Is Nothing Then
            Return Nothing
        End If
        ' Returns Nothing when detached, so callers must check for Nothing before using the
        ' result.
        Return sm.GetPersistenceManager(Me)
    End Function

    ''' <summary>Returns the ObjectId for this objects instance.</summary>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Public Function OpenAccessEnhancedGetObjectId() As Telerik.OpenAccess.IObjectId Implements Telerik.OpenAccess.SPI.dataobjects.PersistenceCapable.OpenAccessEnhancedGetObjectId
        Dim sm As Telerik.OpenAccess.SPI.dataobjects.StateManager = OpenAccessEnhancedStateManager
        If sm Is Nothing Then
            Return Nothing
        End If
        ' Returns Nothing when detached. Use OpenAccessEnhancedNewObjectIdInstance to build an id
        ' from the key field instead.
        Return sm.GetObjectId(Me)
    End Function

    ''' <summary>Get accessor for property 'company'.</summary>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Public Shared Function OpenAccessEnhancedGet_company(owner As CompanyPIIDatum) As Company
        Dim sm As Telerik.OpenAccess.SPI.dataobjects.StateManager = owner.OpenAccessEnhancedStateManager
        If Not sm Is Nothing Then
            ' OpenAccessEnhancedInheritedFieldCount is never assigned in this class, so it keeps
            ' the Integer default of 0 and the slot here is 0 + 0 = 0.
            Dim slot As Integer = 0 + OpenAccessEnhancedInheritedFieldCount
            ' If the manager says the slot is already loaded, control falls through and the cached
            ' _company is returned without another manager call.
            If Not sm.IsLoaded(owner, slot) Then
                ' The current field value is passed in so the manager can supply the loaded
                ' reference. The result is cast to Company.
                Return CType(sm.GetObjectField(owner, slot, owner._company), Company)
            End If
        End If
        Return owner._company
    End Function

    ''' <summary>Set accessor for property 'company'.</summary>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Public Shared Sub OpenAccessEnhancedSet_company(owner As CompanyPIIDatum, value As Company)
        Dim sm As Telerik.OpenAccess.SPI.dataobjects.StateManager = owner.OpenAccessEnhancedStateManager
        If Not sm Is Nothing Then
            ' Both the old field value and the new value go to the manager, which decides how to
            ' store and track the change. The backing field is not written directly on this path.
            sm.SetObjectField(owner, 0 + OpenAccessEnhancedInheritedFieldCount, owner._company, value)
        Else
            owner._company = value
        End If
    End Sub

    ''' <summary>Get accessor for property 'fK_Company'.</summary>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Public Shared Function OpenAccessEnhancedGet_fK_Company(owner As CompanyPIIDatum) As Long
        ' The manager is consulted only when the flags are positive. With flags 0 or negative the
        ' raw field is returned even if a manager is attached.
        If 0 < owner.OpenAccessEnhancedFlags Then
            Dim sm As Telerik.OpenAccess.SPI.dataobjects.StateManager = owner.OpenAccessEnhancedStateManager
            If Not sm Is Nothing Then
                ' Slot 1 + 0 = 1, matching fields(1) in the shared constructor.
                Dim slot As Integer = 1 + OpenAccessEnhancedInheritedFieldCount
                If Not sm.IsLoaded(owner, slot) Then
                    Return sm.GetField(Of Long)(owner, slot, owner._fK_Company)
                End If
            End If
        End If
        Return owner._fK_Company
    End Function

    ''' <summary>Set accessor for property 'fK_Company'.</summary>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Public Shared Sub OpenAccessEnhancedSet_fK_Company(owner As CompanyPIIDatum, value As Long)
        ' Unlike the getter's 0 < test, this test is 0 <>. For example, flags of -1 send writes
        ' through the manager while reads still take the raw field.
        If 0 <> owner.OpenAccessEnhancedFlags Then
            Dim sm As Telerik.OpenAccess.SPI.dataobjects.StateManager = owner.OpenAccessEnhancedStateManager
            If Not sm Is Nothing Then
                ' After handing the write to the manager the method returns, so the backing field
                ' is not also assigned here.
                sm.SetField(Of Long)(owner, 1 + OpenAccessEnhancedInheritedFieldCount, owner._fK_Company, value)
                Return
            End If
        End If
        ' Reached when the flags are 0 or no manager is attached. The value is stored directly
        ' with no change tracking.
        owner._fK_Company = value
    End Sub

    ''' <summary>Get accessor for property 'pIIColumn'.</summary>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Public Shared Function OpenAccessEnhancedGet_pIIColumn(owner As CompanyPIIDatum) As String
        If 0 < owner.OpenAccessEnhancedFlags Then
            Dim sm As Telerik.OpenAccess.SPI.dataobjects.StateManager = owner.OpenAccessEnhancedStateManager
            If Not sm Is Nothing Then
                ' Slot 2 + 0 = 2, the _pIIColumn entry in the registry array.
                Dim slot As Integer = 2 + OpenAccessEnhancedInheritedFieldCount
                If Not sm.IsLoaded(owner, slot) Then
                    ' The string variant of the load call. The field's current value goes along as
                    ' the fallback the manager may use.
                    Return sm.GetStringField(owner, slot, owner._pIIColumn)
                End If
            End If
        End If
        Return owner._pIIColumn
    End Function

    ''' <summary>Set accessor for property 'pIIColumn'.</summary>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Public Shared Sub OpenAccessEnhancedSet_pIIColumn(owner As CompanyPIIDatum, value As String)
        If 0 <> owner.OpenAccessEnhancedFlags Then
            Dim sm As Telerik.OpenAccess.SPI.dataobjects.StateManager = owner.OpenAccessEnhancedStateManager
            If Not sm Is Nothing Then
                ' Same write pattern as the foreign key, through SetStringField on slot 2.
                sm.SetStringField(owner, 2 + OpenAccessEnhancedInheritedFieldCount, owner._pIIColumn, value)
                Return
            End If
        End If
        owner._pIIColumn = value
    End Sub

    ''' <summary>Get accessor for property 'pIITable'.</summary>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Public Shared Function OpenAccessEnhancedGet_pIITable(owner As CompanyPIIDatum) As String
        If 0 < owner.OpenAccessEnhancedFlags Then
            Dim sm As Telerik.OpenAccess.SPI.dataobjects.StateManager = owner.OpenAccessEnhancedStateManager
            If Not sm Is Nothing Then
                ' Slot 3 + 0 = 3, the _pIITable entry in the registry array.
                Dim slot As Integer = 3 + OpenAccessEnhancedInheritedFieldCount
                If Not sm.IsLoaded(owner, slot) Then
                    Return sm.GetStringField(owner, slot, owner._pIITable)
                End If
            End If
        End If
        Return owner._pIITable
    End Function

    ''' <summary>Set accessor for property 'pIITable'.</summary>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Public Shared Sub OpenAccessEnhancedSet_pIITable(owner As CompanyPIIDatum, value As String)
        If 0 <> owner.OpenAccessEnhancedFlags Then
            Dim sm As Telerik.OpenAccess.SPI.dataobjects.StateManager = owner.OpenAccessEnhancedStateManager
            If Not sm Is Nothing Then
                ' Slot 3 string write, followed by an early return that skips the direct
                ' assignment.
                sm.SetStringField(owner, 3 + OpenAccessEnhancedInheritedFieldCount, owner._pIITable, value)
                Return
            End If
        End If
        owner._pIITable = value
    End Sub

    ''' <summary>Get accessor for property 'pK_CompanyPIIData'.</summary>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Public Shared Function OpenAccessEnhancedGet_pK_CompanyPIIData(owner As CompanyPIIDatum) As Long
        ' No manager or load check. The key is read from the field as it stands, which is 0 for a
        ' new instance until it is set.
        Return owner._pK_CompanyPIIData
    End Function

    ''' <summary>Set accessor for property 'pK_CompanyPIIData'.</summary>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Public Shared Sub OpenAccessEnhancedSet_pK_CompanyPIIData(owner As CompanyPIIDatum, value As Long)
        ' Unlike the string and foreign key setters, there is no flag check here. Any attached
        ' manager receives the write to slot 4.
        Dim sm As Telerik.OpenAccess.SPI.dataobjects.StateManager = owner.OpenAccessEnhancedStateManager
        If Not sm Is Nothing Then
            sm.SetField(Of Long)(owner, 4 + OpenAccessEnhancedInheritedFieldCount, owner._pK_CompanyPIIData, value)
        Else
            owner._pK_CompanyPIIData = value
        End If
    End Sub

    ''' <summary>Sets the StateManager.</summary>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Public Overridable Sub OpenAccessEnhancedReplaceStateManager(Byval stateManager As Telerik.OpenAccess.SPI.dataobjects.StateManager) Implements Telerik.OpenAccess.SPI.dataobjects.PersistenceCapable.OpenAccessEnhancedReplaceStateManager
        ' When a manager is already attached, that manager is asked to produce the replacement and
        ' its answer is stored, so it can accept or refuse the swap. Otherwise the given manager
        ' is adopted as is.
        If Not OpenAccessEnhancedStateManager Is Nothing Then
            OpenAccessEnhancedStateManager = OpenAccessEnhancedStateManager.ReplacingStateManager(Me, stateManager)
        Else
            OpenAccessEnhancedStateManager = stateManager
        End If
    End Sub

    ''' <summary>Replaces the given field with the value from storage.</summary>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Public Overridable Sub OpenAccessEnhancedReplaceField(Byval fieldNumber As Integer) Implements Telerik.OpenAccess.SPI.dataobjects.PersistenceCapable.OpenAccessEnhancedReplaceField
        ' The incoming absolute field number has the inherited count subtracted first. For
        ' example, fieldNumber 3 gives 3 - 0 = 3 and loads _pIITable from the manager.
        Select Case fieldNumber - OpenAccessEnhancedInheritedFieldCount
            Case 0
                ' Each case writes the backing field directly, bypassing the tracking setters, so
                ' loading from storage does not mark the field dirty here.
                _company = CType(OpenAccessEnhancedStateManager.ReplacingObjectField(Me, fieldNumber), Company)
            Case 1
                _fK_Company = OpenAccessEnhancedStateManager.ReplacingField(Of Long)(Me, fieldNumber)
            Case 2
                _pIIColumn = OpenAccessEnhancedStateManager.ReplacingStringField(Me, fieldNumber)
            Case 3
                _pIITable = OpenAccessEnhancedStateManager.ReplacingStringField(Me, fieldNumber)
            Case 4
                _pK_CompanyPIIData = OpenAccessEnhancedStateManager.ReplacingField(Of Long)(Me, fieldNumber)
             Case Else
                ' Any number outside 0 to 4 after the offset raises MemberAccessException. The
                ' message text is fixed and does not contain the actual number.
                Throw New System.MemberAccessException("Internal error: struct slot access (replaceField_invalidSlotNumber, slot=-1)")
        End Select
    End Sub

    ''' <summary>Provides the given field to storage.</summary>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Public Overridable Sub OpenAccessEnhancedProvideField(Byval fieldNumber As Integer) Implements Telerik.OpenAccess.SPI.dataobjects.PersistenceCapable.OpenAccessEnhancedProvideField
        ' The reverse of ReplaceField. Each slot hands its current backing value to the manager,
        ' using the same slot-to-field mapping.
        Select Case fieldNumber - OpenAccessEnhancedInheritedFieldCount
            Case 0
                ' The raw _company field is passed without going through the getter, so an
                ' unloaded reference is provided as it stands.
                OpenAccessEnhancedStateManager.ProvidedObjectField(Me, fieldNumber, _company)
            Case 1
                OpenAccessEnhancedStateManager.ProvidedField(Of Long)(Me, fieldNumber, _fK_Company)
            Case 2
                OpenAccessEnhancedStateManager.ProvidedStringField(Me, fieldNumber, _pIIColumn)
            Case 3
                OpenAccessEnhancedStateManager.ProvidedStringField(Me, fieldNumber, _pIITable)
            Case 4
                OpenAccessEnhancedStateManager.ProvidedField(Of Long)(Me, fieldNumber, _pK_CompanyPIIData)
             Case Else
                ' As in ReplaceField, an unknown slot raises MemberAccessException rather than
                ' being ignored.
                Throw New System.MemberAccessException("Internal error: struct slot access (provideField_invalidSlotNumber, slot=-1)")
        End Select
    End Sub

    ''' <summary>Lets the state manager prepare this instance for serialization.</summary>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Public Overridable Sub OpenAccessEnhancedPreSerialize() Implements Telerik.OpenAccess.SPI.dataobjects.PersistenceCapable.OpenAccessEnhancedPreSerialize
        Dim sm As Telerik.OpenAccess.SPI.dataobjects.StateManager = OpenAccessEnhancedStateManager
        If sm Is Nothing Then
            Return
        End If
        ' Serialization preparation is left entirely to the manager. A detached instance does
        ' nothing before being serialized.
        sm.PreSerialize(Me)
    End Sub

    ''' <summary>Replaces the flags of this instance with the value from the state manager.</summary>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Public Overridable Sub OpenAccessEnhancedReplaceFlags() Implements Telerik.OpenAccess.SPI.dataobjects.PersistenceCapable.OpenAccessEnhancedReplaceFlags
        Dim sm As Telerik.OpenAccess.SPI.dataobjects.StateManager = OpenAccessEnhancedStateManager
        If sm Is Nothing Then
            Return
        End If
        ' The flags are the only per-instance value the getters and setters test besides the
        ' manager. Their value comes solely from the manager here.
        OpenAccessEnhancedFlags = sm.ReplacingFlags(Me)
    End Sub

    ''' <summary>Replaces all given fields with the values from storage.</summary>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Public Overridable Sub OpenAccessEnhancedReplaceFields(fieldNumbers As Global.System.Int32()) Implements Telerik.OpenAccess.SPI.dataobjects.PersistenceCapable.OpenAccessEnhancedReplaceFields
        ' An empty array does nothing. A Nothing array makes For Each throw NullReferenceException
        ' before any field is touched.
        For Each fieldNo As Integer In fieldNumbers
            OpenAccessEnhancedReplaceField(fieldNo)
        Next
    End Sub

    ''' <summary>Provides the given fields to storage.</summary>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Public Overridable Sub OpenAccessEnhancedProvideFields(fieldNumbers As Global.System.Int32()) Implements Telerik.OpenAccess.SPI.dataobjects.PersistenceCapable.OpenAccessEnhancedProvideFields
        ' Provides each listed field in array order through OpenAccessEnhancedProvideField, which
        ' throws on the first number out of range.
        For Each fieldNo As Integer In fieldNumbers
            OpenAccessEnhancedProvideField(fieldNo)
        Next
    End Sub

    ''' <summary>Factory method to create instance of CompanyPIIDatum.</summary>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Private Shared Function OpenAccessEnhancedCreateInstance() As Telerik.OpenAccess.SPI.dataobjects.PersistenceCapable
        ' The registry calls this through the delegate passed in the shared constructor.
        Return New CompanyPIIDatum()
    End Function

    ''' <summary>Initializes the metadata of this type.</summary>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Shared Sub New()
        ' Five declared slots, numbered 0 to 4. Adding a persistent field means raising this
        ' number and extending both switch statements and the array below.
        OpenAccessEnhancedSlotCount = 5
        ' In VB, fields(4) declares an array with upper bound 4, so it holds exactly the five slot
        ' entries.
        Dim fields(4) As Telerik.OpenAccess.RT.PersistentClassesRegistry.RegistryFieldInfo
		' Backing fields are looked up by their literal names. Renaming a private field without
		' changing the string makes GetField return Nothing.
		fields(0) = New Telerik.OpenAccess.RT.PersistentClassesRegistry.RegistryFieldInfo(GetType(CompanyPIIDatum).GetField( "_company", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance), False, False, False, "Company")
		fields(1) = New Telerik.OpenAccess.RT.PersistentClassesRegistry.RegistryFieldInfo(GetType(CompanyPIIDatum).GetField( "_fK_Company", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance), False, True, False, "FK_Company")
		fields(2) = New Telerik.OpenAccess.RT.PersistentClassesRegistry.RegistryFieldInfo(GetType(CompanyPIIDatum).GetField( "_pIIColumn", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance), False, True, False, "PIIColumn")
		fields(3) = New Telerik.OpenAccess.RT.PersistentClassesRegistry.RegistryFieldInfo(GetType(CompanyPIIDatum).GetField( "_pIITable", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance), False, True, False, "PIITable")
		' This entry is the only one whose first Boolean argument is True. It belongs to the field
		' that the LongIdentity id is built from.
		fields(4) = New Telerik.OpenAccess.RT.PersistentClassesRegistry.RegistryFieldInfo(GetType(CompanyPIIDatum).GetField( "_pK_CompanyPIIData", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance), True, False, False, "PK_CompanyPIIData")
		' Registers the type with LongIdentity as its id type and the factory above as its
		' creator. The Nothing argument is passed as shown.
		Telerik.OpenAccess.RT.PersistentClassesRegistry.RegisterType(GetType(CompanyPIIDatum), GetType(Telerik.OpenAccess.RT.OID.LongIdentity), fields, Nothing,AddressOf OpenAccessEnhancedCreateInstance)
    End Sub

    ''' <summary>Returns the count of all persistent fields of this class including inherited fields.</summary>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Public Shared Function OpenAccessEnhancedGetManagedFieldCount() As Integer
        ' With no inherited fields this is 5 + 0 = 5.
        Return OpenAccessEnhancedSlotCount + OpenAccessEnhancedInheritedFieldCount
    End Function

    ''' <summary>Copies the values from the key fields to the given ObjectId.</summary>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Public Overridable Sub OpenAccessEnhancedCopyKeyFieldsToObjectId(id as Telerik.OpenAccess.IObjectId) Implements Telerik.OpenAccess.SPI.dataobjects.PersistenceCapable.OpenAccessEnhancedCopyKeyFieldsToObjectId
        ' This method throws whenever it is called. The identity is a single long, built by
        ' OpenAccessEnhancedNewObjectIdInstance rather than copied into an existing id.
        Throw New System.MemberAccessException("Called CopyKeyFieldsToOjectId with Single Field Id.")
    End Sub

    ''' <summary>Copies the values from the given ObjectId to the key field values of this instance.</summary>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Public Overridable Sub OpenAccessEnhancedCopyKeyFieldsFromObjectId(id As Telerik.OpenAccess.IObjectId) Implements Telerik.OpenAccess.SPI.dataobjects.PersistenceCapable.OpenAccessEnhancedCopyKeyFieldsFromObjectId
        ' The id must be a LongIdentity, otherwise CType throws InvalidCastException. A Nothing id
        ' casts to Nothing and then fails on getKey.
        Dim singleFieldId As Telerik.OpenAccess.RT.OID.LongIdentity = CType(id, Telerik.OpenAccess.RT.OID.LongIdentity)
        ' The key is written straight to the field, bypassing the manager, so no change is
        ' recorded for it.
        _pK_CompanyPIIData = singleFieldId.getKey()
    End Sub

    ''' <summary>Returns a new ObjectId instance representing the oid of this instance.</summary>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Public Overridable Function OpenAccessEnhancedNewObjectIdInstance() As Telerik.OpenAccess.IObjectId Implements Telerik.OpenAccess.SPI.dataobjects.PersistenceCapable.OpenAccessEnhancedNewObjectIdInstance
        ' Takes the current key value. For example, a key of 42 gives a LongIdentity for
        ' CompanyPIIDatum with key 42, and an unset key gives 0.
        Return New Telerik.OpenAccess.RT.OID.LongIdentity (GetType(CompanyPIIDatum),Me._pK_CompanyPIIData)
    End Function

    ''' <summary>Returns a new ObjectId instance for the given id string.</summary>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Public Overridable Function OpenAccessEnhancedNewObjectIdInstance(ByVal idString As String) As Telerik.OpenAccess.IObjectId Implements Telerik.OpenAccess.SPI.dataobjects.PersistenceCapable.OpenAccessEnhancedNewObjectIdInstance
        ' The string is passed unchanged to the LongIdentity constructor, which handles reading
        ' the key from it.
        Return New Telerik.OpenAccess.RT.OID.LongIdentity (GetType(CompanyPIIDatum), idString)
    End Function

    ''' <summary>Creates a new persistence capable object instance.</summary>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Public Overridable Function OpenAccessEnhancedNewInstance(ByVal stateManager As Telerik.OpenAccess.SPI.dataobjects.StateManager, ByVal id As Telerik.OpenAccess.IObjectId) As Telerik.OpenAccess.SPI.dataobjects.PersistenceCapable Implements Telerik.OpenAccess.SPI.dataobjects.PersistenceCapable.OpenAccessEnhancedNewInstance
        ' The order matters. The manager is attached first, because ReplaceFlags returns early
        ' when no manager exists. The key is copied last.
        Dim instance as CompanyPIIDatum = New CompanyPIIDatum()
        instance.OpenAccessEnhancedReplaceStateManager(stateManager)
        ' Pulls the initial flags from the newly attached manager, which decides whether later
        ' accessor calls go through it.
        instance.OpenAccessEnhancedReplaceFlags()
        ' Fills _pK_CompanyPIIData from the given id. Any id that is not a LongIdentity makes this
        ' creation fail.
        instance.OpenAccessEnhancedCopyKeyFieldsFromObjectId(id)
        Return instance
    End Function

    ''' <summary>Creates a new persistence capable object instance.</summary>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Public Overridable Function OpenAccessEnhancedNewInstance(ByVal stateManager As Telerik.OpenAccess.SPI.dataobjects.StateManager) As Telerik.OpenAccess.SPI.dataobjects.PersistenceCapable Implements Telerik.OpenAccess.SPI.dataobjects.PersistenceCapable.OpenAccessEnhancedNewInstance
        ' Same as the overload above but without an id. The key field keeps its default of 0 until
        ' it is set.
        Dim instance as CompanyPIIDatum = New CompanyPIIDatum()
        instance.OpenAccessEnhancedReplaceStateManager(stateManager)
        instance.OpenAccessEnhancedReplaceFlags()
        Return instance
    End Function

#End Region
End Class
