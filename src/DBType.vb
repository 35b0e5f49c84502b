''' <summary>
''' The kind of database behind a FitsConnection, read off its connection string.
''' </summary>
Public Enum DBType
    Access
    MSSQL
    Postgres
    SQLite
End Enum
