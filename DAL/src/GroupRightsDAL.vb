''' <summary>
''' Data access for the security groups' rights on the program's screens.
''' </summary>
Public Class GroupRightsDAL

    ''' <summary>
    ''' The menu categories of the screens in use (tblSecurityForm.FORM_CATEGORY), as the language
    ''' screen's DAL reads them.
    ''' </summary>
    Public Function GetAllMenuCategories() As DataTable
        Return New LanguageTranslaterDAL().GetAllMenuCategories()
    End Function

End Class
