Imports System.Data.SqlClient
Imports System.Reflection
Imports System.Windows.Forms
Imports DAL

' What the database administration tests share: the signed-in administrator, the screens'
' controls (Friend to the program), the message boxes a screen shows (noted and answered Yes), and
' reads and writes of the test database or of another database on the same server.
Friend NotInheritable Class AdministrationEnv

    ''' <summary>The texts of the message boxes shown since SignIn (noted and answered Yes by MessageBoxes).</summary>
    Friend Shared ReadOnly Property Messages As List(Of String)
        Get
            Return MessageBoxes.Seen
        End Get
    End Property

    Friend Shared Sub SignIn()
        Utility.Utility.gObjMyAppHashTable(Utility.Utility.EnumHashTableKeyConstants.GetSystemConfigurationList.ToString) = New SystemConfigurationDAL().GetAll()
        Zenbevel.ModUtlGlobalFunctions.SetVariablesBeforeLogin()
        Zenbevel.ModUtlGlobalFunctions.gObjUserInfo = New SecurityUserDAL().FindValidUser("admin", "admin")
        Zenbevel.ModUtlGlobalFunctions.AddUserFormListToHashTable()
        MessageBoxes.Start()
    End Sub

    ''' <summary>The text of the language message strKey, as the screens show it.</summary>
    Friend Shared Function Message(ByVal strKey As String) As String
        Return Zenbevel.ModUtlGlobalFunctions.GetMessageString(strKey)
    End Function

    Friend Shared Function Scalar(ByVal strSql As String, ByVal ParamArray objParams() As SqlParameter) As Object
        Return SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSql, objParams)
    End Function

    ''' <summary>The connection string of another database of the test server.</summary>
    Friend Shared Function ConnectionTo(ByVal strDatabase As String) As String
        Dim objBuilder As New SqlConnectionStringBuilder(SQLHelper.CON_STR)
        objBuilder.InitialCatalog = strDatabase
        Return objBuilder.ToString
    End Function

    Friend Shared Function ScalarIn(ByVal strDatabase As String, ByVal strSql As String) As Object
        Return SQLHelper.ExecuteScaler(ConnectionTo(strDatabase), CommandType.Text, strSql)
    End Function

End Class
