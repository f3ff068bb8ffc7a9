Imports Telerik.OpenAccess
Imports Telerik.OpenAccess.Metadata
Imports Telerik.OpenAccess.Metadata.Fluent
Imports Telerik.OpenAccess.Metadata.Fluent.Advanced

''' <summary>
''' Setters do no checks, so the key may be any Long.
''' </summary>
Public Class FrameworkSystem
       ''' <summary>
       ''' Primary key field.
       ''' </summary>
	Private _pK_FrameworkSystem As Long

       ''' <summary>
       ''' Gets or sets the key of the element.
       ''' </summary>
	Public Overridable Property PK_FrameworkSystem() As Long
		Get
	   Return Me._pK_FrameworkSystem
	End Get
		Set(ByVal value As Long)
	   Me._pK_FrameworkSystem = value
	End Set
	End Property
	Private _dBVersion As String

	''' <summary>
	''' Schema version kept as free text; any string, including Nothing, is stored unchanged, so
	''' callers must parse or compare versions themselves.
	''' </summary>
	Public Overridable Property DBVersion() As String
		Get
	   Return Me._dBVersion
	End Get
		Set(ByVal value As String)
	   Me._dBVersion = value
	End Set
	End Property
End Class
