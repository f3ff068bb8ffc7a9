' Holds one catalog record of an automated task: its name, the class and assembly names for the
' task and for its settings, a creation date, an active flag and the task's per-company entries.
' The scalar values live in private fields, each behind an overridable get/set property that only
' reads or writes that field. The constructor builds an empty per-company list first, so that
' collection exists before any property is used.
Imports System
Imports System.Collections.Generic


Public Class AutomatedTaskCatalog
    #Region "Persistent Fields"
    
    Private _pK_AutomatedTaskCatalog As Int64
    
    Private _taskName As String
    
    Private _className As String
    
    Private _assemblyName As String
    
    Private _settingClassName As String
    
    Private _settingAssemblyName As String
    
    Private _createdDate As Date
    
    Private _active As Boolean
    
    Private _automatedTaskPerCompanies As IList(Of AutomatedTaskPerCompany)
    
    #End Region
    
    Public Sub New()
        ' This call must run during construction; without it AutomatedTaskPerCompanies would
        ' return Nothing and any Add through it would throw.
        Me.___InitRelations()
    End Sub
    
    #Region "Persistent Properties"
    
    ''' <summary>
    ''' Holds 0 until a value is assigned.
    ''' </summary>
    Public Overridable Property PK_AutomatedTaskCatalog() As Int64
        Get
            Return Me._pK_AutomatedTaskCatalog
        End Get
        Set
            Me._pK_AutomatedTaskCatalog = value
        End Set
    End Property
    
    Public Overridable Property TaskName() As String
        Get
            Return Me._taskName
        End Get
        Set
            Me._taskName = value
        End Set
    End Property
    
    Public Overridable Property ClassName() As String
        Get
            Return Me._className
        End Get
        Set
            Me._className = value
        End Set
    End Property
    
    Public Overridable Property AssemblyName() As String
        Get
            Return Me._assemblyName
        End Get
        Set
            Me._assemblyName = value
        End Set
    End Property
    
    Public Overridable Property SettingClassName() As String
        Get
            Return Me._settingClassName
        End Get
        Set
            Me._settingClassName = value
        End Set
    End Property
    
    Public Overridable Property SettingAssemblyName() As String
        Get
            Return Me._settingAssemblyName
        End Get
        Set
            Me._settingAssemblyName = value
        End Set
    End Property
    
    ''' <summary>
    ''' Holds Date.MinValue until a value is assigned.
    ''' </summary>
    Public Overridable Property CreatedDate() As Date
        Get
            Return Me._createdDate
        End Get
        Set
            Me._createdDate = value
        End Set
    End Property
    
    Public Overridable Property Active() As Boolean
        Get
            Return Me._active
        End Get
        Set
            Me._active = value
        End Set
    End Property
    
    ''' <summary>
    ''' Returns the live list rather than a copy, so entries are added or removed through it; with
    ''' no setter, outside code cannot replace the list object itself.
    ''' </summary>
    Public Overridable ReadOnly Property AutomatedTaskPerCompanies() As IList(Of AutomatedTaskPerCompany)
        Get
            Return Me._automatedTaskPerCompanies
        End Get
    End Property
    
    #End Region
    
    #Region "Initialize Relations"
    
    '''<summary>
    '''Initializes persistent collection or reference properties.
    '''This method should be called from the constructor of the persistent class.
    '''</summary>
    Private Sub ___InitRelations()
        ' Each instance gets its own separate list, starting with zero entries.
        Me._automatedTaskPerCompanies = New List(Of AutomatedTaskPerCompany)()
    End Sub
    
    #End Region
End Class
