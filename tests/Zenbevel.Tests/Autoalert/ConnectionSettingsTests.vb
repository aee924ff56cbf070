Imports System.ComponentModel
Imports System.Configuration
Imports System.Data.SqlClient
Imports System.IO
Imports System.Windows.Forms

' Autoalert's connection settings screen (Form1, "Autoalert.exe /connection"): the connection test
' and the settings file it writes for Zenbevel.
Public Class ConnectionSettingsTests

    ''' <summary>
    ''' Fills the four connection boxes of Form1. The database name is the InitialCatalog of the
    ''' tests' own DAL connection string, so every attempt targets the database the tests already
    ''' use; only the server text changes between calls.
    ''' </summary>
    Private Shared Sub Fill(ByVal frm As Autoalert.Form1, ByVal strServer As String)
        TestHelpers.Ctl(Of TextBox)(frm, "txtServerName").Text = strServer
        TestHelpers.Ctl(Of TextBox)(frm, "txtDBName").Text = New SqlConnectionStringBuilder(DAL.SQLHelper.CON_STR).InitialCatalog
        TestHelpers.Ctl(Of TextBox)(frm, "txtUserName").Text = "sa"
        TestHelpers.Ctl(Of TextBox)(frm, "txtPass").Text = "Zenbevel#2026"
    End Sub

    <Fact>
    Public Sub TestConnectionTellsAGoodServerFromAClosedPort()
        ' MessageBoxes.Start is called before each clicked action, so Messages holds only the
        ' boxes that action showed; the asserts compare exact lists.
        MessageBoxes.Start()
        Using frm As New Autoalert.Form1
            frm.Show()
            ' SqlClient reads "host,port", so this is the local server on the standard SQL Server
            ' port.
            Fill(frm, "127.0.0.1,1433")
            TestHelpers.Ctl(Of Button)(frm, "Button5").PerformClick()
            Assert.Equal({"Test Connection Succeeded"}, AutoalertEnv.Messages.ToArray())

            ' Restarting the record means the failed attempt's two boxes are counted on their own,
            ' with the verdict at index 1.
            MessageBoxes.Start()
            ' The same host on port 1, where no server is expected to listen, so opening the
            ' connection fails.
            Fill(frm, "127.0.0.1,1")
            TestHelpers.Ctl(Of Button)(frm, "Button5").PerformClick()
            ' The reason first, then the verdict.
            Assert.Equal(2, AutoalertEnv.Messages.Count)
            Assert.Equal("Connection Failed", AutoalertEnv.Messages(1))
        End Using
    End Sub

    <Fact>
    Public Sub WrittenFileGivesZenbevelTheConnection()
        MessageBoxes.Start()
        ' The name ends in ".exe.config", so ExeConfigurationFileMap can open it as a program's
        ' config. The unique part keeps runs apart.
        Dim strFile As String = Path.Combine(Path.GetTempPath(), TestHelpers.Unique("zenbevel") & ".exe.config")
        Using frm As New Autoalert.Form1
            frm.Show()
            Fill(frm, "127.0.0.1,1433")
            ' The name the user confirms in the save dialog.
            TestHelpers.Ctl(Of SaveFileDialog)(frm, "SaveFileDialog1").FileName = strFile
            Dim e As New CancelEventArgs
            ' Raise calls the FileOk handler directly with its own CancelEventArgs, so no modal
            ' dialog is shown. Cancel staying False means the handler accepted the name.
            AutoalertEnv.Raise(frm, "SaveFileDialog1_FileOk", e)
            Assert.False(e.Cancel)
            Assert.Equal({"File writen successfully"}, AutoalertEnv.Messages.ToArray())
        End Using

        ' Read as Zenbevel reads its config: CON_STR encrypted (its login decrypts it), the Str* keys.
        Dim objMap As New ExeConfigurationFileMap With {.ExeConfigFilename = strFile}
        ' ConfigurationUserLevel.None reads only the mapped file, with no per-user config merged
        ' in.
        Dim objConfig As Configuration = ConfigurationManager.OpenMappedExeConfiguration(objMap, ConfigurationUserLevel.None)
        Dim strCon As String = objConfig.ConnectionStrings.ConnectionStrings("CON_STR").ConnectionString
        ' Without "Data Source" the stored string cannot be a plain connection string.
        Assert.DoesNotContain("Data Source", strCon)
        strCon = Utility.Utility.SymmetricEncryption.Decrypt(strCon, "f")
        Using objCon As New SqlConnection(strCon)
            ' Opening the connection proves the decrypted string reaches the server.
            objCon.Open()
        End Using
        Assert.Equal("127.0.0.1,1433", objConfig.AppSettings.Settings("StrDBServerName").Value)
        Assert.Equal("Zenbevel#2026", Utility.Utility.SymmetricEncryption.Decrypt(objConfig.AppSettings.Settings("StrPassword").Value, "f"))
        ' Reindex Shop reads its password from the same file.
        Assert.Equal(ConfigurationManager.AppSettings("ReindexPassword"), objConfig.AppSettings.Settings("ReindexPassword").Value)
        ' The delete is reached only if every assert passed; a failure leaves the temp file
        ' behind.
        File.Delete(strFile)
    End Sub

End Class
