''' <summary>
''' Provides shared paths to a temporary file in the user's Documents folder, and a record header
''' structure that holds scale, resolution, size, position and transparency values.
''' </summary>
Module Allgemeines
    Public tempfolder As String = FileIO.SpecialDirectories.MyDocuments & "\cydanor_ini"
    ''' <summary>
    ''' Built from tempfolder, so tempfolder must stay declared above it, because module fields
    ''' initialize in textual order.
    ''' </summary>
    Public tempfile As String = tempfolder & "\ubiubi.tmp"

    Structure Pczheader ' Struktur für den Datensatzheader
        Dim druckmasstab As Single
        Dim ansicht As Single
        Dim auflösungx As Integer
        Dim auflösungy As Integer
        Dim realmass As Single
        Dim nully As Single
        Dim breite As Single
        Dim höhe As Single
        Dim startx As Single
        Dim starty As Single
        Dim zuordnung As Integer
        Dim schirm As Integer
        Dim hintergrund As Integer
        Dim transparente_farbe As Integer
        Dim transparent As Single
        Dim halbtransparenz As Single
    End Structure
End Module
