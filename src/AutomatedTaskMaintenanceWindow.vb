' Holds one maintenance window record as plain data (a key, start and end times, a reason, and who
' created it and when), each value kept in a private field behind a get/set property.
#Region " Imports "

Imports System.Data.Common
Imports Telerik.OpenAccess
Imports Telerik.OpenAccess.Metadata
#End Region

Public Class AutomatedTaskMaintenanceWindow

#Region " Constructors "
    ''' <summary>
    ''' Does no work, so a new instance has the key at 0, every Date at Date.MinValue and both
    ''' strings Nothing until the setters run.
    ''' </summary>
    Public Sub New()
    End Sub
#End Region ' Constructors

#Region "Fields"
    Private _pK_AutomatedTaskMaintenanceWindow As Long
    Private _createdDate As Date
    Private _reason As String
    Private _createdBy As String
    Private _startingDateTime As Date
    Private _endingDateTime As Date
#End Region

#Region "Properties"
    ''' <summary>
    ''' Like every property here, this is Overridable and only reads or writes its backing field, so
    ''' a derived class may replace either accessor.
    ''' </summary>
    Public Overridable Property PK_AutomatedTaskMaintenanceWindow As Long
        Get
            Return _pK_AutomatedTaskMaintenanceWindow
        End Get
        Set(value As Long)
            _pK_AutomatedTaskMaintenanceWindow = value
        End Set
    End Property


    Public Overridable Property CreatedDate As Date
        Get
            Return _createdDate
        End Get
        Set(value As Date)
            _createdDate = value
        End Set
    End Property


    Public Overridable Property Reason As String
        Get
            Return _reason
        End Get
        Set(value As String)
            _reason = value
        End Set
    End Property


    Public Overridable Property CreatedBy As String
        Get
            Return _createdBy
        End Get
        Set(value As String)
            _createdBy = value
        End Set
    End Property


    ''' <summary>
    ''' The start and end are stored independently, and nothing here checks that the start comes
    ''' before the end.
    ''' </summary>
    Public Overridable Property StartingDateTime As Date
        Get
            Return _startingDateTime
        End Get
        Set(value As Date)
            _startingDateTime = value
        End Set
    End Property


    Public Overridable Property EndingDateTime As Date
        Get
            Return _endingDateTime
        End Get
        Set(value As Date)
            _endingDateTime = value
        End Set
    End Property
#End Region

End Class
