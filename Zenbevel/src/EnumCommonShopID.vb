''' <summary>
''' Shop IDs with a fixed meaning. The head office is shop -1: the screens log their head office
''' activity under shop -1 and the shop messages address the head office as -1.
''' </summary>
Public Enum EnumCommonShopID
    HeadOffice = -1
End Enum
