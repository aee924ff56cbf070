' Holds the integer positions by which the form addresses its tabs, product combo boxes and grid
' columns, along with a few event handlers and a thumbnail writer. Enum members without explicit
' values count up from 0 in declaration order, so inserting or moving a member shifts every later
' value. The Validating handlers share one rule: text that matches no list item is replaced by the
' first item. CreateThumbnail reads an image file, scales it down and writes the result to a
' second path.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.Drawing.Image
Imports DAL
Imports Model
Imports C1.Win.C1TrueDBGrid
Imports System.Drawing


Partial Public Class frmDefProduct
    Inherits System.Windows.Forms.Form
    Implements IGeneral

#Region ""

    ''' <summary>
    ''' Members run 0 to 5 in order, so TabPgAllProducts is 5; EnumTabName takes its values from the
    ''' first two.
    ''' </summary>
    Private Enum EnumTabPages
        TabPgProduct = 0
        TabPgProductPrice
        TabPgBarCodeLabels
        TabPgProductAssembly
        TabPgOpeningStock
        TabPgAllProducts
    End Enum

    ''' <summary>
    ''' Order is not alphabetical by variable number: CalSeason is 5 and ProductVariable3 is 8,
    ''' after ProductVariable5 at 7.
    ''' </summary>
    Private Enum EnumProdCombos
        'Enum for the Product TAB GROUP BOX combos and their INDEX
        Category = 0
        SubCategory
        ProductGroup
        ProductVariable1
        ProductVariable2
        CalSeason
        ProductVariable4
        ProductVariable5
        ProductVariable3
        Suppliers
    End Enum

    ''' <summary>
    ''' Implicit values give ProductID 0, AverageCost 21, CostType 38 and IsDefault 51;
    ''' DefProductColumns depends on these through its aliases.
    ''' </summary>
    Private Enum EnumGridProduct
        ProductID
        LineItemID
        ProductCode
        ProductName
        CategoryID
        CategoryName
        SubCategoryID
        SubCategoryName
        Gender
        ProductGender
        CalendarSeasonID
        CalendarSeason
        ProductGroupID
        ProductGroup
        AgeGroupsID
        AgeGroup
        NoOfPieces
        CreationDate
        BasicDesignedID
        BasicDesigned
        Status
        AverageCost
        ProductLifeTypeID
        ProductLifeType
        ManufactureTypeID
        ManufactureType
        PurchaseTypeID
        PurchaseType
        AcquireTypeID
        AcquireType
        SupplierID
        SupplierName
        PackagingCodeID
        PackagingType
        ValueAdditionByID
        ValueAddition
        TechnicalDetails
        Sort
        CostType
        IsUserDefined
        OtherCode
        PurchaseConversionUnitID
        PurchaseConversionUnit
        PurchaseConversionFactor
        TaxAtRetailPrice
        SalesTax
        BarcodePrint
        VAT
        VATType
        ProductPic
        ProductThumbnail
        IsDefault
    End Enum

    ''' <summary>
    ''' Product list columns read by the cost options: the average cost column holds the fixed
    ''' cost or the profit margin, and the cost type column says which (1 fixed, 2 percentage).
    ''' </summary>
    Private Enum DefProductColumns
        ''' <summary>
        ''' Defined from EnumGridProduct rather than as literals, so the aliases stay at 21 and 38
        ''' if that enum's members move.
        ''' </summary>
        ProductMargin = EnumGridProduct.AverageCost
        AverageCostPercentageFlag = EnumGridProduct.CostType
    End Enum

    ''' <summary>
    ''' The tabs by index, as ApplySecurity's Condition names them.
    ''' </summary>
    Private Enum EnumTabName
        Product = EnumTabPages.TabPgProduct
        ProductPrice = EnumTabPages.TabPgProductPrice
    End Enum

    ''' <summary>
    ''' Positions run from ProductID 0 to Delete 9.
    ''' </summary>
    Private Enum GridAssembly
        ProductID
        SRNo
        ItemCode
        ItemName
        Qty
        Price
        Cost
        RTotal
        CTotal
        Delete
    End Enum

    ''' <summary>
    ''' Same layout as EnumGridProductSizes, with Selector at 0, SizeID at 1 and SizeName at 2.
    ''' </summary>
    Private Enum EnumGridSizes
        Selector
        SizeID
        SizeName
    End Enum

    ''' <summary>
    ''' Same layout as EnumGridProductCombinations, with Selector at 0.
    ''' </summary>
    Private Enum EnumGridCombinations
        Selector
        CombinationID
        CombinationName
    End Enum

    Private Enum EnumGridProductSizes
        Selector
        SizeID
        SizeName
    End Enum

    Private Enum EnumGridProductCombinations
        Selector
        CombinationID
        CombinationName
    End Enum

    ''' <summary>
    ''' Positions run from ProductPriceID 0 to EndDate 8.
    ''' </summary>
    Private Enum EnumGridProductItems
        ProductPriceID
        ProductItemID
        SizeID
        SizeName
        CombinationID
        CombinationName
        Price
        StartDate
        EndDate
    End Enum

    ''' <summary>
    ''' Positions run from ProductItemID 0 to OpeningValue 8.
    ''' </summary>
    Private Enum EnumGridOpening
        ProductItemID
        SizeName
        SizeCode
        ColorName
        ColorCode
        Cost
        Retail
        Opening
        OpeningValue
    End Enum

#End Region

#Region ""

    ''' <summary>
    ''' FindStringExact returns -1 when no item's text equals the typed text, so free text falls
    ''' back to item 0. e.Cancel is never set, so focus still moves on. On an empty list, setting
    ''' index 0 throws; the exception is caught and shown, not rethrown.
    ''' </summary>
    Private Sub ddlSubCategory_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ddlSubCategory.Validating
        Try
            If ddlSubCategory.FindStringExact(ddlSubCategory.Text) < 0 Then
                ddlSubCategory.SelectedIndex = 0
            End If
        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same fallback to item 0 as ddlSubCategory_Validating.
    ''' </summary>
    Private Sub ddlSupplier_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ddlSupplier.Validating
        Try
            If ddlSupplier.FindStringExact(ddlSupplier.Text) < 0 Then
                ddlSupplier.SelectedIndex = 0
            End If
        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same fallback to item 0 as ddlSubCategory_Validating.
    ''' </summary>
    Private Sub ddlAcquireType_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ddlAcquireType.Validating
        Try
            If ddlAcquireType.FindStringExact(ddlAcquireType.Text) < 0 Then
                ddlAcquireType.SelectedIndex = 0
            End If
        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same fallback to item 0 as ddlSubCategory_Validating.
    ''' </summary>
    Private Sub ddlCalSeason_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ddlCalSeason.Validating
        Try
            If ddlCalSeason.FindStringExact(ddlCalSeason.Text) < 0 Then
                ddlCalSeason.SelectedIndex = 0
            End If
        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same fallback to item 0 as ddlSubCategory_Validating.
    ''' </summary>
    Private Sub ddlLineItem_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ddlLineItem.Validating
        Try
            If ddlLineItem.FindStringExact(ddlLineItem.Text) < 0 Then
                ddlLineItem.SelectedIndex = 0
            End If
        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same fallback to item 0 as ddlSubCategory_Validating.
    ''' </summary>
    Private Sub ddlManufacturer_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ddlManufacturer.Validating
        Try
            If ddlManufacturer.FindStringExact(ddlManufacturer.Text) < 0 Then
                ddlManufacturer.SelectedIndex = 0
            End If
        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Only disables the two price boxes. Unchecking chkUserPrice does not re-enable them here, and
    ''' the handler runs only on a click on the tab page's own surface.
    ''' </summary>
    Private Sub TabPgProduct_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TabPgProduct.MouseClick
        If chkUserPrice.Checked = True Then
            txtPrice.Enabled = False
            txtProductPrice.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The longer side becomes ThumbnailMax and the other side keeps the aspect ratio. For example,
    ''' 800x600 with max 100 gives 100x75, and 600x800 gives 75x100. A square takes the Else branch.
    ''' CType rounds to the nearest integer, so 1000x4 at max 100 yields a height of 0, and the
    ''' Bitmap constructor then throws.
    ''' </summary>
    Private Sub CreateThumbnail(ByVal ThumbnailMax As Integer, ByVal OriginalImagePath As String, ByVal ThumbnailImagePath As String)

        Dim MyOriginalImage As System.Drawing.Image
        Dim originalHeight As Single
        Dim originalWidth As Single
        Dim newImage As Bitmap = Nothing
        Dim myGraphic As Graphics = Nothing
        Dim newHeight, newWidth As Integer

        ' Create an Original Image from the FileContents
        MyOriginalImage = System.Drawing.Image.FromFile(OriginalImagePath)
        Try
            originalHeight = MyOriginalImage.Height
            originalWidth = MyOriginalImage.Width

            If originalHeight > originalWidth Then
                newHeight = ThumbnailMax
                newWidth = CType((originalWidth / originalHeight) * ThumbnailMax, Integer)
            Else
                newWidth = ThumbnailMax
                newHeight = CType((originalHeight / originalWidth) * ThumbnailMax, Integer)
            End If
            newImage = New Bitmap(newWidth, newHeight)
            myGraphic = Graphics.FromImage(newImage)
            ' High-quality bicubic interpolation and smoothing reduce aliasing when the image is
            ' shrunk.
            myGraphic.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
            myGraphic.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
            myGraphic.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
            myGraphic.DrawImage(MyOriginalImage, 0, 0, newWidth, newHeight)

            ' Save without a format argument does not take the format from the file extension; a
            ' new Bitmap saved this way is written as PNG.
            newImage.Save(ThumbnailImagePath)
        Finally
            If myGraphic IsNot Nothing Then myGraphic.Dispose()
            If newImage IsNot Nothing Then newImage.Dispose()
            MyOriginalImage.Dispose()
        End Try

    End Sub

#End Region


End Class
