Partial Class frmPartialSchema
    Inherits System.Windows.Forms.Form

End Class
