Module Allgemein
    ' True, wenn das Bild im Dateidialog gewählt wurde; False, wenn Cydanor es übergeben hat.
    Public Von_Aussen As Boolean
End Module
