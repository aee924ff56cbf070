Imports System.Data.SqlClient
Imports Model
Imports Utility


''' <summary>
''' Declares no members, so it runs no queries and keeps no state.
''' </summary>
Public Class CustomerComplaintDAL

    
End Class
