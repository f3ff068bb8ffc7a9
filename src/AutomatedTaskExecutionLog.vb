''' <summary>
''' Holds one execution-log entry for a per-company automated task as plain mutable data. Each
''' property reads and writes its own private backing field, with no validation, conversion or side
''' effect. Every property is Overridable, so a subclass can intercept any get or set.
''' </summary>
Public Class AutomatedTaskExecutionLog
    ''' <summary>
    ''' Stays 0 until assigned, because a Long field defaults to zero.
    ''' </summary>
    Private _pK_AutomatedTaskExecutionLog As Long

    Public Overridable Property PK_AutomatedTaskExecutionLog() As Long
        Get
            Return _pK_AutomatedTaskExecutionLog
        End Get
        Set(value As Long)
            _pK_AutomatedTaskExecutionLog = value
        End Set
    End Property

    ''' <summary>
    ''' Set independently of the AutomatedTaskPerCompany reference. Assigning one does not change
    ''' the other, and nothing in this class keeps the two in step.
    ''' </summary>
    Private _fK_AutomatedTaskPerCompany As Long

    Public Overridable Property FK_AutomatedTaskPerCompany() As Long
        Get
            Return _fK_AutomatedTaskPerCompany
        End Get
        Set(value As Long)
            _fK_AutomatedTaskPerCompany = value
        End Set
    End Property

    ''' <summary>
    ''' Holds DateTime.MinValue until assigned, and the setter does not check the value's Kind.
    ''' </summary>
    Private _entryDate As DateTime

    Public Overridable Property EntryDate() As DateTime
        Get
            Return _entryDate
        End Get
        Set(value As DateTime)
            _entryDate = value
        End Set
    End Property

    ''' <summary>
    ''' This field and the other text fields start as Nothing, and their setters store Nothing or
    ''' empty strings unchanged.
    ''' </summary>
    Private _taskName As String

    Public Overridable Property TaskName() As String
        Get
            Return _taskName
        End Get
        Set(value As String)
            _taskName = value
        End Set
    End Property

    Private _companyName As String

    Public Overridable Property CompanyName() As String
        Get
            Return _companyName
        End Get
        Set(value As String)
            _companyName = value
        End Set
    End Property

    ''' <summary>
    ''' Accepts any string, because no set of allowed entry types is checked here.
    ''' </summary>
    Private _entryType As String

    Public Overridable Property EntryType() As String
        Get
            Return _entryType
        End Get
        Set(value As String)
            _entryType = value
        End Set
    End Property

    Private _title As String

    Public Overridable Property Title() As String
        Get
            Return _title
        End Get
        Set(value As String)
            _title = value
        End Set
    End Property

    Private _message As String

    Public Overridable Property Message() As String
        Get
            Return _message
        End Get
        Set(value As String)
            _message = value
        End Set
    End Property

    Private _winServiceName As String

    Public Overridable Property WinServiceName() As String
        Get
            Return _winServiceName
        End Get
        Set(value As String)
            _winServiceName = value
        End Set
    End Property

    Private _computerName As String

    Public Overridable Property ComputerName() As String
        Get
            Return _computerName
        End Get
        Set(value As String)
            _computerName = value
        End Set
    End Property

    ''' <summary>
    ''' Starts as Nothing, and assigning it leaves FK_AutomatedTaskPerCompany untouched.
    ''' </summary>
    Private _automatedTaskPerCompany As AutomatedTaskPerCompany

    Public Overridable Property AutomatedTaskPerCompany() As AutomatedTaskPerCompany
        Get
            Return _automatedTaskPerCompany
        End Get
        Set(value As AutomatedTaskPerCompany)
            _automatedTaskPerCompany = value
        End Set
    End Property

End Class
