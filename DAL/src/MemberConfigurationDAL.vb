''' <summary>
''' Declares an empty class with no members or queries.
''' </summary>
Public Class MemberConfigurationDAL
End Class
