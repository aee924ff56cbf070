''' <summary>
''' The database administration, releases and replication screen group: the items of mnuDatabase
''' and its mnuReplication submenu. Each opens its screen as a child of the main window through
''' ShowForm. Screens that another screen opens have no item here. The shop release update
''' (ModShopReleaseUpdate.funShopVersionUpdate), which nothing else calls, has its item too.
''' </summary>
Partial Public Class MDIParent1

    Private Sub AddMenuAdministration()
        AddFormMenuItem(mnuDatabase, "frmAutoBackup", "Auto backup and replication configuration", Function() New frmAutoBackup)
        AddFormMenuItem(mnuDatabase, "frmDeleteTransactions", "Data Deletion Utility", Function() New frmDeleteTransactions)
        AddFormMenuItem(mnuDatabase, "frmSetIdentityValue", "Set Identity Value", Function() New frmSetIdentityValue)
        AddFormMenuItem(mnuDatabase, "frmPartialSchema", "Schema Snapshot", Function() New frmPartialSchema)
        AddFormMenuItem(mnuDatabase, "frmPrepareDBforSSBServer", "Prepare DB for SSB Server", Function() New frmPrepareDBforSSBServer)
        AddFormMenuItem(mnuDatabase, "frmConfigurationTransferUtility", "Configuration Transfer Utility", Function() New frmConfigurationTransferUtility)
        AddFormMenuItem(mnuDatabase, "frmWebstoreDeployment", "Webstore Deployment", Function() New frmWebstoreDeployment)
        ' The shop release update (ModShopReleaseUpdate) is no screen: its item runs it at once.
        Dim mnuShopReleaseUpdate As New ToolStripMenuItem("Shop Release Update")
        mnuShopReleaseUpdate.Name = "mnuShopReleaseUpdate"
        AddHandler mnuShopReleaseUpdate.Click, Sub(sender As Object, e As EventArgs) funShopVersionUpdate()
        mnuDatabase.DropDownItems.Add(mnuShopReleaseUpdate)
        AddFormMenuItem(mnuReplication, "frmReplication", "Data Transfer", Function() New frmReplication)
        AddFormMenuItem(mnuReplication, "frmReplicationReport", "Data Transfer Report", Function() New frmReplicationReport)
        AddFormMenuItem(mnuReplication, "rptReplicationErrorLog", "Replication Error Log", Function() New rptReplicationErrorLog)
        AddFormMenuItem(mnuReplication, "rptShopReplicationStatus", "J-05 Shop Replication Status Report", Function() New rptShopReplicationStatus)
        AddFormMenuItem(mnuReplication, "frmSychData", "Data Synchronization", Function() New frmSychData)
    End Sub

End Class
