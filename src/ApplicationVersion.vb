' Holds one application version's record data as a plain entity, with each field read and written
' through an Overridable property that adds no checks of its own. The two collections are created
' empty with the object and exposed read-only, so callers change their contents rather than
' replace them.
Option Strict Off
Option Explicit On

Public Class ApplicationVersion


#Region " Persistent Fields "


   Private _pK_ApplicationVersion As Long
   
   ''' <summary>
   ''' FK_Application and Application are stored separately, and setting one never updates the
   ''' other.
   ''' </summary>
   Private _fK_Application As Long
   
   ''' <summary>
   ''' Version is kept as free text with no parsing, so any ordering of versions is by string.
   ''' </summary>
   Private _version As String
   
   ''' <summary>
   ''' Nothing here keeps IsCurrent true on just one version of an application.
   ''' </summary>
   Private _isCurrent As Boolean
   
   ''' <summary>
   ''' PublishDate reads as DateTime.MinValue until it is assigned.
   ''' </summary>
   Private _publishDate As DateTime
   
   Private _active As Boolean
   
   Private _application As Application
   
   ''' <summary>
   ''' Because this list is built with the object and has no setter, Companies is never Nothing
   ''' unless a subclass overrides it.
   ''' </summary>
   Private _companies As IList(Of Company) = New List(Of Company)

   Private _applicationVersionFiles As IList(Of ApplicationVersionFile) = New List(Of ApplicationVersionFile)


#End Region

#Region " Persistent Properties "

   Public Overridable Property PK_ApplicationVersion() As Long
      Get
         Return Me._pK_ApplicationVersion
      End Get
      Set(ByVal value As Long)
         Me._pK_ApplicationVersion = value
      End Set
   End Property

      
   Public Overridable Property FK_Application() As Long
      Get
         Return Me._fK_Application
      End Get
      Set(ByVal value As Long)
         Me._fK_Application = value
      End Set
   End Property

      
   Public Overridable Property Version() As String
      Get
         Return Me._version
      End Get
      Set(ByVal value As String)
         Me._version = value
      End Set
   End Property

      
   Public Overridable Property IsCurrent() As Boolean
      Get
         Return Me._isCurrent
      End Get
      Set(ByVal value As Boolean)
         Me._isCurrent = value
      End Set
   End Property

      
   Public Overridable Property PublishDate() As DateTime
      Get
         Return Me._publishDate
      End Get
      Set(ByVal value As DateTime)
         Me._publishDate = value
      End Set
   End Property

      
   Public Overridable Property Active() As Boolean
      Get
         Return Me._active
      End Get
      Set(ByVal value As Boolean)
         Me._active = value
      End Set
   End Property

      
   Public Overridable Property Application() As Application
      Get
         Return Me._application
      End Get
      Set(ByVal value As Application)
         Me._application = value
      End Set
   End Property

      
   Public Overridable ReadOnly Property Companies() As IList(Of Company)
      Get
         Return Me._companies
      End Get
   End Property

      
   Public Overridable ReadOnly Property ApplicationVersionFiles() As IList(Of ApplicationVersionFile)
      Get
         Return Me._applicationVersionFiles
      End Get
   End Property



#End Region

End Class
