' Holds one automated task assigned to one company as a plain data object: foreign-key ids and
' matching object references, scheduling state, the outcome of the last run, and several XML or
' text blobs stored as strings. No accessor validates, converts or links values; each getter
' returns exactly what its setter stored. Because every property is Overridable, a subclass can
' intercept any get or set. Keeping an id consistent with its related object, and run dates
' consistent with IsRunning, is up to the calling code.
Imports Telerik.OpenAccess

Public Class AutomatedTaskPerCompany

    ''' <summary>
    ''' Long defaults to 0, so a new instance reports key 0 until something assigns a real value.
    ''' </summary>
    Private _pK_AutomatedTaskPerCompany As Long
    Public Overridable Property PK_AutomatedTaskPerCompany() As Long
        Get
            Return _pK_AutomatedTaskPerCompany
        End Get
        Set(ByVal value As Long)
            _pK_AutomatedTaskPerCompany = value
        End Set
    End Property

    ''' <summary>
    ''' This id and the AutomatedTaskCatalog reference are separate fields, and setting one never
    ''' updates the other. Code that changes the catalog must set both or they will disagree.
    ''' </summary>
    Private _fK_AutomatedTaskCatalog As Long
    Public Overridable Property FK_AutomatedTaskCatalog() As Long
        Get
            Return _fK_AutomatedTaskCatalog
        End Get
        Set(ByVal value As Long)
            _fK_AutomatedTaskCatalog = value
        End Set
    End Property

    ''' <summary>
    ''' Same pairing as the catalog id: FK_Company and the Company reference are stored
    ''' independently, so reassigning the company means setting both.
    ''' </summary>
    Private _fK_Company As Long
    Public Overridable Property FK_Company() As Long
        Get
            Return _fK_Company
        End Get
        Set(ByVal value As Long)
            _fK_Company = value
        End Set
    End Property

    ''' <summary>
    ''' Stored independently of the AutomatedTaskScheduleType reference; changing the schedule type
    ''' through only one of the two leaves them mismatched.
    ''' </summary>
    Private _fK_AutomatedTaskScheduleType As Long
    Public Overridable Property FK_AutomatedTaskScheduleType() As Long
        Get
            Return _fK_AutomatedTaskScheduleType
        End Get
        Set(ByVal value As Long)
            _fK_AutomatedTaskScheduleType = value
        End Set
    End Property

    ''' <summary>
    ''' Date is a value type, so an instance whose creation date was never set reports Date.MinValue
    ''' rather than Nothing.
    ''' </summary>
    Private _createdDate As Date
    Public Overridable Property CreatedDate() As Date
        Get
            Return _createdDate
        End Get
        Set(ByVal value As Date)
            _createdDate = value
        End Set
    End Property

    ''' <summary>
    ''' Nullable, so Nothing can be stored here; readers must check HasValue before using Value, or
    ''' reading Value throws InvalidOperationException.
    ''' </summary>
    Private _lastRunDate As System.Nullable(Of Date)
    Public Overridable Property LastRunDate() As System.Nullable(Of Date)
        Get
            Return _lastRunDate
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            _lastRunDate = value
        End Set
    End Property

    ''' <summary>
    ''' A plain Boolean that defaults to False; nothing in this class ties it to LastRunDate or
    ''' NextRunDate.
    ''' </summary>
    Private _isRunning As Boolean
    Public Overridable Property IsRunning() As Boolean
        Get
            Return _isRunning
        End Get
        Set(ByVal value As Boolean)
            _isRunning = value
        End Set
    End Property

    ''' <summary>
    ''' Nullable like LastRunDate; when HasValue is False, reading Value throws.
    ''' </summary>
    Private _nextRunDate As System.Nullable(Of Date)
    Public Overridable Property NextRunDate() As System.Nullable(Of Date)
        Get
            Return _nextRunDate
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            _nextRunDate = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given with no effect inside this class; any behaviour depends on code that reads
    ''' it.
    ''' </summary>
    Private _startInmediately As Boolean
    Public Overridable Property StartInmediately() As Boolean
        Get
            Return _startInmediately
        End Get
        Set(ByVal value As Boolean)
            _startInmediately = value
        End Set
    End Property

    ''' <summary>
    ''' The XML-named string properties are plain strings that default to Nothing; nothing here
    ''' parses or checks their content, so malformed text is kept unchanged.
    ''' </summary>
    Private _settingsXml As String
    Public Overridable Property SettingsXml() As String
        Get
            Return _settingsXml
        End Get
        Set(ByVal value As String)
            _settingsXml = value
        End Set
    End Property

    Private _scheduleDefinitionXml As String
    Public Overridable Property ScheduleDefinitionXml() As String
        Get
            Return _scheduleDefinitionXml
        End Get
        Set(ByVal value As String)
            _scheduleDefinitionXml = value
        End Set
    End Property

    Private _scheduleDescription As String
    Public Overridable Property ScheduleDescription() As String
        Get
            Return _scheduleDescription
        End Get
        Set(ByVal value As String)
            _scheduleDescription = value
        End Set
    End Property

    Private _lastExecutionResult As String
    Public Overridable Property LastExecutionResult() As String
        Get
            Return _lastExecutionResult
        End Get
        Set(ByVal value As String)
            _lastExecutionResult = value
        End Set
    End Property

    Private _lastExecutionMessage As String
    Public Overridable Property LastExecutionMessage() As String
        Get
            Return _lastExecutionMessage
        End Get
        Set(ByVal value As String)
            _lastExecutionMessage = value
        End Set
    End Property

    Private _notificationSettingsXml As String
    Public Overridable Property NotificationSettingsXml() As String
        Get
            Return _notificationSettingsXml
        End Get
        Set(ByVal value As String)
            _notificationSettingsXml = value
        End Set
    End Property

    ''' <summary>
    ''' A three-state value: True, False or Nothing. In VB an If test on a Nothing Nullable(Of
    ''' Boolean) takes the False branch, so unset and False behave alike there, while Active.Value
    ''' throws when unset.
    ''' </summary>
    Private _active As System.Nullable(Of Boolean)
    Public Overridable Property Active() As System.Nullable(Of Boolean)
        Get
            Return _active
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            _active = value
        End Set
    End Property

    Private _lastExecutionWinServiceName As String
    Public Overridable Property LastExecutionWinServiceName() As String
        Get
            Return _lastExecutionWinServiceName
        End Get
        Set(ByVal value As String)
            _lastExecutionWinServiceName = value
        End Set
    End Property

    Private _lastExecutionComputerName As String
    Public Overridable Property LastExecutionComputerName() As String
        Get
            Return _lastExecutionComputerName
        End Get
        Set(ByVal value As String)
            _lastExecutionComputerName = value
        End Set
    End Property

    Private _timeZoneDefinitionXml As String
    Public Overridable Property TimeZoneDefinitionXml() As String
        Get
            Return _timeZoneDefinitionXml
        End Get
        Set(ByVal value As String)
            _timeZoneDefinitionXml = value
        End Set
    End Property

    ''' <summary>
    ''' Like the other text properties, stored verbatim with no format enforced here, so writers and
    ''' readers must agree on the layout.
    ''' </summary>
    Private _nextRunTimeZoneOffsets As String
    Public Overridable Property NextRunTimeZoneOffsets() As String
        Get
            Return _nextRunTimeZoneOffsets
        End Get
        Set(ByVal value As String)
            _nextRunTimeZoneOffsets = value
        End Set
    End Property

    Private _lastExecutionTimeZoneOffsets As String
    Public Overridable Property LastExecutionTimeZoneOffsets() As String
        Get
            Return _lastExecutionTimeZoneOffsets
        End Get
        Set(ByVal value As String)
            _lastExecutionTimeZoneOffsets = value
        End Set
    End Property

    ''' <summary>
    ''' Holds the related catalog object as given and may be Nothing even when
    ''' FK_AutomatedTaskCatalog is non-zero.
    ''' </summary>
    Private _automatedTaskCatalog As AutomatedTaskCatalog
    Public Overridable Property AutomatedTaskCatalog() As AutomatedTaskCatalog
        Get
            Return _automatedTaskCatalog
        End Get
        Set(ByVal value As AutomatedTaskCatalog)
            _automatedTaskCatalog = value
        End Set
    End Property

    Private _automatedTaskScheduleType As AutomatedTaskScheduleType
    Public Overridable Property AutomatedTaskScheduleType() As AutomatedTaskScheduleType
        Get
            Return _automatedTaskScheduleType
        End Get
        Set(ByVal value As AutomatedTaskScheduleType)
            _automatedTaskScheduleType = value
        End Set
    End Property

    ''' <summary>
    ''' May be Nothing independently of FK_Company; callers should not assume the reference is
    ''' filled in.
    ''' </summary>
    Private _company As Company
    Public Overridable Property Company() As Company
        Get
            Return _company
        End Get
        Set(ByVal value As Company)
            _company = value
        End Set
    End Property

    ''' <summary>
    ''' Initialized to an empty List when the instance is constructed, so a new object returns an
    ''' empty collection rather than Nothing.
    ''' </summary>
    Private _automatedTaskExecutionLogs As System.Collections.Generic.IList(Of AutomatedTaskExecutionLog) = New System.Collections.Generic.List(Of AutomatedTaskExecutionLog)
    ''' <summary>
    ''' Read-only: callers cannot swap in another list, but they can add or remove entries through
    ''' the list this returns, since it is the same shared instance.
    ''' </summary>
    Public Overridable ReadOnly Property AutomatedTaskExecutionLogs() As System.Collections.Generic.IList(Of AutomatedTaskExecutionLog)
        Get
            Return _automatedTaskExecutionLogs
        End Get
    End Property

End Class
