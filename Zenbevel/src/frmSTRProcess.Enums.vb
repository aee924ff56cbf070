' Declares the private enumerations of the frmSTRProcess partial class; each member takes a
' consecutive integer from zero, so each name is a fixed position, and inserting or reordering
' members shifts every later value.
Imports System.Data.SqlClient
Imports Utility
Imports DAL

Partial Public Class frmSTRProcess
    Inherits System.Windows.Forms.Form
    Implements IGeneral
    Implements IReportsInterface

#Region "Enumerations"

    ''' <summary>
    ''' The values run from STR_ID = 0 to Delivery_Media = 27; Dispatch_Qty, for example, is 4.
    ''' </summary>
    Private Enum EnumGridSTRProcessMaster
        STR_ID
        Master_STR_ID
        STR_Number
        Order_Qty
        Dispatch_Qty
        Dispatch_Value
        Dispatch_CostValue
        Receive_Qty
        Receive_Value
        Receive_CostValue
        Issue_Date
        Dispatch_Date
        Dispatch_ShopID
        Dispatched_From
        Dispatch_Status
        Dispatched_By
        Receive_Date
        Receive_shop_ID
        Received_on
        Receive_Status
        Received_By
        StrStatus
        Str_Mode
        Dispatch_Mode
        UserName
        Ref_No
        Comments
        Delivery_Media

    End Enum


    ''' <summary>
    ''' The values run from STRItemAdjID = 0 to ShopAdj = 13.
    ''' </summary>
    Private Enum EnumgrdDiaptachReceipt

        STRItemAdjID
        STRItemID
        Product_ItemID
        Product
        ProductName
        DispatchQty
        ReceiveQty
        STRSwapped
        STRLoss
        STRAccess
        STRNew
        STRTotal
        AdjustedQty
        ShopAdj
    End Enum

    Private Enum EnumGridCartoons

        ProductItemId
        Count
        Quantity
        Total
        Delete

    End Enum

    Private Enum EnumNewSTRGrid

        ProductItemID
        ProductCode
        ProductName
        DispatchQuantity
        DispatchShop
        DispatchShopID
        ReceiveShopID
        ReceiveShop
        DeliveryMode

    End Enum

    ''' <summary>
    ''' The first fourteen members match EnumgrdDiaptachReceipt in name and order, so they share
    ''' values (ShopAdj is 13 in both), and TempCol adds 14; editing one list alone makes them
    ''' differ.
    ''' </summary>
    Private Enum EnumGridAdjusment

        STRItemAdjID
        STRItemID
        Product_ItemID
        Product
        ProductName
        DispatchQty
        ReceiveQty
        STRSwapped
        STRLoss
        STRAccess
        STRNew
        STRTotal
        AdjustedQty
        ShopAdj
        TempCol

    End Enum

    ''' <summary>
    ''' STRViewer is 0 and AdjusmentViewer is 3.
    ''' </summary>
    Private Enum EnumTabPages
        STRViewer
        DispatchReceipt
        AdjustmentNewSTR
        AdjusmentViewer
    End Enum

    ''' <summary>
    ''' The values run from LineItemID = 0 to Desc = 12.
    ''' </summary>
    Private Enum EnumDipatchCopy
        LineItemID
        ProductItemID
        Product
        ProductName
        Existing_Qty
        STRQty
        CartonNumber
        DispatchQty
        DispatchedValue
        ReceiveQty
        ReceivedValue
        STRItemID
        Desc
    End Enum

#End Region


End Class
