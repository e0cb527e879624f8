''' <summary>
''' Holds project-wide shared text settings (font, size, captions, alignment flags, colour, style)
''' without any initialisation logic.
''' </summary>
Module Allgemeines
    Public Selfont, VdsCaption, NdsCaption As String
    Public FontSize, FontWidth, Schrstart As Integer
    Public AlignLeft, AlignRight, AlignCenter, AlignTop, AlignBottom As Boolean
    Public schrfarb As Color
    Public TextStyle As FontStyle
End Module
