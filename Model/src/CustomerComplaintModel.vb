''' <summary>
''' Declares an empty class with no fields, properties or behaviour of its own.
''' </summary>
Public Class CustomerComplaintModel

End Class
