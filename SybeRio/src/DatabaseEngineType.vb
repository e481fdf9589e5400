''' <summary>
''' Database engines: Access is 0, SQLCE is 1, SQLite is 2.
''' </summary>
Public Enum DatabaseEngineType
    Access
    SQLCE
    SQLite
End Enum
