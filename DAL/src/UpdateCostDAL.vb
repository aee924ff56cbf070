Imports System.Data.SqlClient
''' <summary>
''' Declares an empty class; its Methods region holds no members.
''' </summary>
Public Class UpdateCostDAL

#Region "Methods"

#End Region

End Class
