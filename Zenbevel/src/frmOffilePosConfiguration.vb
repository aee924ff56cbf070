''' <summary>
''' Declares the class but adds no members, fields or behavior here.
''' </summary>
Public Class frmOffilePosConfiguration

End Class
