' Supplies the form's IGeneral button-image hook, whose empty body leaves every button image
' unchanged.
Imports DAL.DALSTR
Imports Janus.Windows.GridEX

Partial Public Class frmSTRProcess
    Inherits System.Windows.Forms.Form
    Implements IGeneral, IReportsInterface

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages
    End Sub

End Class
