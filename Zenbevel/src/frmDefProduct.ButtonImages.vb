' Fulfils this form's IGeneral contract with a SetButtonImages method whose body is empty.
Partial Public Class frmDefProduct
    Inherits System.Windows.Forms.Form
    Implements IGeneral

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub

End Class
