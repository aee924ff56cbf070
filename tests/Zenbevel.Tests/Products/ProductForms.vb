Imports System.Reflection
Imports System.Windows.Forms
Imports DAL

' What the product screen tests share: the signed-in administrator with the lists the sign-in loads, the
' screens' controls (Friend to the program) and the messages a screen shows, answered and kept.
Friend NotInheritable Class ProductForms

    ''' <summary>The texts of the message boxes shown since SignIn (noted and answered Yes by MessageBoxes).</summary>
    Friend Shared ReadOnly Property Messages As List(Of String)
        Get
            Return MessageBoxes.Seen
        End Get
    End Property

    Friend Shared Sub SignIn()
        ProductData.LoadConfiguration()
        Zenbevel.ModUtlGlobalFunctions.SetVariablesBeforeLogin()
        Zenbevel.ModUtlGlobalFunctions.gObjUserInfo = New SecurityUserDAL().FindValidUser("admin", "admin")
        Zenbevel.ModUtlGlobalFunctions.AddUserFormListToHashTable()
        For Each strList As String In New String() {"AddLineItemListToHashTable", "AddCategoryListToHashTable", "AddProductListToHashTable", "AddSKUListToHashTable", "AddTemplateListToHashTable"}
            GetType(Zenbevel.ModUtlGlobalFunctions).GetMethod(strList).Invoke(Nothing, Nothing)
        Next
        Utility.ModUtlVariables.gblnShowSaveConfirmationMessages = False
        MessageBoxes.Start()
    End Sub

    ''' <summary>SignIn, then the rest of the sign-in: the variables set after login and every list it loads.</summary>
    Friend Shared Sub SignInWithLists()
        SignIn()
        Zenbevel.ModUtlGlobalFunctions.SetVariablesAfterLogin()
        Zenbevel.ModUtlGlobalFunctions.SetActiveLanguage(Utility.Utility.EnumLanguagConstants.ENGL_US)
        Zenbevel.ModUtlGlobalFunctions.FillApplicationHashTable()
        MessageBoxes.Start()
    End Sub

    ''' <summary>
    ''' The product definition screen opened on a line item: the screen opens (under Mono its code box
    ''' is validated then), then the line item is picked and its list's selection opens the first
    ''' product (mPKId), without which the price tab won't open.
    ''' </summary>
    Friend Shared Sub OpenLineItem(ByVal frm As Zenbevel.frmDefProduct, ByVal objLineItem As Model.LineItem)
        frm.Show()
        Application.DoEvents()
        TestHelpers.Ctl(Of ComboBox)(frm, "ddlLineItem").SelectedValue = objLineItem.LineItemID
        Application.DoEvents()
    End Sub

    ''' <summary>A key pressed on a control (its OnKeyDown, as the keyboard raises it).</summary>
    Friend Shared Sub SendKeyDown(ByVal ctl As Control, ByVal key As Keys)
        Dim mi As Reflection.MethodInfo = GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        mi.Invoke(ctl, New Object() {New KeyEventArgs(key)})
    End Sub

End Class
