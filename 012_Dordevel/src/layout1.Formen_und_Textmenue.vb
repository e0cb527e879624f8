' Handles the shape and element menu commands of the layout form, its first-show setup, and saving
' the layout as a binary file. Shape menu items all go through grafikbuttons; the patterned
' variants then open Musterwahl, and the outline variants force a line width of at least 1.
' Element property commands wrap their dialog in scan_aus(False)/scan_aus(True) and then redraw
' the preview. speichere_cydanorlayout writes a header and one record per element into a ".tmp"
' file, then patches the record count at byte 4. Only after that does it copy the result over the
' target file, so an aborted save leaves the target unchanged.
Partial Public Class layout1
    Inherits System.Windows.Forms.Form

    Private Sub GefüllteEllipseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GefüllteEllipseToolStripMenuItem.Click
        grafikbuttons(GefüllteEllipseToolStripMenuItem)
    End Sub

    Private Sub EllipseMitMusterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EllipseMitMusterToolStripMenuItem.Click
        grafikbuttons(EllipseMitMusterToolStripMenuItem)
        Musterwahl.ShowDialog()
    End Sub

    Private Sub GefülltesRechteckToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GefülltesRechteckToolStripMenuItem.Click
        grafikbuttons(GefülltesRechteckToolStripMenuItem)
    End Sub

    Private Sub RechteckMitMusterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RechteckMitMusterToolStripMenuItem.Click
        grafikbuttons(RechteckMitMusterToolStripMenuItem)
        Musterwahl.ShowDialog()
    End Sub
    Private Sub EllipseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EllipseToolStripMenuItem.Click
        grafikbuttons(EllipseToolStripMenuItem)
        ' Val turns empty or non-numeric text into 0, and Math.Max lifts anything below 1 to 1.
        ' For example, "" or "0" becomes "1", "3" stays "3", and "2.5" stays "2.5".
        liniendicke.Text = Math.Max(1, Val(liniendicke.Text)).ToString()
    End Sub
    Private Sub LinieToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinieToolStripMenuItem.Click
        grafikbuttons(LinieToolStripMenuItem)
        liniendicke.Text = Math.Max(1, Val(liniendicke.Text)).ToString()
    End Sub
    Private Sub RechteckToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RechteckToolStripMenuItem.Click
        grafikbuttons(RechteckToolStripMenuItem)
        liniendicke.Text = Math.Max(1, Val(liniendicke.Text)).ToString()
    End Sub
    Private Sub füllfarbe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles füllfarbe.Click
        Dim dr As DialogResult
        Dim pinsel As Brush
        dr = ColorDialog1.ShowDialog()
        If dr = Windows.Forms.DialogResult.OK Then
            Dim c As Color = ColorDialog1.Color
            ' The alpha comes from the transparency box, not from the dialog. A value outside
            ' 0–255 makes Color.FromArgb throw, and empty text gives a fully transparent colour.
            c = Color.FromArgb(Val(ToolStripTransparentbox.Text), c.R, c.G, c.B)
            pinsel = New SolidBrush(c)
            Using g As Graphics = Graphics.FromImage(füllfarbe.Image)
                ' A pen one pixel thicker than the swatch image, drawn along its vertical middle,
                ' covers the whole image. For a 16-pixel-high swatch, a 17-wide line at y = 8
                ' reaches from -0.5 to 16.5.
                Dim p As New Pen(pinsel, füllfarbe.Image.Height + 1)
                g.DrawLine(p, 0, CSng(füllfarbe.Image.Height / 2), füllfarbe.Image.Width, CSng(füllfarbe.Image.Height / 2))
                p.Dispose()
            End Using
            ' The brush, including its alpha, replaces temp_grafikfarbe, which layout1_Shown also
            ' uses to paint the swatch.
            temp_grafikfarbe = pinsel
        End If
    End Sub

    Private Sub layout1_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Dim pinsel As SolidBrush
        ' Repaints the fill swatch from the stored brush in the same way as füllfarbe_Click, so
        ' the swatch matches the current colour when the form first appears.
        pinsel = temp_grafikfarbe
        Using g As Graphics = Graphics.FromImage(füllfarbe.Image)
            Dim p As New Pen(pinsel, füllfarbe.Image.Height + 1)
            g.DrawLine(p, 0, CSng(füllfarbe.Image.Height / 2), füllfarbe.Image.Width, CSng(füllfarbe.Image.Height / 2))
            p.Dispose()
        End Using
        pinsel = temp_fontfarbe
        farbegruppe.BackColor = pinsel.Color

        ' A layout named on the command line is loaded once. The flag is cleared so that a later
        ' Shown event does not load it again.
        If per_kommandozeile Then
            layout_laden(kommandozeile)
            per_kommandozeile = False
        End If
        ' The shortcut button is shown only while the named link file is missing from the user's
        ' desktop folder.
        shortcut.Visible = Not IO.File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.Desktop) + "\Katalogdruck.lnk")
        mache_lastfiles_sichtbar()

        If Vignette.Visible Then
            Vignette.Layoutfenster.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' The edit flag, ti_temp and the transparency value must be set before PerformClick, because
    ''' the textauswahl handler runs synchronously and reads this prepared state. ti_temp is a
    ''' text-info copy of the element currently selected by aktuelles_layoutelement.
    ''' </summary>
    Private Sub TextBearbeitenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBearbeitenToolStripMenuItem.Click
        text_bearbeiten = True
        ti_temp = layout_totextinfo(layout_feld(aktuelles_layoutelement))
        Dim c As Color
        c = layout_feld(aktuelles_layoutelement).farbe.Color
        transparenzgruppe.Value = c.A
        textauswahl.PerformClick()
        If Layout_Texteditor.Visible Then
            Layout_Texteditor.Close()
        End If
        buttons_unter_maus(False)
    End Sub

    ''' <summary>
    ''' Works like the edit command but sets the copy flag instead. It does not touch the
    ''' transparency control or the text editor window.
    ''' </summary>
    Private Sub TextKopierenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextKopierenToolStripMenuItem.Click
        text_kopieren = True
        ti_temp = layout_totextinfo(layout_feld(aktuelles_layoutelement))
        textauswahl.PerformClick()
    End Sub

    Private Sub TextLöschenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextLöschenToolStripMenuItem.Click
        lösche_layout_element()
    End Sub


    ''' <summary>
    ''' The "Text" and "Element" variants of the ordering commands share element_nachoben and
    ''' element_nachunten. Every "back" item maps to element_nachunten.
    ''' </summary>
    Private Sub TextNachObenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextNachObenToolStripMenuItem.Click
        element_nachoben()
    End Sub

    Private Sub TextNachHintenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextNachHintenToolStripMenuItem.Click
        element_nachunten()
    End Sub

    Private Sub ElementNachHintenBringenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ElementNachHintenBringenToolStripMenuItem.Click
        element_nachunten()
    End Sub

    Private Sub ElementNachVorneBringenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ElementNachVorneBringenToolStripMenuItem.Click
        element_nachoben()
    End Sub

    ''' <summary>
    ''' Reads the element's current alpha through a Pen built from its brush and puts it into the
    ''' transparency box, so farbauswahl opens with that alpha. scan_aus brackets the modal dialog,
    ''' and the preview is redrawn afterwards to show any change.
    ''' </summary>
    Private Sub ElementfarbeFestlegenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ElementfarbeFestlegenToolStripMenuItem.Click
        Dim pfarbe As Color
        Using p As New Pen(layout_feld(aktuelles_layoutelement).farbe)
            pfarbe = p.Color
        End Using
        ToolStripTransparentbox.Text = pfarbe.A.ToString
        scan_aus(False)
        farbauswahl.ShowDialog()
        scan_aus(True)
        male_vorschau()
        vorschau.Refresh()
    End Sub

    ''' <summary>
    ''' Uses the same dialog bracket as the colour command: scan_aus(False), the modal dialog,
    ''' scan_aus(True), then male_vorschau and Refresh so the preview reflects the new line pattern.
    ''' </summary>
    Private Sub ElementLinienmusterFestlegenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ElementLinienmusterFestlegenToolStripMenuItem.Click
        scan_aus(False)
        linienmusteranzeige.ShowDialog()
        scan_aus(True)
        male_vorschau()
        vorschau.Refresh()
    End Sub

    Private Sub ElementLiniendickeFestlegenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ElementLiniendickeFestlegenToolStripMenuItem.Click
        scan_aus(False)
        liniendicke_einstellen.ShowDialog()
        scan_aus(True)
        male_vorschau()
        vorschau.Refresh()
    End Sub

    Private Sub speichere_cydanorlayout(ByVal file As String)
        Dim layout_kopf As layout_header, bspeichernerfolgreich As Integer
        Dim anzahl_elemente, i, anzahl_texte, reduzierung2, erweiterung As Integer
        Dim erweiterung_layoutfile, erweiterung_quellbild As String
        Dim brusharttext As String
        Dim font_ist_pinsel As Boolean
        Dim bildreader As IO.BinaryReader
        Dim bild_groessebyte As Integer

        Dim platzhalter As Integer
        Dim platzhalter_array As Byte()
        Dim datei As IO.FileStream

        Dim fibitmap As FreeImage.FIBITMAP
        Dim pc As Integer
        Dim dummyarray() As Byte
        Dim argbwert As Integer

        reduzierung2 = 2500
        'letztes Layout in Menüleiste aufnehmen:
        platzhalter = file.LastIndexOf(".")
        erweiterung = 1
        ' erweiterung starts at 1, so any name without ".PPV" (including one with no dot) is saved
        ' as PCV. For example, "a.ppv" gives 2 and images are stored as JPEG, while "a.txt"
        ' becomes a PCV file with BMP images.
        If platzhalter >= 0 Then
            erweiterung_layoutfile = file.Substring(platzhalter, file.Length - platzhalter).ToUpper
            Select Case erweiterung_layoutfile
                Case ".PCV"
                    erweiterung = 1
                Case ".PPV"
                    erweiterung = 2
            End Select
        End If
        If erweiterung = 1 Then 'erstmal Default PCV
            file = extension_erzwingen(file, "pcv")
        ElseIf erweiterung = 2 Then
            file = extension_erzwingen(file, "ppv")
        Else
            file = extension_erzwingen(file, "pcv")
        End If
        ' The recent-files list gets the name at its front only when it differs from the last
        ' saved layout. This keeps repeated saves of one file from filling the list.
        If file <> letzter_layoutfile Then
            insert_array_element(last_layouts, 0, file)
            mache_lastfiles_sichtbar()
        End If
        letzter_layoutfile = file
        'end last layout

        'Anzahl aktuelle Elemente:
        For anzahl_elemente = 5000 To 0 Step -1
            ' Scans down from index 5000 for the last element whose art string is non-empty, so
            ' layout_feld must allow index 5000. If every entry is empty, the loop ends with
            ' anzahl_elemente at -1.
            If layout_feld(anzahl_elemente).art > "" Then
                Exit For
            End If
        Next

        ' The entry count is the last used index plus one, so empty gaps below it are included. If
        ' the highest used entry is 7, the count is 8. If only entry 0 is used, the Else branch
        ' sets 1; if nothing is used, the count keeps its initial value.
        If anzahl_elemente > 0 Then
            layout_kopf.anzahl_einträge = anzahl_elemente + 1
        Else
            If layout_feld(0).art > "" Then layout_kopf.anzahl_einträge = 1
        End If

        ' Everything is written to a side file first. The target is replaced only by the copy at
        ' the end, so the image-failure exit never damages an existing layout.
        Dim speicherdatei As String = file & ".tmp"
        Dim bildspeicher As New IO.FileStream(speicherdatei, IO.FileMode.Create)
        Dim bildwriter As New IO.BinaryWriter(bildspeicher)

        'Header:
        layout_kopf.kennung = 1155682
        'druckfarbe reinschreiben: darauf achten, daß die transparenz auch
        'ordentlich gesetzt wird !!

        layout_kopf.hintergrundfarbe = druckfarbe
        layout_kopf.printer_orientierung = prini.layout_querformat

        ' The stored print area is the preview image size divided by the window scale. For
        ' example, a 1000-pixel-wide preview at fenstermasstab 2 stores a width of 500.
        layout_kopf.printer_fläche.Width = vorschau.Image.Width / fenstermasstab
        layout_kopf.printer_fläche.Height = vorschau.Image.Height / fenstermasstab

        layout_kopf.printer_rand = druckrand

        layout_kopf.dummy3 = 1
        ' The header fields are written in a fixed order. The second value, the entry count, is
        ' later overwritten by seeking to byte 4, which assumes kennung takes four bytes.
        bildwriter.Write(layout_kopf.kennung)
        bildwriter.Write(layout_kopf.anzahl_einträge) '= anzahl_elemente
        bildwriter.Write(layout_kopf.hintergrundfarbe.ToArgb)
        bildwriter.Write(layout_kopf.printer_orientierung)
        bildwriter.Write(layout_kopf.printer_fläche.Width)
        bildwriter.Write(layout_kopf.printer_fläche.Height)
        bildwriter.Write(layout_kopf.printer_rand.Left)
        bildwriter.Write(layout_kopf.printer_rand.Right)
        bildwriter.Write(layout_kopf.printer_rand.Top)
        bildwriter.Write(layout_kopf.printer_rand.Bottom)
        bildwriter.Write(layout_kopf.geräteauflösungx)
        bildwriter.Write(layout_kopf.geräteauflösungy)
        bildwriter.Write(layout_kopf.dummy3)
        bildwriter.Write(layout_kopf.dummy4)

        anzahl_texte = 0
        ' Each used slot is visited, but only slots whose art matches a Case produce a record and
        ' increase anzahl_texte. That count, not anzahl_einträge, ends up in the header. With 8
        ' slots of which 2 are empty, the file says 6.
        For i = 0 To layout_kopf.anzahl_einträge - 1
            ' Every record starts with its art string. BinaryWriter stores a string as a length
            ' prefix followed by its characters, so a reader can read the kind first and then the
            ' fields that belong to it.
            Select Case layout_feld(i).art
                Case "linie"
                    'linie : 4*4 single (x,y,breite,höhe) : Integer(farbe),
                    'single (x-radius, y-radius)
                    bildwriter.Write(layout_feld(i).art)
                    bildwriter.Write(layout_feld(i).x)
                    bildwriter.Write(layout_feld(i).y)
                    bildwriter.Write(layout_feld(i).breite)
                    bildwriter.Write(layout_feld(i).höhe)
                    ' The colour is taken from a Pen built on the element's brush, giving a single
                    ' ARGB integer for the record.
                    Using p As New Pen(layout_feld(i).farbe)
                        argbwert = p.Color.ToArgb
                        bildwriter.Write(argbwert)
                    End Using
                    ' Line records reuse the font_size and r_x fields for their own two extra
                    ' values.
                    bildwriter.Write(layout_feld(i).font_size)
                    bildwriter.Write(layout_feld(i).r_x)
                    'single, single : 8 Bytes
                    anzahl_texte = anzahl_texte + 1

                Case "bild"
                    'bild : 4 single, integer (länge) : 20 Bytes,
                    'dazu noch die addressierten bilddaten in bmp !
                    With layout_feld(i)
                        ' The image takes a round trip through tempfile. GDI+ writes a BMP,
                        ' FreeImage reloads it, converts anything other than 24 bits per pixel to
                        ' 24 bits, and stores the resolution.
                        If IO.File.Exists(tempfile) Then IO.File.Delete(tempfile)
                        .bild.Save(tempfile, Imaging.ImageFormat.Bmp)
                        fibitmap = FreeImage.FreeImage_Load(FreeImage.FIF.Fif_BMP, tempfile, 0)
                        pc = FreeImage.FreeImage_GetBPP(fibitmap)
                        If pc <> 24 Then
                            Dim fialt As FreeImage.FIBITMAP = fibitmap
                            fibitmap = FreeImage.FreeImage_ConvertTo24Bits(fialt)
                            FreeImage.FreeImage_Unload(fialt)
                        End If
                        ' FreeImage wants dots per metre, so dots per inch are divided by 0.0254.
                        ' For example, 300 dpi becomes about 11811.
                        FreeImage.FreeImage_SetDotsPerMeterX(fibitmap, .horizontale_auflösung / 0.0254)
                        FreeImage.FreeImage_SetDotsPerMeterY(fibitmap, .vertikale_auflösung / 0.0254)
                        ' PCV files embed BMP data. PPV files embed JPEG data saved with flag 75.
                        If erweiterung = 1 Then
                            bspeichernerfolgreich = FreeImage.FreeImage_Save(FreeImage.FIF.Fif_BMP, fibitmap, tempfile, 0)
                        Else
                            bspeichernerfolgreich = FreeImage.FreeImage_Save(FreeImage.FIF.Fif_JPEG, fibitmap, tempfile, 75)
                        End If
                        FreeImage.FreeImage_Unload(fibitmap)

                        ' On success, the whole encoded temp file is read into memory and its byte
                        ' size is written right after the art string. A reader needs that size to
                        ' know how many raw bytes follow the schreibe_bildheader data.
                        If bspeichernerfolgreich Then
                            datei = New IO.FileStream(tempfile, IO.FileMode.Open)
                            bildreader = New IO.BinaryReader(datei)
                            bild_groessebyte = datei.Length
                            ' ReDim takes the upper bound, so size minus one gives exactly
                            ' bild_groessebyte bytes.
                            ReDim dummyarray(bild_groessebyte - 1)
                            bildreader.Read(dummyarray, 0, bild_groessebyte)
                            bildreader.Close()
                            datei.Close()
                            IO.File.Delete(tempfile)

                            bildwriter.Write(.art)
                            bildwriter.Write(bild_groessebyte)
                            bildwriter.Write(.x)
                            bildwriter.Write(.y)
                            bildwriter.Write(.breite)
                            bildwriter.Write(.höhe)
                            bildwriter.Write(.druckmasstab)
                            bildwriter.Write(.realmasstab)
                            bildwriter.Write(.drehwinkel)
                            bildwriter.Write(.horizontale_auflösung)
                            bildwriter.Write(.vertikale_auflösung)
                            bildwriter.Write(.transparenz)
                            bildwriter.Write(.transparente_farbe.ToArgb)
                            schreibe_bildheader(bildwriter, i)
                            ' The byte-array overload writes the raw bytes with no length prefix
                            ' of its own. Their length is the bild_groessebyte written earlier.
                            bildwriter.Write(dummyarray, 0, dummyarray.Length) ': array of byte (length !)
                            anzahl_texte = anzahl_texte + 1
                        Else
                            ' If an image cannot be saved, the whole save is abandoned. The writer
                            ' and the side file are closed and deleted, the temp image is removed,
                            ' and the target file is left as it was.
                            bildwriter.Close()
                            bildspeicher.Close()
                            bildspeicher.Dispose()
                            IO.File.Delete(speicherdatei)
                            IO.File.Delete(tempfile)
                            MsgBox("Eines oder mehrere Bilder des Layouts" + vbCrLf + "konnten nicht gespeichert werden." + vbCrLf + "Das Speichern wurde abgebrochen!")
                            Exit Sub
                        End If
                    End With


                ' All outline, filled and patterned shapes share one record layout up to
                ' font_textrand. After that, the record's length depends on art: plain and filled
                ' kinds add one ARGB value, while patterned kinds add hatch style, foreground and
                ' background colours.
                Case "rechteck", "gefülltes rechteck", "rechteck mit muster", "ellipse", "gefüllte ellipse", "ellipse mit muster", "gefüllter kreis", "kreis mit muster"
                    With layout_feld(i)
                        'rechteck = x,y als single : 8 Bytes (dummy ok), integer (farbe, hintergr., muster)
                        bildwriter.Write(.art)
                        bildwriter.Write(.x)
                        bildwriter.Write(.y)
                        bildwriter.Write(.breite)
                        bildwriter.Write(.höhe)
                        bildwriter.Write(.font_size)
                        bildwriter.Write(.r_x) : bildwriter.Write(.font_textrand)
                        If .art <> "rechteck mit muster" And .art <> "ellipse mit muster" And .art <> "kreis mit muster" Then
                            Using p As New Pen(.farbe)
                                argbwert = p.Color.ToArgb
                                bildwriter.Write(argbwert)
                            End Using
                        Else
                            bildwriter.Write(.pinsel.HatchStyle)
                            bildwriter.Write(.pinsel.ForegroundColor.ToArgb)
                            bildwriter.Write(.pinsel.BackgroundColor.ToArgb)
                        End If
                        anzahl_texte = anzahl_texte + 1
                    End With

                Case "text"
                    'text:
                    'integer (länge) : 4 Bytes,
                    'text: 2 single (x,y):8 Bytes
                    'ab V 5 : integer für drehwinkel mehr
                    With layout_feld(i) ': string als länge + text, farbe als integer, numberanzeige,
                        bildwriter.Write(.art)
                        bildwriter.Write(.x)
                        bildwriter.Write(.y)
                        bildwriter.Write(.drehwinkel)
                        bildwriter.Write(.font_name)
                        bildwriter.Write(.font_size)
                        bildwriter.Write(CInt(.font_style))
                        Using p As New Pen(.farbe)
                            argbwert = p.Color.ToArgb
                            bildwriter.Write(argbwert)
                        End Using
                        ' When the text is outlined, the outline width is packed into the origin
                        ' string after a "|". For example, herkunft "abc" with font_textrand 2 is
                        ' written as "abc|2".
                        If .font_outlined Then
                            brusharttext = .herkunft & "|" & .font_textrand.ToString
                        Else
                            brusharttext = .herkunft
                        End If
                        bildwriter.Write(brusharttext)
                        bildwriter.Write(.font_anzeige)
                        bildwriter.Write(.breite) : bildwriter.Write(.höhe)
                        bildwriter.Write(.r_x) : bildwriter.Write(.r_y)
                        bildwriter.Write(.r_x1) : bildwriter.Write(.r_y1)
                        bildwriter.Write(.textinhalt)
                        ' An empty brush type is filled in on the element itself, so saving
                        ' changes layout_feld. The outlined flag is copied into the descriptor in
                        ' the same way. The default name matches none of the Cases below, so solid
                        ' brushes write only their type name.
                        If .font_brushbezeichner.art = "" Then
                            .font_brushbezeichner.art = "System.Drawing.Solidbrush"
                        End If
                        bildwriter.Write(.font_brushbezeichner.art)
                        .font_brushbezeichner.outlined = .font_outlined
                        Select Case .font_brushbezeichner.art
                            Case "System.Drawing.Drawing2D.HatchBrush"
                                bildwriter.Write(.font_brushbezeichner.unterart_hatch)
                                bildwriter.Write(.font_brushbezeichner.startcolor.ToArgb)
                                bildwriter.Write(.font_brushbezeichner.endcolor.ToArgb)
                                bildwriter.Write(.font_brushbezeichner.outlined)
                            Case "System.Drawing.Drawing2D.LinearGradientBrush"
                                bildwriter.Write(.font_brushbezeichner.unterart)
                                bildwriter.Write(.font_brushbezeichner.startcolor.ToArgb)
                                bildwriter.Write(.font_brushbezeichner.endcolor.ToArgb)
                                bildwriter.Write(.font_brushbezeichner.outlined)
                                bildwriter.Write(.font_brushbezeichner.ausschnitt.X)
                                bildwriter.Write(.font_brushbezeichner.ausschnitt.Y)
                                bildwriter.Write(.font_brushbezeichner.ausschnitt.Width)
                                bildwriter.Write(.font_brushbezeichner.ausschnitt.Height)
                            ' Texture brushes write their rectangle and outline flag, then the
                            ' texture encoded as BMP. An explicit Int32 length comes first,
                            ' because writing the byte array adds no prefix.
                            Case "System.Drawing.TextureBrush"
                                With .font_brushbezeichner
                                    bildwriter.Write(.ausschnitt.X) : bildwriter.Write(.ausschnitt.Y) : bildwriter.Write(.ausschnitt.Width) : bildwriter.Write(.ausschnitt.Height)
                                    bildwriter.Write(.outlined)
                                    Using str As New IO.MemoryStream
                                        .Foto.Save(str, Imaging.ImageFormat.Bmp)
                                        Dim ar() As Byte = str.ToArray
                                        bildwriter.Write(ar.Length)
                                        bildwriter.Write(ar)
                                    End Using
                                End With
                                'outlined, pinsel
                        End Select
                    End With
                    anzahl_texte = anzahl_texte + 1
            End Select
        Next
        ' Seek flushes the writer and moves back to byte 4, where the real record count replaces
        ' the provisional header count. Closing the writer then ends the side file.
        With bildwriter
            .Seek(4, IO.SeekOrigin.Begin)
            .Write(anzahl_texte)
            .Close()
        End With
        With bildspeicher
            .Close()
            .Dispose()
        End With
        ' The finished side file overwrites the target (overwrite True) and is then deleted. Only
        ' at this point is the layout marked as saved and KorrigiertesLayout disabled.
        IO.File.Copy(speicherdatei, file, True)
        IO.File.Delete(speicherdatei)

        layout_gespeichert = True
        KorrigiertesLayout.Enabled = False
    End Sub

End Class
