''' <summary>
''' Shop IDs with a fixed meaning. A user or record with no shop (shop 0) belongs to the head
''' office, as the main window and the shop messages treat shop 0.
''' </summary>
Public Enum EnumCommonShopID
    HeadOffice = 0
End Enum
