' Manages image layers for the editor's picture windows and provides the drawing helpers they use.
' Layers live in the global ebenen slots 0 to 5000, each tagged with a window number
' (fensternummer) and a layer number (ebene), where layer 0 is the base picture. suche_layer
' mirrors one window's layers into the Hauptfenster ListView ebenenmanager, and subitem 1 of each
' item stores the ebenen slot index, which repariere_ebenen reads back. finde_layer, ergänze_layer
' and ergänze_lasso composite layers in layer-number order, and erneuere_layer applies crop,
' attach, cut and clear operations to every layer of a window. The remaining functions hit-test
' handles on ellipses and rectangles and adjust file extensions.
Partial Module allgemeines

    ''' <summary>
    ''' Bakes a layer's pending transformed image (veränderungsbild, placed in the veränderung
    ''' rectangle and turned by drehwinkel) into the layer bitmap. It then copies the layer onto the
    ''' current window's displayed image and clears the pending state. ebene is an ebenenmanager
    ''' item index; 0 or less means the first selected item, or item 0 if nothing is selected.
    ''' </summary>
    Public Sub repariere_ebenen(ByVal ebene As Integer)
        Dim fez As Integer
        With Hauptfenster
            ' Items(ebene) works as a layer lookup because suche_layer adds item b for layer
            ' number b, with the base picture at item 0.
            If ebene > 0 Then
                fez = Val(.ebenenmanager.Items.Item(ebene).SubItems.Item(1).Text)
            Else
                If .ebenenmanager.SelectedItems.Count > 0 Then
                    Dim index As Windows.Forms.ListView.SelectedIndexCollection = .ebenenmanager.SelectedIndices
                    fez = Val(.ebenenmanager.Items.Item(index(0)).SubItems.Item(1).Text)
                Else
                    fez = Val(.ebenenmanager.Items.Item(0).SubItems.Item(1).Text)
                End If
            End If
            ' Without a pending image, neither this block nor the one below runs, so the call
            ' changes nothing.
            If Not ebenen(fez).veränderungsbild Is Nothing Then
                Using grafik As Graphics = Graphics.FromImage(ebenen(fez).bild)
                    With ebenen(fez).veränderung
                        ' An unrotated image is simply stretched into veränderung; the rotated
                        ' branch has to work in transformed coordinates instead.
                        If ebenen(fez).drehwinkel = 0 Then
                            grafik.InterpolationMode = Drawing2D.InterpolationMode.Default
                            grafik.DrawImage(ebenen(fez).veränderungsbild, ebenen(fez).veränderung.X, ebenen(fez).veränderung.Y, ebenen(fez).veränderung.Width, ebenen(fez).veränderung.Height)
                        Else
                            ' Per-axis stretch factors, target size over source size; they are
                            ' applied through ScaleTransform rather than the destination
                            ' rectangle.
                            Dim xfaktor As Single = ebenen(fez).veränderung.Width / ebenen(fez).veränderungsbild.Width
                            Dim yfaktor As Single = ebenen(fez).veränderung.Height / ebenen(fez).veränderungsbild.Height
                            ' Graphics transforms act about the origin, so the draw position is
                            ' given in the scaled and rotated system. The centre is divided by the
                            ' scale factors and passed through drehe_punkt with the layer angle.
                            ' Half the unscaled image size is then subtracted to
                            ' get the top-left corner. Example: a 100 px wide image stretched to
                            ' 200 px gives xfaktor 2.
                            Dim punkt As PointF = drehe_punkt((ebenen(fez).veränderung.X + ebenen(fez).veränderung.Width / 2) / xfaktor, (ebenen(fez).veränderung.Y + ebenen(fez).veränderung.Height / 2) / yfaktor, ebenen(fez).drehwinkel)
                            punkt.X = punkt.X - (ebenen(fez).veränderungsbild.Width / 2)
                            punkt.Y = punkt.Y - (ebenen(fez).veränderungsbild.Height / 2)
                            Dim rectangle As New RectangleF
                            rectangle.X = punkt.X
                            rectangle.Y = punkt.Y
                            rectangle.Width = ebenen(fez).veränderungsbild.Width
                            rectangle.Height = ebenen(fez).veränderungsbild.Height
                            ' With the GDI+ default prepend order, drawn points are rotated first
                            ' and scaled afterwards, which is why the corner above is computed in
                            ' the unscaled, rotated system.
                            grafik.ScaleTransform(xfaktor, yfaktor)
                            grafik.RotateTransform(-ebenen(fez).drehwinkel)
                            grafik.DrawImage(ebenen(fez).veränderungsbild, rectangle)
                            grafik.ResetTransform()
                            ' Resetting the angle makes a later call on the same layer take the
                            ' unrotated branch.
                            ebenen(fez).drehwinkel = 0
                        End If
                    End With
                End Using
            End If
            Dim local As Bildfenster = fensterobjekt(aktuelles_fenster)
            If Not ebenen(fez).veränderungsbild Is Nothing Then
                Using vergleich As Graphics = Graphics.FromImage(local.inhalt.Image)
                    ' The whole layer bitmap is stretched to the window image's size, so a layer
                    ' smaller than the window image is enlarged here.
                    vergleich.DrawImage(ebenen(fez).bild, 0, 0, local.inhalt.Image.Width, local.inhalt.Image.Height)
                End Using
                ebenen(fez).veränderungsbild = Nothing
                ' -1 marks "nothing pending, no selection": rechteck_kante returns 0 for a width
                ' that is not positive, and suche_layer's auswahl.Width > 0 test fails.
                ebenen(fez).veränderung.Width = -1
                ebenen(fez).veränderung.X = -1
                ebenen(fez).veränderung.Y = -1
                ebenen(fez).veränderung.Height = -1
                ebenen(fez).auswahl.X = -1
                ebenen(fez).auswahl.Y = -1
                ebenen(fez).auswahl.Width = -1
                ebenen(fez).auswahl.Height = -1
                local.inhalt.Refresh()
            End If
        End With
    End Sub
    ''' <summary>
    ''' Appends "." &amp; ext only when the name has no usable extension. Examples: "bild" gives
    ''' "bild.png"; "bild.jpg" is kept; ".profil" (dot at index 0) gives ".profil.png";
    ''' "foto.abcdefghij" (length 15, dot at 4, 15 - 4 = 11 &gt; 10) gets ".png" appended, because a
    ''' text of ten or more characters after the dot is not treated as an extension.
    ''' </summary>
    Public Function extension_bestimmen(ByVal file As String, ByVal ext As String) As String
        Dim pos As Integer = file.LastIndexOf(".")
        Dim filename As String = file
        If pos <= 0 Or file.Length - pos > 10 Then
            filename = filename & "." & ext
        End If
        Return filename
    End Function
    ''' <summary>
    ''' Replaces everything after the last dot with ext, or appends "." &amp; ext when there is no
    ''' dot. Example: ("bild.jpg", "png") gives "bild.png"; ("bild", "png") gives "bild.png".
    ''' </summary>
    Public Function extension_erzwingen(ByVal file As String, ByVal ext As String) As String
        Dim pos As Integer = file.LastIndexOf(".")
        Dim filename As String
        If pos < 0 Then
            filename = file & "." & ext
        Else
            filename = file.Substring(0, pos + 1) & ext
        End If
        Return filename
    End Function

    ''' <summary>
    ''' Returns the axis-aligned bounding rectangle of the points in one pass.
    ''' </summary>
    Public Function bestimme_rechtecka(ByVal a() As PointF) As RectangleF

        Dim lauf As Integer
        ' Minima start far above any pixel coordinate, but maxima start at 0, so the right and
        ' bottom edges never come out below 0. An empty array yields X and Y of 1E15 with negative
        ' Width and Height.
        Dim minx As Single = 1000000000000000.0!
        Dim quadmaxx As Single
        Dim miny As Single = 1000000000000000.0!
        Dim quadmaxy As Single
        For lauf = 0 To a.Length - 1
            minx = Math.Min(a(lauf).X, minx)
            miny = Math.Min(a(lauf).Y, miny)
            quadmaxx = Math.Max(a(lauf).X, quadmaxx)
            quadmaxy = Math.Max(a(lauf).Y, quadmaxy)
        Next lauf

        bestimme_rechtecka.X = minx
        bestimme_rechtecka.Y = miny
        bestimme_rechtecka.Width = quadmaxx - minx
        bestimme_rechtecka.Height = quadmaxy - miny
    End Function
    ''' <summary>
    ''' Switches the selection-dependent buttons together, so none of them can be left enabled while
    ''' another stays disabled.
    ''' </summary>
    Public Sub aktiviere_auswahlbuttons(ByVal an As Boolean)
        With Hauptfenster
            .ebene_verschieben.Enabled = an
            .ebene_löschen.Enabled = an
            .ausschnitt_ausschneiden.Enabled = an
            .ausschnitt_kopieren.Enabled = an
            .auswahl_aufheben.Enabled = an
            .spiegeln_horizontal.Enabled = an
            .spiegeln_vertikal.Enabled = an
            .alle_ebenen.Enabled = an
        End With
    End Sub
    ''' <summary>
    ''' Fills b with the ebenen slot indices of window fe_nummer, sorted by layer number, and
    ''' returns the last used index in b (count - 1), or -1 if the window has no layers. b must hold
    ''' at least 5001 entries. Example: slots 7, 12 and 40 with layers 2, 0 and 1 give b = 12, 40,
    ''' 7, -1, ... and the result 2.
    ''' </summary>
    Public Function finde_layer(ByRef b() As Integer, ByVal fe_nummer As Integer) As Integer

        Dim hilfsfeld(5000) As Integer
        Dim hilfsfeld2(5000) As Integer
        Dim lauf As Integer
        Dim lauf2 As Integer
        finde_layer = -1
        lauf2 = 0
        ' Writing -1 and 5001 at index lauf cannot overwrite a match, because matches go to lauf2,
        ' which never exceeds lauf. Unmatched entries keep the key 5001, which is above any index
        ' reached here, so they sort behind every match.
        For lauf = 0 To 5000
            hilfsfeld(lauf) = 5001
            b(lauf) = -1
            If ebenen(lauf).fensternummer = fe_nummer Then
                finde_layer = lauf2
                b(lauf2) = lauf
                hilfsfeld(lauf2) = ebenen(lauf).ebene
                lauf2 = lauf2 + 1
            End If
        Next lauf
        ' Array.Sort(keys, items) reorders b along with the layer numbers. A single match (result
        ' 0) is already in place, so the sort is skipped.
        If finde_layer <> 0 Then Array.Sort(hilfsfeld, b)
    End Function
    ''' <summary>
    ''' Integer division twice; for example 3,000,000 bytes gives 2929, then 2.
    ''' </summary>
    Function BytesToMegabytes(ByVal intBytes As Integer) As Integer
        BytesToMegabytes = intBytes \ 1024 \ 1024
    End Function
    ''' <summary>
    ''' Applies an image-wide operation to every layer of window fenr, selected by the modus text:
    ''' "zuschneiden", "anheften", "ausschneiden" or "löschen"; any other text does nothing. The
    ''' base layer (ebene 0) is rebuilt from or painted like the window image, while other layers
    ''' use white as the transparency key through MakeTransparent, so every pure white pixel in them
    ''' also turns transparent.
    ''' </summary>
    Public Sub erneuere_layer(ByVal fenr As Integer, ByVal rec As Rectangle, ByVal modus As String)
        Dim zaehler As Integer
        Dim rec2 As Rectangle
        Dim luecke As Rectangle
        Dim faktor As Single
        ' fe_ansicht is a zoom percentage, and rec arrives in view coordinates. Example: at 200 %
        ' faktor is 2, and rec (100, 50, 300, 200) becomes luecke (50, 25, 150, 100) in image
        ' pixels.
        faktor = info(fenr).fe_ansicht / 100
        If modus = "zuschneiden" Then
            luecke.X = rec.X / faktor
            luecke.Y = rec.Y / faktor
            luecke.Width = rec.Width / faktor
            luecke.Height = rec.Height / faktor
            rec2.X = 0
            rec2.Y = 0
            rec2.Width = luecke.Width
            rec2.Height = luecke.Height
            ' The new layer size is taken from the window's image in bilder, not from luecke.
            Dim temp As Bitmap = bilder(info(fenr).fe_bild)
            For zaehler = 0 To 5000
                If ebenen(zaehler).fensternummer = fenr Then
                    Dim bmp As New Bitmap(temp.Width, temp.Height)
                    Using bmpGraphics As Graphics = Graphics.FromImage(bmp)
                        bmpGraphics.Clear(Color.White)

                        If ebenen(zaehler).ebene = 0 Then
                            bmpGraphics.DrawImage(bilder(info(fenr).fe_bild), 0, 0, temp.Width, temp.Height)
                            ebenen(zaehler).bild.Dispose()
                            ebenen(zaehler).bild = New Bitmap(bmp)
                        Else
                            ' Copies the luecke part of the old layer to the top-left of the new
                            ' canvas, so overlay layers move together with the cropped base
                            ' picture.
                            bmpGraphics.DrawImage(ebenen(zaehler).bild, rec2, luecke, GraphicsUnit.Pixel)
                            ebenen(zaehler).bild.Dispose()
                            ebenen(zaehler).bild = New Bitmap(bmp)
                            ebenen(zaehler).bild.MakeTransparent(Color.White)
                        End If
                        ebenen(zaehler).breite = temp.Width
                        ebenen(zaehler).hoehe = temp.Height
                        bmp.Dispose()
                    End Using
                End If
            Next zaehler
            temp = Nothing
        End If
        ' "anheften" resizes every layer to the window image and moves overlay layers by rec.X and
        ' rec.Y; rec.Width and rec.Height are not used for drawing.
        If modus = "anheften" Then
            rec2.X = 0
            rec2.Y = 0
            rec2.Width = bilder(info(fenr).fe_bild).Width
            rec2.Height = bilder(info(fenr).fe_bild).Height
            For zaehler = 0 To 5000
                If ebenen(zaehler).fensternummer = fenr Then
                    Dim bmp As New Bitmap(rec2.Width, rec2.Height)
                    Using bmpGraphics As Graphics = Graphics.FromImage(bmp)
                        bmpGraphics.Clear(Color.White)
                        If ebenen(zaehler).ebene = 0 Then
                            bmpGraphics.DrawImage(bilder(info(fenr).fe_bild), 0, 0, rec2.Width, rec2.Height)
                            ebenen(zaehler).bild.Dispose()
                            ebenen(zaehler).bild = New Bitmap(bmp)
                        Else
                            bmpGraphics.DrawImage(ebenen(zaehler).bild, rec.X, rec.Y, ebenen(zaehler).bild.Width, ebenen(zaehler).bild.Height)
                            ebenen(zaehler).bild.Dispose()
                            ebenen(zaehler).bild = New Bitmap(bmp)
                            ebenen(zaehler).bild.MakeTransparent(Color.White)
                            Dim temps As String = rec.X.ToString & " " & rec.Y.ToString & " " & rec.Width.ToString & " " & rec.Height.ToString
                        End If
                        ebenen(zaehler).breite = rec2.Width
                        ebenen(zaehler).hoehe = rec2.Height
                    End Using
                    bmp.Dispose()
                End If
            Next zaehler
        End If
        ' Only layers with check set are cut. The area is the lasso polygon ausschnittgrenzen when
        ' the current window has lasso data, else the rectangle fe_auswahl of the current window
        ' (aktuelles_fenster, not fenr).
        If modus = "ausschneiden" Then
            rec2 = info(aktuelles_fenster).fe_auswahl
            For zaehler = 0 To 5000
                If ebenen(zaehler).fensternummer = fenr Then
                    If ebenen(zaehler).check Then
                        If ebenen(zaehler).ebene = 0 Then
                            Using bmpGraphics As Graphics = Graphics.FromImage(ebenen(zaehler).bild)
                                Dim fenster As Bildfenster = fensterobjekt(aktuelles_fenster)
                                ' The base layer is filled with the window's background colour,
                                ' while overlay layers are filled white and then keyed out to
                                ' transparent.
                                Dim pinsel As Brush = New SolidBrush(fenster.inhalt.BackColor)
                                If info(aktuelles_fenster).fe_lassodatenzaehler > 0 Then
                                    bmpGraphics.FillPolygon(pinsel, ausschnittgrenzen)
                                Else
                                    bmpGraphics.FillRectangle(pinsel, rec2)
                                End If
                                pinsel.Dispose()
                            End Using
                        Else
                            Using bmpGraphics As Graphics = Graphics.FromImage(ebenen(zaehler).bild)
                                If info(aktuelles_fenster).fe_lassodatenzaehler > 0 Then
                                    bmpGraphics.FillPolygon(Brushes.White, ausschnittgrenzen)
                                Else
                                    bmpGraphics.FillRectangle(Brushes.White, rec2)
                                End If
                                ebenen(zaehler).bild.MakeTransparent(Color.White)
                            End Using
                        End If
                    End If
                End If
            Next zaehler
        End If
        ' Clears every layer of the window regardless of check: the base layer to the background
        ' colour, overlay layers to fully transparent.
        If modus = "löschen" Then
            Dim fenster As Bildfenster = fensterobjekt(aktuelles_fenster)
            For zaehler = 0 To 5000
                If ebenen(zaehler).fensternummer = fenr Then
                    If ebenen(zaehler).ebene = 0 Then
                        Using bmpGraphics As Graphics = Graphics.FromImage(ebenen(zaehler).bild)
                            bmpGraphics.Clear(fenster.inhalt.BackColor)
                        End Using
                    Else
                        Using bmpGraphics As Graphics = Graphics.FromImage(ebenen(zaehler).bild)
                            bmpGraphics.Clear(Color.White)
                            ebenen(zaehler).bild.MakeTransparent(Color.White)
                        End Using
                    End If
                End If
            Next zaehler
        End If
    End Sub

    ''' <summary>
    ''' Draws window fenummer's checked overlay layers in ascending layer order onto bild, taking
    ''' area rec of each layer into (0, 0, rec.Width, rec.Height). It then passes each non-empty
    ''' text entry of ti_aktuell to schreibe_text_neu, even when the window has no layers.
    ''' </summary>
    Public Sub ergänze_layer(ByVal fenummer As Integer, ByRef bild As Bitmap, ByVal rec As Rectangle)
        Dim lauf As Integer
        Dim erste As Integer = -1
        For lauf = 0 To 5000
            If ebenen(lauf).fensternummer = fenummer Then
                erste = lauf
                Exit For
            End If
        Next lauf

        If erste >= 0 Then
            ' tempfe maps layer number to slot (-1 if unused), so layer numbers must lie in
            ' 0..1000; if two slots share a number, the later slot wins.
            Dim tempfe(1000) As Integer
            For lauf = 0 To 1000
                tempfe(lauf) = -1
            Next lauf
            For lauf = 0 To 5000
                If ebenen(lauf).fensternummer = fenummer Then
                    tempfe(ebenen(lauf).ebene) = lauf
                End If
            Next lauf
            Using bmp As Graphics = Graphics.FromImage(bild)
                For lauf = 0 To 1000
                    ' Skips layer number 0 and unused numbers (-1); any ebenen slot, including
                    ' slot 0, is drawn.
                    If lauf > 0 And tempfe(lauf) >= 0 Then
                        If ebenen(tempfe(lauf)).check Then
                            bmp.DrawImage(ebenen(tempfe(lauf)).bild, New Rectangle(0, 0, rec.Width, rec.Height), rec, GraphicsUnit.Pixel)
                        End If
                    End If
                Next lauf
            End Using
        End If

        ' Visual Basic treats Nothing as an empty string here, so only entries with text are
        ' passed on.
        For lauf = 0 To 1000
            If ti_aktuell(lauf).inhalt > "" Then
                schreibe_text_neu(ti_aktuell(lauf), bild, 1, 1)
            End If
        Next lauf

    End Sub

    ''' <summary>
    ''' Clips the window's checked layers to a lasso polygon and draws the result onto bild, which
    ''' is changed in place and also returned. With fewer than two layers (finde_layer result 0 or
    ''' -1), bild is returned untouched.
    ''' </summary>
    Public Function ergänze_lasso(ByVal bild As Bitmap, ByVal grenzen() As PointF, ByVal nummer As Integer) As Bitmap
        Dim b(5000) As Integer
        Dim zaehler As Integer
        Dim zaehler2 As Integer
        Dim zaehler3 As Integer
        Dim max As Integer = finde_layer(b, nummer)
        If max > 0 Then
            Dim temp(grenzen.Length - 1) As PointF
            Dim tempbitmap As Bitmap = New Bitmap(bild.Width, bild.Height)
            Dim original As Bitmap = New Bitmap(bild.Width, bild.Height)
            Dim weiß As Color = Color.FromArgb(0, 255, 255, 255)
            Dim minx As Single = 100000000
            Dim quadmaxx As Single
            Dim miny As Single = 100000000
            Dim quadmaxy As Single
            For zaehler = 0 To grenzen.Length - 1
                minx = Math.Min(grenzen(zaehler).X, minx)
                miny = Math.Min(grenzen(zaehler).Y, miny)
                quadmaxx = Math.Max(grenzen(zaehler).X, quadmaxx)
                quadmaxy = Math.Max(grenzen(zaehler).Y, quadmaxy)
            Next zaehler
            ' Only the top-left corner of the polygon's bounding box is used: it is clamped to 0
            ' and becomes the source origin recht, while the copy keeps the full bild size.
            Dim tempx1 As Single = Math.Max(0, minx)
            Dim tempy1 As Single = Math.Max(0, miny)
            Dim tempx2 As Single = Math.Min(bild.Width, quadmaxx)
            Dim tempy2 As Single = Math.Min(bild.Height, quadmaxy)
            Dim recht As New Rectangle
            Dim rechtz As New Rectangle
            recht.X = tempx1
            recht.Y = tempy1
            recht.Width = bild.Width
            recht.Height = bild.Height
            rechtz.X = 0
            rechtz.Y = 0
            rechtz.Width = recht.Width
            rechtz.Height = recht.Height
            ' Shifts the polygon by the same offset as the source rectangle, so mask and copied
            ' pixels line up. Example: points (30,40), (130,40), (80,140) become (0,0), (100,0),
            ' (50,100), and layer pixel (30,40) lands at (0,0).
            For zaehler = 0 To grenzen.Length - 1
                temp(zaehler).X = grenzen(zaehler).X - tempx1
                temp(zaehler).Y = grenzen(zaehler).Y - tempy1
            Next zaehler
            Using bmpGraphics As Graphics = Graphics.FromImage(tempbitmap)
                bmpGraphics.Clear(Color.White)
                bmpGraphics.FillPolygon(Brushes.Black, temp)
            End Using
            For zaehler3 = 0 To max
                ' Entries are skipped by slot index: -1 marks an unused entry, and slot 0 is also
                ' excluded.
                If b(zaehler3) > 0 Then
                    If ebenen(b(zaehler3)).check Then
                        ' original is not cleared between layers, so each later layer is drawn
                        ' over the already masked result, and bild receives that growing composite
                        ' once per layer.
                        Using bmpGraphics As Graphics = Graphics.FromImage(original)
                            bmpGraphics.DrawImage(ebenen(b(zaehler3)).bild, rechtz, recht, GraphicsUnit.Pixel)
                            For zaehler2 = 0 To original.Height - 1
                                For zaehler = 0 To original.Width - 1
                                    ' Per-pixel GetPixel and SetPixel over the whole bitmap for
                                    ' each layer; pixels outside the lasso become transparent
                                    ' white (alpha 0).
                                    If tempbitmap.GetPixel(zaehler, zaehler2).ToArgb <> Color.Black.ToArgb Then
                                        original.SetPixel(zaehler, zaehler2, weiß)
                                    End If
                                Next zaehler
                            Next zaehler2
                        End Using
                        Using bmpGraphics As Graphics = Graphics.FromImage(bild)
                            bmpGraphics.DrawImage(original, 0, 0, original.Width, original.Height)
                        End Using
                    End If
                End If
            Next zaehler3
            original.Dispose()
            tempbitmap.Dispose()
            Return (bild)
        Else
            Return (bild)
        End If
    End Function


    ''' <summary>
    ''' Rebuilds the layer ListView and its 48×48 thumbnail list for window fnummer, creating a base
    ''' layer from the window image if none exists. It sets tool and button states from the selected
    ''' layer's pending move or selection. Item b gets layer b, and subitem 1 stores the ebenen slot
    ''' index that repariere_ebenen later reads.
    ''' </summary>
    Public Sub suche_layer(ByVal fnummer As Integer)
        Dim zaehler As Integer
        Dim b As Integer
        Dim temp(1000) As Integer
        Dim mbild As Bitmap
        With Hauptfenster
            .ebenenmanager.Clear()
            .ebenenliste.Images.Clear()
            For zaehler = 0 To 1000
                temp(zaehler) = -1
            Next zaehler

            ' Maps layer number to slot; layer numbers above 1000 would overflow temp.
            For zaehler = 0 To 5000
                If ebenen(zaehler).fensternummer = fnummer Then
                    temp(ebenen(zaehler).ebene) = zaehler
                End If
            Next zaehler
            aktiviere_auswahlbuttons(False)
            .ebene_verschieben.Checked = False
            ' No base layer yet: take the first slot below 5000 whose fensternummer is negative,
            ' otherwise slot 5000.
            If temp(0) < 0 Then
                zaehler = 0
                Do
                    If ebenen(zaehler).fensternummer < 0 Or zaehler = 5000 Then
                        Exit Do
                    Else
                        zaehler = zaehler + 1

                    End If
                Loop
                With ebenen(zaehler)
                    .fensternummer = fnummer
                    .ebene = 0
                    .breite = info(fnummer).fe_width
                    .hoehe = info(fnummer).fe_height
                    .bild = New Bitmap(CInt(.breite), CInt(.hoehe))
                    Using bmpGraphics As Graphics = Graphics.FromImage(.bild)
                        bmpGraphics.DrawImage(bilder(info(fnummer).fe_bild), 0, 0, .breite, .hoehe)
                    End Using
                    mbild = New Bitmap(.bild, 48, 48)
                    Hauptfenster.ebenenliste.Images.Add(.ebene.ToString, mbild.Clone)
                    mbild.Dispose()
                    ' Item text "Basisbild" with image key "0", matching the thumbnail key added
                    ' just above.
                    Hauptfenster.ebenenmanager.Items.Add("Basisbild", "0")
                    Dim itm As New ListViewItem.ListViewSubItem
                    Hauptfenster.ebenenmanager.Items(0).SubItems.Add(itm)
                    Hauptfenster.ebenenmanager.Items(0).SubItems.Item(1).Text = zaehler.ToString
                    Hauptfenster.ebenenmanager.Items(0).Checked = True

                End With

                If bildtext.Visible = True Then
                    bildtext.Close()
                End If
            Else
                mbild = New Bitmap(ebenen(temp(0)).bild, 48, 48)
                Hauptfenster.ebenenliste.Images.Add(ebenen(temp(0)).ebene.ToString, mbild.Clone)
                mbild.Dispose()
                Hauptfenster.ebenenmanager.Items.Add("Basisbild", "0")
                Dim itm As New ListViewItem.ListViewSubItem
                Hauptfenster.ebenenmanager.Items(0).SubItems.Add(itm)
                Hauptfenster.ebenenmanager.Items(0).SubItems.Item(1).Text = temp(0).ToString
                Hauptfenster.ebenenmanager.Items(0).Checked = ebenen(temp(0)).check

                b = 1
                Do
                    ' Listing stops at the first missing layer number or at 1000, so layers are
                    ' shown only if they are numbered 1, 2, 3… without gaps.
                    If temp(b) < 0 Or b = 1000 Then
                        Exit Do
                    Else
                        Dim xtempbild As Bitmap = New Bitmap(ebenen(temp(b)).bild, 48, 48)
                        Hauptfenster.ebenenliste.Images.Add(ebenen(temp(b)).ebene.ToString, xtempbild.Clone)
                        xtempbild.Dispose()
                        Hauptfenster.ebenenmanager.Items.Add("Ebene " & b.ToString, ebenen(temp(b)).ebene.ToString)
                        Dim itm2 As New ListViewItem.ListViewSubItem
                        Hauptfenster.ebenenmanager.Items(b).SubItems.Add(itm2)
                        Hauptfenster.ebenenmanager.Items(b).SubItems.Item(1).Text = temp(b).ToString
                        Hauptfenster.ebenenmanager.Items(b).Checked = ebenen(temp(b)).check
                        Hauptfenster.ebenenmanager.Items(b).Selected = ebenen(temp(b)).sel
                        If ebenen(temp(b)).sel Then
                            ' lade_ak is called with the ListView index b, which equals the layer
                            ' number here.
                            lade_ak(fnummer, b)
                        End If
                        ' A selected layer with a pending transformed image puts the tools into
                        ' move mode: only ebene_verschieben (checked) and auswahl_aufheben stay
                        ' enabled in wkzg, all malwerkzeug buttons are unchecked, and the copy,
                        ' cut, delete and mirror actions are disabled until repariere_ebenen
                        ' clears the image.
                        If ebenen(temp(b)).sel And Not ebenen(temp(b)).veränderungsbild Is Nothing Then
                            For Each control As System.Windows.Forms.ToolStripItem In Hauptfenster.malwerkzeug.Items
                                If control.GetType.Name = "ToolStripButton" Then
                                    CType(control, ToolStripButton).CheckState = CheckState.Unchecked
                                End If
                            Next

                            For Each control As System.Windows.Forms.ToolStripItem In Hauptfenster.wkzg.Items
                                If control.GetType.Name = "ToolStripButton" Then
                                    With CType(control, ToolStripButton)
                                        If .Name = "ebene_verschieben" Then
                                            .Checked = True
                                        Else
                                            .Checked = False
                                        End If
                                        If .Name = "ebene_verschieben" Then
                                            .Enabled = True
                                        Else
                                            .Enabled = False
                                        End If
                                        If .Name = "auswahl_aufheben" Then
                                            .Enabled = True
                                        ElseIf .Name <> "ebene_verschieben" Then
                                            .Enabled = False
                                        End If
                                    End With
                                End If
                            Next

                            With Hauptfenster
                                .ausschnitt_ausschneiden.Enabled = False
                                .ausschnitt_kopieren.Enabled = False
                                .ebene_löschen.Enabled = False
                                .spiegeln_horizontal.Enabled = False
                                .spiegeln_vertikal.Enabled = False
                                .alle_ebenen.Enabled = False
                            End With

                        ElseIf (ebenen(temp(b)).auswahl.Width > 0 Or ebenen(temp(b)).lassodatenzähler > 0) And ebenen(temp(b)).sel Then
                            aktiviere_auswahlbuttons(True)
                            Hauptfenster.ebene_verschieben.Checked = False
                            If ebenen(temp(b)).auswahl.Width > 0 Then
                                Hauptfenster.auswählen.Checked = True
                            End If

                        End If
                    End If
                    b = b + 1
                Loop
            End If

            ' The toolbars and saving are enabled only when at least one overlay layer exists
            ' besides the base picture.
            Dim aktiv As Boolean = .ebenenmanager.Items.Count > 1
            .wkzg.Enabled = aktiv
            .malwerkzeug.Enabled = aktiv
            If bildtext.Visible And aktiv Then
                bildtext.Close()
            End If
            If Not .textangabe.Checked Then Hauptfenster.ebenenmanager.Focus()
            .bearbeitung_speichern.Enabled = aktiv
        End With
    End Sub

    ''' <summary>
    ''' Hit-tests point (x, y) against ellipse layout field i, whose bounding box is x, y, breite,
    ''' höhe, with a 3 px tolerance. It returns 1 to 4 for the right, bottom, left and top middle
    ''' handles, 5 for a point near the outline, and 0 otherwise. Handles are tested first, so they
    ''' win where they sit on the outline.
    ''' </summary>
    Public Function in_ellipse(ByVal i As Integer, ByVal x As Single, ByVal y As Single) As Integer
        Dim y2 As Single
        Dim x2 As Single
        Dim y3 As Single
        Dim x3 As Single
        Dim y4 As Single
        Dim x4 As Single
        Dim y5 As Single
        Dim x5 As Single
        Dim y6 As Single
        Dim x6 As Single
        Dim dy As Single
        Dim dy2 As Single
        Dim dx As Single
        Dim dx2 As Single
        With layout_feld(i)
            x2 = .breite / 2
            y2 = .höhe / 2
        End With
        If y > layout_feld(i).y + y2 - 3 And y < layout_feld(i).y + y2 + 3 And x > layout_feld(i).x + layout_feld(i).breite - 3 And x < layout_feld(i).x + layout_feld(i).breite + 3 Then
            Return (1)
        End If
        If x > layout_feld(i).x + x2 - 3 And x < layout_feld(i).x + x2 + 3 And y > layout_feld(i).y + layout_feld(i).höhe - 3 And y < layout_feld(i).y + layout_feld(i).höhe + 3 Then
            Return (2)
        End If
        If x > layout_feld(i).x - 3 And x < layout_feld(i).x + 3 And y > layout_feld(i).y + y2 - 3 And y < layout_feld(i).y + y2 + 3 Then
            Return (3)
        End If
        If x > layout_feld(i).x + x2 - 3 And x < layout_feld(i).x + x2 + 3 And y > layout_feld(i).y - 3 And y < layout_feld(i).y + 3 Then
            Return (4)
        End If

        Dim zaehler As Single

        ' Samples the outline in 1 px steps along the longer axis, which gives more sample points
        ' than stepping along the shorter one. Negative breite or höhe are handled through
        ' Math.Abs and the sign branches.
        If Math.Abs(layout_feld(i).breite) > Math.Abs(layout_feld(i).höhe) Then
            For zaehler = 0 To Math.Abs(x2)
                ' dy is the half-height at horizontal distance zaehler from the centre. Example:
                ' breite 100, höhe 60 at (0,0) gives x2 50 and y2 30, and zaehler 30 gives dy 24,
                ' testing (80,54) and (80,6).
                dy = Math.Sqrt((1 - zaehler ^ 2 / (x2) ^ 2) * (y2) ^ 2)
                y3 = dy + layout_feld(i).y + y2
                x3 = zaehler + layout_feld(i).x + x2

                If x >= x3 - 3 And x <= x3 + 3 Then
                    If y > y3 - 3 And y < y3 + 3 Then
                        Return (5)
                    End If
                End If
                y5 = layout_feld(i).y - dy + y2
                If x >= x3 - 3 And x <= x3 + 3 Then
                    If y > y5 - 3 And y < y5 + 3 Then
                        Return (5)
                    End If
                End If

                If x2 > 0 Then
                    x5 = zaehler + layout_feld(i).x
                Else
                    x5 = zaehler + layout_feld(i).x - Math.Abs(layout_feld(i).breite)
                End If
                ' Mirrors the right half: x5 walks from the left edge, and dy2 is taken at
                ' distance |x2| - zaehler from the centre. In the example above, zaehler 30 gives
                ' x5 30 and dy2 about 27.5, testing (30, 57.5) and (30, 2.5).
                dy2 = Math.Sqrt((1 - (Math.Abs(x2) - zaehler) ^ 2 / (x2) ^ 2) * (y2) ^ 2)
                y4 = dy2 + layout_feld(i).y + y2
                If x >= x5 - 3 And x <= x5 + 3 Then
                    If y > y4 - 3 And y < y4 + 3 Then
                        Return (5)
                    End If
                End If
                y6 = layout_feld(i).y + y2 - dy2
                If x >= x5 - 3 And x <= x5 + 3 Then
                    If y > y6 - 3 And y < y6 + 3 Then
                        Return (5)
                    End If
                End If
            Next zaehler
        Else

            ' Same sampling for a tall ellipse, with the roles of x and y swapped.
            For zaehler = 0 To Math.Abs(y2)
                dx = Math.Sqrt((1 - zaehler ^ 2 / (y2) ^ 2) * (x2) ^ 2)
                y3 = zaehler + layout_feld(i).y + y2
                x3 = dx + layout_feld(i).x + x2

                If y > y3 - 3 And y < y3 + 3 Then
                    If x < x3 + 3 And x > x3 - 3 Then
                        Return (5)
                    End If
                End If
                x5 = layout_feld(i).x + x2 - dx
                If y > y3 - 3 And y < y3 + 3 Then
                    If x < x5 + 3 And x > x5 - 3 Then
                        Return (5)
                    End If
                End If

                If y2 > 0 Then
                    y5 = zaehler + layout_feld(i).y
                Else
                    y5 = zaehler + layout_feld(i).y - Math.Abs(layout_feld(i).höhe)
                End If
                dx2 = Math.Sqrt((1 - (Math.Abs(y2) - zaehler) ^ 2 / (y2) ^ 2) * (x2) ^ 2)
                y4 = y5
                x4 = dx2 + layout_feld(i).x + x2
                If y > y4 - 3 And y < y4 + 3 Then
                    If x > x4 - 3 And x < x4 + 3 Then
                        Return (5)
                    End If
                End If
                x6 = layout_feld(i).x + x2 - dx2
                If y > y4 - 3 And y < y4 + 3 Then
                    If x > x6 - 3 And x < x6 + 3 Then
                        Return (5)
                    End If
                End If
            Next zaehler

        End If
        Return (0)
    End Function
    ''' <summary>
    ''' Hit-tests (x, y) against a selection rectangle with a 3 px tolerance. It returns 5 to 8 for
    ''' the top-left, top-right, bottom-left and bottom-right corners, 1 to 4 for the left, right,
    ''' top and bottom edges, 9 for the interior, and 0 otherwise. A width that is not positive,
    ''' such as the -1 set by repariere_ebenen, gives 0.
    ''' </summary>
    Public Function rechteck_kante(ByVal rechteck As RectangleF, ByVal x As Integer, ByVal y As Integer) As Integer
        If rechteck.Width > 0 Then
            ' Corners are tested before edges, so a point near a corner gets the corner code.
            ' Example: for (10, 10, 100, 50), point (112, 62) gives 8.
            If x >= rechteck.X - 3 And x <= rechteck.X + 3 And y >= rechteck.Y - 3 And y <= rechteck.Y + 3 Then
                Return 5
            End If
            If x >= rechteck.X + rechteck.Width - 3 And x <= rechteck.X + rechteck.Width + 3 And y >= rechteck.Y - 3 And y <= rechteck.Y + 3 Then
                Return 6
            End If
            If x >= rechteck.X - 3 And y >= rechteck.Y + rechteck.Height - 3 And x <= rechteck.X + 3 And y <= rechteck.Y + rechteck.Height + 3 Then
                Return 7
            End If
            If x >= rechteck.X + rechteck.Width - 3 And y >= rechteck.Y + rechteck.Height - 3 And x <= rechteck.X + rechteck.Width + 3 And y <= rechteck.Y + rechteck.Height + 3 Then

                Return 8
            End If
            ' The edge bands reach 3 px inside the rectangle and are tested before the interior.
            ' Example: for (10, 10, 100, 50), point (108, 30) gives 2, not 9.
            If x >= rechteck.X - 3 And x < rechteck.X + 3 Then
                If y >= rechteck.Y And y <= rechteck.Y + rechteck.Height Then
                    Return 1
                End If
            End If
            If x > rechteck.X + rechteck.Width - 3 And x < rechteck.X + rechteck.Width + 3 Then
                If y >= rechteck.Y And y <= rechteck.Y + rechteck.Height Then
                    Return 2
                End If
            End If
            If y >= rechteck.Y - 3 And y <= rechteck.Y + 3 Then
                If x >= rechteck.X And x <= rechteck.X + rechteck.Width Then
                    Return 3
                End If
            End If
            If y > rechteck.Y + rechteck.Height - 3 And y < rechteck.Y + rechteck.Height + 3 Then
                If x >= rechteck.X And x <= rechteck.X + rechteck.Width Then
                    Return 4
                End If
            End If
            If x > rechteck.X And x < rechteck.X + rechteck.Width Then
                If y > rechteck.Y And y < rechteck.Y + rechteck.Height Then
                    Return 9
                End If
            End If
        Else
            Return 0
        End If
        Return 0
    End Function

End Module
