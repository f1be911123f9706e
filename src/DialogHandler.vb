''' <summary>
''' Declares a class that has no members and adds no behaviour.
''' </summary>
Public Class DialogHandler
End Class
