''' <summary>
''' Names shared by the DAL's SQL: DB_OWNER is written before table names, alone and after the
''' "dbo." some queries write themselves, so it is empty (a second "dbo." would name a database).
''' </summary>
Public Module CommonDB
    Public Const DB_OWNER As String = ""
End Module
