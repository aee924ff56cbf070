Imports DAL
Imports Model

' Toolbar customisation (frmToolbarCustomization), report alerts (frmDefReportAlerts) and group
' shop rights (fromGroupShopsRights): the saves, checks and reloads their DAL calls make.
Public Class ToolbarAlertAndRightsTests

    ''' <summary>
    ''' Builds an active button for security group 1, sorted by its index, with an empty caption;
    ''' each Add call is given a list of these as the group's whole toolbar.
    ''' </summary>
    Private Function Button(ByVal intIndex As Integer, ByVal strScreen As String, ByVal strTip As String) As ToolBarCustomization
        Dim objButton As New ToolBarCustomization
        objButton.Group = New SecurityGroup
        objButton.Group.GroupID = 1
        objButton.ButtonIndex = intIndex
        objButton.Caption = ""
        objButton.ToolTip = strTip
        objButton.LinkScreenName = strScreen
        objButton.Status = True
        objButton.SortOrder = intIndex
        objButton.ActivityLog = New ActivityLog
        Logged(objButton.ActivityLog, "Toolbar Customization")
        Return objButton
    End Function

    <Fact>
    Public Sub GroupToolbarIsReplacedAndCleared()
        Dim objDAL As New ToolBarCustomizationDAL
        Assert.True(objDAL.Add(New List(Of ToolBarCustomization) From {Button(0, "frmDefShop", "Shops"), Button(1, "frmSystemConfiguration", "Settings")}))
        ' The second save holds only one button, so the two saved just before must be gone for
        ' Assert.Single to pass.
        Assert.True(objDAL.Add(New List(Of ToolBarCustomization) From {Button(0, "frmToolbarCustomization", "Toolbar")}))
        ' A save replaces the group's buttons; the reload lists them with their screens' labels.
        Dim dtButtons As DataTable = objDAL.GetAllRecords(1)
        Assert.Single(dtButtons.Rows)
        Assert.Equal("Toolbar Customization", dtButtons.Rows(0)("FORM_LABEL").ToString())
        Assert.Equal("Toolbar", dtButtons.Rows(0)("ToolTip").ToString())
        ' The screen counts a row as active by its Status text "True".
        Assert.Equal("True", dtButtons.Rows(0)("Status").ToString())

        ' After Delete for group 1 the reload must be empty, which also leaves group 1 without
        ' buttons for the next test that reads it.
        Assert.True(objDAL.Delete(1, -1, "Toolbar Customization", 1))
        Assert.Empty(objDAL.GetAllRecords(1).Rows)
    End Sub

    <Fact>
    Public Sub ReportAlertNameIsUniqueUntilDeleted()
        Dim objAlert As New ReportAlerts
        objAlert.AlertName = Unique("Daily sales ")
        objAlert.Daily = True
        objAlert.UserList = "1"
        objAlert.Report_Template_List = ""
        objAlert.AlertType = "E-Mail"
        Logged(objAlert.ActivityLog, "Report Alerts Configuration")
        ' A fresh name passes the check, and the saved alert is then found exactly once by that
        ' name in GetAll.
        Assert.True(New ReportAlertsDal().IsValidateForSave(objAlert))
        Assert.True(New ReportAlertsDal().Add(objAlert))
        Assert.Single(New ReportAlertsDal().GetAll().Select("[Alert Name] = '" & objAlert.AlertName & "'"))

        Dim objSameName As New ReportAlerts
        objSameName.AlertName = objAlert.AlertName
        ' A duplicate name makes the check throw rather than return False, hence ThrowsAny.
        Assert.ThrowsAny(Of Exception)(Function() New ReportAlertsDal().IsValidateForSave(objSameName))

        ' Once Deleted runs, the same name passes the check again, so a deleted alert no longer
        ' holds its name.
        Assert.True(New ReportAlertsDal().Deleted(objAlert))
        Assert.True(New ReportAlertsDal().IsValidateForSave(objSameName))
    End Sub

    <Fact>
    Public Sub GroupShopRightsListTheTickedShops()
        Dim objRights As New SecurityGroupShopRight
        objRights.GroupInfo = New SecurityGroup
        objRights.GroupInfo.GroupID = 1
        ' Only shop 2 is put in the list for group 1, and the checks below need both shop 1 and
        ' shop 2 to exist in the data.
        objRights.GroupInfo.IsSelectedShop = False
        Dim objShop As New Shop
        objShop.ShopID = 2
        objRights.Shops = New List(Of Shop) From {objShop}
        objRights.ActivityLog = New ActivityLog
        Logged(objRights.ActivityLog, "Group Shop Rights")
        Try
            Assert.True(New GroupShopRightsDAL().Update(objRights))
            Dim dtShops As DataTable = New GroupShopRightsDAL().GetAll(1)
            ' Every shop is listed; only the ticked one carries the group.
            Assert.Equal(1, CInt(dtShops.Select("[Shop ID] = 2")(0)("Group ID")))
            Assert.True(IsDBNull(dtShops.Select("[Shop ID] = 1")(0)("Group ID")))
        Finally
            ' Update with an empty shop list runs in Finally, so group 1 loses the shop right even
            ' when an assertion fails; its result is not checked.
            objRights.Shops.Clear()
            Call New GroupShopRightsDAL().Update(objRights)
        End Try
    End Sub

End Class
