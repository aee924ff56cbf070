''' <summary>
''' The lists frmProductCombosHelp picks from, numbered as its ProdCombo property reads them
''' (0 category, 1 sub category, 2 product group, 3/4/8/6/7 product variables 1/2/3/4/5,
''' 5 calendar season, 9 suppliers).
''' </summary>
Public Enum PC
    Category = 0
    SubCategory = 1
    ProductGroup = 2
    ProductVariable1 = 3
    ProductVariable2 = 4
    CalendarSeason = 5
    ProductVariable4 = 6
    ProductVariable5 = 7
    ProductVariable3 = 8
    Supplier = 9
End Enum
