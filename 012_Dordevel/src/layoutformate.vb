''' <summary>
''' Declares a class named layoutformate that has no members at all.
''' </summary>
Public Class layoutformate

End Class
