Partial Class frmCustomerInfo
    Inherits System.Windows.Forms.Form

End Class
