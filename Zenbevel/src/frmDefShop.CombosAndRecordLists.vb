' Binds the shop form's drop-down lists and loads whichever record grid belongs to the currently
' selected tab. Most lookup lists come from tables cached in gObjMyAppHashTable under enum-named
' keys, while the VAT choice list is read through ShopDAL. GetAllRecords branches on
' TabShop.SelectedIndex: the shop list for tabs 0 and 6, or a detail grid for tabs 1 to 5 filtered
' by the current shop id in mintPkShopId. Every grid reload follows the same order:
' ClearStructure, set DataSource, RetrieveStructure, then ApplyGridSettings. Exceptions are
' rethrown to the caller.
Option Explicit On

Imports Model
Imports DAL
Imports Utility


Partial Public Class frmDefShop
    Inherits System.Windows.Forms.Form
    Implements IGeneral

#Region "Set Appearnace of Buttons by setting Images to the Buttons"

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages


    End Sub

#End Region

#Region "Load Functions"

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try

            ' The cached entry is cast to DataTable, so an entry of another type raises
            ' InvalidCastException here.
            Dim dtvCity As DataView = GetFilterDataFromDataTable(CType(gObjMyAppHashTable(EnumHashTableKeyConstants.City.ToString()), DataTable), "", "")
            ddlShopCity.DisplayMember = "City Name"
            ddlShopCity.ValueMember = "City ID"
            ' DataSource is assigned after DisplayMember and ValueMember, so the list binds to the
            ' named columns as soon as it gets its data.
            ddlShopCity.DataSource = dtvCity

            Dim dtvPriority As DataView = GetFilterDataFromDataTable(CType(gObjMyAppHashTable(EnumHashTableKeyConstants.Priority.ToString()), DataTable), "", "")
            ddlShopPriority.DisplayMember = "Priority Name"
            ddlShopPriority.ValueMember = "Priority ID"
            ddlShopPriority.DataSource = dtvPriority

            ' to populate Group Name
            Dim dtvGroup As DataView = GetFilterDataFromDataTable(CType(gObjMyAppHashTable(EnumHashTableKeyConstants.GroupName.ToString()), DataTable), "", "")
            ddlShopGroup.DisplayMember = "Group Name"
            ddlShopGroup.ValueMember = "Shop Group ID"
            ddlShopGroup.DataSource = dtvGroup

            ' to populate Shop Type
            Dim dtvType As DataView = GetFilterDataFromDataTable(CType(gObjMyAppHashTable(EnumHashTableKeyConstants.ShopType.ToString()), DataTable), "", "")
            ddlShopType.DisplayMember = "Type Name"
            ddlShopType.ValueMember = "Shop Type ID"
            ddlShopType.DataSource = dtvType

            Dim dtvEmpType As DataView = GetFilterDataFromDataTable(CType(gObjMyAppHashTable(EnumHashTableKeyConstants.EmployeeType.ToString()), DataTable), "", "")
            ddlEmployeeType.DisplayMember = "Employee Type Name"
            ddlEmployeeType.ValueMember = "Employee Type ID"
            ddlEmployeeType.DataSource = dtvEmpType

            ' Unlike the other lists, these choices are read through ShopDAL on every call rather
            ' than taken from the cache.
            Dim dt As DataTable = CType(New ShopDAL, ShopDAL).GetCboCollectionValues()
            ddlPriceIncludesVAT.DisplayMember = "ENGL_US"
            ddlPriceIncludesVAT.ValueMember = "CBOID"
            ddlPriceIncludesVAT.DataSource = dt

        Catch Ex As Exception
            Throw Ex

        End Try

    End Sub
#End Region

    ''' <summary>
    ''' Tab indices outside 0 to 6 match no branch, so nothing is loaded. Tabs 1 to 5 depend on
    ''' mintPkShopId being set to the shop whose details are wanted.
    ''' </summary>
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
        Try

            If TabShop.SelectedIndex = 6 Or TabShop.SelectedIndex = 0 Then

                Dim dtShop As DataTable = CType(New ShopDAL, ShopDAL).GetAll("")

                ' Clearing the structure before binding and retrieving it afterwards rebuilds the
                ' grid columns from the new table, so columns left over from an earlier load do
                ' not remain.
                GrdAllRecords.ClearStructure()
                GrdAllRecords.DataSource = dtShop
                GrdAllRecords.RetrieveStructure()
                ApplyGridSettings("")
                ' The cached shop list is refreshed only after the grid has been bound.
                AddShopListToHashTable()


            ElseIf TabShop.SelectedIndex = 1 Then

                ' The employee cache is refreshed before this tab's grid and user list are built.
                AddShopEmployeeListToHashTable()
                Dim drNew As DataRow

                Dim dtShopEmp As DataTable
                dtShopEmp = CType(New ShopEmployeeDAL, ShopEmployeeDAL).GetAll("")
                ' The filter is built by concatenation. For example, mintPkShopId = 12 gives "
                ' [Shop ID] = 12". The user table below names its column Shop_id instead.
                Dim dtv As DataView = GetFilterDataFromDataTable(dtShopEmp, " [Shop ID] = " & mintPkShopId, "")
                grdShopEmployees.ClearStructure()
                grdShopEmployees.DataSource = dtv
                grdShopEmployees.RetrieveStructure()

                dtv = GetFilterDataFromDataTable(mdtUserList, "Shop_id = " & mintPkShopId, "")
                ' ToTable copies the filtered rows into a new table, so the placeholder row
                ' inserted next does not alter mdtUserList.
                Dim dtUser As DataTable = dtv.ToTable()

                drNew = dtUser.NewRow
                drNew("User_name") = gstrComboZeroIndexString
                drNew("User_id") = 0
                ' The placeholder row is inserted at position 0, so the combo's first entry shows
                ' gstrComboZeroIndexString with the value 0.
                dtUser.Rows.InsertAt(drNew, 0)

                cmbUser.DisplayMember = "User_name"
                cmbUser.ValueMember = "User_id"
                cmbUser.DataSource = dtUser

                ApplyGridSettings("")

            ElseIf TabShop.SelectedIndex = 2 Then

                'load shop accounts grid
                Dim dtShopAccounts As DataTable
                Dim objShopAccounts As Shop
                objShopAccounts = New Shop
                objShopAccounts.ShopID = mintPkShopId
                ' The DAL receives a Shop object on which only ShopID is set.
                dtShopAccounts = CType(New ShopAccountsDAL, ShopAccountsDAL).GetAll(objShopAccounts)
                grdShopAccounts.ClearStructure()
                grdShopAccounts.DataSource = dtShopAccounts
                grdShopAccounts.RetrieveStructure()
                ApplyGridSettings("")

            ElseIf TabShop.SelectedIndex = 3 Then
                ' load franchise discounts grid
                Dim dtFranchiseDiscounts As DataTable
                Dim objShop As Shop
                objShop = New Shop
                objShop.ShopID = mintPkShopId
                ' This is the only branch that passes the caller's Condition on to the DAL.
                dtFranchiseDiscounts = CType(New ShopDiscountSharingDAL, ShopDiscountSharingDAL).GetAll(objShop, Condition)
                grdFranchiseDiscounts.ClearStructure()
                grdFranchiseDiscounts.DataSource = dtFranchiseDiscounts
                grdFranchiseDiscounts.RetrieveStructure()
                ApplyGridSettings("")
                objShop = Nothing

            ElseIf TabShop.SelectedIndex = 4 Then
                ' load credit cards grid
                Dim dtShopCreditCards As DataTable
                Dim objShop As Shop
                objShop = New Shop
                objShop.ShopID = mintPkShopId
                dtShopCreditCards = CType(New ShopCreditCardDAL, ShopCreditCardDAL).GetAll(objShop)
                grdShopCreditCards.ClearStructure()
                grdShopCreditCards.DataSource = dtShopCreditCards
                grdShopCreditCards.RetrieveStructure()
                ApplyGridSettings("")

            ElseIf TabShop.SelectedIndex = 5 Then

                Dim dtShopLineItms As DataTable
                Dim objShop As Shop
                objShop = New Shop
                objShop.ShopID = mintPkShopId
                ' Line items are loaded for the current shop in the same way as accounts and
                ' credit cards.
                dtShopLineItms = CType(New ShopLineItemsDAL, ShopLineItemsDAL).GetAll(objShop)
                grdShopLineItms.ClearStructure()
                grdShopLineItms.DataSource = dtShopLineItms
                grdShopLineItms.RetrieveStructure()
                ApplyGridSettings("")
            End If

        Catch Ex As Exception
            Throw Ex

        End Try

    End Sub

End Class
