' Loads a saved layout file into the form's layout_feld array and redraws the preview from it. The
' file's leading Int32 decides the reader. Values from layoutkennung up to 1155682 use the record
' format, where each entry starts with a type string and carries a different set of fields. Any
' other value sends the stream back to offset 0 and reads the older format: a header, a table of
' section sizes, per-object headers, and then vector, text and image sections that are matched to
' those objects. Both readers pass image bytes through allgemeines.tempfile. Both clear the array
' slots above the last loaded entry, redraw with male_vorschau and, for non-.tmp files, call
' rette_layout.
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Drawing.Text
Imports Dordevel.FreeImage

Partial Public Class layout1
    Inherits System.Windows.Forms.Form

#Region "layout laden"

    ''' <summary>
    ''' Reads datei and fills layout_feld, either replacing the current entries or appending after
    ''' them. It also resizes the preview page when the stored page size differs from the current
    ''' one. Any exception in the outer Try closes the reader and stream, restores the file
    ''' attributes if they were changed, and shows a message with the managed memory total.
    ''' prüfe_länge guards every length read from the file before a byte array is sized from it.
    ''' </summary>
    Friend Sub layout_laden(ByVal datei As String)

        Dim zählvar As Integer
        Dim layout_endzeiger As Integer
        Dim layoutkopf As allgemeines.layout_header
        Dim pczkopf As allgemeines.alter_layoutheader
        Dim zoomx As Single = 1.0F, zoomy As Single = 1.0F
        Dim headerpos As Integer
        Dim zz As Integer
        Dim pczuebergabekopf As allgemeines.pczheader
        Dim lenbild As Integer
        Dim farbe, farbe2 As Color
        Dim eintragen_ok As DialogResult
        Dim pczsize As Integer
        Dim paletteninfos() As Integer
        Dim abschnittsbytes() As Byte
        Dim abschnittsinhalt As Integer
        Dim kopfhex As String
        Dim lef As Integer
        Dim l_p As Integer
        Dim scherm_auflösung As Single
        Dim tmpFIBM As FreeImage.FIBITMAP
        Dim tmpint As Integer
        Dim tempbild, originalbild As Bitmap
        Dim huhu As String
        Dim pinsel As Brush
        ' endungname keeps the extension with its dot only when a dot exists past index 0. For
        ' example, "x.tmp" gives ".tmp". Later tests compare it case-sensitively against ".tmp",
        ' so ".TMP" counts as a normal file.
        Dim endung As Integer = datei.LastIndexOf(".")
        Dim endungname As String = ""
        Dim meinvaseinstellen As FileAttributes
        Dim schreibschutz_aufgehoben As Boolean = False
        Dim layoutfile As FileStream = Nothing
        Dim Layoutin As BinaryReader = Nothing

        Try
            If endung > 0 Then endungname = datei.Substring(endung)

            ' The original attributes are kept in meinvaseinstellen so they can be written back
            ' after reading. schreibschutz_aufgehoben records whether the read-only flag was
            ' actually removed, and the exception handler relies on it.
            meinvaseinstellen = File.GetAttributes(datei)
            If (meinvaseinstellen And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then
                File.SetAttributes(datei, FileAttributes.Normal)
                schreibschutz_aufgehoben = True
            End If
            layoutfile = New FileStream(datei, FileMode.Open, FileAccess.Read)
            Layoutin = New BinaryReader(layoutfile)

            ' The first Int32 chooses the reader. It is compared again further down to decide
            ' which optional fields the record format holds for each entry.
            Dim dateikopf As Integer = Layoutin.ReadInt32
            ' Record format header fields are read in this exact order: entry count, background
            ' ARGB, orientation flag, page width and height, margin left/right/top/bottom, X and Y
            ' resolution, and two extra Int32 values.
            If dateikopf >= layoutkennung And dateikopf <= 1155682 Then
                layoutkopf.anzahl_einträge = Layoutin.ReadInt32
                lef = Layoutin.ReadInt32
                layoutkopf.hintergrundfarbe = Color.FromArgb(lef)
                layoutkopf.printer_orientierung = Layoutin.ReadBoolean
                layoutkopf.printer_fläche.Width = Layoutin.ReadSingle
                layoutkopf.printer_fläche.Height = Layoutin.ReadSingle
                layoutkopf.printer_rand.X = Layoutin.ReadSingle
                ' The file stores margin edges, not sizes, so the width is the right edge minus
                ' the left. For example, 10 then 200 gives X=10 and Width=190. The same applies to
                ' Y and Height.
                layoutkopf.printer_rand.Width = Layoutin.ReadSingle - layoutkopf.printer_rand.X
                layoutkopf.printer_rand.Y = Layoutin.ReadSingle
                layoutkopf.printer_rand.Height = Layoutin.ReadSingle - layoutkopf.printer_rand.Y
                layoutkopf.geräteauflösungx = Layoutin.ReadInt32
                layoutkopf.geräteauflösungy = Layoutin.ReadInt32
                ' dummy3 is reused below: when it is greater than 0, each image entry has an extra
                ' rotation angle field.
                layoutkopf.dummy3 = Layoutin.ReadInt32
                layoutkopf.dummy4 = Layoutin.ReadInt32
                'Wenn keine Architektur vorhanden, dann muss dies ein Ausdruck von diesem Programm an einen "virtueller Drucker" sein
                If layoutkopf.geräteauflösungx = 0 Then layoutkopf.geräteauflösungx = 96
                ' The correction factor set next uses only the X resolutions. For example, a
                ' current X resolution of 120 against a stored 96 gives 1.25.
                If layoutkopf.geräteauflösungy = 0 Then layoutkopf.geräteauflösungy = 96

                ', wenn die auflösungen abweichen, dann dies korrigieren
                allgemeines.auflösungskorrektur = allgemeines.momentane_auflösungx / layoutkopf.geräteauflösungx

                ' Scans down from slot 5000 to the highest slot with a non-empty art. zählvar ends
                ' there, or at -1 when the array is empty. This index is both the "layout present"
                ' test and the append position.
                zählvar = 5000
                While zählvar >= 0
                    If layout_feld(zählvar).art > "" Then Exit While
                    zählvar -= 1
                End While
                ' No is the default answer, so loading without a prompt (empty array, or a .tmp
                ' file) replaces the layout starting at slot 0.
                eintragen_ok = Windows.Forms.DialogResult.No
                If endungname <> ".tmp" Then
                    ' zählvar > 0 alone would miss a layout that holds only slot 0, so slot 0 is
                    ' also checked.
                    If zählvar > 0 Or layout_feld(0).art > "" Then
                        ' An orientation different from the current prini.layout_querformat is
                        ' refused outright; the user can only be told to save and clear first.
                        If layoutkopf.printer_orientierung <> allgemeines.prini.layout_querformat Then
                            eintragen_ok = MsgBox("Es liegt bereits ein layout vor" & vbCrLf &
                                                  "und Sie wollen ein Querformat auf ein Längsformat setzen." & vbCrLf &
                                                  "Bitte speichern Sie zuerst dieses Layout und löschen Sie es," & vbCrLf &
                                                  "bevor Sie das neue laden.", MsgBoxStyle.Information, "Layout vorhanden")

                            ' This early return closes the reader and stream and writes back the
                            ' original attributes before leaving, as the normal exit path does.
                            Layoutin.Close()
                            layoutfile.Close()
                            layoutfile.Dispose()
                            File.SetAttributes(datei, meinvaseinstellen)
                            Return
                        Else
                            ' Yes appends, No replaces, and Cancel leaves layout_feld untouched.
                            ' The page-size and colour updates below still run even on Cancel.
                            eintragen_ok = MsgBox("Es liegt bereits ein layout vor." & vbCrLf &
                                                  "Soll dieses Layout an das andere angehängt werden?" & vbCrLf &
                                                  "Wenn nicht, wird das alte Layout ersetzt.", MsgBoxStyle.YesNoCancel, "Layout vorhanden")
                        End If
                    End If
                End If
                ' On append, the new entries start right after the highest occupied slot, and the
                ' layout is marked unsaved.
                If eintragen_ok = Windows.Forms.DialogResult.Yes Then
                    headerpos = zählvar + 1
                    allgemeines.layout_gespeichert = False
                    ' The menu item is enabled only when a previous layout file name is already
                    ' known.
                    KorrigiertesLayout.Enabled = letzter_layoutfile > ""
                ElseIf eintragen_ok = Windows.Forms.DialogResult.No Then
                    ' On replace, a non-.tmp file becomes the remembered layout file and counts as
                    ' saved. A .tmp load keeps the previous file name and saved flag.
                    headerpos = 0
                    If endungname <> ".tmp" Then
                        allgemeines.letzter_layoutfile = datei
                        allgemeines.layout_gespeichert = True
                        KorrigiertesLayout.Enabled = False
                    End If
                End If

                ' The preview bitmap is held at fenstermasstab scale, so dividing by it gives the
                ' unscaled page size to compare with the stored page. If either dimension differs
                ' after rounding, the page and scaling state are reset to match the file.
                If (CInt(layoutkopf.printer_fläche.Width) <> CInt(vorschau.Image.Width / fenstermasstab)) Or
                    (CInt(layoutkopf.printer_fläche.Height) <> CInt(vorschau.Image.Height / fenstermasstab)) Then
                    druckseite.Width = layoutkopf.printer_fläche.Width
                    druckseite.Height = layoutkopf.printer_fläche.Height
                    BildschirmAnpassenToolStripMenuItem.Checked = False
                    BildschirmAnpassenToolStripMenuItem.Enabled = True
                    OriginalgrößeToolStripMenuItem.Enabled = False
                    prini.layout_geändert = False
                    prini.layout_masstab = 1.0F
                    allgemeines.fenstermasstab = 1.0F
                    prini.layout_querformat = layoutkopf.printer_orientierung
                    PageSetupDialog1.Document.DefaultPageSettings.Landscape = layoutkopf.printer_orientierung
                    PrintDocument1.DefaultPageSettings.Landscape = layoutkopf.printer_orientierung
                    ' A blank bitmap of the stored page size replaces the preview image. The old
                    ' image is disposed first and the temporary one after it is copied, so only
                    ' the copy stays in use.
                    Dim vorschaubild As New Bitmap(CInt(layoutkopf.printer_fläche.Width), CInt(layoutkopf.printer_fläche.Height))
                    vorschau.Image.Dispose()
                    vorschau.Image = New Bitmap(vorschaubild)
                    vorschaubild.Dispose()
                End If

                ' The background colour and margins are applied even if the user cancelled.
                allgemeines.druckfarbe = layoutkopf.hintergrundfarbe
                allgemeines.druckrand = layoutkopf.printer_rand
                If eintragen_ok <> Windows.Forms.DialogResult.Cancel Then
                    ' The last slot to fill is headerpos plus the count minus one. For example,
                    ' appending 4 entries after slots 0..2 gives headerpos 3 and end 6. A negative
                    ' count, or an end beyond slot 5000, aborts through InvalidDataException to
                    ' the outer handler.
                    layout_endzeiger = headerpos + layoutkopf.anzahl_einträge - 1
                    If layoutkopf.anzahl_einträge < 0 OrElse layout_endzeiger > 5000 Then Throw New InvalidDataException()

                    zählvar = headerpos
                    While zählvar <= layout_endzeiger
                        With layout_feld(zählvar)
                            ' Each entry begins with its type string, and the fields that follow
                            ' depend on it. An art matching none of the branches below reads
                            ' nothing more for that entry.
                            .art = Layoutin.ReadString

                            'die jeweilige art laden.
                            'wenn linie
                            If .art = "linie" Then
                                ' Line field order: x, y, width, height, ARGB colour, font_size,
                                ' r_x.
                                .x = Layoutin.ReadSingle
                                .y = Layoutin.ReadSingle
                                .breite = Layoutin.ReadSingle
                                .höhe = Layoutin.ReadSingle
                                tmpint = Layoutin.ReadInt32
                                farbe = Color.FromArgb(tmpint)
                                pinsel = New SolidBrush(farbe)
                                ' A clone of the temporary brush is stored, so disposing pinsel
                                ' right after does not affect the entry's brush.
                                .farbe = pinsel.Clone
                                pinsel.Dispose()
                                .font_size = Layoutin.ReadSingle
                                .r_x = Layoutin.ReadSingle
                                ' herkunft "5001" is the value both readers give to fully loaded
                                ' entries. The older reader relies on it so that filled slots are
                                ' not matched again.
                                .herkunft = "5001"
                            End If

                            'wenn bild
                            If .art = "bild" Then
                                ' For images, the byte length of the embedded picture comes first,
                                ' but the bytes themselves follow only after all descriptive
                                ' fields.
                                lenbild = Layoutin.ReadInt32
                                .x = Layoutin.ReadSingle
                                .y = Layoutin.ReadSingle
                                .breite = Layoutin.ReadSingle
                                .höhe = Layoutin.ReadSingle
                                .druckmasstab = Layoutin.ReadSingle
                                ' realmasstab exists only in files whose leading value is at least
                                ' 1155679; older files get 0.
                                If dateikopf >= 1155679 Then .realmasstab = Layoutin.ReadSingle Else .realmasstab = 0
                                ' The rotation angle is present only when the header's dummy3 is
                                ' positive; otherwise drehwinkel keeps whatever the slot already
                                ' held.
                                If layoutkopf.dummy3 > 0 Then .drehwinkel = Layoutin.ReadSingle
                                .horizontale_auflösung = Layoutin.ReadSingle
                                .vertikale_auflösung = Layoutin.ReadSingle
                                ' A stored resolution of 0 falls back to the current screen
                                ' resolution for that axis.
                                If .vertikale_auflösung = 0 Then .vertikale_auflösung = momentane_auflösungy
                                If .horizontale_auflösung = 0 Then .horizontale_auflösung = momentane_auflösungx
                                .transparenz = Layoutin.ReadBoolean
                                tmpint = Layoutin.ReadInt32
                                .transparente_farbe = Color.FromArgb(tmpint)
                                ' Files at or above 1155680 carry extra per-image header data
                                ' here, which lese_pczheader consumes from the same reader for
                                ' slot zählvar.
                                If dateikopf >= 1155680 Then
                                    lese_pczheader(Layoutin, zählvar)
                                End If
                                .herkunft = "5001"

                                'nun die bytes in ein bild temporär hineinkopieren und anzeigen...

                                'Die soeben für den x-ten eintrag ermittelte Bildlänge in lenbild einlesen und
                                'so viele bytes in das Byte-Array dabyte() schreiben...
                                prüfe_länge(Layoutin, lenbild)
                                ' lenbild has been checked against the remaining stream, so the
                                ' array cannot exceed the file. A length of 0 gives an empty
                                ' array.
                                Dim dabyte(lenbild - 1) As Byte
                                Layoutin.Read(dabyte, 0, lenbild)

                                ' The image bytes go through a temporary file so they can be
                                ' loaded from disk. FileMode.Create overwrites anything left
                                ' there.
                                Using temppczdatei As New FileStream(tempfile, FileMode.Create)
                                    Using sTempDateiSchreiber As New BinaryWriter(temppczdatei)
                                        sTempDateiSchreiber.Write(dabyte, 0, lenbild)
                                    End Using
                                End Using

                                ' For files whose name ends in PPV (any case), the bytes are
                                ' treated as JPEG and re-saved by FreeImage as BMP under the same
                                ' temp path before loading.
                                If datei.Substring(datei.Length - 3, 3).ToUpper = "PPV" Then ' das Bild temporär nach grafiken\cydanor.bmp verschieben...
                                    tmpFIBM = FreeImage_Load(FIF.Fif_JPEG, allgemeines.tempfile, 0)
                                    System.IO.File.Delete(tempfile)
                                    tmpint = FreeImage.FreeImage_Save(FIF.Fif_BMP, tmpFIBM, tempfile, 0)
                                    FreeImage.FreeImage_Unload(tmpFIBM)
                                End If

                                ' GDI+ requires the stream behind Image.FromStream to stay open
                                ' while the image is used. Each picture is therefore redrawn into
                                ' a new Bitmap before this Using closes the file.
                                Using piczfotodatei As New FileStream(tempfile, FileMode.Open, FileAccess.Read, FileShare.Read)
                                    originalbild = Image.FromStream(piczfotodatei)

                                    ' tempbild is a full-size copy that is independent of the
                                    ' stream. smallbild is scaled by druckmasstab as a percentage;
                                    ' for example, 800x600 at 25 gives 200x150.
                                    tempbild = New Bitmap(originalbild.Width, originalbild.Height)
                                    Dim smallbild As New Bitmap(CInt(tempbild.Width * .druckmasstab / 100), CInt(tempbild.Height * .druckmasstab / 100))

                                    Using ggraf As Graphics = Graphics.FromImage(tempbild)
                                        ggraf.DrawImage(originalbild, 0, 0, tempbild.Width, tempbild.Height)
                                        ' The entry keeps clones, so disposing tempbild and
                                        ' smallbild afterwards leaves .bild and .kleines_bild
                                        ' valid.
                                        .bild = tempbild.Clone
                                    End Using
                                    tempbild.Dispose()

                                    Using ggraf As Graphics = Graphics.FromImage(smallbild)
                                        ggraf.DrawImage(originalbild, 0, 0, smallbild.Width, smallbild.Height)
                                        ' Transparency is applied only to the small preview copy;
                                        ' .bild stays opaque.
                                        If .transparenz = True Then smallbild.MakeTransparent(.transparente_farbe)
                                        .kleines_bild = smallbild.Clone
                                        smallbild.Dispose()
                                    End Using
                                    originalbild.Dispose()
                                End Using

                                ' The temp file is removed after each image so the next image or
                                ' texture can reuse the same path.
                                System.IO.File.Delete(tempfile)
                                AlleImLayoutEnthalteneBilderInFensternAnzeigenToolStripMenuItem.Enabled = True
                            End If

                            ' Shapes share one field layout: x, y, width, height, font_size, r_x,
                            ' then an optional font_textrand, then colour data whose form depends
                            ' on whether the shape is patterned.
                            If .art = "rechteck" Or .art = "gefülltes rechteck" Or .art = "rechteck mit muster" Or
                                        .art = "ellipse" Or .art = "gefüllte ellipse" Or .art = "ellipse mit muster" Or
                                    .art = "gefüllter kreis" Or .art = "kreis mit muster" Then
                                .x = Layoutin.ReadSingle
                                .y = Layoutin.ReadSingle
                                .breite = Layoutin.ReadSingle
                                .höhe = Layoutin.ReadSingle
                                .font_size = Layoutin.ReadSingle
                                .r_x = Layoutin.ReadSingle
                                ' font_textrand is read only when the leading value equals
                                ' 1155682, the highest value the header test accepts.
                                If dateikopf >= 1155682 Then .font_textrand = Layoutin.ReadInt32
                                .herkunft = "5001"

                                ' Plain and filled shapes store one ARGB colour as a solid brush
                                ' in .farbe. Patterned shapes instead build .pinsel from a hatch
                                ' style and two colours.
                                If .art <> "rechteck mit muster" And .art <> "ellipse mit muster" And .art <> "kreis mit muster" Then
                                    tmpint = Layoutin.ReadInt32
                                    farbe = Color.FromArgb(tmpint)
                                    pinsel = New SolidBrush(farbe)
                                    .farbe = pinsel.Clone
                                    pinsel.Dispose()
                                Else
                                    ' Pattern order in the file is hatch style, then the
                                    ' foreground colour (farbe2), then the background colour
                                    ' (farbe), matching the HatchBrush constructor's order.
                                    zz = Layoutin.ReadInt32
                                    tmpint = Layoutin.ReadInt32
                                    farbe2 = Color.FromArgb(tmpint)
                                    tmpint = Layoutin.ReadInt32
                                    farbe = Color.FromArgb(tmpint)
                                    .pinsel = New HatchBrush(CType(zz, HatchStyle), farbe2, farbe)
                                End If
                            End If

                            'wenn text
                            If .art = "text" Then
                                ' Text field order: x, y, angle, font name, size, style, colour.
                                ' After that come the optional origin and display size, the
                                ' geometry and the text, and finally an optional brush descriptor.
                                .x = Layoutin.ReadSingle
                                .y = Layoutin.ReadSingle
                                .drehwinkel = Layoutin.ReadSingle
                                .font_name = Layoutin.ReadString
                                .font_size = Layoutin.ReadSingle
                                .font_style = CType(Layoutin.ReadInt32, FontStyle)
                                tmpint = Layoutin.ReadInt32
                                farbe = Color.FromArgb(tmpint)
                                pinsel = New SolidBrush(farbe)
                                .farbe = pinsel.Clone
                                pinsel.Dispose()

                                ' Files at or above 1155678 store herkunft and the display font
                                ' size. An outline width may be appended to herkunft after a "|".
                                If dateikopf >= 1155678 Then
                                    .herkunft = Layoutin.ReadString
                                    .font_anzeige = Layoutin.ReadSingle
                                    ' For example, "abc|3" becomes herkunft "abc", font_outlined
                                    ' True and font_textrand 3. A "|" at index 0 is not split off,
                                    ' because l_p must be above 0.
                                    l_p = .herkunft.LastIndexOf("|")
                                    If l_p > 0 Then
                                        huhu = .herkunft.Substring(l_p + 1)
                                        .herkunft = .herkunft.Substring(0, l_p)
                                        .font_outlined = True
                                        .font_textrand = Val(huhu)
                                    End If
                                Else
                                    ' Older files get a fixed herkunft value, and the display size
                                    ' simply equals the font size.
                                    .herkunft = "Pix mit Unterlängen"
                                    .font_anzeige = .font_size
                                End If

                                ' Width and height are followed by the two corner coordinates
                                ' r_x/r_y and r_x1/r_y1, then the text itself.
                                .breite = Layoutin.ReadSingle
                                .höhe = Layoutin.ReadSingle
                                .r_x = Layoutin.ReadSingle
                                .r_y = Layoutin.ReadSingle
                                .r_x1 = Layoutin.ReadSingle
                                .r_y1 = Layoutin.ReadSingle
                                .textinhalt = Layoutin.ReadString

                                ' From 1155681, a brush type name follows, and it selects which
                                ' extra fields are read. A name matching none of the three cases
                                ' reads nothing further.
                                If dateikopf >= 1155681 Then
                                    .font_brushbezeichner.art = Layoutin.ReadString
                                    ' Hatch and gradient brushes both store a start and end colour
                                    ' plus an outline flag. Their first value differs: a
                                    ' HatchStyle for hatch, a LinearGradientMode for gradient.
                                    Select Case .font_brushbezeichner.art
                                        Case "System.Drawing.Drawing2D.HatchBrush"
                                            .font_brushbezeichner.unterart_hatch = CType(Layoutin.ReadInt32, HatchStyle)
                                            tmpint = Layoutin.ReadInt32
                                            farbe = Color.FromArgb(tmpint)
                                            .font_brushbezeichner.startcolor = farbe
                                            tmpint = Layoutin.ReadInt32
                                            farbe = Color.FromArgb(tmpint)
                                            .font_brushbezeichner.endcolor = farbe
                                            .font_brushbezeichner.outlined = Layoutin.ReadBoolean
                                            .font_outlined = .font_brushbezeichner.outlined
                                        ' Gradient brushes also carry a rectangle (X, Y, Width,
                                        ' Height) after the outline flag.
                                        Case "System.Drawing.Drawing2D.LinearGradientBrush"
                                            .font_brushbezeichner.unterart = CType(Layoutin.ReadInt32, LinearGradientMode)
                                            tmpint = Layoutin.ReadInt32
                                            farbe = Color.FromArgb(tmpint)
                                            .font_brushbezeichner.startcolor = farbe
                                            tmpint = Layoutin.ReadInt32
                                            farbe = Color.FromArgb(tmpint)
                                            .font_brushbezeichner.endcolor = farbe
                                            .font_brushbezeichner.outlined = Layoutin.ReadBoolean
                                            .font_outlined = .font_brushbezeichner.outlined
                                            .font_brushbezeichner.ausschnitt.X = Layoutin.ReadInt32
                                            .font_brushbezeichner.ausschnitt.Y = Layoutin.ReadInt32
                                            .font_brushbezeichner.ausschnitt.Width = Layoutin.ReadInt32
                                            .font_brushbezeichner.ausschnitt.Height = Layoutin.ReadInt32
                                        ' Texture brushes store the rectangle first, then the
                                        ' outline flag, then a length-prefixed image. This image
                                        ' is loaded without the PPV JPEG conversion used for
                                        ' picture entries.
                                        Case "System.Drawing.TextureBrush"
                                            .font_brushbezeichner.ausschnitt.X = Layoutin.ReadInt32
                                            .font_brushbezeichner.ausschnitt.Y = Layoutin.ReadInt32
                                            .font_brushbezeichner.ausschnitt.Width = Layoutin.ReadInt32
                                            .font_brushbezeichner.ausschnitt.Height = Layoutin.ReadInt32
                                            .font_brushbezeichner.outlined = Layoutin.ReadBoolean
                                            .font_outlined = .font_brushbezeichner.outlined
                                            ' The texture image length is checked against the
                                            ' remaining bytes before the buffer is sized, as for
                                            ' picture entries.
                                            lenbild = Layoutin.ReadInt32

                                            prüfe_länge(Layoutin, lenbild)
                                            Dim dabyte(lenbild - 1) As Byte
                                            Layoutin.Read(dabyte, 0, lenbild)

                                            Using temppczdatei As New FileStream(tempfile, FileMode.Create)
                                                Using sTempDateiSchreiber As New BinaryWriter(temppczdatei)
                                                    sTempDateiSchreiber.Write(dabyte, 0, lenbild)
                                                End Using
                                            End Using
                                            ' The texture is redrawn into a new full-size bitmap
                                            ' so the stored Foto no longer depends on the temp
                                            ' file stream.
                                            Using piczfotodatei As New FileStream(tempfile, FileMode.Open, FileAccess.Read, FileShare.Read)
                                                originalbild = Image.FromStream(piczfotodatei)

                                                tempbild = New Bitmap(originalbild.Width, originalbild.Height)

                                                Using ggraf As Graphics = Graphics.FromImage(tempbild)
                                                    ggraf.DrawImage(originalbild, 0, 0, originalbild.Width, originalbild.Height)
                                                End Using
                                                .font_brushbezeichner.Foto = tempbild.Clone
                                                tempbild.Dispose()
                                                originalbild.Dispose()
                                            End Using
                                            ' The temp file is deleted here so it does not linger
                                            ' between entries.
                                            System.IO.File.Delete(tempfile)
                                    End Select
                                End If
                            End If

                        End With

                        'nächsten eintrag lesen...
                        zählvar += 1
                    End While
                    'den aktuellen layoutfeldeintrag bekannt geben.
                    allgemeines.aktuelles_layoutelement = zählvar - 1

                    'hier nun die rest des layoutfeldes mit leeren Feldern auffüllen
                    headerpos = zählvar
                    ' From one past the last loaded entry up to slot 5000, every slot is emptied
                    ' and its bitmap disposed. This removes entries left over from a longer
                    ' earlier layout when replacing.
                    zählvar = headerpos
                    While zählvar <= 5000
                        layout_feld(zählvar).art = ""
                        ' Only .bild is disposed here; kleines_bild and brushes of cleared slots
                        ' are left as they are.
                        If layout_feld(zählvar).bild IsNot Nothing Then layout_feld(zählvar).bild.Dispose()
                        layout_feld(zählvar).bild = Nothing
                        zählvar += 1
                    End While

                    'das ganze Layout minimiert darstellen
                    male_vorschau()
                    ' The preview is repainted after male_vorschau has drawn all entries, and the
                    ' move tool is switched on.
                    vorschau.Refresh()
                    buttons_activate("bewegen")
                    ' Temporary files are not recorded as a new layout state; every other load
                    ' passes layoutstand + 1 to rette_layout.
                    If endungname <> ".tmp" Then rette_layout(allgemeines.layoutstand + 1)
                End If
            Else
                ' Everything in this branch reads the older format. Its inner Catch swallows every
                ' error, so a failure leaves whatever was loaded so far, and the streams are still
                ' closed below.
                MsgBox("Sie laden ein Layout, das mit einer früheren Version von Cydanor erstellt wurde. Leider können hier keine Räder dargestellt werden und einzelne Elemente müssen gegebenenfalls in Lage und Größe korrigiert werden!", MsgBoxStyle.OkOnly, "Vorschau laden")
                Try
                    ' The original-size menu command runs before the preview size is read for the
                    ' zoom factors.
                    OriginalgrößeToolStripMenuItem.PerformClick()
                    ' The older format has no leading marker, so reading restarts at offset 0.
                    Layoutin.BaseStream.Seek(0L, SeekOrigin.Begin)
                    Dim bildmasstab As Single
                    Dim bildnummer As Integer = 0
                    ' Older header order: Int16 object count, Int16 orientation, Int32 byte length
                    ' of the section size table, Int32, 32 bytes of paper name, 4 bytes of colour,
                    ' then four more values.
                    pczkopf.anzahlobj = Layoutin.ReadInt16
                    pczkopf.p_orientation = Layoutin.ReadInt16
                    pczkopf.lenbildinfos = Layoutin.ReadInt32
                    pczkopf.druckerkennung = Layoutin.ReadInt32
                    pczkopf.papierformat = ""
                    Dim manuell_nachoben() As Byte
                    ' Only the first 30 of the 32 bytes form the paper format name; each byte
                    ' becomes one character through Chr.
                    manuell_nachoben = Layoutin.ReadBytes(32)
                    lef = 0
                    While lef <= 29
                        pczkopf.papierformat &= Chr(manuell_nachoben(lef))
                        lef += 1
                    End While

                    manuell_nachoben = Layoutin.ReadBytes(4)
                    ' The fourth byte is overwritten with 255 so the colour is always opaque. The
                    ' hex string is built alpha first, then bytes 2, 1, 0. For example, bytes
                    ' 10,20,30 give "FF1E140A". Replacing spaces with 0 fixes the RSet padding of
                    ' single-digit hex values.
                    manuell_nachoben(3) = 255
                    kopfhex = ""
                    kopfhex = Hex(manuell_nachoben(3)) & RSet(Hex(manuell_nachoben(2)), 2) &
                                            RSet(Hex(manuell_nachoben(1)), 2) & RSet(Hex(manuell_nachoben(0)), 2)
                    kopfhex = kopfhex.Replace(" ", "0")
                    pczkopf.hintergrundfarbe = Convert.ToInt32(kopfhex, 16)
                    farbe = Color.FromArgb(pczkopf.hintergrundfarbe)
                    pczkopf.dummy2 = Layoutin.ReadInt32
                    pczkopf.dummy3 = Layoutin.ReadInt32
                    pczkopf.dummy4 = Layoutin.ReadSingle
                    pczkopf.dummy5 = Layoutin.ReadSingle

                    ' A negative object count signals that a logical resolution pair follows. Its
                    ' absolute value is the real count.
                    If pczkopf.anzahlobj < 0 Then
                        pczkopf.anzahlobj = Math.Abs(pczkopf.anzahlobj)
                        Dim logik As allgemeines.druckerauflösung_alt
                        logik.x = Layoutin.ReadInt32
                        logik.y = Layoutin.ReadInt32
                        ' Zoom is the preview size divided by the stored logical size. For
                        ' example, a preview 800 wide over logik.x 400 gives zoomx 2. Without the
                        ' pair, both zoom factors stay 1.
                        zoomx = CSng(vorschau.Width / logik.x)
                        zoomy = CSng(vorschau.Height / logik.y)
                    End If

                    ' Orientation value 2 means landscape here. The paper size from papiermasse is
                    ' then swapped so width and height match the page.
                    Dim r As Boolean = (pczkopf.p_orientation = 2)
                    Dim paper As Size = papiermasse(pczkopf.papierformat)

                    If r Then
                        Dim tausch As Integer
                        tausch = paper.Height
                        paper.Height = paper.Width
                        paper.Width = tausch
                    End If


                    ' As in the record reader, the page is rebuilt only when the paper size
                    ' differs from the unscaled preview size.
                    If paper.Width <> CInt(vorschau.Image.Width / fenstermasstab) Or
                    paper.Height <> CInt(vorschau.Image.Height / fenstermasstab) Then
                        druckseite.Width = paper.Width
                        druckseite.Height = paper.Height
                        BildschirmAnpassenToolStripMenuItem.Checked = False
                        BildschirmAnpassenToolStripMenuItem.Enabled = True
                        OriginalgrößeToolStripMenuItem.Enabled = False
                        prini.layout_geändert = False
                        prini.layout_masstab = 1.0F
                        allgemeines.fenstermasstab = 1.0F
                        prini.layout_querformat = r
                        PageSetupDialog1.Document.DefaultPageSettings.Landscape = r
                        PrintDocument1.DefaultPageSettings.Landscape = r
                        Dim vorschaubild As New Bitmap(paper.Width, paper.Height)
                        vorschau.Image.Dispose()
                        vorschau.Image = New Bitmap(vorschaubild)
                        vorschaubild.Dispose()
                    End If

                    allgemeines.druckfarbe = farbe
                    ' Objects go to slots 0 to count-1, so a count above 5001 would run past slot
                    ' 5000.
                    If pczkopf.anzahlobj > 5001 Then Throw New InvalidDataException()
                    prüfe_länge(Layoutin, pczkopf.lenbildinfos)
                    ' The table holds one Int32 per 4 bytes. For example, lenbildinfos 12 gives
                    ' entries 0..2. Each entry is a section length: negative for a vector or text
                    ' section, positive for image bytes.
                    ReDim paletteninfos(pczkopf.lenbildinfos / 4 - 1)

                    zählvar = 0
                    While zählvar <= CInt(pczkopf.lenbildinfos / 4 - 1)
                        paletteninfos(zählvar) = Layoutin.ReadInt32
                        zählvar += 1
                    End While

                    ' One header per object, read in file order into slot zählvar - 1.
                    zählvar = 1
                    While zählvar <= pczkopf.anzahlobj
                        pczuebergabekopf.druckmasstab = Layoutin.ReadSingle
                        pczuebergabekopf.ansicht = Layoutin.ReadSingle
                        pczuebergabekopf.auflösungx = Layoutin.ReadInt32
                        pczuebergabekopf.auflösungy = Layoutin.ReadInt32
                        pczuebergabekopf.realmass = Layoutin.ReadSingle
                        pczuebergabekopf.nully = Layoutin.ReadSingle
                        pczuebergabekopf.breite = Layoutin.ReadSingle
                        pczuebergabekopf.höhe = Layoutin.ReadSingle
                        pczuebergabekopf.startx = Layoutin.ReadSingle
                        pczuebergabekopf.starty = Layoutin.ReadSingle
                        pczuebergabekopf.zuordnung = Layoutin.ReadInt32

                        ' A negative druckmasstab signals five extra fields. The scale is then
                        ' converted by the ratio of the current X resolution to the stored schirm
                        ' value. For example, -50 with both at 96 gives 50. Values at or below
                        ' -1e9 become 0.
                        If pczuebergabekopf.druckmasstab < 0 Then
                            pczuebergabekopf.schirm = Layoutin.ReadInt32
                            pczuebergabekopf.hintergrund = Layoutin.ReadInt32
                            pczuebergabekopf.transparente_farbe = Layoutin.ReadInt32
                            pczuebergabekopf.transparent = Layoutin.ReadSingle
                            pczuebergabekopf.halbtransparenz = Layoutin.ReadSingle
                            scherm_auflösung = momentane_auflösungx / pczuebergabekopf.schirm
                            If pczuebergabekopf.druckmasstab > -1000000000.0F Then
                                pczuebergabekopf.druckmasstab = pczuebergabekopf.druckmasstab * -scherm_auflösung
                            Else
                                pczuebergabekopf.druckmasstab = 0
                            End If
                        End If

                        ' Each object header only prepares a slot; art and content are filled in
                        ' later from the sections.
                        With layout_feld(zählvar - 1)

                            ' A positive scale or view value marks an image slot. Its herkunft
                            ' holds the zuordnung number, which later links it to the matching
                            ' image section.
                            If pczuebergabekopf.druckmasstab > 0 Or pczuebergabekopf.ansicht > 0 Then

                                .x = pczuebergabekopf.startx * zoomx
                                .y = pczuebergabekopf.starty * zoomy
                                .breite = pczuebergabekopf.breite
                                .höhe = pczuebergabekopf.höhe
                                .druckmasstab = pczuebergabekopf.druckmasstab
                                .horizontale_auflösung = pczuebergabekopf.auflösungx
                                .vertikale_auflösung = pczuebergabekopf.auflösungy
                                .transparenz = False
                                .transparente_farbe = Color.White
                                .herkunft = pczuebergabekopf.zuordnung.ToString

                            Else    'es könnte zeit oder datum oder Text sein...brauche noch die Zeilen, sonst fehlen t_delta Werte...

                                ' Other slots are vector or text placeholders. Here width and
                                ' height are zoomed too, and herkunft "-1" flags the slot for the
                                ' next negative section.
                                .x = pczuebergabekopf.startx * zoomx
                                .y = pczuebergabekopf.starty * zoomy
                                .breite = pczuebergabekopf.breite * zoomx
                                .höhe = pczuebergabekopf.höhe * zoomy

                                .druckmasstab = Math.Abs(pczuebergabekopf.druckmasstab)
                                .horizontale_auflösung = pczuebergabekopf.auflösungx
                                .vertikale_auflösung = pczuebergabekopf.auflösungy
                                .transparenz = False
                                .transparente_farbe = Color.White
                                .herkunft = "-1"
                                ' The r_ corners span the zoomed rectangle. For example, x 10,
                                ' width 40 gives r_x 10 and r_x1 50.
                                .r_x = .x
                                .r_y = .y
                                .r_x1 = .x + .breite
                                .r_y1 = .y + .höhe
                            End If
                        End With
                        zählvar += 1
                    End While

                    ' draufhin searches slots, and bildnummer counts image sections. The sections
                    ' are processed in table order.
                    Dim draufhin As Integer = -1
                    Dim layoutname As String = ""

                    zählvar = 0
                    While zählvar <= paletteninfos.Length - 1
                        ' Negative entry: pczsize is the section length including its 128-byte
                        ' name block.
                        If paletteninfos(zählvar) < 0 Then
                            pczsize = Math.Abs(paletteninfos(zählvar))
                            'Abschnittsheader lesen........
                            draufhin = -1
                            ' Starting at -1, the loop first tests slot 0 and stops at the first
                            ' slot whose herkunft is "-1", or at slot 5000.
                            Do
                                draufhin += 1
                            Loop Until Val(layout_feld(draufhin).herkunft) = -1 Or draufhin = 5000
                            ' When no flagged slot is found before 5000, this section is not read.
                            If draufhin < 5000 Then
                                With layout_feld(draufhin)
                                    ' The 128-byte name block decides the kind. A name starting
                                    ' with the 48-character Grafikelement marker is a shape, whose
                                    ' type word begins at index 49; any other name is a font name
                                    ' for a text section.
                                    abschnittsbytes = New Byte(127) {}
                                    Layoutin.Read(abschnittsbytes, 0, 128)
                                    layoutname = ""
                                    lef = 0
                                    While lef <= 127
                                        layoutname &= Chr(abschnittsbytes(lef))
                                        lef += 1
                                    End While
                                    'zunächst sehen, ob es sich um einen echten Grafiktext handelt
                                    If layoutname.Substring(0, 48) = "Grafikelement Grafik Grafik Grafik Grafikelement" Then
                                        .font_name = ""
                                        ' The type word is trimmed and lowercased. Only rechteck,
                                        ' linie, ellipse and kreis are read in detail, and kreis
                                        ' is stored as ellipse.
                                        .art = Trim(layoutname.Substring(49)).ToLower
                                        bildmasstab = layout_feld(draufhin).druckmasstab / 100.0F

                                        If .art = "rechteck" Or .art = "linie" Or .art = "ellipse" Or .art = "kreis" Then
                                            If .art = "kreis" Then .art = "ellipse"
                                            .x = Layoutin.ReadSingle
                                            .y = Layoutin.ReadSingle
                                            .x *= zoomx
                                            .y *= zoomy
                                            ' Two Single values are read and discarded, so that
                                            ' the colour and the values after it are read at the
                                            ' right offsets.
                                            abschnittsinhalt = CInt(Layoutin.ReadSingle)
                                            abschnittsinhalt = CInt(Layoutin.ReadSingle)
                                            abschnittsbytes = Layoutin.ReadBytes(4)
                                            abschnittsbytes(3) = 255
                                            ' Unlike text sections, shape colours are assembled as
                                            ' alpha then bytes 0, 1, 2, which swaps red and blue
                                            ' relative to the text order. For example, bytes
                                            ' 10,20,30 give "FF0A141E".
                                            layoutname = Hex(abschnittsbytes(3)) & RSet(Hex(abschnittsbytes(0)), 2) &
                                            RSet(Hex(abschnittsbytes(1)), 2) & RSet(Hex(abschnittsbytes(2)), 2)
                                            layoutname = layoutname.Replace(" ", "0")
                                            abschnittsinhalt = Convert.ToInt32(layoutname, 16)
                                            farbe = Color.FromArgb(abschnittsinhalt)
                                            .farbe = New SolidBrush(farbe)
                                            .font_size = Layoutin.ReadInt32
                                            .r_x = Layoutin.ReadInt32

                                            ' The fixed part is 156 bytes: 128 name, 8 position, 8
                                            ' discarded, 4 colour, 4 size, 4 r_x. Anything beyond
                                            ' that is read and discarded.
                                            If pczsize > 156 Then
                                                prüfe_länge(Layoutin, pczsize - 156)
                                                abschnittsbytes = New Byte(pczsize - 157) {}
                                                Layoutin.Read(abschnittsbytes, 0, pczsize - 156)
                                            End If

                                            .textinhalt = ""
                                            .herkunft = "5001"
                                        Else
                                            ' Other shape words keep only their art; the rest of
                                            ' the section after the name is skipped with Seek.
                                            prüfe_länge(Layoutin, pczsize - 128)
                                            Layoutin.BaseStream.Seek(pczsize - 128, SeekOrigin.Current)
                                            ' Setting herkunft to "5001" removes the "-1" flag, so
                                            ' the next negative section fills the next
                                            ' placeholder.
                                            .herkunft = "5001"
                                        End If
                                    Else    ' handelt es sich um Pixelschrift?
                                        ' Text sections use the name block as the font name and
                                        ' clear any bitmap reference on the slot.
                                        .font_name = Trim(layoutname)
                                        .art = "text"
                                        .bild = Nothing
                                        .x = Layoutin.ReadSingle
                                        .y = Layoutin.ReadSingle
                                        .x *= zoomx
                                        .y *= zoomy
                                        ' The stored size is scaled by zoomx like the position.
                                        abschnittsinhalt = Layoutin.ReadInt32
                                        .font_size = abschnittsinhalt * zoomx
                                        abschnittsbytes = Layoutin.ReadBytes(4)
                                        abschnittsbytes(3) = 255
                                        ' Text colour bytes are assembled alpha, 2, 1, 0, as in
                                        ' the header colour.
                                        layoutname = Hex(abschnittsbytes(3)) & RSet(Hex(abschnittsbytes(2)), 2) &
                                        RSet(Hex(abschnittsbytes(1)), 2) & RSet(Hex(abschnittsbytes(0)), 2)
                                        layoutname = layoutname.Replace(" ", "0")
                                        abschnittsinhalt = Convert.ToInt32(layoutname, 16)
                                        farbe = Color.FromArgb(abschnittsinhalt)
                                        .farbe = New SolidBrush(farbe)
                                        abschnittsinhalt = Layoutin.ReadInt32
                                        .font_style = CType(abschnittsinhalt, FontStyle)
                                        .drehwinkel = Layoutin.ReadInt32
                                        ' The fixed part is 152 bytes: 128 name, 8 position, 4
                                        ' size, 4 colour, 4 style, 4 angle. The remaining
                                        ' pczsize-152 bytes are the text, one character per byte.
                                        prüfe_länge(Layoutin, pczsize - 152)
                                        abschnittsbytes = New Byte(pczsize - 153) {}
                                        Layoutin.Read(abschnittsbytes, 0, pczsize - 152) '151 und 152 sind wohl Länge des Textes..
                                        layoutname = ""
                                        lef = 0
                                        While lef <= pczsize - 153
                                            layoutname &= Chr(abschnittsbytes(lef))
                                            lef += 1
                                        End While
                                        ' The text slot is then marked "5001" so it is not chosen
                                        ' again.
                                        .textinhalt = layoutname
                                        .herkunft = "5001"
                                    End If
                                End With
                            End If

                        Else    '_____________änderung 2____________________
                            'bild temporär in grafiken\cydanor.bmp verschieben...
                            prüfe_länge(Layoutin, paletteninfos(zählvar))
                            ' Positive entry: exactly that many bytes are the image, written to
                            ' the temp file.
                            abschnittsbytes = New Byte(paletteninfos(zählvar) - 1) {}
                            Layoutin.Read(abschnittsbytes, 0, paletteninfos(zählvar))
                            Using temppczdatei As New FileStream(allgemeines.tempfile, FileMode.Create)
                                Using sTempDateiSchreiber As New BinaryWriter(temppczdatei)
                                    sTempDateiSchreiber.Write(abschnittsbytes, 0, paletteninfos(zählvar))
                                End Using
                            End Using


                            ' For PPV files the image is converted from JPEG to BMP at the temp
                            ' path, as in the record reader.
                            If datei.Substring(datei.Length - 3, 3).ToUpper = "PPV" Then ' das Bild temporär nach grafiken\cydanor.bmp verschieben...
                                tmpFIBM = FreeImage_Load(FIF.Fif_JPEG, allgemeines.tempfile, 0)
                                System.IO.File.Delete(tempfile)
                                tmpint = FreeImage.FreeImage_Save(FIF.Fif_BMP, tmpFIBM, tempfile, 0)
                                FreeImage.FreeImage_Unload(tmpFIBM)
                            End If

                            ' Each image section goes to every slot whose zuordnung equals the
                            ' current bildnummer and whose width is positive. The first image
                            ' section matches number 0.
                            draufhin = 0

                            While draufhin <= 5000
                                If Val(layout_feld(draufhin).herkunft) = bildnummer And layout_feld(draufhin).breite > 0 Then
                                    layout_feld(draufhin).art = "bild"
                                    ' Marking the slot "5001" keeps it from matching a later image
                                    ' number.
                                    layout_feld(draufhin).herkunft = "5001"
                                    ' new Bitmap(path) keeps the temp file open until disposed, so
                                    ' the picture is copied into the slot's own bitmap and
                                    ' tempbild is disposed afterwards.
                                    tempbild = New Bitmap(allgemeines.tempfile)
                                    layout_feld(draufhin).bild = New Bitmap(tempbild.Width, tempbild.Height)

                                    Using ggraf As Graphics = Graphics.FromImage(layout_feld(draufhin).bild)
                                        ggraf.DrawImage(tempbild, 0, 0, tempbild.Width, tempbild.Height)
                                    End Using

                                    ' The preview copy is scaled by druckmasstab as a percentage,
                                    ' as for record-format images.
                                    bildmasstab = layout_feld(draufhin).druckmasstab / 100.0F
                                    layout_feld(draufhin).kleines_bild = New Bitmap(CInt(layout_feld(draufhin).bild.Width * bildmasstab), CInt(layout_feld(draufhin).bild.Height * bildmasstab))
                                    Using ggraf As Graphics = Graphics.FromImage(layout_feld(draufhin).kleines_bild)
                                        ggraf.DrawImage(layout_feld(draufhin).bild, 0, 0, layout_feld(draufhin).kleines_bild.Width, layout_feld(draufhin).kleines_bild.Height)
                                    End Using
                                    tempbild.Dispose()
                                End If
                                draufhin += 1
                            End While

                            ' bildnummer advances only on image sections, so the n-th image
                            ' section corresponds to zuordnung n-1.
                            bildnummer += 1
                        End If
                        zählvar += 1
                    End While
                    ' The temp file is removed once after all sections, since later images
                    ' overwrite it in place.
                    If File.Exists(allgemeines.tempfile) Then File.Delete(allgemeines.tempfile)
                    ' The last loaded slot is anzahlobj - 1. Clearing starts at anzahlobj so
                    ' leftover entries from an earlier layout are removed.
                    allgemeines.aktuelles_layoutelement = pczkopf.anzahlobj - 1
                    layout_endzeiger = pczkopf.anzahlobj
                    zählvar = layout_endzeiger
                    ' Only .bild is disposed on cleared slots, as in the record reader.
                    While zählvar <= 5000
                        layout_feld(zählvar).art = ""
                        If layout_feld(zählvar).bild IsNot Nothing Then layout_feld(zählvar).bild.Dispose()
                        layout_feld(zählvar).bild = Nothing
                        zählvar += 1
                    End While
                    male_vorschau()
                    vorschau.Refresh()
                    buttons_activate("bewegen")
                    ' For non-.tmp files the older layout becomes the remembered file, the
                    ' corrected-layout item is enabled, and a new layout state is saved.
                    If endungname <> ".tmp" Then
                        allgemeines.letzter_layoutfile = datei
                        KorrigiertesLayout.Enabled = True
                        rette_layout(allgemeines.layoutstand + 1)
                    End If
                Catch
                End Try
            End If

            ' Shared exit for both readers, and also for the Cancel answer: close the reader and
            ' stream, then write back the original attributes.
            Layoutin.Close()
            layoutfile.Close()
            layoutfile.Dispose()

            'wieder zurücksetzen.........
            File.SetAttributes(datei, meinvaseinstellen)
        Catch ex As Exception
            ' The streams may not exist yet when the failure happens early, so each is checked
            ' before closing.
            If Layoutin IsNot Nothing Then Layoutin.Close()
            If layoutfile IsNot Nothing Then layoutfile.Dispose()
            If schreibschutz_aufgehoben Then File.SetAttributes(datei, meinvaseinstellen)
            Dim wo As Long
            ' GetTotalMemory(True) forces a collection before reporting the managed heap size
            ' shown in the message.
            wo = GC.GetTotalMemory(True)
            VB.MsgBox("Der Arbeitsspeicher wird knapp, noch " & wo.ToString & " Bytes")
        End Try

    End Sub

    ''' <summary>
    ''' Throws InvalidDataException when a length read from the file is negative or larger than the
    ''' bytes left after the current position. The Long parameter keeps the comparison from
    ''' overflowing.
    ''' </summary>
    Private Shared Sub prüfe_länge(ByVal leser As BinaryReader, ByVal anzahl As Long)
        ' For example, with a stream of 1000 bytes at position 900, anzahl 100 passes and anzahl
        ' 150 throws.
        If anzahl < 0 OrElse anzahl > leser.BaseStream.Length - leser.BaseStream.Position Then
            Throw New InvalidDataException()
        End If
    End Sub
#End Region
End Class
