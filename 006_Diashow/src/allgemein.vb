' Keeps program-wide state shared with the forms and saves it. pause holds the display interval in
' milliseconds; the speed dialog reads and updates it, and abschluss writes it to an XML file
' under tempfolder along with the diashow form's window placement. tempfolder must already exist
' when abschluss runs, because the writer creates its file there.
Imports System.IO.Directory
Imports System.IO.File
Imports System.Runtime.InteropServices
Module allgemein
    ''' <summary>
    ''' In milliseconds. The speed dialog shows this value divided by 1000 in its text box and
    ''' multiplied by 2/1000 on its track bar, so 2000 appears as 2 and 4.
    ''' </summary>
    Public pause As Int32 = 2000
    Public tempfolder As String = My.Computer.FileSystem.SpecialDirectories.MyDocuments + "\cydanor_ini"
    Public actualpcz As pczheader
    '#######Header einer PIC Datei###########
    <StructLayout(LayoutKind.Sequential)> _
Public Structure pczheader
        ''' <summary>
        ''' Sequential layout keeps these sixteen four-byte members in declaration order, 64 bytes
        ''' in all, with no padding between them.
        ''' </summary>
        Dim druckmasstab As Single
        Dim ansicht As Single
        Dim auflösungx As Int32
        Dim auflösungy As Int32
        Dim nullx As Single
        Dim nully As Single
        Dim breite As Single
        Dim höhe As Single
        Dim startx As Single
        Dim starty As Single

        Dim zuordnung As Int32
        Dim schirm As Int32
        Dim hintergrund As Int32
        Dim dummy2 As Int32
        Dim dummy3 As Single
        Dim dummy4 As Single
    End Structure
    Public Sub abschluss()
        Dim fileWriter As System.Xml.XmlTextWriter
        Dim MyASCIIEncoding As New System.Text.UnicodeEncoding()
        fileWriter = New System.Xml.XmlTextWriter(tempfolder + "\diashow_inf.xml", MyASCIIEncoding)
        With fileWriter
            .Formatting = System.Xml.Formatting.Indented
            .Indentation = 4
            .WriteStartDocument()
            .WriteStartElement("initiierung")
            .WriteStartElement("Fenstermasse")
            ' A maximized window stores only its state; left, top, width and height are written
            ' only for a normal window.
            If diashow.WindowState = System.Windows.Forms.FormWindowState.Maximized Then
                .WriteAttributeString("Fensterstatus", "Maximized")
            Else
                .WriteAttributeString("Fensterstatus", "Normal")
                .WriteAttributeString("left", diashow.Left.ToString)
                .WriteAttributeString("top", diashow.Top.ToString)
                .WriteAttributeString("width", diashow.Width.ToString)
                .WriteAttributeString("height", diashow.Height.ToString)
            End If
            .WriteEndElement()
            .WriteStartElement("diashow")
            .WriteAttributeString("zeit", pause.ToString)
            .WriteEndElement()
            .WriteEndElement()
            .WriteEndDocument()
            ' Close flushes the output and releases the file; without it the XML may be left
            ' incomplete on disk.
            .Close()
        End With
    End Sub
End Module
