''' <summary>
''' Declares a class named transparente_farbe that has no members at all.
''' </summary>
Public Class transparente_farbe

End Class
