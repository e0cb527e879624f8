''' <summary>
''' Declares the class Abfrage, with no members declared here.
''' </summary>
Public Class Abfrage
End Class
