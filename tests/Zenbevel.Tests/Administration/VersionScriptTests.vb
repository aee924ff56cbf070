Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms

' The version updates the login screen runs when the database's Schema_Version is older than the
' program (ModVersionScripts, a module of the program reached by its name): the releases between
' the two, and a release step whose scripts (Release\NNNN_....sql beside the program) are not there.
Public Class VersionScriptTests

    ''' <summary>
    ''' Finds the module by name in the program's assembly and calls one of its public shared
    ''' methods by reflection. The inner exception of a TargetInvocationException is rethrown, so
    ''' tests see the method's own exception.
    ''' </summary>
    Private Shared Function Run(ByVal strName As String, ByVal ParamArray objArgs() As Object) As Object
        Dim typScripts As Type = GetType(Zenbevel.MDIParent1).Assembly.GetType("Zenbevel.ModVersionScripts")
        Assert.True(typScripts IsNot Nothing, "ModVersionScripts is not in the program's build")
        Try
            Return typScripts.GetMethod(strName, BindingFlags.Public Or BindingFlags.Static).Invoke(Nothing, objArgs)
        Catch ex As TargetInvocationException
            Throw ex.InnerException
        End Try
    End Function

    <Fact>
    Public Sub ReleasesBetweenTheSchemaAndTheProgram()
        ' From schema 6015 to program 6018, each release after the schema up to the program is
        ' returned, followed by a trailing 0.
        Assert.Equal(New Double() {6016, 6017, 6018, 0}, CType(Run("GetVersionsDelta", 6015.0, 6018.0), Double()))
    End Sub

    <Fact>
    Public Sub NoReleaseWhenTheSchemaIsCurrent()
        ' Equal versions leave only the trailing 0.
        Assert.Equal(New Double() {0}, CType(Run("GetVersionsDelta", 6121.0, 6121.0), Double()))
    End Sub

    <Fact>
    Public Sub SchemaOlderThanTheFirstReleaseIsRefused()
        AdministrationEnv.SignIn()
        ' 6005 comes before the first release, so the call throws with the schema version message.
        Dim ex As Exception = Assert.ThrowsAny(Of Exception)(Function() Run("GetVersionsDelta", 6005.0, 6121.0))
        Assert.Equal(AdministrationEnv.Message("gMsgSchemaVerMsg"), ex.Message)
    End Sub

    <Fact>
    Public Sub ReleaseWithoutItsScriptsGoesOnAndLogsThem()
        AdministrationEnv.SignIn()
        ' Not replicated, as the database's common settings row says.
        Dim dtDatabase As New DataTable
        ' A one-row table under the DB key of the application hashtable supplies the replication
        ' status the update reads.
        dtDatabase.Columns.Add("replication status", GetType(Boolean))
        dtDatabase.Rows.Add(False)
        Utility.Utility.gObjMyAppHashTable(Utility.Utility.EnumHashTableKeyConstants.DBHashTable.ToString) = dtDatabase
        ' Each release logs to its own file under UpdateLog beside the program. The line count is
        ' taken first so only lines added by this run are checked.
        Dim strLog As String = Path.Combine(Application.StartupPath, "UpdateLog", "6120.log")
        Dim intLines As Integer = If(File.Exists(strLog), File.ReadAllLines(strLog).Length, 0)
        ' The current schema version is saved so Finally can restore it.
        Dim strSchema As String = CStr(AdministrationEnv.Scalar("SELECT config_value FROM tblRCMSConfiguration WHERE config_name = 'Schema_Version'"))
        AdministrationEnv.Messages.Clear()
        Try
            ' The release reports success even though its script file is absent.
            Assert.True(CBool(Run("funVersionUpdate", 6120.0)))
            ' The release is in, so the schema is of its version.
            Assert.Equal("6120", CStr(AdministrationEnv.Scalar("SELECT config_value FROM tblRCMSConfiguration WHERE config_name = 'Schema_Version'")))
        Finally
            AdministrationEnv.Scalar("UPDATE tblRCMSConfiguration SET config_value = @Schema WHERE config_name = 'Schema_Version'", New Data.SqlClient.SqlParameter("@Schema", strSchema))
        End Try
        Assert.Empty(AdministrationEnv.Messages)
        ' Only lines appended during this run are searched for the missing script's entry.
        Assert.Contains("Not found: Release\6120_AAS_2_2808_MsgBoxScripts.sql", File.ReadAllLines(strLog).Skip(intLines))
    End Sub

    <Fact>
    Public Sub ReleaseWithAFailingScriptStopsTheUpdates()
        AdministrationEnv.SignIn()
        Dim dtDatabase As New DataTable
        dtDatabase.Columns.Add("replication status", GetType(Boolean))
        dtDatabase.Rows.Add(False)
        Utility.Utility.gObjMyAppHashTable(Utility.Utility.EnumHashTableKeyConstants.DBHashTable.ToString) = dtDatabase
        Dim strRelease As String = Path.Combine(Application.StartupPath, "Release")
        ' Records whether the Release folder already existed, so cleanup removes the folder only
        ' when this test made it.
        Dim blnMade As Boolean = Not Directory.Exists(strRelease)
        Dim strScript As String = Path.Combine(strRelease, "6074_1_1403_AdvanceCancelButton.sql")
        Directory.CreateDirectory(strRelease)
        ' The script updates a table that does not exist, so running it fails.
        File.WriteAllText(strScript, "UPDATE tblNoSuchTable SET no_such_column = 1")
        AdministrationEnv.Messages.Clear()
        Try
            ' The login screen stops at a step that returns False, so 6.07.5 and later are not run.
            Assert.False(CBool(Run("funVersionUpdate", 6074.0)))
        Finally
            File.Delete(strScript)
            If blnMade Then Directory.Delete(strRelease)
        End Try
        ' The version update error message is among those shown.
        Assert.Contains(AdministrationEnv.Message("gMsgErrVerUpdate"), AdministrationEnv.Messages)
    End Sub

    <Fact>
    Public Sub GLEncryptionChangeThatCommitsReportsSuccess()
        AdministrationEnv.SignIn()
        ' GL IDs not set up (empty) and not yet marked as changed, as the login screen finds them.
        AdministrationEnv.Scalar("DELETE FROM tblGlConfiguration WHERE config_name = 'IsEncryptionUpdated'")
        ' The three GL id rows, with empty values.
        For Each strName As String In New String() {"GL_ID", "GL_ID1", "GL_ID2"}
            AdministrationEnv.Scalar("INSERT INTO tblGlConfiguration (config_no, config_name, config_value) VALUES (2, @Name, '')", New Data.SqlClient.SqlParameter("@Name", strName))
        Next
        Try
            ' Invoke writes ByRef arguments back into the array, so objArgs(0) holds the method's
            ' text after the call.
            Dim objArgs() As Object = {""}
            Assert.True(CBool(Run("ChangeGLEncryption", objArgs)))
            Assert.Contains("Password encrytpion changed successfully", CStr(objArgs(0)))
            Assert.Equal("True", CStr(AdministrationEnv.Scalar("SELECT config_value FROM tblGlConfiguration WHERE config_name = 'IsEncryptionUpdated'")))
        Finally
            AdministrationEnv.Scalar("DELETE FROM tblGlConfiguration WHERE config_name IN ('GL_ID', 'GL_ID1', 'GL_ID2', 'IsEncryptionUpdated')")
            ' Finally leaves IsEncryptionUpdated set to True.
            AdministrationEnv.Scalar("INSERT INTO tblGlConfiguration (config_no, config_name, config_value) VALUES (1, 'IsEncryptionUpdated', 'True')")
        End Try
    End Sub

End Class
