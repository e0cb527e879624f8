Partial Public Class Bildfenster
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The ebenen slot of the layer selected and checked in the layer list, or -1.
    ''' </summary>
    Friend Function malebene() As Integer
        ' Only the first selected item counts. Val of the second column turns non-numeric text
        ' into 0, so callers only test for -1.
        With Hauptfenster.ebenenmanager
            If .SelectedIndices.Count = 0 Then Return -1
            If Not .Items(.SelectedIndices(0)).Checked Then Return -1
            Return Val(.Items(.SelectedIndices(0)).SubItems(1).Text)
        End With
    End Function

    ''' <summary>
    ''' After painting: the base layer hands its paint to the picture, and the view follows.
    ''' </summary>
    Private Sub ebene_gemalt(ByVal eb As Integer)
        ' Only the base layer (ebene 0) replaces the window's picture. The old bitmap is disposed
        ' before a copy of the layer takes its slot in bilder.
        If ebenen(eb).ebene = 0 Then
            bilder(info(Val(Tag)).fe_bild).Dispose()
            bilder(info(Val(Tag)).fe_bild) = New Bitmap(ebenen(eb).bild)
        End If
        info(Val(Tag)).fe_geändert = True
        ansicht_neu()
    End Sub

    ''' <summary>
    ''' A finished step: thumbnail of the layer and an undo snapshot.
    ''' </summary>
    Private Sub ebene_fertig(ByVal eb As Integer)
        ebene_gemalt(eb)
        With Hauptfenster.ebenenmanager
            ' The 48 x 48 thumbnail replaces the image at the selected list position, not at the
            ' layer slot.
            If .SelectedIndices.Count > 0 Then Hauptfenster.ebenenliste.Images(.SelectedIndices(0)) = New Bitmap(ebenen(eb).bild, 48, 48)
        End With
        bild_geändert()
    End Sub

    Private Function malstift() As Pen
        ' The eraser paints white. On upper layers this white is later made transparent
        ' (mal_move), while on the base layer it stays white. Round caps and joins let short
        ' freehand segments meet without gaps.
        Dim stift As New Pen(If(Hauptfenster.radiergummi.Checked, Color.White, Hauptfenster.linienfarbe.BackColor), Hauptfenster.liniendicke.Value)
        stift.StartCap = Drawing2D.LineCap.Round
        stift.EndCap = Drawing2D.LineCap.Round
        stift.LineJoin = Drawing2D.LineJoin.Round
        Return stift
    End Function

    ''' <summary>
    ''' Lifts the layer's selection (or, without one, the whole layer) off the layer, so it floats
    ''' in veränderungsbild at veränderung until it is put down.
    ''' </summary>
    Private Sub schweben_lassen(ByVal eb As Integer)
        With ebenen(eb)
            ' A piece that is already floating is not lifted a second time.
            If .veränderungsbild IsNot Nothing Then Exit Sub
            ' A rectangle selection or any lasso points lift only that part. When both exist, the
            ' lasso's bounding rectangle becomes the position.
            If (.auswahl.Width > 0 And .auswahl.Height > 0) Or .lassodatenzähler > 0 Then
                .veränderungsbild = ebenen_ausschnitt(True)
                .veränderung = If(.lassodatenzähler > 0, .lasso_auswahl, .auswahl)
            Else
                ' Without a selection, the whole layer is copied, the layer itself is cleared to
                ' transparent, and the floating piece covers the full layer size.
                .veränderungsbild = New Bitmap(.bild)
                Using g As Graphics = Graphics.FromImage(.bild)
                    g.Clear(Color.Transparent)
                End Using
                .veränderung = New RectangleF(0, 0, .bild.Width, .bild.Height)
            End If
        End With
        ' The view is redrawn at once, so the lifted area disappears from the layer until
        ' ebene_absetzen draws it back.
        ebene_gemalt(eb)
    End Sub

    ''' <summary>
    ''' Puts a floating piece down on its layer and clears the layer's selection.
    ''' </summary>
    Friend Sub ebene_absetzen()
        Dim eb As Integer = malebene()
        If eb < 0 Then Exit Sub
        If ebenen(eb).veränderungsbild IsNot Nothing Then
            Using g As Graphics = Graphics.FromImage(ebenen(eb).bild)
                ' DrawImage scales the piece into veränderung. After a size change, the piece
                ' lands at its new size.
                g.DrawImage(ebenen(eb).veränderungsbild, ebenen(eb).veränderung)
            End Using
            ebenen(eb).veränderungsbild.Dispose()
            ebenen(eb).veränderungsbild = Nothing
            ebene_fertig(eb)
        End If
        ' The selection and lasso are cleared even when nothing was floating. This is how a new
        ' selection or lasso in mal_down starts from an empty state.
        ebenen(eb).auswahl = RectangleF.Empty
        ebenen(eb).lassodatenzähler = 0
        aktiviere_auswahlbuttons(False)
        inhalt.Refresh()
    End Sub

    ''' <summary>
    ''' Mirrors or turns the floating piece; a whole layer is put down again at once.
    ''' </summary>
    Friend Sub schwebend_drehen(ByVal art As RotateFlipType)
        Dim eb As Integer = malebene()
        If eb < 0 Then Exit Sub
        ' ganz is decided before lifting: nothing floating and a rectangle selection of zero
        ' width. In that case the whole layer is lifted and put back after the turn.
        Dim ganz As Boolean = ebenen(eb).veränderungsbild Is Nothing And ebenen(eb).auswahl.Width = 0
        schweben_lassen(eb)
        With ebenen(eb)
            ' Drawn anew onto three corner points: libgdiplus's RotateFlip leaves a bitmap that
            ' was drawn on unchanged.
            Dim alt As Bitmap = .veränderungsbild
            Dim w As Integer = alt.Width
            Dim h As Integer = alt.Height
            ' DrawImage with three points maps the source's top-left, top-right and bottom-left
            ' corners. The default set turns clockwise: a 100 x 50 piece gets (50,0), (50,100),
            ' (0,0) and becomes 50 wide and 100 high.
            Dim ecken() As PointF = {New PointF(h, 0), New PointF(h, w), New PointF(0, 0)}
            ' FlipX swaps the left and right edges, and FlipY (next line) swaps the top and bottom
            ' edges. Both keep the size w x h.
            If art = RotateFlipType.RotateNoneFlipX Then ecken = New PointF() {New PointF(w, 0), New PointF(0, 0), New PointF(w, h)}
            If art = RotateFlipType.RotateNoneFlipY Then ecken = New PointF() {New PointF(0, h), New PointF(w, h), New PointF(0, 0)}
            If art = RotateFlipType.Rotate90FlipNone Then .veränderungsbild = New Bitmap(h, w) Else .veränderungsbild = New Bitmap(w, h)
            Using g As Graphics = Graphics.FromImage(.veränderungsbild)
                g.DrawImage(alt, ecken)
            End Using
            alt.Dispose()
            ' Only the size changes, so the piece turns about its top-left corner. auswahl
            ' follows, so the frame in mal_paint surrounds the new shape.
            .veränderung.Size = .veränderungsbild.Size
            .auswahl = .veränderung
        End With
        If ganz Then ebene_absetzen() Else inhalt.Refresh()
    End Sub

    Private Sub klonen(ByVal eb As Integer, ByVal x As Single, ByVal y As Single)
        Dim w As Integer = klonepinselbreite
        Using g As Graphics = Graphics.FromImage(ebenen(eb).bild)
            ' A w x w square centred on the pointer is copied from unterlegbild, offset by diffx,
            ' diffy. With the source at 10,10 and the first stroke at 50,50, the offset is
            ' -40,-40, so painting at 60,60 copies from 20,20.
            g.DrawImage(unterlegbild, New RectangleF(x - w / 2, y - w / 2, w, w), New RectangleF(x + diffx - w / 2, y + diffy - w / 2, w, w), GraphicsUnit.Pixel)
        End Using
        ebene_gemalt(eb)
    End Sub

    ''' <summary>
    ''' Bucket fill through Eimerfüllung.exe: the layer goes out in tempfile, the filled one comes
    ''' back there.
    ''' </summary>
    Private Sub eimer_füllen(ByVal eb As Integer, ByVal x As Integer, ByVal y As Integer)
        ' The layer goes out as PNG. The fill colour is passed as a signed ARGB integer after the
        ' x and y picture coordinates.
        ebenen(eb).bild.Save(tempfile, Imaging.ImageFormat.Png)
        Using p As Process = Process.Start(Application.StartupPath & "\Eimerfüllung.exe", x & " " & y & " " & Hauptfenster.linienfarbe.BackColor.ToArgb)
            ' The call waits until the fill program ends, so the window is blocked meanwhile.
            p.WaitForExit()
        End Using
        ' The loaded file is copied into a new Bitmap inside the Using block, so the file is
        ' released before it is deleted.
        Using b As New Bitmap(tempfile)
            ebenen(eb).bild.Dispose()
            ebenen(eb).bild = New Bitmap(b)
        End Using
        IO.File.Delete(tempfile)
        ebene_fertig(eb)
    End Sub

    ''' <summary>
    ''' The text typed on the layer is written into it.
    ''' </summary>
    Private Sub ebene_text(ByVal eb As Integer)
        ' Text is only written with both content and a font name. temptext is reset in any case,
        ' so the next text starts empty.
        If temptext.inhalt > "" And temptext.fontname > "" Then
            schreibe_text_neu(temptext, ebenen(eb).bild, 1)
            ebene_fertig(eb)
        End If
        temptext = Nothing
        text_ablegen()
    End Sub

    ''' <summary>
    ''' A double click ends a polyline or polygon and draws it onto the layer.
    ''' </summary>
    Private Sub linienzug_fertig()
        Dim eb As Integer = malebene()
        ' pk holds exactly lpoint points, but at least one slot. Three clicks give pk(0 To 2).
        Dim pk(Math.Max(0, lpoint - 1)) As PointF
        Array.Copy(linienpunkte, pk, pk.Length)
        Dim anzahl As Integer = lpoint
        ' lpoint is reset before the checks, so a polyline with too few points or no layer is
        ' dropped rather than kept.
        lpoint = 0
        If eb < 0 Or anzahl < 2 Then inhalt.Refresh() : Exit Sub
        With Hauptfenster
            Using g As Graphics = Graphics.FromImage(ebenen(eb).bild), stift As Pen = malstift(), rand As New Pen(.randfarbe.BackColor, .liniendicke.Value)
                g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                ' Fills are drawn before the outline, so the outline stays visible on top.
                If .Poli.Checked Then g.FillPolygon(New SolidBrush(.linienfarbe.BackColor), pk)
                If .Polygon_s.Checked Then g.FillPolygon(Muster.Polifüll, pk)
                If (.Poli.Checked Or .Polygon_s.Checked) And .randfarbe.Checked Then g.DrawPolygon(rand, pk)
                If .linienzug.Checked And .parallele.Checked Then
                    ' Two parallel lines: a wide stroke hollowed out by a white one, which turns
                    ' transparent on an upper layer.
                    g.DrawLines(New Pen(.linienfarbe.BackColor, .parallelenbreite.Value), pk)
                    g.DrawLines(New Pen(Color.White, Math.Max(1, .parallelenbreite.Value - 2 * .liniendicke.Value)), pk)
                    If ebenen(eb).ebene > 0 Then ebenen(eb).bild.MakeTransparent(Color.White)
                ElseIf .linienzug.Checked Then
                    g.DrawLines(stift, pk)
                End If
            End Using
        End With
        ebene_fertig(eb)
    End Sub

    Private Sub mal_paint(ByVal g As Graphics, ByVal stift As Pen)
        ' z is the view zoom. Picture coordinates are multiplied by it here and divided by it in
        ' the mouse handlers.
        Dim z As Single = zf()
        If Hauptfenster.klonpinsel.Checked Then g.DrawEllipse(Pens.Red, quell_pinselx * z - 5, quell_pinsely * z - 5, 10, 10)
        If lpoint > 0 Then
            Dim zug As New List(Of PointF)
            For k As Integer = 0 To lpoint - 1
                zug.Add(New PointF(linienpunkte(k).X * z, linienpunkte(k).Y * z))
            Next
            ' The last segment runs to the stored mouse position, which is already in view pixels,
            ' so it is added unscaled.
            zug.Add(New PointF(mausxalt, mausyalt))
            g.DrawLines(stift, zug.ToArray)
        End If
        Dim eb As Integer = malebene()
        If eb < 0 Then Exit Sub
        With ebenen(eb)
            If .veränderungsbild IsNot Nothing Then g.DrawImage(.veränderungsbild, .veränderung.X * z, .veränderung.Y * z, .veränderung.Width * z, .veränderung.Height * z)
            If .auswahl.Width > 0 Then g.DrawRectangle(stift, .auswahl.X * z, .auswahl.Y * z, .auswahl.Width * z, .auswahl.Height * z)
            ' The lasso outline is drawn only with more than two points and while no piece floats.
            ' A floating piece is shown by its frame instead.
            If .lassodatenzähler > 2 And .veränderungsbild Is Nothing Then
                Dim rand(0) As PointF
                passe_lassodaten_an(z, rand, .lassodaten)
                g.DrawPolygon(stift, rand)
            End If
        End With
    End Sub

    Private Sub mal_down(ByVal e As MouseEventArgs)
        Dim z As Single = zf()
        Dim eb As Integer = malebene()
        ' View pixels become picture pixels. At 200 %, e.X = 300 gives x = 150.
        Dim x As Single = e.X / z
        Dim y As Single = e.Y / z
        linienstart = False
        With Hauptfenster
            If .farbprobe.Checked Then
                ' The colour picker reads the shown view image at the raw mouse position, so it
                ' works even when no layer is selected.
                .linienfarbe.BackColor = CType(inhalt.Image, Bitmap).GetPixel(e.X, e.Y)
                Exit Sub
            End If
            If eb < 0 Then Exit Sub
            If .klonpinsel.Checked Then
                ' Ctrl-click sets the source; painting then copies from the same offset.
                If Control.ModifierKeys = Keys.Control Then
                    quell_pinselx = x : quell_pinsely = y
                Else
                    ' Each press takes a fresh copy of the base picture as the clone source, so
                    ' strokes do not copy what they just painted.
                    unterlegbild = New Bitmap(bilder(info(Val(Tag)).fe_bild))
                    diffx = quell_pinselx - x : diffy = quell_pinsely - y
                    klonen(eb, x, y)
                End If
            ElseIf .kurve.Checked Or .kurve_gefüllt.Checked Or .Kurve_S.Checked Then
                ' A click near a point takes it for dragging, elsewhere it adds a point.
                letzter_punkt = -1
                For k As Integer = 0 To ak_index - 1
                    ' The hit test uses 5 view pixels around each point. The loop does not stop
                    ' early, so the last matching point wins.
                    If Math.Abs(ak(k).X * z - e.X) < 5 And Math.Abs(ak(k).Y * z - e.Y) < 5 Then letzter_punkt = k
                Next
                ' Only a click that hits no point adds one, at ak_index.
                If letzter_punkt < 0 Then ak(ak_index) = New PointF(x, y) : ak_index += 1
                ak_sichern()
            ElseIf .linienzug.Checked Or .Poli.Checked Or .Polygon_s.Checked Then
                linienpunkte(lpoint) = New PointF(x, y)
                lpoint += 1
            ElseIf .auswählen.Checked Then
                ebene_absetzen()
                ' The new selection starts at zero size. mal_move grows it from the press point.
                ebenen(eb).auswahl = New RectangleF(x, y, 0, 0)
            ElseIf .lasso.Checked Or .lasso1.Checked Then
                ' A new lasso on the layer, collected while the mouse is dragged.
                ebene_absetzen()
                ebenen(eb).lassodaten = ""
                ' Lasso points are gathered in view pixels. mal_up converts them.
                bildpunkte = New List(Of PointF)
                bildpunkte.Add(New PointF(e.X, e.Y))
            ElseIf .ebene_verschieben.Checked Then
                schweben_lassen(eb)
            ElseIf .textangabe.Checked Then
                ' A press first writes any pending text, then keeps the new position in view
                ' pixels. Focus lets the following key presses reach this window.
                ebene_text(eb)
                mausx = e.X : mausy = e.Y
                Focus()
            ElseIf .eimer.Checked Then
                eimer_füllen(eb, x, y)
            ElseIf .freihand.Checked Or .radiergummi.Checked Or .Sprühdoose.Checked Then
                ' Stopping maltimer holds back the pending undo snapshot. The call with a zero
                ' offset draws a single dot at the press point.
                maltimer.Stop()
                mal_move(e, 0, 0)
            ElseIf .kreis.Checked Or .Ellipse_s.Checked Or .gefüllte_ellipse.Checked Or .rechteck.Checked Or .Rechteck_s.Checked Or .gefülltes_rechteck.Checked Then
                linienstart = True
            End If
        End With
        inhalt.Refresh()
    End Sub

    ''' <summary>
    ''' dx and dy are the mouse movement in view pixels since the last event. They are divided by z
    ''' for picture coordinates.
    ''' </summary>
    Private Sub mal_move(ByVal e As MouseEventArgs, ByVal dx As Integer, ByVal dy As Integer)
        Dim z As Single = zf()
        Dim eb As Integer = malebene()
        If eb < 0 Then Exit Sub
        Dim x As Single = e.X / z
        Dim y As Single = e.Y / z
        With Hauptfenster
            If .klonpinsel.Checked Then
                If unterlegbild IsNot Nothing Then klonen(eb, x, y)
            ElseIf (.kurve.Checked Or .kurve_gefüllt.Checked Or .Kurve_S.Checked) And letzter_punkt >= 0 Then
                ak(letzter_punkt) = New PointF(x, y)
            ElseIf .auswählen.Checked Then
                ebenen(eb).auswahl = bestimme_rechteck(malstartx / z, malstarty / z, x, y)
            ElseIf .lasso.Checked Or .lasso1.Checked Then
                bildpunkte.Add(New PointF(e.X, e.Y))
            ElseIf .ebene_verschieben.Checked And ebenen(eb).veränderungsbild IsNot Nothing Then
                ' The floating piece moves, and the selection frame moves with it.
                ebenen(eb).veränderung.Offset(dx / z, dy / z)
                ebenen(eb).auswahl = ebenen(eb).veränderung
            ElseIf .Sprühdoose.Checked Then
                Dim zufall As New Random
                Using g As Graphics = Graphics.FromImage(ebenen(eb).bild), farbe As New SolidBrush(.linienfarbe.BackColor)
                    For k As Integer = 1 To 20
                        Dim w As Double = zufall.NextDouble * 2 * Math.PI
                        ' The radius goes up to three times the line thickness. With thickness 5,
                        ' the 20 pixels per move land within 15 px of the pointer.
                        Dim r As Double = zufall.NextDouble * .liniendicke.Value * 3
                        g.FillRectangle(farbe, CSng(x + r * Math.Cos(w)), CSng(y + r * Math.Sin(w)), 1, 1)
                    Next
                End Using
                ebene_gemalt(eb)
            ElseIf .freihand.Checked Or .radiergummi.Checked Then
                Using g As Graphics = Graphics.FromImage(ebenen(eb).bild), stift As Pen = malstift()
                    ' The segment runs from the previous position to the current one, so fast
                    ' moves still give a continuous line.
                    g.DrawLine(stift, x - dx / z, y - dy / z, x, y)
                End Using
                If .radiergummi.Checked And ebenen(eb).ebene > 0 Then ebenen(eb).bild.MakeTransparent(Color.White)
                ebene_gemalt(eb)
            End If
        End With
        inhalt.Refresh()
    End Sub

    Private Sub mal_up(ByVal e As MouseEventArgs)
        Dim z As Single = zf()
        Dim eb As Integer = malebene()
        ' The rectangle spans from the press point to the release point, both in picture pixels.
        Dim r As RectangleF = bestimme_rechteck(malstartx / z, malstarty / z, e.X / z, e.Y / z)
        If eb >= 0 Then
            With Hauptfenster
                ' Shapes are only drawn after a shape press (linienstart) and with a nonzero width
                ' and height, so a plain click draws nothing.
                If linienstart And r.Width > 0 And r.Height > 0 Then
                    Using g As Graphics = Graphics.FromImage(ebenen(eb).bild), stift As Pen = malstift(), rand As New Pen(.randfarbe.BackColor, .liniendicke.Value), füllung As New SolidBrush(.linienfarbe.BackColor)
                        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                        If .kreis.Checked Then g.DrawEllipse(stift, r)
                        If .gefüllte_ellipse.Checked Then g.FillEllipse(füllung, r)
                        If .Ellipse_s.Checked Then g.FillEllipse(Muster.Ellipsfüll, r)
                        If .rechteck.Checked Then g.DrawRectangle(stift, r.X, r.Y, r.Width, r.Height)
                        If .gefülltes_rechteck.Checked Then g.FillRectangle(füllung, r)
                        If .Rechteck_s.Checked Then g.FillRectangle(Muster.Rectfüll, r)
                        If .randfarbe.Checked And (.gefüllte_ellipse.Checked Or .Ellipse_s.Checked) Then g.DrawEllipse(rand, r)
                        If .randfarbe.Checked And (.gefülltes_rechteck.Checked Or .Rechteck_s.Checked) Then g.DrawRectangle(rand, r.X, r.Y, r.Width, r.Height)
                    End Using
                    ebene_fertig(eb)
                ElseIf (.kurve.Checked Or .kurve_gefüllt.Checked Or .Kurve_S.Checked) And letzter_punkt >= 0 Then
                    ak_sichern()
                ElseIf .auswählen.Checked Then
                    ' The selection buttons are enabled only for a rectangle with width.
                    aktiviere_auswahlbuttons(ebenen(eb).auswahl.Width > 0)
                ElseIf .lasso.Checked Or .lasso1.Checked Then
                    ' As in normal mode: smoothed, kept at 100 % in the layer's lassodaten, and
                    ' as picture points in ausschnittgrenzen_ebene for ebenen_ausschnitt.
                    Dim geglättet As New List(Of PointF)
                    glaette(bildpunkte, 3, geglättet)
                    For Each p As PointF In geglättet
                        sammle_lassodaten(p.X, p.Y, ebenen(eb).lassodaten, ebenen(eb).lassodatenzähler)
                    Next
                    bildpunkte = New List(Of PointF)
                    ' A lasso needs at least three points. With fewer, the points stay collected
                    ' but no selection is made.
                    If ebenen(eb).lassodatenzähler > 2 Then
                        passe_lassodaten_an(z, lassodaten_ebene, ebenen(eb).lassodaten)
                        übertrage_lassodaten(lassodaten_ebene, ausschnittgrenzen_ebene, ebenen(eb).lassodatenzähler)
                        ebenen(eb).lasso_auswahl = polygon_zu_rechteck(ausschnittgrenzen_ebene)
                        aktiviere_auswahlbuttons(True)
                    End If
                ElseIf .freihand.Checked Or .radiergummi.Checked Or .Sprühdoose.Checked Or .klonpinsel.Checked Then
                    ' The undo snapshot follows once the pen has rested (maltimer).
                    maltimer.Start()
                End If
            End With
        End If
        linienstart = False
        inhalt.Refresh()
    End Sub

    Private Sub AuswahlSpiegeln_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BildAusZwischenablageHorizontalSpiegelnToolStripMenuItem.Click, BildAusZwischenablageVertikalSpiegelnToolStripMenuItem.Click, BildAusZwischenablageum90drehenToolStripMenuItem.Click
        ' All three menu items share one handler, and each sender chooses its own flip or turn.
        If sender Is BildAusZwischenablageHorizontalSpiegelnToolStripMenuItem Then schwebend_drehen(RotateFlipType.RotateNoneFlipX)
        If sender Is BildAusZwischenablageVertikalSpiegelnToolStripMenuItem Then schwebend_drehen(RotateFlipType.RotateNoneFlipY)
        If sender Is BildAusZwischenablageum90drehenToolStripMenuItem Then schwebend_drehen(RotateFlipType.Rotate90FlipNone)
    End Sub

    Private Sub AuswahlZoomen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AuswahlZoomenToolStripMenuItem.Click, inprozent.Click
        prozentschieber.Show()
    End Sub
End Class
