' Renders the layout editor's preview by clearing the preview bitmap to the page colour, then
' drawing every used entry of the shared layout_feld array in index order, so later entries paint
' over earlier ones. Coordinates stored in print pixels are turned into preview pixels by
' multiplying with fenstermasstab. The selected entry gets a dotted HotPink outline and editing
' controls are switched on while fields exist. Text still being typed, the optional grid and the
' printable-margin frame are drawn last, over everything. The caller must have placed a bitmap in
' vorschau.Image first, since all drawing goes into that image.
Partial Public Class layout1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Redraws the whole preview from scratch on each call; nothing from an earlier drawing
    ''' survives the Clear below.
    ''' </summary>
    Private Sub male_vorschau()
        Dim element As Integer = 0
        ' Each assignment of a scaled value to these Integers rounds to the nearest whole pixel,
        ' so sizes can differ by one pixel from the exact product.
        Dim x, y, b, h As Integer    'alle in der vorschau angezeigten koordinaten werden nicht in float berechnet!
        Dim dd, rahmen As Rectangle
        ' The Graphics is bound to vorschau.Image, so the result only shows once the control
        ' repaints that image.
        Using vorschau_grafik As Graphics = Graphics.FromImage(vorschau.Image)

        With vorschau_grafik

            .Clear(druckfarbe)         'hintergrundfarbe wird gelöscht

            ' The loop bound is fixed at 5000, so layout_feld must hold at least 5001 entries;
            ' unused slots are skipped by the empty-art test below.
            For element = 0 To 5000                        'alle existierenden layout_felder aufzählen, und die vorschau malen
                If layout_feld(element).art > "" Then
                    Select Case layout_feld(element).art
                        Case "bild"                     'rechteck aufziehen
                            ' A cached small image, when present, sets the drawn size from its own
                            ' pixel size times fenstermasstab instead of from breite and
                            ' druckmasstab.
                            If Not layout_feld(element).kleines_bild Is Nothing Then
                                x = layout_feld(element).x * fenstermasstab
                                y = layout_feld(element).y * fenstermasstab
                                b = layout_feld(element).kleines_bild.Width * fenstermasstab
                                h = layout_feld(element).kleines_bild.Height * fenstermasstab        'fenstermasstab =Displayauflösung/Druckerauflösung
                                If layout_feld(element).drehwinkel = 0 Then
                                    If layout_feld(element).transparenz Then
                                        'den layoutinhalt heraustransparentieren
                                        Dim transparent_bild As Bitmap = New Bitmap(layout_feld(element).kleines_bild.Width, layout_feld(element).kleines_bild.Height)
                                        Using grafik_neu As Graphics = Graphics.FromImage(transparent_bild)
                                            grafik_neu.DrawImage(layout_feld(element).kleines_bild, 0, 0)
                                        End Using
                                        'transparente farbe setzen
                                        If Not layout_feld(element).transparente_farbe = Color.Empty Then
                                            ' When no transparent colour is set, white is keyed
                                            ' out instead.
                                            transparent_bild.MakeTransparent(layout_feld(element).transparente_farbe)
                                        Else
                                            transparent_bild.MakeTransparent(Color.White)
                                        End If
                                        ' The copy is scaled into the box x, y, b, h and disposed
                                        ' right after, so a new copy is made on every redraw.
                                        vorschau_grafik.DrawImage(transparent_bild, x, y, b, h)
                                        transparent_bild.Dispose()
                                    Else
                                        vorschau_grafik.DrawImage(layout_feld(element).kleines_bild, x, y, b, h)
                                    End If
                                    ' The 5 by 5 drag handle sits inside the bottom-right corner;
                                    ' with x = 10 and b = 100 it starts at X = 105.
                                    dd.X = x + b - 5        ' zieh ecke markieren
                                    dd.Y = y + h - 5
                                    dd.Width = 5
                                    dd.Height = 5
                                    vorschau_grafik.DrawRectangle(Pens.DarkKhaki, dd)
                                Else    'bild ist gedreht
                                    ' drehbild_layout is scratch storage: filled here, keyed for
                                    ' transparency, drawn and disposed at the end of this branch.
                                    drehbild_layout = bild_drehen_layout(layout_feld(element).kleines_bild, layout_feld(element).drehwinkel, layout_feld(element).transparente_farbe)
                                    If Not layout_feld(element).transparente_farbe = Color.Empty Then
                                        drehbild_layout.MakeTransparent(layout_feld(element).transparente_farbe)
                                    Else
                                        drehbild_layout.MakeTransparent(Color.White)
                                    End If
                                    ' Centres the rotated bitmap, which is larger than the
                                    ' unrotated box, over that box; with b = 100 and a scaled
                                    ' rotated width of 140, dx = x - 20.
                                    Dim dx As Integer = x - (drehbild_layout.Width * fenstermasstab - b) / 2
                                    Dim dy As Integer = y - (drehbild_layout.Height * fenstermasstab - h) / 2
                                    vorschau_grafik.DrawImage(drehbild_layout, dx, dy, drehbild_layout.Width * fenstermasstab, drehbild_layout.Height * fenstermasstab)
                                    dd.X = x + b - 5        ' zieh ecke markieren
                                    dd.Y = y + h - 5
                                    dd.Width = 5
                                    dd.Height = 5
                                    vorschau_grafik.DrawRectangle(Pens.DarkKhaki, dd)
                                    ' Disposing here means drehbild_layout must be rebuilt before
                                    ' any other use.
                                    drehbild_layout.Dispose()
                                End If
                            Else        'wenn es noch kein kleines bild dafür gibt: veränderungen zwischenspeichern
                                ' Without a cached image, the size comes from the field's breite
                                ' and höhe scaled by druckmasstab as a percentage, then by
                                ' fenstermasstab.
                                x = layout_feld(element).x * fenstermasstab
                                y = layout_feld(element).y * fenstermasstab
                                ' Example: breite 400, druckmasstab 50 and fenstermasstab 0.25
                                ' give b = 400 * 50 / 100 * 0.25 = 50.
                                b = layout_feld(element).breite * layout_feld(element).druckmasstab / 100 * fenstermasstab
                                h = layout_feld(element).höhe * layout_feld(element).druckmasstab / 100 * fenstermasstab
                                If layout_feld(element).drehwinkel = 0 Then
                                    ' The full image bild is scaled down on every redraw in this
                                    ' branch, as nothing is cached when the image is not rotated.
                                    vorschau_grafik.DrawImage(layout_feld(element).bild, x, y, b, h)
                                    dd.X = x + b - 5        ' zieh ecke markieren
                                    dd.Y = y + h - 5
                                    dd.Width = 5
                                    dd.Height = 5
                                    vorschau_grafik.DrawRectangle(Pens.DarkKhaki, dd)
                                Else    'bild ist gedreht
                                    ' Builds kleines_bild at print size (b / fenstermasstab, e.g.
                                    ' 50 / 0.25 = 200) and stores it in the field, so later
                                    ' redraws take the cached branch above.
                                    layout_feld(element).kleines_bild = New Bitmap(CInt(b / fenstermasstab), CInt(h / fenstermasstab))
                                    Using grafik_neu As Graphics = Graphics.FromImage(layout_feld(element).kleines_bild)
                                        grafik_neu.DrawImage(layout_feld(element).bild, 0, 0, CInt(b / fenstermasstab), CInt(h / fenstermasstab))
                                    End Using
                                    drehbild_layout = bild_drehen_layout(layout_feld(element).kleines_bild, layout_feld(element).drehwinkel, layout_feld(element).transparente_farbe)
                                    ' Unlike the cached rotated case, colour keying happens here
                                    ' only when transparenz is set.
                                    If layout_feld(element).transparenz Then       'heraustransparentieren, was transparent war
                                        drehbild_layout.MakeTransparent(layout_feld(element).transparente_farbe)
                                    End If
                                    Dim dx As Integer = x - (drehbild_layout.Width * fenstermasstab - b) / 2
                                    Dim dy As Integer = y - (drehbild_layout.Height * fenstermasstab - h) / 2
                                    vorschau_grafik.DrawImage(drehbild_layout, dx, dy, drehbild_layout.Width * fenstermasstab, drehbild_layout.Height * fenstermasstab)
                                    dd.X = x + b - 5        ' zieh ecke markieren
                                    dd.Y = y + h - 5
                                    dd.Width = 5
                                    dd.Height = 5
                                    vorschau_grafik.DrawRectangle(Pens.DarkKhaki, dd)
                                    drehbild_layout.Dispose()
                                End If
                            End If
                            ' Zooming is enabled as soon as an image entry has been drawn.
                            prozentzoom.Enabled = True
                        Case "text"                    'jetzt ist ein text auszudrucken
                            If Not layout_feld(element).art = "System.Drawing.Solidbrush" And Not layout_feld(element).art = "" Then      'wenn das rechteck noch keine grösse hat, ist der brushbezeichner selbstverständlich nicht bekannt
                                ' The brush descriptor gets a clip rectangle at r_x, r_y with the
                                ' field's width and height in preview pixels, before the text is
                                ' drawn.
                                layout_feld(element).font_brushbezeichner.ausschnitt = New Rectangle(layout_feld(element).r_x, layout_feld(element).r_y, layout_feld(element).breite * fenstermasstab, layout_feld(element).höhe * fenstermasstab)
                            End If
                            ' The textinfo is built from the field, then outlined and textrand are
                            ' copied from the brush descriptor back into the field.
                            Dim ti1 As textinfo = layout_totextinfo(layout_feld(element))
                            layout_feld(element).font_outlined = layout_feld(element).font_brushbezeichner.outlined
                            layout_feld(element).font_textrand = layout_feld(element).font_brushbezeichner.textrand
                            ' Text drawing goes straight into vorschau.Image through
                            ' schreibe_vorschautext, outside the Graphics object opened above.
                            schreibe_vorschautext(ti1, vorschau.Image, fenstermasstab, 2)
                        ' For lines, breite and höhe hold the end point, not a size, since they
                        ' are passed to DrawLine as the second coordinate pair.
                        Case "linie"
                            x = layout_feld(element).x * fenstermasstab
                            y = layout_feld(element).y * fenstermasstab
                            b = layout_feld(element).breite * fenstermasstab
                            h = layout_feld(element).höhe * fenstermasstab
                            ' font_size serves as the pen width, and r_x as the dash style in the
                            ' next line, for all outlined shapes below.
                            Dim stift As New Pen(layout_feld(element).farbe, layout_feld(element).font_size)
                            stift.DashStyle = layout_feld(element).r_x
                            vorschau_grafik.DrawLine(stift, x, y, b, h)
                            stift.Dispose()
                        Case "rechteck"                    'rechteck aufziehen
                            x = layout_feld(element).x * fenstermasstab
                            y = layout_feld(element).y * fenstermasstab
                            b = layout_feld(element).breite * fenstermasstab
                            h = layout_feld(element).höhe * fenstermasstab
                            Dim stift As New Pen(layout_feld(element).farbe, layout_feld(element).font_size)
                            stift.DashStyle = layout_feld(element).r_x
                            vorschau_grafik.DrawRectangle(stift, x, y, b, h)
                            stift.Dispose()
                        Case "gefülltes rechteck"                    'rechteck aufziehen
                            x = layout_feld(element).x * fenstermasstab
                            y = layout_feld(element).y * fenstermasstab
                            b = layout_feld(element).breite * fenstermasstab
                            h = layout_feld(element).höhe * fenstermasstab
                            ' Filled shapes paint with farbe; an outline follows only when
                            ' font_size, used as line width, is above zero, coloured by
                            ' font_textrand read as an ARGB value.
                            vorschau_grafik.FillRectangle(layout_feld(element).farbe, x, y, b, h)
                            If layout_feld(element).font_size > 0 Then                     'linienbreite
                                Dim p As New Pen(Color.FromArgb(layout_feld(element).font_textrand), layout_feld(element).font_size)
                                p.DashStyle = layout_feld(element).r_x    'linienstyle
                                vorschau_grafik.DrawRectangle(p, x, y, b, h)
                                p.Dispose()
                            End If
                        Case "rechteck mit muster"                    'rechteck aufziehen
                            x = layout_feld(element).x * fenstermasstab
                            y = layout_feld(element).y * fenstermasstab
                            b = layout_feld(element).breite * fenstermasstab
                            h = layout_feld(element).höhe * fenstermasstab
                            ' Pattern shapes fill with the field's pinsel brush instead of farbe;
                            ' the outline rule is the same as for plain filled shapes.
                            vorschau_grafik.FillRectangle(layout_feld(element).pinsel, x, y, b, h)
                            If layout_feld(element).font_size > 0 Then                     'linienbreite
                                Dim p As New Pen(Color.FromArgb(layout_feld(element).font_textrand), layout_feld(element).font_size)
                                p.DashStyle = layout_feld(element).r_x    'linienstyle
                                vorschau_grafik.DrawRectangle(p, x, y, b, h)
                                p.Dispose()
                            End If
                        Case "ellipse"                    'ellipse aufziehen
                            x = layout_feld(element).x * fenstermasstab
                            y = layout_feld(element).y * fenstermasstab
                            b = layout_feld(element).breite * fenstermasstab
                            h = layout_feld(element).höhe * fenstermasstab
                            Dim p As New Pen(layout_feld(element).farbe, layout_feld(element).font_size)
                            p.DashStyle = layout_feld(element).r_x
                            vorschau_grafik.DrawEllipse(p, x, y, b, h)
                            p.Dispose()
                        ' Circles are drawn exactly like ellipses; their equal width and height
                        ' come from the stored breite and höhe alone.
                        Case "gefüllte ellipse", "gefüllter kreis"                    'ellipse aufziehen
                            x = layout_feld(element).x * fenstermasstab
                            y = layout_feld(element).y * fenstermasstab
                            b = layout_feld(element).breite * fenstermasstab
                            h = layout_feld(element).höhe * fenstermasstab
                            vorschau_grafik.FillEllipse(layout_feld(element).farbe, x, y, b, h)
                            If layout_feld(element).font_size > 0 Then                     'linienbreite
                                Dim p As New Pen(Color.FromArgb(layout_feld(element).font_textrand), layout_feld(element).font_size)
                                p.DashStyle = layout_feld(element).r_x    'linienstyle
                                vorschau_grafik.DrawEllipse(p, x, y, b, h)
                                p.Dispose()
                            End If
                        Case "ellipse mit muster", "kreis mit muster"                    'ellipse mit muster aufziehen
                            x = layout_feld(element).x * fenstermasstab
                            y = layout_feld(element).y * fenstermasstab
                            b = layout_feld(element).breite * fenstermasstab
                            h = layout_feld(element).höhe * fenstermasstab
                            vorschau_grafik.FillEllipse(layout_feld(element).pinsel, x, y, b, h)
                            If layout_feld(element).font_size > 0 Then                     'linienbreite
                                Dim p As New Pen(Color.FromArgb(layout_feld(element).font_textrand), layout_feld(element).font_size)
                                p.DashStyle = layout_feld(element).r_x    'linienstyle
                                vorschau_grafik.DrawEllipse(p, x, y, b, h)
                                p.Dispose()
                            End If
                    End Select

                    ' Moving is only offered while no text is being edited.
                    If Not text_bearbeiten Then
                        bewegen.Enabled = True
                    End If

                    ' At most one entry matches the selected index, so rahmen is set at most once
                    ' per call and otherwise keeps its zero default.
                    If element = aktuelles_layoutelement Then              'entweder rechteck oder kreis aufziehen
                        Dim stift As New Pen(Color.HotPink)
                        stift.DashStyle = Drawing2D.DashStyle.Dot
                        ' The image frame follows breite, höhe and druckmasstab, not the cached
                        ' kleines_bild size, so the two can differ by rounding.
                        If layout_feld(element).art = "bild" Then                   'rechtecke rundherum
                            rahmen.X = layout_feld(element).x * fenstermasstab
                            rahmen.Y = layout_feld(element).y * fenstermasstab
                            rahmen.Width = (layout_feld(element).breite * fenstermasstab * layout_feld(element).druckmasstab / 100)
                            rahmen.Height = (layout_feld(element).höhe * fenstermasstab * layout_feld(element).druckmasstab / 100)
                        End If
                        If layout_feld(element).art = "text" Then
                            ' Text frames span the stored corner pair r_x, r_y to r_x1, r_y1,
                            ' scaled to preview pixels.
                            rahmen.X = layout_feld(element).r_x * fenstermasstab
                            rahmen.Y = layout_feld(element).r_y * fenstermasstab
                            rahmen.Width = (layout_feld(element).r_x1 - layout_feld(element).r_x) * fenstermasstab
                            rahmen.Height = (layout_feld(element).r_y1 - layout_feld(element).r_y) * fenstermasstab
                        End If
                        If layout_feld(element).art = "rechteck" Or layout_feld(element).art = "gefülltes rechteck" Or layout_feld(element).art = "rechteck mit muster" Then
                            rahmen.X = layout_feld(element).x * fenstermasstab          'rechtecke rundherum
                            rahmen.Y = layout_feld(element).y * fenstermasstab
                            rahmen.Width = layout_feld(element).breite * fenstermasstab
                            rahmen.Height = layout_feld(element).höhe * fenstermasstab
                        End If
                        ' Ellipses and circles get a dotted ellipse instead of a frame; rahmen
                        ' stays zero for them, so no rectangle follows.
                        If layout_feld(element).art = "ellipse" Or layout_feld(element).art = "gefüllte ellipse" Or layout_feld(element).art = "ellipse mit muster" Then
                            With layout_feld(element)
                                vorschau_grafik.DrawEllipse(stift, .x * fenstermasstab, .y * fenstermasstab, .breite * fenstermasstab, .höhe * fenstermasstab) 'rechtecke rundherum
                            End With
                        End If
                        If layout_feld(element).art = "kreis mit muster" Or layout_feld(element).art = "gefüllter kreis" Then
                            With layout_feld(element)
                                vorschau_grafik.DrawEllipse(stift, .x * fenstermasstab, .y * fenstermasstab, .breite * fenstermasstab, .höhe * fenstermasstab) 'rechtecke rundherum
                            End With
                        End If
                        ' A selected line is marked by two dotted copies shifted 2 pixels up-left
                        ' and down-right, plus a 4 by 4 black handle centred on each end point.
                        If layout_feld(element).art = "linie" Then
                            With layout_feld(element)
                                vorschau_grafik.DrawLine(stift, .x * fenstermasstab - 2, .y * fenstermasstab - 2, .breite * fenstermasstab - 2, .höhe * fenstermasstab - 2)
                                vorschau_grafik.DrawLine(stift, .x * fenstermasstab + 2, .y * fenstermasstab + 2, .breite * fenstermasstab + 2, .höhe * fenstermasstab + 2)
                                vorschau_grafik.DrawRectangle(Pens.Black, .x * fenstermasstab - 2, .y * fenstermasstab - 2, 4, 4)
                                vorschau_grafik.DrawRectangle(Pens.Black, .breite * fenstermasstab - 2, .höhe * fenstermasstab - 2, 4, 4)
                            End With
                        End If
                        ' The frame is drawn when either side is positive, so a zero-height or
                        ' zero-width frame still shows as a line.
                        If rahmen.Width > 0 Or rahmen.Height > 0 Then                        'breit oder hoch
                            vorschau_grafik.DrawRectangle(stift, rahmen)                      ' und zum schluss jeweils rechteck als rahmen aufziehen
                        End If
                    End If

                    ' These controls turn on whenever at least one layout entry exists and no text
                    ' is being edited; they are never switched off here.
                    If Not text_bearbeiten Then
                        bewegen.Enabled = True
                        löschen.Enabled = True
                        prozentzoom.Enabled = True                      ' das rein zoomen unterstützen
                        LayoutSpeichernToolStripMenuItem.Enabled = True    '            fast immer angezeigt
                        LayoutPerEMailVerschickenToolStripMenuItem.Enabled = True
                        DenGanzenLayoutInhaltLöschenToolStripMenuItem.Enabled = True
                        ' Saving into a folder stays off while a catalogue print has been started.
                        If Not katalogdruck_gestartet Then
                            LayoutSpeichernUndInEineMappeEinfügenToolStripMenuItem.Enabled = True
                        End If
                        drucken_auswahl.Enabled = True
                        pdfdrucker.Enabled = True
                    End If
                End If
            Next

            ' Text still being entered is drawn after all stored fields so it sits on top of them.
            If ti_temp.inhalt > "" Then                 'text hinzufügen, wenn er grad ausgewählt ist
                schreibe_vorschautext(ti_temp, vorschau.Image, fenstermasstab, 2)
            End If

            ' The grid is drawn once it has a size; before its dialog is confirmed the size is 0.
            If gitter.Checked And gitterbreite > 0 And gitterhoehe > 0 Then
                ' XOR with &HFFFFFF inverts the red, green and blue parts and keeps alpha, so an
                ' opaque white page gives a black grid.
                Dim farbe_gitter As Color = Color.FromArgb(druckfarbe.ToArgb Xor &HFFFFFF)        'farbe invertieren beim gitter
                Using p As New Drawing.Pen(farbe_gitter)
                    Using gitter_grafik As Graphics = Graphics.FromImage(vorschau.Image)         'gitter anzeigen
                        p.DashStyle = Drawing2D.DashStyle.Dash
                        ' The spacing is read as millimetres converted through dots per inch (the
                        ' division by 25.4) and then scaled to the preview; 10 mm at 600 dpi with
                        ' fenstermasstab 0.16 gives about 37.8 pixels.
                        Dim x_gitter As Single = gitterbreite * momentane_auflösungx / 25.4 * fenstermasstab
                        Dim y_gitter As Single = gitterhoehe * momentane_auflösungy / 25.4 * fenstermasstab
                        ' The Single quotient is rounded into an Integer, and the loop runs from 0
                        ' to anz_gitter inclusive, so the last line may fall at or just past the
                        ' edge.
                        Dim anz_gitter As Integer = vorschau.Width / x_gitter

                        ' The element counter is reused as the grid line index; the field loop has
                        ' already finished.
                        For element = 0 To anz_gitter
                            gitter_grafik.DrawLine(p, element * x_gitter, 0, element * x_gitter, vorschau.Height)   'gitter senkrechte
                        Next
                        ' The same count is taken again for horizontal lines using the vertical
                        ' spacing and the preview height.
                        anz_gitter = vorschau.Height / y_gitter               ' gitterzwischenraum umrechnen
                        For element = 0 To anz_gitter
                            gitter_grafik.DrawLine(p, 0, element * y_gitter, vorschau.Width, element * y_gitter)   'gitter waagerechte
                        Next
                    End Using
                End Using
            End If

            ' The printable-margin frame is drawn last so it stays visible over fields and grid.
            Dim rand_pen As New Drawing.Pen(Color.BurlyWood)   'druckrand anzeigen
            rand_pen.DashStyle = Drawing2D.DashStyle.Dash
            ' druckrand is in print pixels and is scaled by fenstermasstab like every field.
            dd.X = druckrand.Left * fenstermasstab
            dd.Y = druckrand.Top * fenstermasstab
            dd.Width = druckrand.Width * fenstermasstab
            dd.Height = druckrand.Height * fenstermasstab
            .DrawRectangle(rand_pen, dd)
            rand_pen.Dispose()
        End With
        End Using
    End Sub
End Class
