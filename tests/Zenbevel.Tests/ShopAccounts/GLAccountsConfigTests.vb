Imports DAL
Imports Model

' GL accounts configuration (frmGLAccountsConfig, GLAccountsConfigDAL): a supplier mapped to a GL
' account is listed with it, and nothing is written while the program is not integrated with the GL.
Public Class GLAccountsConfigTests

    Private Function NewSupplier() As Integer
        ' Inserts a supplier with a unique name and code and returns its new id from
        ' SCOPE_IDENTITY in the same batch.
        Return CInt(ShopAccountData.Scalar("INSERT INTO tblDefSuppliers (field_name, field_code, sort_order) VALUES ('" & TestHelpers.Unique("Test supplier ") & "', '" & TestHelpers.Unique("S") & "', 1) SELECT SCOPE_IDENTITY()"))
    End Function

    Private Function NewGLAccount(ByVal strCode As String) As Integer
        ' Adds a detail GL account under main_sub_sub_id 1 with the given code and returns its id;
        ' the code is what the supplier list later shows as GL Code.
        Return CInt(ShopAccountData.Scalar("INSERT INTO tblGlCOAMainSubSubDetail (detail_code, detail_title, main_sub_sub_id) VALUES ('" & strCode & "', 'Test GL account', 1) SELECT SCOPE_IDENTITY()"))
    End Function

    ''' <summary>The supplier grid's changed row as FillModel collects it.</summary>
    Private Function Mapping(ByVal intSupplierID As Integer, ByVal intGLID As Integer) As Supplier
        Dim objSupplier As New Supplier
        Dim objRow As New SuppAcList
        objRow.SuppZenbevelID = intSupplierID
        objRow.SuppGLID = intGLID
        ' Both the row and the Supplier are given an activity log through Logged, with -1 in place
        ' of a shop id.
        ShopAccountData.Logged(objRow.ActivityLog, -1)
        objSupplier.SuppList.Add(objRow)
        ShopAccountData.Logged(objSupplier.ActivityLog, -1)
        Return objSupplier
    End Function

    ''' <summary>Runs with the setting integrated_with_gl as given (the program's own encryption).</summary>
    Private Sub WithGLIntegration(ByVal strValue As String, ByVal objAction As Action)
        ShopAccountData.LoadConfiguration()
        ' The setting is changed in the cached configuration table held in the hash table, not in
        ' the database, and is stored encrypted the way the program reads it.
        Dim dtConfig As DataTable = CType(Utility.Utility.gObjMyAppHashTable(Utility.Utility.EnumHashTableKeyConstants.GetSystemConfigurationList.ToString), DataTable)
        For Each drConfig As DataRow In dtConfig.Rows
            If drConfig("Configuration Name").ToString = "integrated_with_gl" Then drConfig("Configuration Value") = Utility.Utility.SymmetricEncryption.Encrypt(strValue, "f")
        Next
        Try
            objAction()
        Finally
            ' Reloaded in Finally so the real setting returns even when the action's assertion
            ' fails, keeping later tests off the overridden value.
            ShopAccountData.LoadConfiguration()
        End Try
    End Sub

    <Fact>
    Public Sub MappedSupplierIsListedWithItsGLAccountAndCanBeUnmapped()
        Dim intSupplierID As Integer = NewSupplier()
        Dim strCode As String = TestHelpers.Unique("GL")
        Dim intGLID As Integer = NewGLAccount(strCode)
        ' GetDetailofAccCode must find the new account by its code, returning the same id the
        ' mapping then uses.
        Assert.Equal(intGLID, CInt(New GLAccountsConfigDAL().GetDetailofAccCode(strCode).Rows(0)("COA Dtl ID")))

        WithGLIntegration("1", Sub() Assert.True(New GLAccountsConfigDAL().SaveSuppMapping(Mapping(intSupplierID, intGLID))))
        ' The not-null filter lists mapped suppliers only; Select then picks out this supplier's
        ' row.
        Dim drMapped() As DataRow = New GLAccountsConfigDAL().GetListOfSuppliers(" where gl_acc_supplier is not null").Select("supplier_id = " & intSupplierID)
        Assert.Single(drMapped)
        Assert.Equal(strCode, drMapped(0)("GL Code"))

        ' Saving the mapping with GL id 0 clears it, so the supplier then appears under the
        ' is-null filter.
        WithGLIntegration("1", Sub() Assert.True(New GLAccountsConfigDAL().SaveSuppMapping(Mapping(intSupplierID, 0))))
        Assert.Single(New GLAccountsConfigDAL().GetListOfSuppliers(" where gl_acc_supplier is null").Select("supplier_id = " & intSupplierID))
    End Sub

    <Fact>
    Public Sub NothingIsWrittenWithoutGLIntegration()
        Dim intSupplierID As Integer = NewSupplier()
        Dim intGLID As Integer = NewGLAccount(TestHelpers.Unique("GL"))
        ' With integration off SaveSuppMapping still returns True, yet the column stays NULL as
        ' checked below.
        WithGLIntegration("0", Sub() Assert.True(New GLAccountsConfigDAL().SaveSuppMapping(Mapping(intSupplierID, intGLID))))
        Assert.True(IsDBNull(ShopAccountData.Row("SELECT gl_acc_supplier FROM tblDefSuppliers WHERE supplier_id = " & intSupplierID)(0)))
    End Sub

End Class
