''' <summary>
''' Keys of the language messages (tblLanguageBasedControls, control type UIMessage) that the
''' quick add-customer dialog looks up by name through GetMessageString(EnumMessages.X.ToString).
''' </summary>
Public Enum EnumMessages
    gstrMsgCodeRequired
    gstrMsgNameRequired
    gstrMsgComboSelectionRequired
    gstrMsgWrongInput
    gstrMsgDuplicateName
    gstrMsgDuplicateCode
    gMsgCustomerGroupValidation
    gMsgFrmDtMustLesThnToDt
    gMsgDOBCntGrtThnCDt
    gMsgAnniversaryValidation
    gMsgCustJoinDtSmallThnShopClDt
    gMsgNewCustomerAdded
End Enum

''' <summary>
''' Keys of the operation bar image list (gobjMyImageListForOperationBar) read by name.
''' </summary>
Public Enum EnumIcons
    Zenbevel2
End Enum

''' <summary>
''' Yes/No flags stored as numbers, as tblMemberInfo.fee_exemption (0 = no, as the customer
''' screen and loader write it).
''' </summary>
Public Enum EnumYesNoOptions
    No = 0
    Yes = 1
End Enum
