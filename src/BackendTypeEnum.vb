''' <summary>
''' The engine a connection context names; no member has the value 0.
''' </summary>
Public Enum BackendTypeEnum As Integer
    SQL = 1
    POSTGRESQL = 2
    AZURE = 3
    MYSQL = 4
End Enum
