''' <summary>
''' The start, main window and configuration screen group: the items of the Configuration and
''' Security menus. Item texts are the screens' captions, which frmLangScript matches to find an
''' item's name.
''' </summary>
Partial Public Class MDIParent1

    ''' <summary>
    ''' Items appear in the order these calls run, so moving a call moves its entry. The second
    ''' argument is the screen's class name and the third its menu text, which frmLangScript matches
    ''' against the screen caption.
    ''' </summary>
    Private Sub AddMenuConfiguration()
        AddFormMenuItem(mnuConfiguration, "frmSystemConfiguration", "System Configuration", Function() New frmSystemConfiguration)
        AddFormMenuItem(mnuConfiguration, "frmDefShop", "Shop Definition", Function() New frmDefShop)
        AddFormMenuItem(mnuConfiguration, "frmShopDeviceConfig", "Shop Device Configuration", Function() New frmShopDeviceConfig)
        AddFormMenuItem(mnuConfiguration, "frmOffilePosConfiguration", "Offline POS Configuration", Function() New frmOffilePosConfiguration)
        AddFormMenuItem(mnuConfiguration, "frmRegisterNewClient", "Register New Client", Function() New frmRegisterNewClient)
        AddFormMenuItem(mnuConfiguration, "frmIvoicePageSettings", "Invoice Print Setup", Function() New frmIvoicePageSettings)
        AddFormMenuItem(mnuConfiguration, "frmDashBoardConfiguration", "Dashboard Configuration", Function() New frmDashBoardConfiguration)
        AddFormMenuItem(mnuConfiguration, "frmDefReportAlerts", "Report Alerts Configuration", Function() New frmDefReportAlerts)
        AddFormMenuItem(mnuConfiguration, "frmAlertRcmsConfigurations", "Change Alert Settings", Function() New frmAlertRcmsConfigurations)
        AddMenuSeparator(mnuConfiguration)
        ' ShopMessagesToolStripMenuItem is an existing item rather than one built here. A
        ' ToolStripItem has only one owner, so adding it here moves it out of any strip that held
        ' it before.
        mnuConfiguration.DropDownItems.Add(ShopMessagesToolStripMenuItem)
        AddFormMenuItem(mnuConfiguration, "frmEmail", "Send a Message", Function() New frmEmail)
        AddFormMenuItem(mnuConfiguration, "frmSendEmail", "E-Mail", Function() New frmSendEmail)
        AddMenuSeparator(mnuConfiguration)
        ' The factory attaches RefreshCustomToolbar to FormClosed on each new instance, so the
        ' handler runs whenever that dialog closes, however it is closed. Because the handler sits
        ' on the new form, handlers do not pile up across openings.
        AddFormMenuItem(mnuConfiguration, "frmToolbarCustomization", "Toolbar Customization", _
            Function()
                Dim frmToolbar As New frmToolbarCustomization
                AddHandler frmToolbar.FormClosed, AddressOf RefreshCustomToolbar
                Return frmToolbar
            End Function)
        AddFormMenuItem(mnuConfiguration, "frmCustomizeformControls", "Customize Form Controls", Function() New frmCustomizeformControls)
        AddFormMenuItem(mnuConfiguration, "frmDesigner", "Barcode Designer", Function() New frmDesigner)
        AddFormMenuItem(mnuConfiguration, "frmLanguageTranslater", "Language Translator", Function() New frmLanguageTranslater)
        AddFormMenuItem(mnuConfiguration, "frmLangScript", "Language Script", Function() New frmLangScript)
        AddFormMenuItem(mnuConfiguration, "frmValidations", "Validate Zenbevel", Function() New frmValidations)
        AddFormMenuItem(mnuConfiguration, "GridExportSettings", "Grid Export Settings", Function() New GridExportSettings)
        AddMenuSeparator(mnuConfiguration)
        ' Form1 is the class behind the Sales Man Commission entry. The name argument follows the
        ' class, not the caption.
        AddFormMenuItem(mnuConfiguration, "Form1", "Sales Man Commission", Function() New Form1)
        AddFormMenuItem(mnuConfiguration, "Test", "Test", Function() New Test)

        ' This entry is added to the Security menu, not to Configuration, even though it is
        ' registered here.
        AddFormMenuItem(mnuSecurityToolStrip, "fromGroupShopsRights", "Group Shops Rights", Function() New fromGroupShopsRights)
    End Sub

    ''' <summary>
    ''' Opens a new frmShopMessages directly through ShowForm on every call, passing False for both
    ''' of ShowForm's flags.
    ''' </summary>
    Private Sub OpenShopMessages()
        ShowForm(New frmShopMessages, False, False)
    End Sub

End Class
