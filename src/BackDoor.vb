''' <summary>
''' Persistent class of the model. Nothing in the library reads more of it than its key.
''' </summary>
Public Class BackDoor
    Private _pK_BackDoor As Long

    Public Overridable Property PK_BackDoor() As Long
        Get
            Return Me._pK_BackDoor
        End Get
        Set(ByVal value As Long)
            Me._pK_BackDoor = value
        End Set
    End Property
End Class
