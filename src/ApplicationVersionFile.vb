''' <summary>
''' Represents one file attached to an application version, holding its name, raw bytes, an optional
''' zipped flag and an active flag. Every property reads and writes its backing field directly, with
''' no checks or conversion. The parent version is held twice, as the key value
''' FK_ApplicationVersion and as the object ApplicationVersion, and nothing here keeps the two in
''' step.
''' </summary>
Public Class ApplicationVersionFile

    Private _pK_ApplicationVersionFile As Long
    Private _fK_ApplicationVersion As Long
    Private _fileName As String
    Private _fileContent As Byte()
    ''' <summary>
    ''' Nullable, so Nothing means "not stated" and is distinct from False.
    ''' </summary>
    Private _isZipped As Boolean?
    Private _active As Boolean
    Private _applicationVersion As ApplicationVersion

    '   <pk>
    Public Overridable Property PK_ApplicationVersionFile As Long
        Get
            Return _pK_ApplicationVersionFile
        End Get
        Set(value As Long)
            _pK_ApplicationVersionFile = value
        End Set
    End Property

    '   <fk name=ApplicationVersion /> 
    Public Overridable Property FK_ApplicationVersion As Long
        Get
            Return _fK_ApplicationVersion
        End Get
        Set(value As Long)
            _fK_ApplicationVersion = value
        End Set
    End Property


    Public Overridable Property FileName As String
        Get
            Return _fileName
        End Get
        Set(value As String)
            _fileName = value
        End Set
    End Property

    Public Overridable Property FileContent As Byte()
        Get
            Return _fileContent
        End Get
        Set(value As Byte())
            ' Arrays are reference types, so this stores the caller's array itself, and later
            ' edits to that array change this file's content.
            _fileContent = value
        End Set
    End Property


    Public Overridable Property IsZipped As Boolean?
        Get
            Return _isZipped
        End Get
        Set(value As Boolean?)
            _isZipped = value
        End Set
    End Property


    Public Overridable Property Active As Boolean
        Get
            Return _active
        End Get
        Set(value As Boolean)
            _active = value
        End Set
    End Property

    Public Overridable Property ApplicationVersion As ApplicationVersion
        Get
            Return _applicationVersion
        End Get
        Set(value As ApplicationVersion)
            ' Setting this does not update FK_ApplicationVersion, so callers must keep the two
            ' consistent themselves.
            _applicationVersion = value
        End Set
    End Property

End Class
