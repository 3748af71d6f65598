''' <summary>
''' Declares an empty class that has no members and does nothing.
''' </summary>
Public Class BSP

End Class
