''' <summary>
''' Persistent class of the model. Nothing in the library reads more of it than its key.
''' </summary>
Public Class ConfigurationService
    Private _pK_ConfigurationService As Long

    Public Overridable Property PK_ConfigurationService() As Long
        Get
            Return Me._pK_ConfigurationService
        End Get
        Set(ByVal value As Long)
            Me._pK_ConfigurationService = value
        End Set
    End Property
End Class
