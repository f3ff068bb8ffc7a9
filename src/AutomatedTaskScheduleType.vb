''' <summary>
''' Holds one schedule type record: a 64-bit key, a name, a class name, an assembly name and the
''' per-company task entries linked to it. Every member is Overridable, and the linked list is made
''' once in the constructor.
''' </summary>
Public Class AutomatedTaskScheduleType
#Region "Constructors"

  Public Sub New()
    ' Creating the list here means a new instance never returns Nothing from
    ' AutomatedTaskPerCompanies.
    _automatedTaskPerCompanies = New List(Of AutomatedTaskPerCompany)
  End Sub

#End Region

#Region "Public Properties"

#Region " PK_AutomatedTaskScheduleType "

  Private _pK_AutomatedTaskScheduleType As Int64

  Public Overridable Property PK_AutomatedTaskScheduleType() As Int64
    Get
      Return _pK_AutomatedTaskScheduleType
    End Get
    Set(ByVal value As Int64)
      _pK_AutomatedTaskScheduleType = value
    End Set
  End Property

#End Region

#Region " ScheduleTypeName "

  Private _scheduleTypeName As String

  Public Overridable Property ScheduleTypeName() As String
    Get
      Return _scheduleTypeName
    End Get
    Set(ByVal value As String)
      _scheduleTypeName = value
    End Set
  End Property

#End Region

#Region " ClassName "

  Private _className As String

  ''' <summary>
  ''' Nothing here checks that ClassName or AssemblyName is set or refers to a type that exists.
  ''' </summary>
  Public Overridable Property ClassName() As String
    Get
      Return _className
    End Get
    Set(ByVal value As String)
      _className = value
    End Set
  End Property

#End Region

#Region " AssemblyName "

  Private _assemblyName As String

  Public Overridable Property AssemblyName() As String
    Get
      Return _assemblyName
    End Get
    Set(ByVal value As String)
      _assemblyName = value
    End Set
  End Property

#End Region

#Region " AutomatedTaskPerCompanies "

  Private _automatedTaskPerCompanies As IList(Of AutomatedTaskPerCompany)

  ''' <summary>
  ''' There is no setter, so callers change the list's contents and cannot replace the list itself.
  ''' </summary>
  Public Overridable ReadOnly Property AutomatedTaskPerCompanies() As IList(Of AutomatedTaskPerCompany)
    Get
      Return _automatedTaskPerCompanies
    End Get
  End Property

#End Region

#End Region
End Class
