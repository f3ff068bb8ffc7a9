''' <summary>
''' Holds a provider record: a numeric key, a name and a description as plain settable values, plus
''' lists of image, data and internet servers. The lists are created empty by the constructor and
''' only exposed through read-only properties, so callers change the list contents rather than
''' replace a list.
''' </summary>
Public Class DataBaseProvider
	Private _pK_DataBaseProvider As Long
	Private _name As String
	Private _description As String
	Private _imageServers As IList(Of ImageServer)
	Private _dataServers As IList(Of DataServer)
	Private _internetServers As IList(Of InternetServer)

	''' <summary>
	''' Creates each list empty, so the server properties don't return Nothing on a new instance.
	''' </summary>
	Public Sub New()
		Me._imageServers = New List(Of ImageServer)
		Me._dataServers = New List(Of DataServer)
		Me._internetServers = New List(Of InternetServer)
	End Sub

	Public Overridable Property PK_DataBaseProvider() As Long
		Get
			Return Me._pK_DataBaseProvider
		End Get
		Set(ByVal value As Long)
			Me._pK_DataBaseProvider = value
		End Set
	End Property

	Public Overridable Property Name() As String
		Get
			Return Me._name
		End Get
		Set(ByVal value As String)
			Me._name = value
		End Set
	End Property

	Public Overridable Property Description() As String
		Get
			Return Me._description
		End Get
		Set(ByVal value As String)
			Me._description = value
		End Set
	End Property

	''' <summary>
	''' Returns the field's own list, so items added through it stay on this object.
	''' </summary>
	Public Overridable ReadOnly Property ImageServers() As IList(Of ImageServer)
		Get
			Return Me._imageServers
		End Get
	End Property

	Public Overridable ReadOnly Property DataServers() As IList(Of DataServer)
		Get
			Return Me._dataServers
		End Get
	End Property

	Public Overridable ReadOnly Property InternetServers() As IList(Of InternetServer)
		Get
			Return Me._internetServers
		End Get
	End Property
End Class
