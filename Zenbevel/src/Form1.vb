''' <summary>
''' Declares a class visible only within its assembly, adding no members, state or behavior here.
''' </summary>
Friend Class Form1

End Class
