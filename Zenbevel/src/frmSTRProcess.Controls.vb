#Region "Form Controls"

Partial Public Class frmSTRProcess
    Inherits System.Windows.Forms.Form

End Class

#End Region
