Imports DAL
Imports Model

' Client terminals (frmRegisterNewClient) and the system configuration (frmSystemConfiguration):
' the checks and saves their DAL calls make.
Public Class ClientAndConfigurationTests

    <Fact>
    Public Sub NewTerminalNeedsAPOSLicence()
        ' MoreLicensesAllowed must refuse by throwing, not by returning False. ThrowsAny accepts
        ' any exception type, so only the message pins down this case.
        LoadConfiguration()
        ' No POS licence is configured, so one POS is allowed and the seeded one takes it.
        Dim objClient As New RegisterNewClient
        ' Unique name and code keep this run clear of terminals saved by earlier runs.
        objClient.ComputerName = Unique("POS ")
        objClient.POSCode = Unique("P")
        Dim ex As Exception = Assert.ThrowsAny(Of Exception)(Function() New RegisterNewClientDAL().MoreLicensesAllowed(objClient))
        Assert.Equal("License is required for definition of new POS", ex.Message)
    End Sub

    <Fact>
    Public Sub TerminalNameAndCodeAreUnique()
        LoadConfiguration()
        Dim objClient As New RegisterNewClient
        objClient.ComputerName = Unique("Till ")
        objClient.POSCode = Unique("T")
        objClient.ComputerType = "POS"
        Logged(objClient.ActivityLog, "Register New Client")
        ' In "Save" mode both the name and the code are checked; both are fresh here, so
        ' validation passes before Add writes the row.
        Assert.True(New RegisterNewClientDAL().IsValidateForSave(objClient, "Save"))
        Assert.True(New RegisterNewClientDAL().Add(objClient))

        Dim objSameName As New RegisterNewClient
        objSameName.ComputerName = objClient.ComputerName
        objSameName.POSCode = Unique("T")
        ' Same name with a new code: refusal is signalled by an exception, not by a False result.
        Assert.ThrowsAny(Of Exception)(Function() New RegisterNewClientDAL().IsValidateForSave(objSameName, "Save"))

        Dim objSameCode As New RegisterNewClient
        objSameCode.ComputerName = Unique("Till ")
        objSameCode.POSCode = objClient.POSCode
        Assert.ThrowsAny(Of Exception)(Function() New RegisterNewClientDAL().IsValidateForSave(objSameCode, "Save"))
        ' An update does not check the code, which it does not change.
        Assert.True(New RegisterNewClientDAL().IsValidateForSave(objSameCode, ""))
    End Sub

    <Fact>
    Public Sub ConfigurationValueIsSaved()
        ' Update takes its items from SELECTEDRECORD_ARRAYLIST, so the one setting travels inside
        ' a second, wrapper object.
        Dim objItem As New SystemConfiguration
        objItem.Config_Name = "BussinessType"
        objItem.Config_Value = "Pharmacy"
        objItem.Saved_In = "RC"
        Dim objConfig As New SystemConfiguration
        objConfig.SELECTEDRECORD_ARRAYLIST = New ArrayList From {objItem}
        Try
            Assert.True(New SystemConfigurationDAL().Update(objConfig))
            ' GetAll's table is filtered by its display column names; row 0 is the saved setting.
            Assert.Equal("Pharmacy", New SystemConfigurationDAL().GetAll().Select("[Configuration Name] = 'BussinessType'")(0)("Configuration Value").ToString())
        Finally
            ' The same item is still in the wrapper's list, so changing it and updating again
            ' writes "Retail" back, even after a failed assert.
            objItem.Config_Value = "Retail"
            Call New SystemConfigurationDAL().Update(objConfig)
        End Try
    End Sub

End Class
