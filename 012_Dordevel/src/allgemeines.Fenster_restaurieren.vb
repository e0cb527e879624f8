' Restores one image window from a binary snapshot file and then redraws it. The file holds the
' window's own image and its settings, then its layers, then its text items. Everything is read
' strictly in sequence, so the order of the reads below fixes the file layout. restauriere_fenster
' fills the shared arrays info, bilder, ebenen and ti_aktuell from the snapshot, then calls
' richtige_reihenfolge to draw the layers onto the window's visible image. It then sets undo/redo,
' status and tool controls on Hauptfenster. The remaining functions are standalone geometry
' helpers for rectangles and angles.
Imports System.Xml.XPath
Imports System.Drawing.Drawing2D

Partial Module allgemeines

    ''' <summary>
    ''' fenummer indexes info and fensterobjekt, and restore picks the snapshot. For example,
    ''' fenummer 3 and restore 5 read "sa3-5.tmp" from temporaire_malebenen. Whether "sa3-4.tmp" and
    ''' "sa3-6.tmp" exist later decides whether undo and redo are enabled.
    ''' </summary>
    Sub restauriere_fenster(ByVal fenummer As Integer, ByVal restore As Integer)
        Dim farbe, ix As Integer
        Dim ausschnitt As Rectangle
        Dim max_layer, max_text As Integer

        ' untergrund_layer_vorhanden becomes True as soon as any restored layer carries a
        ' veränderungsbild. irgendeine_auswahl is reassigned by every layer whose sel flag is set,
        ' so the last such layer decides its value.
        Dim untergrund_layer_vorhanden, irgendeine_auswahl As Boolean

        ' retten_verboten is set for the whole restore and cleared at the end, so a call that
        ' arrives while it is set does nothing. This includes calls caused by the button clicks
        ' performed further down.
        If Not retten_verboten Then
            retten_verboten = True
            Dim pfad As String = temporaire_malebenen & "\sa" & fenummer.ToString & "-" & restore.ToString & ".tmp"

            If System.IO.File.Exists(pfad) Then
                ' The file stream stays open until all text items have been read and is closed
                ' just before the window is redrawn.
                Dim fs As New IO.FileStream(pfad, IO.FileMode.Open)
                Dim br As New System.IO.BinaryReader(fs)

                With info(fenummer)
                    .fe_tag = br.ReadInt32    'fe_tag
                    .fe_name = br.ReadString
                    ' The window image is stored as an Int64 byte count followed by that many
                    ' bytes of image file data. The bytes are written to a temporary TIFF file and
                    ' loaded from there.
                    Dim länge As Int64 = br.ReadInt64

                    Dim elemente(länge - 1) As Byte

                    br.Read(elemente, 0, CInt(länge))
                    Dim stream As New System.IO.FileStream(temporaire_malebenen & "\tempbild.tif", IO.FileMode.Create)
                    Dim wr As New System.IO.BinaryWriter(stream)
                    wr.Write(elemente, 0, CInt(länge))
                    stream.Close()
                    stream.Dispose()

                    Dim badebild As New Bitmap(temporaire_malebenen & "\tempbild.tif")
                    ' A Bitmap loaded from a file keeps that file locked, so a copy is stored and
                    ' the loaded one is disposed; only then can the temporary file be deleted. The
                    ' target slot is the existing fe_bild index, which is not read from the file.
                    bilder(.fe_bild) = New Bitmap(badebild)
                    badebild.Dispose()
                    IO.File.Delete(temporaire_malebenen & "\tempbild.tif")

                    .fe_posx = br.ReadSingle
                    .fe_posy = br.ReadSingle
                    .fe_width = br.ReadSingle
                    .fe_height = br.ReadSingle
                    .fe_ansicht = br.ReadSingle
                    .fe_xaufl = br.ReadInt32
                    .fe_yaufl = br.ReadInt32
                    .fe_farbtiefe = br.ReadInt32
                    .fe_format = CType(br.ReadInt32, FreeImage.FIF)
                    ' The stored flag is read only to keep the stream position aligned. A restored
                    ' window is always marked as not saved.
                    .fe_gespeichert = br.ReadBoolean
                    .fe_gespeichert = False
                    ' The same applies here: the stored value is consumed and then replaced, so
                    ' the window always counts as changed.
                    .fe_geändert = br.ReadBoolean
                    .fe_geändert = True

                    .fe_auswahl.X = br.ReadInt32
                    .fe_auswahl.Y = br.ReadInt32
                    .fe_auswahl.Width = br.ReadInt32
                    .fe_auswahl.Height = br.ReadInt32
                    .fe_linie_start.X = br.ReadInt32
                    .fe_linie_start.Y = br.ReadInt32
                    .fe_linie_end.X = br.ReadInt32
                    .fe_linie_end.Y = br.ReadInt32
                    .fe_druckmass = br.ReadSingle
                    .fe_linie = br.ReadSingle

                    ' Colours are stored as 32-bit ARGB integers and rebuilt with Color.FromArgb.
                    farbe = br.ReadInt32
                    .fe_transparente_farbe = Color.FromArgb(farbe)

                    .fe_pczinfo.ansicht = br.ReadSingle
                    .fe_pczinfo.auflösungx = br.ReadInt32
                    .fe_pczinfo.auflösungy = br.ReadInt32
                    .fe_pczinfo.breite = br.ReadSingle
                    .fe_pczinfo.druckmasstab = br.ReadSingle
                    .fe_pczinfo.transparente_farbe = br.ReadInt32
                    .fe_pczinfo.transparent = br.ReadSingle
                    .fe_pczinfo.halbtransparenz = br.ReadSingle

                    ' The text "keine Bemassung" in the file marks a missing dimension and becomes
                    ' an empty fe_bemassung.
                    Dim bmaß As String = br.ReadString
                    If bmaß = "keine Bemassung" Then
                        .fe_bemassung = ""
                    Else
                        .fe_bemassung = bmaß
                    End If

                    farbe = br.ReadInt32
                    .fe_hintergrundfarbe = Color.FromArgb(farbe)

                    .fe_undozaehler = br.ReadInt32
                    .fe_lassodatenzaehler = br.ReadInt32
                    .fe_lassodaten = br.ReadString
                    .fe_lassoneubeginn = br.ReadBoolean

                    .fe_ausschnittstart.X = br.ReadSingle
                    .fe_ausschnittstart.Y = br.ReadSingle

                    ' max_layer is the highest layer index, so max_layer + 1 layer records follow,
                    ' and a negative value means none. All layers of the window are removed first,
                    ' so their slots in ebenen count as free again.
                    max_layer = br.ReadInt32

                    Call lösche_alle_layer(fenummer)
                    If max_layer >= 0 Then
                        For l = 0 To max_layer
                            Dim i As Integer = 0
                            ' The first ebenen entry with a negative fensternummer counts as free.
                            ' Reading fensternummer from the file into it on the next line claims
                            ' the slot, so the next record searches past it.
                            Do While ebenen(i).fensternummer >= 0                'freien Layer suchen
                                i = i + 1
                            Loop

                            With ebenen(i)
                                .fensternummer = br.ReadInt32
                                .ebene = br.ReadInt32
                                .breite = br.ReadSingle
                                .hoehe = br.ReadSingle

                                ' A byte count of 0 means the layer has no stored bitmap, and bild
                                ' is then not assigned here. Otherwise the bytes go through a
                                ' temporary TIFF and a Bitmap copy, the same way as the window
                                ' image.
                                Dim ebenenlänge As Int64 = br.ReadInt64
                                If ebenenlänge > 0 Then
                                    Dim Bildebenen(ebenenlänge - 1) As Byte
                                    br.Read(Bildebenen, 0, CInt(ebenenlänge))
                                    Using ebenenstream As New System.IO.FileStream(temporaire_malebenen & "\ebenenbild_temp.tif", IO.FileMode.Create)
                                        Dim writer As New System.IO.BinaryWriter(ebenenstream)
                                        writer.Write(Bildebenen, 0, CInt(ebenenlänge))
                                        ebenenstream.Close()
                                        Bildebenen = Nothing
                                    End Using

                                    Dim ebenenbild As New Bitmap(temporaire_malebenen & "\ebenenbild_temp.tif")
                                    .bild = New Bitmap(ebenenbild)
                                    ebenenbild.Dispose()

                                    IO.File.Delete(temporaire_malebenen & "\ebenenbild_temp.tif")
                                End If

                                ' A second optional bitmap, veränderungsbild, follows with its own
                                ' byte count. Its presence sets untergrund_layer_vorhanden, which
                                ' later shows the rotation and size controls.
                                ebenenlänge = br.ReadInt64
                                If ebenenlänge > 0 Then
                                    Dim veränderungsebenenbild(ebenenlänge - 1) As Byte
                                    br.Read(veränderungsebenenbild, 0, CInt(ebenenlänge))
                                    Using ebenenstream As New System.IO.FileStream(temporaire_malebenen & "\ebenenbild_temp.tif", IO.FileMode.Create)
                                        Dim writer As New System.IO.BinaryWriter(ebenenstream)
                                        writer.Write(veränderungsebenenbild, 0, CInt(ebenenlänge))
                                        ebenenstream.Close()
                                        veränderungsebenenbild = Nothing
                                    End Using

                                    Dim ebenenbild As New Bitmap(temporaire_malebenen & "\ebenenbild_temp.tif")
                                    .veränderungsbild = New Bitmap(ebenenbild)
                                    untergrund_layer_vorhanden = True
                                    ebenenbild.Dispose()

                                    IO.File.Delete(temporaire_malebenen & "\ebenenbild_temp.tif")
                                End If

                                .check = br.ReadBoolean
                                .sel = br.ReadBoolean
                                .auswahl.X = br.ReadSingle
                                .auswahl.Y = br.ReadSingle
                                .auswahl.Width = br.ReadSingle
                                .auswahl.Height = br.ReadSingle
                                .veränderung.X = br.ReadSingle
                                .veränderung.Y = br.ReadSingle
                                .veränderung.Width = br.ReadSingle
                                .veränderung.Height = br.ReadSingle
                                .lasso_auswahl.X = br.ReadSingle
                                .lasso_auswahl.Y = br.ReadSingle
                                .lasso_auswahl.Width = br.ReadSingle
                                .lasso_auswahl.Height = br.ReadSingle

                                .lassodatenzähler = br.ReadInt32
                                .drehwinkel = br.ReadSingle
                                .lassodaten = br.ReadString
                                .lassodatenneubeginn_ebene = br.ReadBoolean

                                ' A selected layer counts as having a selection when its rectangle
                                ' has positive width or it has lasso points.
                                If .sel Then
                                    irgendeine_auswahl = .auswahl.Width > 0 Or .lassodatenzähler > 0
                                End If

                            End With
                        Next
                    End If
                    ' Unlike max_layer, max_text is a count. For example, 3 reads text items 0, 1
                    ' and 2, and 0 reads none.
                    max_text = br.ReadInt32

                    ' Only the content of entries 0 to 1000 is cleared. Entries not overwritten
                    ' below therefore keep their other fields but hold no text.
                    For ix = 0 To 1000
                        ti_aktuell(ix).inhalt = ""
                    Next

                    If max_text > 0 Then
                        For ix = 0 To max_text - 1
                            With ti_aktuell(ix)
                                .cursor_pos = br.ReadInt32
                                .fontdarstellung = CType(br.ReadInt32, FontStyle)

                                'fontfarbe einlesen
                                farbe = br.ReadInt32
                                ' The plain colour brush is stored as a clone so that the local
                                ' brush can be disposed. It stays the font colour unless a brush
                                ' description below replaces it, and Pbgewählt is False until
                                ' then.
                                Dim x As New SolidBrush(Color.FromArgb(farbe))
                                .fontfarbe = CType(x.Clone, Brush)
                                x.Dispose()
                                Pbgewählt = False

                                farbe = br.ReadInt32
                                .farbe = Color.FromArgb(farbe)
                                ' brushbezeichner.art is read twice in each record. The second
                                ' read further down overwrites this one, but both strings must be
                                ' consumed to stay aligned.
                                .brushbezeichner.art = br.ReadString

                                ausschnitt.X = br.ReadInt32
                                ausschnitt.Y = br.ReadInt32
                                ausschnitt.Width = br.ReadInt32
                                ausschnitt.Height = br.ReadInt32
                                ' The cutout rectangle is only taken when both sides are positive;
                                ' otherwise the previous ausschnitt of the entry stays.
                                If ausschnitt.Width > 0 And ausschnitt.Height > 0 Then
                                    .brushbezeichner.ausschnitt = ausschnitt
                                End If

                                farbe = br.ReadInt32
                                .brushbezeichner.startcolor = Color.FromArgb(farbe)

                                farbe = br.ReadInt32
                                .brushbezeichner.endcolor = Color.FromArgb(farbe)

                                .brushbezeichner.outlined = br.ReadBoolean
                                .brushbezeichner.textrand = br.ReadInt32
                                .brushbezeichner.art = br.ReadString

                                .outlined = br.ReadBoolean
                                .textrand = br.ReadInt32

                                ' The gradient mode is stored by its enum name. A string not
                                ' listed here, for example an empty one, leaves unterart
                                ' unchanged.
                                Select Case br.ReadString
                                    Case "Horizontal"
                                        .brushbezeichner.unterart = LinearGradientMode.Horizontal
                                    Case "BackwardDiagonal"
                                        .brushbezeichner.unterart = LinearGradientMode.BackwardDiagonal
                                    Case "ForwardDiagonal"
                                        .brushbezeichner.unterart = LinearGradientMode.ForwardDiagonal
                                    Case "Vertical"
                                        .brushbezeichner.unterart = LinearGradientMode.Vertical
                                End Select

                                ' The hatch style is stored by name in the same way, and unknown
                                ' names leave unterart_hatch unchanged.
                                Select Case br.ReadString
                                    Case "Horizontal" : .brushbezeichner.unterart_hatch = HatchStyle.Horizontal
                                    Case "BackwardDiagonal" : .brushbezeichner.unterart_hatch = HatchStyle.BackwardDiagonal
                                    Case "ForwardDiagonal" : .brushbezeichner.unterart_hatch = HatchStyle.ForwardDiagonal
                                    Case "Vertical" : .brushbezeichner.unterart_hatch = HatchStyle.Vertical
                                    Case "Cross" : .brushbezeichner.unterart_hatch = HatchStyle.Cross
                                    Case "Sphere" : .brushbezeichner.unterart_hatch = HatchStyle.Sphere
                                    Case "Wave" : .brushbezeichner.unterart_hatch = HatchStyle.Wave
                                    Case "HorizontalBrick" : .brushbezeichner.unterart_hatch = HatchStyle.HorizontalBrick
                                    Case "LargeConfetti" : .brushbezeichner.unterart_hatch = HatchStyle.LargeConfetti
                                    Case "Trellis" : .brushbezeichner.unterart_hatch = HatchStyle.Trellis
                                    Case "Percent50" : .brushbezeichner.unterart_hatch = HatchStyle.Percent50
                                    Case "Percent25" : .brushbezeichner.unterart_hatch = HatchStyle.Percent25
                                    Case "Shingle" : .brushbezeichner.unterart_hatch = HatchStyle.Shingle
                                    Case "LargeCheckerBoard" : .brushbezeichner.unterart_hatch = HatchStyle.LargeCheckerBoard
                                    Case "Divot" : .brushbezeichner.unterart_hatch = HatchStyle.Divot
                                End Select

                                ' Texture image bytes appear in the file only when art names
                                ' TextureBrush. For other brush types, the next value read is the
                                ' font size.
                                If .brushbezeichner.art = "System.Drawing.TextureBrush" Then
                                    Dim bytezahl As Int64 = br.ReadInt64
                                    Dim bytes(bytezahl - 1) As Byte

                                    br.Read(bytes, 0, CInt(bytezahl))
                                    Dim texturstream As New System.IO.FileStream(tempfile1, IO.FileMode.Create)
                                    Dim writer As New System.IO.BinaryWriter(texturstream)
                                    writer.Write(bytes, 0, CInt(bytezahl))
                                    writer.Close()
                                    texturstream.Close()
                                    texturstream.Dispose()

                                    Dim texturebrush As New Bitmap(tempfile1)
                                    .brushbezeichner.Foto = New Bitmap(texturebrush)
                                    texturebrush.Dispose()

                                    IO.File.Delete(tempfile1)
                                End If

                                ' An art of "Nothing" means the item uses the plain colour brush.
                                ' Any other value rebuilds fontfarbe with make_brush, and the
                                ' description is also stored in PubBrush as the current brush.
                                If .brushbezeichner.art <> "Nothing" Then
                                    .fontfarbe = make_brush(.brushbezeichner)
                                    Pbgewählt = True
                                    PubBrush = .brushbezeichner
                                End If

                                .fontgrösse = br.ReadSingle
                                .fontname = br.ReadString
                                .inhalt = br.ReadString

                                .winkel = br.ReadSingle
                                .x = br.ReadSingle
                                .y = br.ReadSingle
                                .einheit = br.ReadString
                                .höhe_in_einheit = br.ReadSingle
                            End With
                        Next
                    End If

                    fs.Close()
                    fs.Dispose()
                    ' Button.PerformClick only raises Click on a visible and enabled button.
                    ' Button1 is therefore shown just for the call and hidden again.
                    Dim bild As Bildfenster = fensterobjekt(fenummer)
                    bild.Button1.Visible = True
                    bild.Button1.PerformClick()
                    bild.Button1.Visible = False

                    With info(fenummer)
                        ' For GIF windows, a transparent value of -1 makes the stored transparent
                        ' colour see-through. A value of 1 calls
                        ' mache_eine_farbe_nicht_transparent for that colour instead, and any
                        ' other value leaves the image as it is.
                        If .fe_gif Then
                            If .fe_pczinfo.transparent = -1 Then
                                bilder(.fe_bild).MakeTransparent(.fe_transparente_farbe)
                            ElseIf .fe_pczinfo.transparent = 1 Then
                                Call mache_eine_farbe_nicht_transparent(bilder(.fe_bild), .fe_transparente_farbe, False)
                            End If
                        End If

                        ' A halbtransparenz above 0 is applied to all colours of the window image.
                        If .fe_pczinfo.halbtransparenz > 0 Then
                            Call mache_alle_farben_transparent(bilder(.fe_bild), .fe_pczinfo.halbtransparenz)
                        End If

                        ' Layers are redrawn onto the visible image after the base image has been
                        ' restored. The layer list is refreshed only while the painting tool group
                        ' is shown.
                        Call richtige_reihenfolge(fenummer)

                        If Hauptfenster.malgruppe.Visible Then
                            Call suche_layer(fenummer)
                        End If

                        erneuert = True
                        restauriert = True

                        bild.inhalt.Refresh()

                        ' Undo is enabled only if the snapshot one step before this one still
                        ' exists, and redo only if the one after it exists.
                        If System.IO.File.Exists(temporaire_malebenen & "\sa" & fenummer.ToString & "-" & (restore - 1).ToString & ".tmp") Then
                            Hauptfenster.RückgängigToolStripMenuItem.Enabled = True
                            Hauptfenster.undo.Enabled = True
                        Else
                            Hauptfenster.RückgängigToolStripMenuItem.Enabled = False
                            Hauptfenster.undo.Enabled = False
                        End If

                        If System.IO.File.Exists(temporaire_malebenen & "\sa" & fenummer.ToString & "-" & (restore + 1).ToString & ".tmp") Then
                            Hauptfenster.WiederholenToolStripMenuItem.Enabled = True
                            Hauptfenster.redo.Enabled = True
                        Else
                            Hauptfenster.WiederholenToolStripMenuItem.Enabled = False
                            Hauptfenster.redo.Enabled = False
                        End If

                        restauriert = True

                        With Hauptfenster
                            ' The status fields show the window size in pixels, the horizontal
                            ' resolution, and the view and print scale. The print scale is rounded
                            ' to two decimals, so 66.666 shows as "Druck: 66.67%".
                            .bilddaten1.Text = info(fenummer).fe_width.ToString & " x " & info(fenummer).fe_height.ToString & " Pixel "
                            .bilddaten2.Text = info(fenummer).fe_xaufl.ToString & " dpi"

                            .fensternummer.Text = "Fensternummer: " & fenummer.ToString
                            .Ansichtsgröße.Text = "Ansicht: " & info(fenummer).fe_ansicht.ToString & "%"
                            .druckausgabe.Text = "Druck: " & Math.Round(info(fenummer).fe_druckmass, 2).ToString & "%"
                            .hilfe.Text = ""


                            ' The selection-related tools follow the restored layers. Selection
                            ' tools are re-enabled only while ebene_verschieben is unchecked.
                            .noaction.PerformClick()
                            If .malgruppe.Visible Then
                                .auswahl_aufheben.Enabled = irgendeine_auswahl
                                .ebene_verschieben.Enabled = irgendeine_auswahl

                                .drehwinkel.Visible = untergrund_layer_vorhanden
                                .drehwinkel.Enabled = untergrund_layer_vorhanden
                                .Label6.Visible = untergrund_layer_vorhanden
                                .Label7.Visible = untergrund_layer_vorhanden
                                .Label8.Visible = untergrund_layer_vorhanden

                                .btext.Visible = untergrund_layer_vorhanden
                                .btext.Enabled = untergrund_layer_vorhanden
                                .htext.Visible = untergrund_layer_vorhanden
                                .htext.Enabled = untergrund_layer_vorhanden

                                If .ebene_verschieben.CheckState = CheckState.Unchecked Then
                                    .auswählen.Enabled = True
                                    .lasso.Enabled = True
                                End If

                            End If

                            ' When text items were restored, text input is enabled and triggered
                            ' so they can be edited again.
                            If max_text > 0 Then
                                Hauptfenster.texteingabe.Enabled = True
                                Hauptfenster.texteingabe.PerformClick()
                            End If
                        End With

                    End With

                End With
            Else
                MsgBox("Eine Restauration der vorherigen Zustandes ist leider nicht mehr möglich!", vbOKOnly, "Wiederherstellung")
            End If
            retten_verboten = False
        End If
    End Sub

    ''' <summary>
    ''' Draws the layers of a window onto the image of its inhalt control, one per row of the
    ''' ebenenmanager list, in list order. Column 1 of each row holds the ebenen index. When
    ''' finde_layer returns a negative value, the window's base image from bilder is drawn stretched
    ''' over the whole image instead.
    ''' </summary>
    Sub richtige_reihenfolge(ByVal fensternummer As Integer)


        Dim punkt As PointF
        Dim zeiger(5000) As Integer
        Dim ansige As Bildfenster = fensterobjekt(fensternummer)

        Dim subscript As Integer


        If Not finde_layer(zeiger, fensternummer) < 0 Then
            Dim faktor As Single
            With Hauptfenster
                ' faktor converts layer coordinates to view scale. For example, fe_ansicht 50
                ' gives 0.5, so a veränderung.X of 200 is drawn at 100.
                faktor = Dordevel.allgemeines.info(fensternummer).fe_ansicht / 100
                For n = 0 To .ebenenmanager.Items.Count - 1
                    subscript = CInt(Val(.ebenenmanager.Items(n).SubItems(1).Text))
                    Using g As Graphics = Graphics.FromImage(ansige.inhalt.Image)
                        ' For a checked layer, white in the layer bitmap itself is made
                        ' transparent, and the bitmap is drawn stretched to the full view image.
                        ' Lower rows are then visible through it.
                        If ebenen(subscript).check Then
                            ebenen(subscript).bild.MakeTransparent(Color.White)
                            g.DrawImage(ebenen(subscript).bild, 0, 0, ansige.inhalt.Image.Width, ansige.inhalt.Image.Height)

                            ' A layer's veränderungsbild is drawn only when its row is not
                            ' selected in the list.
                            If Not .ebenenmanager.Items(n).Selected Then
                                If ebenen(subscript).veränderungsbild IsNot Nothing Then
                                    If ebenen(subscript).drehwinkel = 0 Then
                                        g.InterpolationMode = Drawing2D.InterpolationMode.Default
                                        g.DrawImage(ebenen(subscript).veränderungsbild, ebenen(subscript).veränderung.X * faktor, ebenen(subscript).veränderung.Y * faktor, ebenen(subscript).veränderung.Width * faktor, ebenen(subscript).veränderung.Height * faktor)
                                    Else
                                        ' With rotation, drawing goes through
                                        ' ScaleTransform(faktor_x, faktor_y), so the centre is
                                        ' computed in unscaled units by dividing by these factors.
                                        ' For example, a veränderung width of 200 over a 100-pixel
                                        ' bitmap gives faktor_x 2. With faktor 1 and X 50, the
                                        ' centre X becomes (50 + 50) / 2 = 50, which the transform
                                        ' maps back to 100.
                                        Dim faktor_x As Single = CSng(ebenen(subscript).veränderung.Width / ebenen(subscript).veränderungsbild.Width)
                                        Dim faktor_y As Single = CSng(ebenen(subscript).veränderung.Height / ebenen(subscript).veränderungsbild.Height)

                                        ' The centre is passed through drehe_punkt with the layer
                                        ' angle, then shifted back by half the bitmap size to get
                                        ' the top-left corner. That corner is used for drawing
                                        ' under the rotated transform.
                                        punkt = Dordevel.allgemeines.drehe_punkt(CSng((ebenen(subscript).veränderung.X + (ebenen(subscript).veränderungsbild.Width / 2)) * faktor / faktor_x), CSng((ebenen(subscript).veränderung.Y + (ebenen(subscript).veränderungsbild.Height / 2)) * faktor / faktor_y), ebenen(subscript).drehwinkel)
                                        punkt.X = CSng(punkt.X - (ebenen(subscript).veränderungsbild.Width / 2 * faktor / faktor_x))
                                        punkt.Y = CSng(punkt.Y - (ebenen(subscript).veränderungsbild.Height / 2 * faktor / faktor_y))
                                        Dim punktrechteck As RectangleF
                                        punktrechteck.X = punkt.X
                                        punktrechteck.Y = punkt.Y
                                        punktrechteck.Width = ebenen(subscript).veränderungsbild.Width
                                        punktrechteck.Height = ebenen(subscript).veränderungsbild.Height

                                        g.ScaleTransform(faktor_x, faktor_y)
                                        g.RotateTransform(-ebenen(subscript).drehwinkel)
                                        g.DrawImage(ebenen(subscript).veränderungsbild, punktrechteck)
                                        ' The transform is reset so later drawing with g is not
                                        ' scaled or rotated.
                                        g.ResetTransform()

                                    End If
                                End If


                            End If

                            ' The window's half-transparency and single-colour opacity are applied
                            ' only after the first row has been drawn, so they act on the bottom
                            ' layer before any later rows are drawn.
                            If n = 0 AndAlso Dordevel.allgemeines.info(fensternummer).fe_pczinfo.halbtransparenz > 0 Then
                                mache_alle_farben_transparent(ansige.inhalt.Image, Dordevel.allgemeines.info(fensternummer).fe_pczinfo.halbtransparenz)
                            End If
                            If n = 0 AndAlso Dordevel.allgemeines.info(fensternummer).fe_pczinfo.transparent = 1 Then
                                mache_eine_farbe_nicht_transparent(ansige.inhalt.Image, Color.FromArgb(Dordevel.allgemeines.info(fensternummer).fe_pczinfo.transparente_farbe), False)
                            End If
                        Else
                            ' An unchecked first row clears the whole image to the control's
                            ' background colour. Unchecked later rows draw nothing.
                            If n = 0 Then g.Clear(ansige.inhalt.BackColor)
                        End If

                    End Using

                Next
            End With
        Else
            Using g As Graphics = Graphics.FromImage(ansige.inhalt.Image)
                g.DrawImage(bilder(info(fensternummer).fe_bild), 0, 0, ansige.inhalt.Image.Width, ansige.inhalt.Image.Height)
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Turns two corner points into a rectangle with a non-negative width and height, whichever way
    ''' the points lie. For example, (10,20) and (4,30) give dx -6 and dy 10, which is case 2: X 4,
    ''' Y 20, width 6, height 10. Equal points fall into case 1 and give an empty rectangle at that
    ''' point.
    ''' </summary>
    Function bestimme_rechteck(ByVal x0 As Single, ByVal y0 As Single, ByVal x1 As Single, ByVal y1 As Single) As RectangleF      'alte Version der Rechteckbestimmung
        Dim dx, dy As Single
        Dim rechteck As New RectangleF

        dx = x1 - x0
        dy = y1 - y0

        If dx >= 0 And dy >= 0 Then                                 '1. Quadrant
            rechteck.X = x0
            rechteck.Y = y0
            rechteck.Width = dx
            rechteck.Height = dy
        ElseIf dx <= 0 And dy >= 0 Then                             '2. Quadrant
            rechteck.X = x1
            rechteck.Y = y0
            rechteck.Width = Math.Abs(dx)
            rechteck.Height = dy
        ElseIf dx <= 0 And dy <= 0 Then                             '3. Quadrant
            rechteck.X = x1
            rechteck.Y = y1
            rechteck.Width = Math.Abs(dx)
            rechteck.Height = Math.Abs(dy)
        ElseIf dx >= 0 And dy <= 0 Then                             '4. Quadrant
            rechteck.X = x0
            rechteck.Y = y1
            rechteck.Width = dx
            rechteck.Height = Math.Abs(dy)
        End If
        Return rechteck
    End Function

    ''' <summary>
    ''' Converts the asin of y over the vector length into degrees and then places it in the
    ''' quadrant named by the caller. For example, x -1, y 1 with quadrant 2 gives 180 - 45 = 135. A
    ''' zero-length vector returns 0, and a quadrant outside 1 to 4 returns -1.
    ''' </summary>
    Function winkel(ByVal x As Single, ByVal y As Single, ByVal quadrant As Integer) As Double
        Dim strecke, winkelausgabe As Double
        strecke = Math.Sqrt((x ^ 2) + (y ^ 2))
        If strecke > 0 Then
            winkelausgabe = (Math.Asin(y / strecke)) * 180 / Math.PI
            Select Case quadrant
                Case 1                      '1. Quadrant 
                    Return winkelausgabe
                Case 2                      '2. Quadrant
                    Return 180 - winkelausgabe
                Case 3                      '3. Quadrant
                    Return 180 + winkelausgabe
                Case 4                      '4. Quadrant
                    Return 360 - winkelausgabe
                Case Else                   'Fehler
                    Return -1
            End Select
        Else
            Return 0
        End If
    End Function

    Function winkel_relativ(ByVal xcenter As Single, ByVal ycenter As Single, ByVal x As Single, ByVal y As Single) As Double
        Dim dx, dy, strecke, abgleich As Double                             'Funktion zur Winkelbestimmung zwischen dem Mittelpunkt (xcenter/ycenter) und einem beliebigen Punkt

        dx = x - xcenter
        ' dy is taken as ycenter - y because screen y grows downward, so angles count
        ' counter-clockwise from the positive x axis as on paper.
        dy = ycenter - y

        strecke = Math.Sqrt((dx ^ 2) + (dy ^ 2))
        If strecke > 0 Then
            ' The asin of |dy| gives 0 to 90 degrees, and the signs of dx and dy pick the
            ' quadrant. For example, with the centre at (0,0), point (0,10) gives 90 and case 3,
            ' so 270, while point (10,0) gives 0.
            abgleich = (Math.Asin(Math.Abs(dy) / strecke)) * 180 / Math.PI

            If dx >= 0 And dy >= 0 Then                             '1. Quadrant 
                Return abgleich
            ElseIf dx < 0 And dy >= 0 Then                          '2. Quadrant
                Return 180 - abgleich
            ElseIf dx <= 0 And dy < 0 Then                          '3. Quadrant
                Return 180 + abgleich
            ElseIf dx > 0 And dy < 0 Then                           '4. Quadrant
                Return 360 - abgleich
            Else
            End If
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Returns a rectangle whose X, Y, width and height all equal wert; for example, 0 gives an
    ''' empty rectangle at the origin.
    ''' </summary>
    Function rechteck_clear(ByVal wert As Single) As RectangleF
        Dim rechteck As New RectangleF
        rechteck.X = wert
        rechteck.Y = wert
        rechteck.Width = wert
        rechteck.Height = wert
        Return rechteck
    End Function

End Module
