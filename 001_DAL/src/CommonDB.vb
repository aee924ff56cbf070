''' <summary>
''' Names shared by the DAL's SQL: DB_OWNER is the owner prefix written before table names.
''' </summary>
Public Module CommonDB
    Public Const DB_OWNER As String = "dbo."
End Module
