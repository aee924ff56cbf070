' Sets up the discount list grid, switches toolbar buttons by data mode and user permission,
' deletes the selected discount and binds the lookup combos. ApplyGridSettings formats, hides and
' sizes grid columns by position. ApplySecurity treats an entry in mobjControlList under a
' button's name as permission to enable that button. Delete checks the selected row's date, asks
' for confirmation, fills mobjModel, hands it to DiscountDAL and then reloads the grid with
' SelectionChanged detached. FillCombos binds combos to tables cached in gObjMyAppHashTable, then
' fills the shop grid.
Imports Microsoft.VisualBasic
Imports System
Imports System.Windows.Forms
Imports System.Data
Imports System.Drawing
Imports Utility.Utility
Imports System.Data.SqlClient

Partial Public Class frmDiscounts
    Inherits System.Windows.Forms.Form
    Implements IGeneral

#Region " Variables "

#End Region

#Region " User Interface Methods" '[Used Methods]

#Region " Standard Interface "

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub

    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings

        Try

            ' Decimal places follow gintAmountRound: 0 gives "###,###,##0", and 2 gives
            ' "###,###,##0.00".
            grdAllRecords.RootTable.Columns(10).FormatString = IIf(Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, Utility.gintAmountRound))
            grdAllRecords.RootTable.Columns(20).FormatString = ""
            grdAllRecords.RootTable.Columns(5).FormatString = ""
            grdAllRecords.RootTable.Columns(0).Visible = False

            grdAllRecords.RootTable.Columns(7).Visible = False
            grdAllRecords.RootTable.Columns(19).Visible = False



            'Column Width
            grdAllRecords.RootTable.Columns(1).Width = 200
            grdAllRecords.RootTable.Columns(2).Width = 100
            grdAllRecords.RootTable.Columns(3).Width = 100
            grdAllRecords.RootTable.Columns(5).Width = 70
            grdAllRecords.RootTable.Columns(4).Width = 100
            grdAllRecords.RootTable.Columns(6).Width = 160
            grdAllRecords.RootTable.Columns(8).Width = 140
            grdAllRecords.RootTable.Columns(9).Width = 80
            grdAllRecords.RootTable.Columns(10).Width = 60
            grdAllRecords.RootTable.Columns(11).Width = 60
            grdAllRecords.RootTable.Columns(13).Width = 80
            grdAllRecords.RootTable.Columns(12).Width = 100
            grdAllRecords.RootTable.Columns(14).Width = 120
            grdAllRecords.RootTable.Columns(15).Width = 60
            grdAllRecords.RootTable.Columns(16).Width = 90
            grdAllRecords.RootTable.Columns(17).Width = 90
            grdAllRecords.RootTable.Columns(18).Width = 60

            ' The time format is set before and again after ApplyGridCaptions, so columns 16 and
            ' 17 end with hh:mm tt whatever that call does to them.
            grdAllRecords.RootTable.Columns(16).FormatString = "hh:mm tt"
            grdAllRecords.RootTable.Columns(17).FormatString = "hh:mm tt"
            ApplyGridCaptions(Me.Name, "grdAllRecords", grdAllRecords, "")

            grdAllRecords.RootTable.Columns(16).FormatString = "hh:mm tt"
            grdAllRecords.RootTable.Columns(17).FormatString = "hh:mm tt"


        Catch ex As Exception
            ' Any failure while configuring the grid goes to the caller.
            Throw (ex)
        End Try

    End Sub

    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity

        Try

            'Enable the disable the buttons based on the permissions associated with the user
            If Mode.ToString = Utility.EnumDataMode.View.ToString Then
                btnNew.Enabled = False
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False

                'Set the Navigation Buttons on the basis of Mode 
                SetNavigationButtons(Utility.EnumDataMode.View, "")

                'Disable or Enable the Grid in View Mode
                grdAllRecords.Enabled = True


            ElseIf Mode.ToString = Utility.EnumDataMode.Cancel.ToString Then
                ' In Cancel mode a record is being entered. Save depends on the permission entry,
                ' Cancel is on, and the grid stays disabled for the whole mode.
                btnNew.Enabled = False
                If mobjControlList.Item("btnSave") Is Nothing Then
                    btnSave.Enabled = False
                Else
                    btnSave.Enabled = True
                End If
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = True

                'Set the Navigation Buttons on the basis of Mode 
                SetNavigationButtons(Mode, "")

                'Disable or Enable the Grid in View Mode
                grdAllRecords.Enabled = False

            ElseIf Mode.ToString = Utility.EnumDataMode.Edit.ToString Then
                ' In Edit mode, Update and Delete are each enabled only when the user has a
                ' permission entry for them.
                btnNew.Enabled = True
                btnSave.Enabled = False
                If mobjControlList.Item("btnUpdate") Is Nothing Then
                    btnUpdate.Enabled = False
                Else
                    btnUpdate.Enabled = True
                End If
                If mobjControlList.Item("btnDelete") Is Nothing Then
                    btnDelete.Enabled = False
                Else
                    btnDelete.Enabled = True
                End If
                btnCancel.Enabled = False

                'Set the Navigation Buttons on the basis of Mode 
                SetNavigationButtons(Mode, "")

                'Disable or Enable the Grid in View Mode
                grdAllRecords.Enabled = True

            ElseIf Mode.ToString = Utility.EnumDataMode.Refresh.ToString Then
                ' Refresh leaves only New enabled among the edit buttons.
                btnNew.Enabled = True
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False

                'Set the Navigation Buttons on the basis of Mode 
                SetNavigationButtons(Mode, "")

                'Disable or Enable the Grid in View Mode
                grdAllRecords.Enabled = True

            End If

            ' Export and Print are only ever turned off here. When the entry exists, they keep
            ' whatever state they already had.
            If IsNothing(mobjControlList.Item("btnExport")) = True Then UiCtrlGridBar1.btnExport.Enabled = False
            If IsNothing(mobjControlList.Item("btnPrint")) = True Then UiCtrlGridBar1.btnPrint.Enabled = False

        Catch ex As Exception
            Throw (ex)
        End Try

    End Sub

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
        Dim objDiscountDAL As DAL.DiscountDAL
        Try
            ' Both dates are formatted as zero-padded yyyy-MM-dd, so comparing the strings orders
            ' them the same way as the dates. A row dated before the server date is refused.
            If Format(grdAllRecords.GetRow.Cells(16).Value, "yyyy-MM-dd") < Format(DAL.CBOCollectionDAL.GetServerDateTime, "yyyy-MM-dd") Then
                ShowErrorMessage(GetMessageString("gMsgDiscountCantBeDeleted"))
            Else
                Dim dr As DialogResult = DialogResult.Yes
                dr = ShowConfirmationMessage(GetMessageString("gstrMsgDelete"), MessageBoxDefaultButton.Button2)
                If dr = DialogResult.Yes Then
                    ' The mode is Refresh during the delete and is set back to Edit below on every
                    ' path that does not throw. That includes a declined confirmation.
                    PvtMODE = EnumDataMode.Refresh
                    Application.DoEvents()


                    ShowProgressBar(GetMessageString("gMsgDeletingDisc"), Me)
                    Application.DoEvents()

                    ' FillModel loads mobjModel from the form, and DiscountDAL.Delete works from
                    ' that model.
                    FillModel("")
                    Application.DoEvents()

                    objDiscountDAL = New DAL.DiscountDAL
                    If objDiscountDAL.Delete(mobjModel) = True Then
                        Delete = True
                        Application.DoEvents()
                        ' The current row is saved before the reload so the user lands near the
                        ' deleted record.
                        Dim lngCurRow As Integer = grdAllRecords.Row

                        Application.DoEvents()
                        ' The handler is detached during the reload so filling the grid does not
                        ' raise SelectionChanged. The handler is then called once by hand below.
                        RemoveHandler grdAllRecords.SelectionChanged, AddressOf grdAllRecords_SelectionChanged

                        GetAllRecords("")

                        AddHandler grdAllRecords.SelectionChanged, AddressOf grdAllRecords_SelectionChanged
                        Application.DoEvents()

                        ' Worked example: deleting the last of six rows (index 5) leaves RowCount
                        ' 5, so the row becomes 4. If the grid is empty, the value is -1 and no
                        ' row is set.
                        If lngCurRow > grdAllRecords.RowCount - 1 Then lngCurRow = grdAllRecords.RowCount - 1
                        If lngCurRow >= 0 Then grdAllRecords.Row = lngCurRow
                        grdAllRecords_SelectionChanged(Nothing, Nothing)

                        Application.DoEvents()

                    End If
                End If
            End If
            ' The progress bar is also closed in Finally, so it closes on the declined and refused
            ' paths as well as on exceptions.
            EndProgressBar(Me)

            PvtMODE = EnumDataMode.Edit
        Catch ex As Exception
            ' Errors with the duplicate name or code message are shown to the user, and Delete
            ' then returns False. Other errors are rethrown.
            If ex.Message = GetMessageString("gstrMsgDuplicateName") Then
                ShowErrorMessage(ex.Message)
            ElseIf ex.Message = GetMessageString("gstrMsgDuplicateCode") Then 'If Code Is Duplicated
                ShowErrorMessage(ex.Message)
            Else
                Throw (ex)
            End If
        Finally
            EndProgressBar(Me)
        End Try
    End Function


    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos

        Try
            Dim dv As DataView

            ' Combo lists come from the application-wide hash table, keyed by the enum constant's
            ' name. ValueMember and DisplayMember are set before DataSource so the first binding
            ' uses the right columns.
            dv = GetFilterDataFromDataTable(Utility.gObjMyAppHashTable.Item(EnumHashTableKeyConstants.ChargeTo.ToString()), "", "")
            cboChargeTo.ValueMember = "Charge To ID"
            cboChargeTo.DisplayMember = "Charge To Name"
            cboChargeTo.DataSource = dv

            dv = GetFilterDataFromDataTable(Utility.gObjMyAppHashTable.Item(EnumHashTableKeyConstants.DiscountType.ToString()), "", "")
            cboDiscountType.ValueMember = "Discount Type ID"
            cboDiscountType.DisplayMember = "Discount Type Name"
            ' blnIsControlReset is True only while the DataSource is assigned, so code that runs
            ' during binding and reads it can tell these changes are not user edits.
            blnIsControlReset = True
            cboDiscountType.DataSource = dv
            blnIsControlReset = False
            ' The shop grid is populated after both combos are bound.
            poulateShopGrid()

        Catch ex As Exception
            Throw (ex)
        End Try

    End Sub

#End Region

#End Region

End Class
