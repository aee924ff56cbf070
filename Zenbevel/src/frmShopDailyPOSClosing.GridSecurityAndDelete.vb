' Sets up the all-records grid, enables the form's buttons according to data mode and user rights,
' and deletes the selected POS closing record. ApplyGridSettings sets captions, clears format
' strings, hides the ID columns, and applies the date-time formats last. For restricted users,
' ApplySecurity may call itself once in View mode before choosing button states from the mode and
' the control list. Delete fills a ModelPOSClosing from the current grid row, the date picker and
' the logged-in user, then passes it to DeleteData.
Imports System.Windows.Forms
Imports System.Data.OleDb
Imports Utility.Utility
Imports DAL

Partial Public Class frmShopDailyPOSClosing
    Inherits System.Windows.Forms.Form
    Implements IGeneral
    Implements IReportsInterface

    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        grdAllRecords.RootTable.Columns(0).Caption = "SDR ID"
        grdAllRecords.RootTable.Columns(1).Caption = "Shop ID"
        grdAllRecords.RootTable.Columns(2).Caption = "Shift Name"
        grdAllRecords.RootTable.Columns(3).Caption = "Shop Code"
        grdAllRecords.RootTable.Columns(4).Caption = "SDR Date"
        grdAllRecords.RootTable.Columns(5).Caption = "Comments"
        grdAllRecords.RootTable.Columns(6).Caption = "Transaction Time"
        grdAllRecords.RootTable.Columns(7).Caption = "Opening Cash"
        grdAllRecords.RootTable.Columns(8).Caption = "Physical Cash"
        grdAllRecords.RootTable.Columns(9).Caption = "Submitted Cash"
        grdAllRecords.RootTable.Columns(10).Caption = "Closing Balance"
        grdAllRecords.RootTable.Columns(11).Caption = "System Cash"
        grdAllRecords.RootTable.Columns(12).Caption = "Cash Difference"

        ' Clearing every column's format first means only the two date columns set at the end of
        ' this method get an explicit format.
        grdAllRecords.RootTable.Columns(0).FormatString = ""
        grdAllRecords.RootTable.Columns(1).FormatString = ""
        grdAllRecords.RootTable.Columns(2).FormatString = ""
        grdAllRecords.RootTable.Columns(3).FormatString = ""
        grdAllRecords.RootTable.Columns(4).FormatString = ""
        grdAllRecords.RootTable.Columns(5).FormatString = ""
        grdAllRecords.RootTable.Columns(6).FormatString = ""
        grdAllRecords.RootTable.Columns(7).FormatString = ""
        grdAllRecords.RootTable.Columns(8).FormatString = ""
        grdAllRecords.RootTable.Columns(9).FormatString = ""
        grdAllRecords.RootTable.Columns(10).FormatString = ""
        grdAllRecords.RootTable.Columns(11).FormatString = ""
        grdAllRecords.RootTable.Columns(12).FormatString = ""

        ' These columns hold the record and shop IDs, which Delete reads from the row even though
        ' they are hidden.
        grdAllRecords.RootTable.Columns(0).Visible = False
        grdAllRecords.RootTable.Columns(1).Visible = False

        ApplyGridCaptions(Me.Name, "grdAllRecords", grdAllRecords, "")

        ' These formats are assigned after ApplyGridCaptions, so they are the last ones this
        ' method sets. For example, a display format of "dd/MM/yyyy" becomes "dd/MM/yyyy hh:mm:ss
        ' tt", a 12-hour time with AM or PM.
        grdAllRecords.RootTable.Columns(4).FormatString = gstrDisplayDateFormat & " hh:mm:ss tt"
        grdAllRecords.RootTable.Columns(6).FormatString = gstrDisplayDateFormat & " hh:mm:ss tt"
    End Sub

    Public Sub ApplySecurity(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            ' Group types 1 and 2 are forced into View mode when the decrypted "Version" setting
            ' is not 1. Other users are forced into View only when their shop group ID is 1.
            If (gObjUserInfo.GroupInfo.GroupType = 1 Or gObjUserInfo.GroupInfo.GroupType = 2) AndAlso SymmetricEncryption.Decrypt(GetSystemConfigurationValue("Version"), "f") <> 1 Then
                If Mode <> EnumDataMode.View Then
                    ' The nested call passes View, so its own check fails. It runs the View case
                    ' and the export and print checks, then returns, with no deeper recursion.
                    ApplySecurity(EnumDataMode.View)
                    ' Turns the grid back on after the View case disabled it, so these users can
                    ' still browse records.
                    grdAllRecords.Enabled = True
                    Exit Sub
                End If
            Else
                If gObjUserInfo.ShopInfo.shopGroup.ShopGroupID = 1 Then
                    If Mode <> EnumDataMode.View Then
                        ApplySecurity(EnumDataMode.View)
                        Exit Sub
                    End If
                End If
            End If
            ' Modes are matched by their enum names as strings, so the Edit case compares "Edit"
            ' with "Edit".
            Select Case Mode.ToString
                Case EnumDataMode.View.ToString
                    btnNew.Enabled = False
                    btnSave.Enabled = False
                    btnUpdate.Enabled = False
                    btnDelete.Enabled = False
                    btnCancel.Enabled = False
                    SetNavigationButtons(EnumDataMode.View)
                    grdAllRecords.Enabled = False

                Case EnumDataMode.Add.ToString
                    btnNew.Enabled = False
                    ' Save is enabled only when mobjControlList has an entry for "btnSave".
                    ' Otherwise it stays disabled even in Add mode.
                    If mobjControlList("btnSave") Is Nothing Then
                        btnSave.Enabled = False
                    Else
                        btnSave.Enabled = True
                    End If
                    btnUpdate.Enabled = False
                    btnDelete.Enabled = False
                    btnCancel.Enabled = True
                    SetNavigationButtons(Mode)
                    grdAllRecords.Enabled = False

                Case EnumDataMode.Edit.ToString
                    btnNew.Enabled = True
                    btnSave.Enabled = False
                    If mobjControlList("btnUpdate") Is Nothing Then
                        btnUpdate.Enabled = False
                    Else
                        btnUpdate.Enabled = False
                    End If
                    If mobjControlList("btnDelete") Is Nothing Then
                        btnDelete.Enabled = False
                    Else
                        btnDelete.Enabled = True
                    End If
                    btnCancel.Enabled = False
                    ' Edit uses browse-style navigation and leaves the grid enabled and focused so
                    ' the user can pick a record.
                    SetNavigationButtons(EnumDataMode.Browse)
                    grdAllRecords.Enabled = True
                    grdAllRecords.Focus()

                Case EnumDataMode.Delete.ToString
                    btnNew.Enabled = True
                    btnSave.Enabled = False
                    btnUpdate.Enabled = False
                    btnDelete.Enabled = False
                    btnCancel.Enabled = False
                    SetNavigationButtons(Mode)
                    grdAllRecords.Enabled = True
                    grdAllRecords.Focus()

            End Select

            ' These checks can only disable the grid bar's export and print buttons and never turn
            ' them back on.
            If mobjControlList("btnExport") Is Nothing Then
                UiCtrlGridBar1.btnExport.Enabled = False
            End If

            If mobjControlList("btnPrint") Is Nothing Then
                UiCtrlGridBar1.btnPrint.Enabled = False
            End If
        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
        Dim objSDR As New DAL.ShopDailyPOSClosing
        Try
            mobjModel = New Model.ModelPOSClosing
            ' GetRow reads the grid's current row, so a row must be selected. The record key is
            ' derived from its fifth cell through funGetPosRefNo.
            mobjModel.SDRID = funGetPosRefNo(grdAllRecords.GetRow.Cells(4).Value)
            ' The shop ID is read as display text from the hidden second column.
            mobjModel.Shop.ShopID = grdAllRecords.GetRow.Cells(1).Text
            mobjModel.SDRDate = dtSDRDate.Value
            ' The activity log records the logged-in user's shop, user ID and the form title with
            ' the deletion.
            mobjModel.ActivityLog.LogGroup = "Shop Activities"
            mobjModel.ActivityLog.ShopID = gObjUserInfo.ShopInfo.ShopID
            mobjModel.ActivityLog.UserID = gObjUserInfo.UserID
            mobjModel.ActivityLog.ScreenTitle = Me.Text
            ' If the delete or reading the row throws, the exception is passed on to the
            ' caller.
            objSDR.DeleteData(mobjModel)
        Catch ex As Exception
            Throw (ex)
        Finally
            ' The reference is cleared in Finally, whether DeleteData succeeds or throws.
            objSDR = Nothing
        End Try
    End Function

End Class
