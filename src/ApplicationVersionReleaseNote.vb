' Holds one release-note record as plain fields, each exposed through an Overridable property
' whose getter returns its backing field and whose setter stores the value unchanged. No property
' checks its input, fills in defaults or keeps any rule between fields, so callers must keep
' identifiers and dates consistent themselves.
Partial Public Class ApplicationVersionReleaseNote

    ''' <summary>
    ''' Reads as 0 until set, and the class enforces neither uniqueness nor a positive value.
    ''' </summary>
    Private _pK_ApplicationVersionReleaseNote As Long
    ''' <summary>
    ''' Every property is Overridable, so a derived class can change how a value is stored or
    ''' returned.
    ''' </summary>
    Public Overridable Property PK_ApplicationVersionReleaseNote() As Long
        Get
            Return Me._pK_ApplicationVersionReleaseNote
        End Get
        Set(ByVal value As Long)
            Me._pK_ApplicationVersionReleaseNote = value
        End Set
    End Property

    Private _workItemID As Long
    Public Overridable Property WorkItemID() As Long
        Get
            Return Me._workItemID
        End Get
        Set(ByVal value As Long)
            Me._workItemID = value
        End Set
    End Property

    ''' <summary>
    ''' Stored exactly as given and Nothing until set; nothing checks that it is a well-formed
    ''' address.
    ''' </summary>
    Private _uRL As String
    Public Overridable Property URL() As String
        Get
            Return Me._uRL
        End Get
        Set(ByVal value As String)
            Me._uRL = value
        End Set
    End Property

    Private _name As String
    Public Overridable Property Name() As String
        Get
            Return Me._name
        End Get
        Set(ByVal value As String)
            Me._name = value
        End Set
    End Property

    Private _description As String
    Public Overridable Property Description() As String
        Get
            Return Me._description
        End Get
        Set(ByVal value As String)
            Me._description = value
        End Set
    End Property

    Private _type As String
    Public Overridable Property Type() As String
        Get
            Return Me._type
        End Get
        Set(ByVal value As String)
            Me._type = value
        End Set
    End Property

    ''' <summary>
    ''' Date is a value type, so an unset date reads as Date.MinValue rather than Nothing, and the
    ''' property cannot show on its own whether it was ever set.
    ''' </summary>
    Private _createdDate As Date
    Public Overridable Property CreatedDate() As Date
        Get
            Return Me._createdDate
        End Get
        Set(ByVal value As Date)
            Me._createdDate = value
        End Set
    End Property

    ''' <summary>
    ''' Never updated when other properties change; only its own setter changes it.
    ''' </summary>
    Private _lastModifiedDate As Date
    Public Overridable Property LastModifiedDate() As Date
        Get
            Return Me._lastModifiedDate
        End Get
        Set(ByVal value As Date)
            Me._lastModifiedDate = value
        End Set
    End Property

    ''' <summary>
    ''' Also Date.MinValue when unset, and nothing orders it against CreatedDate or
    ''' LastModifiedDate.
    ''' </summary>
    Private _completedDate As Date
    Public Overridable Property CompletedDate() As Date
        Get
            Return Me._completedDate
        End Get
        Set(ByVal value As Date)
            Me._completedDate = value
        End Set
    End Property

    Private _releaseNote As String
    Public Overridable Property ReleaseNote() As String
        Get
            Return Me._releaseNote
        End Get
        Set(ByVal value As String)
            Me._releaseNote = value
        End Set
    End Property

    Private _assignedTo As String
    Public Overridable Property AssignedTo() As String
        Get
            Return Me._assignedTo
        End Get
        Set(ByVal value As String)
            Me._assignedTo = value
        End Set
    End Property

    ''' <summary>
    ''' Free text with no list of allowed values checked.
    ''' </summary>
    Private _severity As String
    Public Overridable Property Severity() As String
        Get
            Return Me._severity
        End Get
        Set(ByVal value As String)
            Me._severity = value
        End Set
    End Property

    Private _reportedBy As String
    Public Overridable Property ReportedBy() As String
        Get
            Return Me._reportedBy
        End Get
        Set(ByVal value As String)
            Me._reportedBy = value
        End Set
    End Property

    Private _qAAssigned As String
    Public Overridable Property QAAssigned() As String
        Get
            Return Me._qAAssigned
        End Get
        Set(ByVal value As String)
            Me._qAAssigned = value
        End Set
    End Property

    ''' <summary>
    ''' Kept as a String, so comparisons are textual: ordinal order puts "10" before "9".
    ''' </summary>
    Private _version As String
    Public Overridable Property Version() As String
        Get
            Return Me._version
        End Get
        Set(ByVal value As String)
            Me._version = value
        End Set
    End Property

End Class
