''' <summary>
''' Persistent application record whose five stored fields (key, name, description, active flag and
''' a list of ApplicationVersion objects) are read and written through a Telerik OpenAccess state
''' manager once one is attached. The public properties delegate to shared
''' OpenAccessEnhancedGet_/Set_ accessors, which fall back to the private fields when no state
''' manager is attached, so an instance made with New behaves as a plain object. The state manager
''' loads and saves data by calling OpenAccessEnhancedReplaceField and
''' OpenAccessEnhancedProvideField with slot numbers 0 to 4, and these must match the infoArray
''' order registered in the shared constructor. Instances the framework creates get their state
''' manager first, then their flags, then their key from a LongIdentity object id. The shared
''' constructor also registers the list of persistent types with the registry before Application is
''' first used.
''' </summary>
<System.Serializable>
Public Class [Application]
    Implements Telerik.OpenAccess.SPI.dataobjects.PersistenceCapable
    ''' <summary>
    ''' Slot 4 and the only key field. It is copied from and into a LongIdentity object id and is
    ''' read without any state-manager check.
    ''' </summary>
    Private _pK_Application As Long
    Private _name As String
    Private _description As String
    Private _active As Boolean
    ''' <summary>
    ''' Slot 1. It starts as an empty List, so a new, unattached Application exposes an empty
    ''' collection rather than Nothing. The state manager can swap in another list through
    ''' OpenAccessEnhancedReplaceField.
    ''' </summary>
    Private _applicationVersions As IList(Of ApplicationVersion) = New List(Of ApplicationVersion)

    ''' <summary>
    ''' Unlike the other properties, the getter always returns the in-memory field, so the key is
    ''' never lazily fetched. The setter still goes through the state manager when one is attached.
    ''' </summary>
    Public Overridable Property PK_Application() As Long
        Get
            Return OpenAccessEnhancedGet_pK_Application(Me)
        End Get
        Set(ByVal Value As Long)
            OpenAccessEnhancedSet_pK_Application(Me, Value)
        End Set
    End Property

    ''' <summary>
    ''' As with Description and Active, a read goes through the state manager only while
    ''' OpenAccessEnhancedFlags is positive and the slot is not yet loaded. Otherwise the private
    ''' field is returned as it is.
    ''' </summary>
    Public Overridable Property Name() As String
        Get
            Return OpenAccessEnhancedGet_name(Me)
        End Get
        Set(ByVal Value As String)
            OpenAccessEnhancedSet_name(Me, Value)
        End Set
    End Property

    Public Overridable Property Description() As String
        Get
            Return OpenAccessEnhancedGet_description(Me)
        End Get
        Set(ByVal Value As String)
            OpenAccessEnhancedSet_description(Me, Value)
        End Set
    End Property

    Public Overridable Property Active() As Boolean
        Get
            Return OpenAccessEnhancedGet_active(Me)
        End Get
        Set(ByVal Value As Boolean)
            OpenAccessEnhancedSet_active(Me, Value)
        End Set
    End Property

    ''' <summary>
    ''' No setter is exposed. Callers change the contents of the returned list, and the list itself
    ''' can be replaced only through OpenAccessEnhancedSet_applicationVersions.
    ''' </summary>
    Public Overridable ReadOnly Property ApplicationVersions() As IList(Of ApplicationVersion)
        Get
            Return OpenAccessEnhancedGet_applicationVersions(Me)
        End Get
    End Property

#Region "OpenAccess Enhancements"
    ''' <summary>
    ''' Neither an initializer nor the shared constructor assigns this, so it keeps the default 0.
    ''' Because it is added to every slot number, each slot number in this class equals its local
    ''' index.
    ''' </summary>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Private Shared ReadOnly OpenAccessEnhancedInheritedFieldCount As Integer

    ''' <summary>
    ''' This field is used by OpenAccess for internal purposes.
    ''' </summary>
    ''' <exclude />
    <System.NonSerialized>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Protected OpenAccessEnhancedStateManager As Telerik.OpenAccess.SPI.dataobjects.StateManager

    ''' <summary>
    ''' This field is used by OpenAccess for internal purposes.
    ''' </summary>
    ''' <exclude />
    <System.NonSerialized>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Protected OpenAccessEnhancedFlags As Short

    ''' <summary>
    ''' This method is used by OpenAccess for internal purposes.
    ''' </summary>
    ''' <exclude />
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Public Function OpenAccessEnhancedIsPersistent() As Boolean Implements Telerik.OpenAccess.SPI.dataobjects.PersistenceCapable.OpenAccessEnhancedIsPersistent
        ' With no state manager the object is transient, and every status check below reports
        ' False. An Application built with New therefore counts as neither persistent,
        ' transactional, new, dirty nor deleted.
        If Me.OpenAccessEnhancedStateManager Is Nothing Then
            Return False
        End If
        Return Me.OpenAccessEnhancedStateManager.IsPersistent(Me)
    End Function

    ''' <summary>
    ''' This method is used by OpenAccess for internal purposes.
    ''' </summary>
    ''' <exclude />
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Public Function OpenAccessEnhancedIsTransactional() As Boolean Implements Telerik.OpenAccess.SPI.dataobjects.PersistenceCapable.OpenAccessEnhancedIsTransactional
        If Me.OpenAccessEnhancedStateManager Is Nothing Then
            Return False
        End If
        Return Me.OpenAccessEnhancedStateManager.IsTransactional(Me)
    End Function

    ''' <summary>
    ''' This method is used by OpenAccess for internal purposes.
    ''' </summary>
    ''' <exclude />
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Public Function OpenAccessEnhancedIsNew() As Boolean Implements Telerik.OpenAccess.SPI.dataobjects.PersistenceCapable.OpenAccessEnhancedIsNew
        If Me.OpenAccessEnhancedStateManager Is Nothing Then
            Return False
        End If
        Return Me.OpenAccessEnhancedStateManager.IsNew(Me)
    End Function

    ''' <summary>
    ''' This method is used by OpenAccess for internal purposes.
    ''' </summary>
    ''' <exclude />
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Public Function OpenAccessEnhancedIsDirty(ByVal fieldName As String) As Boolean Implements Telerik.OpenAccess.SPI.dataobjects.PersistenceCapable.OpenAccessEnhancedIsDirty
        ' fieldName is passed through unchanged. With no state manager nothing is tracked, so any
        ' name gives False.
        If Me.OpenAccessEnhancedStateManager Is Nothing Then
            Return False
        End If
        Return Me.OpenAccessEnhancedStateManager.IsDirty(Me, fieldName)
    End Function

    ''' <summary>
    ''' This method is used by OpenAccess for internal purposes.
    ''' </summary>
    ''' <exclude />
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Public Function OpenAccessEnhancedIsDeleted() As Boolean Implements Telerik.OpenAccess.SPI.dataobjects.PersistenceCapable.OpenAccessEnhancedIsDeleted
        If Me.OpenAccessEnhancedStateManager Is Nothing Then
            Return False
        End If
        Return Me.OpenAccessEnhancedStateManager.IsDeleted(Me)
    End Function

    ''' <summary>
    ''' This method is used by OpenAccess for internal purposes.
    ''' </summary>
    ''' <exclude />
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Public Sub OpenAccessEnhancedMakeDirty(ByVal fieldName As String) Implements Telerik.OpenAccess.SPI.dataobjects.PersistenceCapable.OpenAccessEnhancedMakeDirty
        ' On an unattached object, marking a field dirty is skipped without raising an error.
        If Me.OpenAccessEnhancedStateManager Is Nothing Then
            Exit Sub
        End If
        Me.OpenAccessEnhancedStateManager.MakeDirty(Me, fieldName)
    End Sub

    ''' <summary>
    ''' This method is used by OpenAccess for internal purposes.
    ''' </summary>
    ''' <exclude />
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Public Function OpenAccessEnhancedGetPersistenceManager() As Telerik.OpenAccess.SPI.IPersistenceManager Implements Telerik.OpenAccess.SPI.dataobjects.PersistenceCapable.OpenAccessEnhancedGetPersistenceManager
        ' A result of Nothing here, and in OpenAccessEnhancedGetObjectId, means the object is not
        ' attached to any state manager.
        If Me.OpenAccessEnhancedStateManager Is Nothing Then
            Return Nothing
        End If
        Return Me.OpenAccessEnhancedStateManager.GetPersistenceManager(Me)
    End Function

    ''' <summary>
    ''' This method is used by OpenAccess for internal purposes.
    ''' </summary>
    ''' <exclude />
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Public Function OpenAccessEnhancedGetObjectId() As Telerik.OpenAccess.IObjectId Implements Telerik.OpenAccess.SPI.dataobjects.PersistenceCapable.OpenAccessEnhancedGetObjectId
        If Me.OpenAccessEnhancedStateManager Is Nothing Then
            Return Nothing
        End If
        Return Me.OpenAccessEnhancedStateManager.GetObjectId(Me)
    End Function

    ''' <summary>
    ''' This method is used by OpenAccess for internal purposes.
    ''' </summary>
    ''' <exclude />
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Public Shared Function OpenAccessEnhancedGet_active(ByVal owner As [Application]) As Boolean
        ' A positive flags value is what enables the lazy-load path. After deserialization the
        ' NonSerialized flags field holds 0, so reads then come straight from the private field.
        If owner.OpenAccessEnhancedFlags > 0 Then
            Dim stateManager As Telerik.OpenAccess.SPI.dataobjects.StateManager = owner.OpenAccessEnhancedStateManager
            If Not stateManager Is Nothing Then
                ' Slot 0 matches infoArray(0) in the shared constructor. With the inherited count
                ' at 0, fieldNo is 0.
                Dim fieldNo As Integer = 0 + OpenAccessEnhancedInheritedFieldCount
                If Not stateManager.IsLoaded(owner, fieldNo) Then
                    ' The current in-memory value is handed to the state manager. Whatever it
                    ' returns becomes the property value, and this method does not store it in
                    ' _active.
                    Return stateManager.GetField(Of Boolean)(owner, fieldNo, owner._active)
                End If
            End If
        End If
        ' Reached when the flags are zero or negative, when no state manager is attached, or when
        ' the slot is already loaded.
        Return owner._active
    End Function

    ''' <summary>
    ''' This method is used by OpenAccess for internal purposes.
    ''' </summary>
    ''' <exclude />
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Public Shared Sub OpenAccessEnhancedSet_active(ByVal owner As [Application], ByVal value As Boolean)
        ' The setter tests for any nonzero flags, while the getter tests for positive flags. A
        ' negative flags value therefore sends writes through the state manager but reads straight
        ' to the field.
        If owner.OpenAccessEnhancedFlags <> 0 Then
            Dim stateManager As Telerik.OpenAccess.SPI.dataobjects.StateManager = owner.OpenAccessEnhancedStateManager
            If Not stateManager Is Nothing Then
                ' Both the old and the new value are passed, and the method returns without
                ' assigning _active itself. The stored value is then whatever the state manager
                ' leaves in the field.
                stateManager.SetField(Of Boolean)(owner, 0 + OpenAccessEnhancedInheritedFieldCount, owner._active, value)
                Return
            End If
        End If
        ' Plain assignment, used for unattached objects or zero flags. No change tracking happens
        ' on this path.
        owner._active = value
    End Sub

    ''' <summary>
    ''' This method is used by OpenAccess for internal purposes.
    ''' </summary>
    ''' <exclude />
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Public Shared Function OpenAccessEnhancedGet_applicationVersions(ByVal owner As [Application]) As IList(Of ApplicationVersion)
        ' Unlike the scalar accessors, the collection accessors skip the flags test and depend
        ' only on whether a state manager is attached.
        Dim stateManager As Telerik.OpenAccess.SPI.dataobjects.StateManager = owner.OpenAccessEnhancedStateManager
        If Not stateManager Is Nothing Then
            ' Slot 1 matches infoArray(1). The result is cast from Object back to IList(Of
            ' ApplicationVersion), so a value of any other type raises InvalidCastException.
            Dim fieldNo As Integer = 1 + OpenAccessEnhancedInheritedFieldCount
            If Not stateManager.IsLoaded(owner, fieldNo) Then
                Return CType(stateManager.GetObjectField(owner, fieldNo, owner._applicationVersions), IList(Of ApplicationVersion))
            End If
        End If
        Return owner._applicationVersions
    End Function

    ''' <summary>
    ''' This method is used by OpenAccess for internal purposes.
    ''' </summary>
    ''' <exclude />
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Public Shared Sub OpenAccessEnhancedSet_applicationVersions(ByVal owner As [Application], ByVal value As IList(Of ApplicationVersion))
        Dim stateManager As Telerik.OpenAccess.SPI.dataobjects.StateManager = owner.OpenAccessEnhancedStateManager
        If Not stateManager Is Nothing Then
            ' As with the scalar setters, the private list is not reassigned here while a state
            ' manager is attached.
            stateManager.SetObjectField(owner, 1 + OpenAccessEnhancedInheritedFieldCount, owner._applicationVersions, value)
            Return
        End If
        owner._applicationVersions = value
    End Sub

    ''' <summary>
    ''' This method is used by OpenAccess for internal purposes.
    ''' </summary>
    ''' <exclude />
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Public Shared Function OpenAccessEnhancedGet_description(ByVal owner As [Application]) As String
        If owner.OpenAccessEnhancedFlags > 0 Then
            Dim stateManager As Telerik.OpenAccess.SPI.dataobjects.StateManager = owner.OpenAccessEnhancedStateManager
            If Not stateManager Is Nothing Then
                ' Slot 2 matches infoArray(2). String fields use the dedicated GetStringField call
                ' instead of the generic GetField.
                Dim fieldNo As Integer = 2 + OpenAccessEnhancedInheritedFieldCount
                If Not stateManager.IsLoaded(owner, fieldNo) Then
                    Return stateManager.GetStringField(owner, fieldNo, owner._description)
                End If
            End If
        End If
        Return owner._description
    End Function

    ''' <summary>
    ''' This method is used by OpenAccess for internal purposes.
    ''' </summary>
    ''' <exclude />
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Public Shared Sub OpenAccessEnhancedSet_description(ByVal owner As [Application], ByVal value As String)
        If owner.OpenAccessEnhancedFlags <> 0 Then
            Dim stateManager As Telerik.OpenAccess.SPI.dataobjects.StateManager = owner.OpenAccessEnhancedStateManager
            If Not stateManager Is Nothing Then
                stateManager.SetStringField(owner, 2 + OpenAccessEnhancedInheritedFieldCount, owner._description, value)
                Return
            End If
        End If
        owner._description = value
    End Sub

    ''' <summary>
    ''' This method is used by OpenAccess for internal purposes.
    ''' </summary>
    ''' <exclude />
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Public Shared Function OpenAccessEnhancedGet_name(ByVal owner As [Application]) As String
        If owner.OpenAccessEnhancedFlags > 0 Then
            Dim stateManager As Telerik.OpenAccess.SPI.dataobjects.StateManager = owner.OpenAccessEnhancedStateManager
            If Not stateManager Is Nothing Then
                ' Slot 3 matches infoArray(3). For example, reading Name on an attached object
                ' with positive flags and slot 3 unloaded calls GetStringField(owner, 3, _name),
                ' since the inherited count is 0.
                Dim fieldNo As Integer = 3 + OpenAccessEnhancedInheritedFieldCount
                If Not stateManager.IsLoaded(owner, fieldNo) Then
                    Return stateManager.GetStringField(owner, fieldNo, owner._name)
                End If
            End If
        End If
        Return owner._name
    End Function

    ''' <summary>
    ''' This method is used by OpenAccess for internal purposes.
    ''' </summary>
    ''' <exclude />
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Public Shared Sub OpenAccessEnhancedSet_name(ByVal owner As [Application], ByVal value As String)
        If owner.OpenAccessEnhancedFlags <> 0 Then
            Dim stateManager As Telerik.OpenAccess.SPI.dataobjects.StateManager = owner.OpenAccessEnhancedStateManager
            If Not stateManager Is Nothing Then
                stateManager.SetStringField(owner, 3 + OpenAccessEnhancedInheritedFieldCount, owner._name, value)
                Return
            End If
        End If
        owner._name = value
    End Sub

    ''' <summary>
    ''' This method is used by OpenAccess for internal purposes.
    ''' </summary>
    ''' <exclude />
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Public Shared Function OpenAccessEnhancedGet_pK_Application(ByVal owner As [Application]) As Long
        ' The key has no load check. It is set when the framework builds the instance from an
        ' object id, so it is held in memory for such instances.
        Return owner._pK_Application
    End Function

    ''' <summary>
    ''' This method is used by OpenAccess for internal purposes.
    ''' </summary>
    ''' <exclude />
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Public Shared Sub OpenAccessEnhancedSet_pK_Application(ByVal owner As [Application], ByVal value As Long)
        ' There is no flags test here, only the state-manager check. Key writes on any attached
        ' object therefore go through SetField for slot 4.
        Dim stateManager As Telerik.OpenAccess.SPI.dataobjects.StateManager = owner.OpenAccessEnhancedStateManager
        If Not stateManager Is Nothing Then
            stateManager.SetField(Of Long)(owner, 4 + OpenAccessEnhancedInheritedFieldCount, owner._pK_Application, value)
            Return
        End If
        owner._pK_Application = value
    End Sub

    ''' <summary>
    ''' This method is used by OpenAccess for internal purposes.
    ''' </summary>
    ''' <exclude />
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Public Overridable Sub OpenAccessEnhancedReplaceStateManager(ByVal stateManager As Telerik.OpenAccess.SPI.dataobjects.StateManager) Implements Telerik.OpenAccess.SPI.dataobjects.PersistenceCapable.OpenAccessEnhancedReplaceStateManager
        ' An attached state manager chooses its own successor through ReplacingStateManager, and
        ' the result may differ from the argument. Only a first attachment stores the argument
        ' directly.
        If Me.OpenAccessEnhancedStateManager IsNot Nothing Then
            Me.OpenAccessEnhancedStateManager = Me.OpenAccessEnhancedStateManager.ReplacingStateManager(Me, stateManager)
        Else
            Me.OpenAccessEnhancedStateManager = stateManager
        End If
    End Sub

    ''' <summary>
    ''' This method is used by OpenAccess for internal purposes.
    ''' </summary>
    ''' <exclude />
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Public Overridable Sub OpenAccessEnhancedReplaceField(ByVal fieldNumber As Integer) Implements Telerik.OpenAccess.SPI.dataobjects.PersistenceCapable.OpenAccessEnhancedReplaceField
        ' Subtracting the inherited count turns the absolute slot number into a local index from 0
        ' to 4; for example, fieldNumber 3 selects _name. The state manager must already be
        ' attached, since it is dereferenced without a check.
        Select Case fieldNumber - OpenAccessEnhancedInheritedFieldCount
            Case 0
                ' Each case pulls the new value from the state manager into the private field.
                ' This bypasses the property setters, so no change tracking is triggered.
                Me._active = Me.OpenAccessEnhancedStateManager.ReplacingField(Of Boolean)(Me, fieldNumber)
            Case 1
                Me._applicationVersions = CType(Me.OpenAccessEnhancedStateManager.ReplacingObjectField(Me, fieldNumber), IList(Of ApplicationVersion))
            Case 2
                Me._description = Me.OpenAccessEnhancedStateManager.ReplacingStringField(Me, fieldNumber)
            Case 3
                Me._name = Me.OpenAccessEnhancedStateManager.ReplacingStringField(Me, fieldNumber)
            Case 4
                Me._pK_Application = Me.OpenAccessEnhancedStateManager.ReplacingField(Of Long)(Me, fieldNumber)
            Case Else
                ' Any slot outside 0 to 4, such as 5 or -1, ends here. The message is fixed and
                ' does not contain the slot number that was actually passed.
                Throw New System.MemberAccessException( _
                        "Internal error: struct slot access (replaceField_invalidSlotNumber, slot=-1)")
        End Select
    End Sub

    ''' <summary>
    ''' This method is used by OpenAccess for internal purposes.
    ''' </summary>
    ''' <exclude />
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Public Overridable Sub OpenAccessEnhancedProvideField(ByVal fieldNumber As Integer) Implements Telerik.OpenAccess.SPI.dataobjects.PersistenceCapable.OpenAccessEnhancedProvideField
        ' This mirrors OpenAccessEnhancedReplaceField with the same local indexes, but values flow
        ' from the private fields to the state manager. Adding a field means keeping both switches
        ' and infoArray in the same order.
        Select Case fieldNumber - OpenAccessEnhancedInheritedFieldCount
            Case 0
                Me.OpenAccessEnhancedStateManager.ProvidedField(Of Boolean)(Me, fieldNumber, Me._active)
            Case 1
                Me.OpenAccessEnhancedStateManager.ProvidedObjectField(Me, fieldNumber, Me._applicationVersions)
            Case 2
                Me.OpenAccessEnhancedStateManager.ProvidedStringField(Me, fieldNumber, Me._description)
            Case 3
                Me.OpenAccessEnhancedStateManager.ProvidedStringField(Me, fieldNumber, Me._name)
            Case 4
                Me.OpenAccessEnhancedStateManager.ProvidedField(Of Long)(Me, fieldNumber, Me._pK_Application)
            Case Else
                Throw New System.MemberAccessException( _
                        "Internal error: struct slot access (provideField_invalidSlotNumber, slot=-1)")
        End Select
    End Sub

    ''' <summary>
    ''' This method is used by OpenAccess for internal purposes.
    ''' </summary>
    ''' <exclude />
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Public Overridable Sub OpenAccessEnhancedPreSerialize() Implements Telerik.OpenAccess.SPI.dataobjects.PersistenceCapable.OpenAccessEnhancedPreSerialize
        ' The state manager and flags fields are NonSerialized, so they are not written out. This
        ' hook lets an attached manager act before serialization, and an unattached object needs
        ' nothing.
        If Me.OpenAccessEnhancedStateManager Is Nothing Then Return
        Me.OpenAccessEnhancedStateManager.PreSerialize(Me)
    End Sub

    ''' <summary>
    ''' This method is used by OpenAccess for internal purposes.
    ''' </summary>
    ''' <exclude />
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Public Overridable Sub OpenAccessEnhancedReplaceFlags() Implements Telerik.OpenAccess.SPI.dataobjects.PersistenceCapable.OpenAccessEnhancedReplaceFlags
        If Me.OpenAccessEnhancedStateManager Is Nothing Then Return
        ' The flags come only from the state manager. They gate the lazy-load and tracking paths
        ' in the scalar accessors.
        Me.OpenAccessEnhancedFlags = Me.OpenAccessEnhancedStateManager.ReplacingFlags(Me)
    End Sub

    ''' <summary>
    ''' This method is used by OpenAccess for internal purposes.
    ''' </summary>
    ''' <exclude />
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Public Overridable Sub OpenAccessEnhancedReplaceFields(ByVal fieldNumbers() As Integer) Implements Telerik.OpenAccess.SPI.dataobjects.PersistenceCapable.OpenAccessEnhancedReplaceFields
        Dim i As Integer
        ' Slots are replaced in the order given, and an empty array does nothing. An invalid slot
        ' stops the loop with an exception, leaving earlier slots already replaced.
        For i = 0 To fieldNumbers.Length - 1
            Me.OpenAccessEnhancedReplaceField(fieldNumbers(i))
        Next i
    End Sub

    ''' <summary>
    ''' This method is used by OpenAccess for internal purposes.
    ''' </summary>
    ''' <exclude />
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Public Overridable Sub OpenAccessEnhancedProvideFields(ByVal fieldNumbers() As Integer) Implements Telerik.OpenAccess.SPI.dataobjects.PersistenceCapable.OpenAccessEnhancedProvideFields
        Dim i As Integer
        ' The same loop, used to hand values out. A Nothing array throws when its Length is read,
        ' as in OpenAccessEnhancedReplaceFields.
        For i = 0 To fieldNumbers.Length - 1
            Me.OpenAccessEnhancedProvideField(fieldNumbers(i))
        Next i
    End Sub

    ''' <summary>
    ''' This method is used by OpenAccess for internal purposes.
    ''' </summary>
    ''' <exclude />
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Private Shared Function OpenAccessEnhancedCreateInstance() As Telerik.OpenAccess.SPI.dataobjects.PersistenceCapable
        ' Factory handed to RegisterType as a delegate. It returns a bare instance with no state
        ' manager, flags of 0 and an empty version list.
        Return New [Application]()
    End Function

    ''' <summary>
    ''' This field is used by OpenAccess for internal purposes.
    ''' </summary>
    ''' <exclude />
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Private Shared ReadOnly OpenAccessEnhancedSlotCount As Integer = 5

    ''' <summary>
    ''' This method is used by OpenAccess for internal purposes.
    ''' </summary>
    ''' <exclude />
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Shared Sub New()
        ' Runs once, before the type is first used. The upper bound 4 gives five entries, matching
        ' OpenAccessEnhancedSlotCount of 5, and each index is the slot number used by the
        ' accessors and both switches.
        Dim infoArray(4) As Telerik.OpenAccess.RT.PersistentClassesRegistry.RegistryFieldInfo
        ' Each field is looked up by name through reflection. Renaming a private field without
        ' changing its string here makes GetField return Nothing for that entry.
        infoArray(0) = New Telerik.OpenAccess.RT.PersistentClassesRegistry.RegistryFieldInfo(GetType([Application]).GetField("_active", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance), False, True, False, "Active")
        infoArray(1) = New Telerik.OpenAccess.RT.PersistentClassesRegistry.RegistryFieldInfo(GetType([Application]).GetField("_applicationVersions", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance), False, False, False, "ApplicationVersions")
        infoArray(2) = New Telerik.OpenAccess.RT.PersistentClassesRegistry.RegistryFieldInfo(GetType([Application]).GetField("_description", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance), False, True, False, "Description")
        infoArray(3) = New Telerik.OpenAccess.RT.PersistentClassesRegistry.RegistryFieldInfo(GetType([Application]).GetField("_name", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance), False, True, False, "Name")
        ' This is the only entry whose first flag is True. In every entry the last argument names
        ' the public property that the field backs.
        infoArray(4) = New Telerik.OpenAccess.RT.PersistentClassesRegistry.RegistryFieldInfo(GetType([Application]).GetField("_pK_Application", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance), True, False, False, "PK_Application")
        ' Nothing means no persistent base type is registered, which agrees with the inherited
        ' field count of 0.
        Dim baseType As System.Type = Nothing
        ' The identity type is LongIdentity, which fits the Long key handled by the key-copy and
        ' object-id methods below.
        Dim oidType As System.Type = GetType(Telerik.OpenAccess.RT.OID.LongIdentity)
        Telerik.OpenAccess.RT.PersistentClassesRegistry.RegisterType(GetType([Application]), oidType, infoArray, baseType, AddressOf OpenAccessEnhancedCreateInstance)
        ' The upper bound 18 gives 19 types, with this class first. Each further persistent type
        ' needs its own entry and a larger bound.
        Dim PersistentDataObjectsType(18) As System.Type
        PersistentDataObjectsType(0) = GetType([Application])
        PersistentDataObjectsType(1) = GetType(ApplicationVersion)
        PersistentDataObjectsType(2) = GetType(ApplicationVersionFile)
        PersistentDataObjectsType(3) = GetType(ApplicationVersionReleaseNote)
        PersistentDataObjectsType(4) = GetType(AutomatedTaskCatalog)
        PersistentDataObjectsType(5) = GetType(AutomatedTaskExecutionLog)
        PersistentDataObjectsType(6) = GetType(AutomatedTaskMaintenanceWindow)
        PersistentDataObjectsType(7) = GetType(AutomatedTaskPerCompany)
        PersistentDataObjectsType(8) = GetType(AutomatedTaskScheduleType)
        PersistentDataObjectsType(9) = GetType(BackDoor)
        PersistentDataObjectsType(10) = GetType(Company)
        PersistentDataObjectsType(11) = GetType(CompanyPIIDatum)
        PersistentDataObjectsType(12) = GetType(CompanySetting)
        PersistentDataObjectsType(13) = GetType(ConfigurationService)
        PersistentDataObjectsType(14) = GetType(DataBaseProvider)
        PersistentDataObjectsType(15) = GetType(DataServer)
        PersistentDataObjectsType(16) = GetType(FrameworkSystem)
        PersistentDataObjectsType(17) = GetType(ImageServer)
        PersistentDataObjectsType(18) = GetType(InternetServer)
        ' Because this call sits in Application's shared constructor, the whole list is handed to
        ' the registry as soon as Application is first used.
        Telerik.OpenAccess.RT.PersistentClassesRegistry.RegisterAssembly(PersistentDataObjectsType)
    End Sub

    ''' <summary>
    ''' This method is used by OpenAccess for internal purposes.
    ''' </summary>
    ''' <exclude />
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Public Shared Function OpenAccessEnhancedGetManagedFieldCount() As Integer
        ' The slots of this class plus any inherited ones. OpenAccessEnhancedSlotCount must stay
        ' equal to the number of entries in infoArray.
        Return OpenAccessEnhancedSlotCount + OpenAccessEnhancedInheritedFieldCount
    End Function

    ''' <summary>
    ''' This method is used by OpenAccess for internal purposes.
    ''' </summary>
    ''' <exclude />
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Public Overridable Sub OpenAccessEnhancedCopyKeyFieldsToObjectId(ByVal id As Telerik.OpenAccess.IObjectId) Implements Telerik.OpenAccess.SPI.dataobjects.PersistenceCapable.OpenAccessEnhancedCopyKeyFieldsToObjectId
        ' With this single-field identity the key travels only from the object id to the object,
        ' never the other way, so this method always throws.
        Throw New System.MemberAccessException("Called CopyKeyFieldsToOjectId with Single Field Id.")
    End Sub

    ''' <summary>
    ''' This method is used by OpenAccess for internal purposes.
    ''' </summary>
    ''' <exclude />
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Public Overridable Sub OpenAccessEnhancedCopyKeyFieldsFromObjectId(ByVal id As Telerik.OpenAccess.IObjectId) Implements Telerik.OpenAccess.SPI.dataobjects.PersistenceCapable.OpenAccessEnhancedCopyKeyFieldsFromObjectId
        ' The id must be a LongIdentity, so any other IObjectId type raises InvalidCastException.
        ' Nothing passes the cast but then fails when getKey is called.
        Dim longId As Telerik.OpenAccess.RT.OID.LongIdentity = CType(id, Telerik.OpenAccess.RT.OID.LongIdentity)
        Me._pK_Application = longId.getKey()
    End Sub

    ''' <summary>
    ''' This method is used by OpenAccess for internal purposes.
    ''' </summary>
    ''' <exclude />
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Public Overridable Function OpenAccessEnhancedNewObjectIdInstance() As Telerik.OpenAccess.IObjectId Implements Telerik.OpenAccess.SPI.dataobjects.PersistenceCapable.OpenAccessEnhancedNewObjectIdInstance
        ' Built from the current key. For example, an object whose _pK_Application is 42 yields a
        ' LongIdentity for Application with key 42, and an object whose key was never set yields
        ' key 0.
        Return New Telerik.OpenAccess.RT.OID.LongIdentity(GetType([Application]), Me._pK_Application)
    End Function

    ''' <summary>
    ''' This method is used by OpenAccess for internal purposes.
    ''' </summary>
    ''' <exclude />
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Public Overridable Function OpenAccessEnhancedNewObjectIdInstance(ByVal idString As String) As Telerik.OpenAccess.IObjectId Implements Telerik.OpenAccess.SPI.dataobjects.PersistenceCapable.OpenAccessEnhancedNewObjectIdInstance
        ' Parsing and checking the string is left to the LongIdentity constructor.
        Return New Telerik.OpenAccess.RT.OID.LongIdentity(GetType([Application]), idString)
    End Function

    ''' <summary>
    ''' This method is used by OpenAccess for internal purposes.
    ''' </summary>
    ''' <exclude />
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Public Overridable Function OpenAccessEnhancedNewInstance( _
            ByVal stateManager As Telerik.OpenAccess.SPI.dataobjects.StateManager, _
            ByVal id As Telerik.OpenAccess.IObjectId) _
            As Telerik.OpenAccess.SPI.dataobjects.PersistenceCapable Implements Telerik.OpenAccess.SPI.dataobjects.PersistenceCapable.OpenAccessEnhancedNewInstance
        ' Order matters here. The state manager must be set before OpenAccessEnhancedReplaceFlags,
        ' which does nothing when none is attached, and the key is copied last from the id.
        Dim instance As New [Application]()
        instance.OpenAccessEnhancedReplaceStateManager(stateManager)
        instance.OpenAccessEnhancedReplaceFlags()
        ' Writes _pK_Application directly rather than through the setter, so the state manager is
        ' not told of a key change.
        instance.OpenAccessEnhancedCopyKeyFieldsFromObjectId(id)
        Return instance
    End Function

    ''' <summary>
    ''' This method is used by OpenAccess for internal purposes.
    ''' </summary>
    ''' <exclude />
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Public Overridable Function OpenAccessEnhancedNewInstance(ByVal stateManager As Telerik.OpenAccess.SPI.dataobjects.StateManager) As Telerik.OpenAccess.SPI.dataobjects.PersistenceCapable Implements Telerik.OpenAccess.SPI.dataobjects.PersistenceCapable.OpenAccessEnhancedNewInstance
        ' Same as the overload above but without an id, so _pK_Application stays 0 until it is set
        ' or replaced.
        Dim instance As New [Application]()
        instance.OpenAccessEnhancedReplaceStateManager(stateManager)
        instance.OpenAccessEnhancedReplaceFlags()
        Return instance
    End Function

#End Region

End Class
