''' <summary>
''' Declares a public class that defines no members or behaviour here.
''' </summary>
Public Class frmProductLoder_Medicine

End Class
