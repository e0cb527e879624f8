Partial Public Class Bildfenster
    Inherits System.Windows.Forms.Form

#Region "Hilfen: Zoom, Ansicht, Änderung"
    ''' <summary>
    ''' View pixels per picture pixel: fe_ansicht 200 gives 2.
    ''' </summary>
    Private Function zf() As Single
        Return info(Val(Tag)).fe_ansicht / 100
    End Function

    ''' <summary>
    ''' Rebuilds the zoomed view from the picture and its checked layers.
    ''' </summary>
    Friend Sub ansicht_neu()
        ' The old view image is kept so it can be disposed only after the control has the new one,
        ' and the control never holds a disposed image in between.
        Dim alt As Image = inhalt.Image
        inhalt.Image = ansichtbild()
        If alt IsNot Nothing Then alt.Dispose()
    End Sub

    ''' <summary>
    ''' Marks the picture changed, shows it again and takes an undo snapshot (retten False: the
    ''' snapshot was taken already, or the change is an undo step).
    ''' </summary>
    Friend Sub bild_geändert(Optional ByVal retten As Boolean = True)
        Dim i As Integer = Val(Tag)
        info(i).fe_geändert = True
        ' Width and height are read again from the bitmap because a change such as turning the
        ' picture can give it a new size, and zf-based selection clipping relies on these fields.
        info(i).fe_width = bilder(info(i).fe_bild).Width
        info(i).fe_height = bilder(info(i).fe_bild).Height
        ' Saving stays disabled for a window without a file name: Nothing and "" both fail the >
        ' "" test.
        Hauptfenster.speichernToolStripMenuItem.Enabled = info(i).fe_file > ""
        Hauptfenster.speichern.Enabled = info(i).fe_file > ""
        ansicht_neu()
        ' The next undo slot is the current counter plus one, so each call adds one snapshot after
        ' the current one.
        If retten Then rette_fenster(i, info(i).fe_undozaehler + 1)
    End Sub

    ''' <summary>
    ''' The selected part of the picture (lasso or rectangle), or Nothing without a selection.
    ''' </summary>
    Private Function auswahl_bild() As Bitmap
        Dim z As Single = zf()
        With info(Val(Tag))
            ' A lasso outranks the rectangle: fe_auswahl is ignored while any lasso points are
            ' stored.
            If .fe_lassodatenzaehler > 0 Then
                ' string_zu_polygon fills the shared ausschnittgrenzen, which inhalt_MouseDown
                ' reads right after this call to find the lasso's corner.
                string_zu_polygon(.fe_lassodaten, ausschnittgrenzen)
                Return schneide_lasso_aus(bilder(.fe_bild), ausschnittgrenzen)
            End If
            ' fe_auswahl is kept in view pixels, so it is divided by the zoom and then clipped to
            ' the picture; at zoom 2 a selection (10, 20, 300, 100) becomes (5, 10, 150, 50), and
            ' a part lying outside the picture is trimmed away.
            Dim r As Rectangle = Rectangle.Intersect(New Rectangle(0, 0, .fe_width, .fe_height), Rectangle.Round(New RectangleF(.fe_auswahl.X / z, .fe_auswahl.Y / z, .fe_auswahl.Width / z, .fe_auswahl.Height / z)))
            ' A selection that lies wholly outside the picture, or has no area, leaves r empty and
            ' falls through to Nothing.
            If r.Width > 0 And r.Height > 0 Then Return bilder(.fe_bild).Clone(r, Imaging.PixelFormat.Format32bppArgb)
        End With
        Return Nothing
    End Function

    ''' <summary>
    ''' Index 1 to 1000 of the text field under the view point x, y, or -1.
    ''' </summary>
    Private Function text_unter(ByVal x As Integer, ByVal y As Integer) As Integer
        ' ti_aktuell holds the fields of the active window only, so another window's view never
        ' hits a field.
        If Val(Tag) <> aktuelles_fenster Then Return -1
        ' The search runs downward because higher slots are drawn later and lie on top; where
        ' fields overlap the top one is found.
        For n As Integer = 1000 To 1 Step -1
            With ti_aktuell(n)
                If .inhalt > "" Then
                    ' The size is raised to at least 1 because a Font cannot be made with a size
                    ' of zero or less.
                    Using f As New Font(.fontname, Math.Max(1, .fontgrösse), .fontdarstellung, GraphicsUnit.Pixel)
                        ' The hit test uses the bounding rectangle of the turned text's path, so a
                        ' click near a slanted text can hit it outside its letters.
                        If im_rechteck(x, y, umhüllung_pfad(.inhalt, f, New Point(.x, .y), .winkel)) Then Return n
                    End Using
                End If
            End With
        Next
        Return -1
    End Function

    ''' <summary>
    ''' The text being typed becomes a text field of its own in the first free slot.
    ''' </summary>
    Private Sub text_ablegen()
        ' Empty typing is dropped; otherwise the text goes to the lowest empty slot, and if all
        ' 1000 slots are taken it is not kept.
        If temptext.inhalt > "" Then
            For n As Integer = 1 To 1000
                If Not ti_aktuell(n).inhalt > "" Then ti_aktuell(n) = temptext : Exit For
            Next
        End If
        ' Resetting to Nothing empties inhalt and fontname, which inhalt_Paint and
        ' TextAusZwischenablageEinfügen_Click test before using temptext.
        temptext = Nothing
        TextBox1.Text = ""
    End Sub

    ''' <summary>
    ''' Asks the print size for the measured line or zigzag; the sentence tells druckgröße which.
    ''' </summary>
    Private Sub druckgröße_zeigen(ByVal satz As String)
        ' The dialog is modal, so the caller goes on only after the print size was set or
        ' dismissed.
        druckgröße.Label1.Text = satz
        druckgröße.ShowDialog()
    End Sub

    ''' <summary>
    ''' Saves the curve points for the selected layer row.
    ''' </summary>
    Private Sub ak_sichern()
        ' The points are saved only when a layer row is selected; the row's index picks where
        ' speichere_ak stores them.
        If Hauptfenster.ebenenmanager.SelectedIndices.Count > 0 Then speichere_ak(aktuelles_fenster, Hauptfenster.ebenenmanager.SelectedIndices(0))
        ' A curve needs two points to be run, while clearing needs just one.
        KurveAusFührenToolStripMenuItem.Enabled = ak_index > 1
        AlleKurvenpunkteLöschenToolStripMenuItem.Enabled = ak_index > 0
        ' Refresh repaints at once, so the changed point markers show without waiting for the
        ' message loop.
        inhalt.Refresh()
    End Sub

    ''' <summary>
    ''' Inserts a curve point at index stelle, halfway between its neighbours.
    ''' </summary>
    Private Sub kurvenpunkt_einfügen(ByVal stelle As Integer)
        ' a is the point before stelle, or point 0 when inserting at the start; b is the point at
        ' stelle, or the last point when stelle is past the end.
        Dim a As PointF = ak(Math.Max(0, stelle - 1))
        Dim b As PointF = ak(Math.Min(stelle, ak_index - 1))
        ' The points from stelle on move up one slot, starting at the end so none is overwritten.
        For k As Integer = ak_index To stelle + 1 Step -1
            ak(k) = ak(k - 1)
        Next
        ' With points (0,0) and (10,0) and stelle 1 the new point is (5,0); when a and b coincide
        ' it is pushed 10 down and right so it does not hide under its neighbour.
        ak(stelle) = New PointF((a.X + b.X) / 2 + If(a = b, 10, 0), (a.Y + b.Y) / 2 + If(a = b, 10, 0))
        ak_index += 1
        ' The inserted point becomes the selected one, which inhalt_Paint draws in red.
        letzter_punkt = stelle
        ak_sichern()
    End Sub
#End Region

#Region "Zeichnen"
    ''' <summary>
    ''' Draws the marks over the view image: selection, lasso, measured lines, curve points, text
    ''' fields and tool previews; values kept in picture pixels are multiplied by the zoom, those
    ''' kept in view pixels are drawn as they are.
    ''' </summary>
    Private Sub inhalt_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles inhalt.Paint
        Dim i As Integer = Val(Tag)
        Dim z As Single = zf()
        Dim g As Graphics = e.Graphics
        ' A dialog that changed the picture sets erneuert before it refreshes the window.
        If erneuert And i = aktuelles_fenster Then erneuert = False : ansicht_neu()
        Using stift As New Pen(Color.Black)
            stift.DashStyle = Drawing2D.DashStyle.Dash
            With info(i)
                ' Only a selection with positive width and height is framed, as an ellipse when
                ' ellipse selection is on.
                If .fe_auswahl.Width > 0 And .fe_auswahl.Height > 0 Then
                    If Hauptfenster.ellipsenauswahl.Checked Then g.DrawEllipse(stift, .fe_auswahl) Else g.DrawRectangle(stift, .fe_auswahl)
                End If
                ' A polygon needs more than two points; passe_lassodaten_an turns the stored lasso
                ' string into the array rand for zoom z.
                If .fe_lassodatenzaehler > 2 And .fe_lassodaten > "" Then
                    Dim rand(0) As PointF
                    passe_lassodaten_an(z, rand, .fe_lassodaten)
                    g.DrawPolygon(stift, rand)
                End If
                ' bildpunkte is the lasso stroke being drawn, already in view pixels.
                If bildpunkte.Count > 1 Then g.DrawLines(stift, bildpunkte.ToArray)
                ' The reference line for the print size is kept in picture pixels and shows only
                ' when it has length.
                If .fe_linie_start <> .fe_linie_end Then g.DrawLine(Pens.Red, .fe_linie_start.X * z, .fe_linie_start.Y * z, .fe_linie_end.X * z, .fe_linie_end.Y * z)
                If (Hauptfenster.bemassung.Checked Or BemassungAnzeigenToolStripMenuItem.Checked) And .fe_bemassung > "" Then
                    ' fe_bemassung holds "x1|y1|x2|y2" entries in picture pixels, split by ";".
                    For Each linie As String In .fe_bemassung.Split(";"c)
                        Dim p() As Single = Array.ConvertAll(linie.Split("|"c), Function(t) CSng(t))
                        ' Pixel length over momentane_auflösungx gives inches, times 25.4
                        ' millimetres, scaled by the print percentage; a 300-pixel line at 300 and
                        ' 100 % is 25.4 mm, at 50 % 12.7 mm.
                        Dim länge As Double = Math.Sqrt((p(2) - p(0)) ^ 2 + (p(3) - p(1)) ^ 2) / momentane_auflösungx * 25.4 * .fe_druckmass / 100
                        ' A positive fe_realmass further multiplies the length; zero or less
                        ' leaves the printed length.
                        If .fe_realmass > 0 Then länge *= .fe_realmass
                        g.DrawLine(Pens.Blue, p(0) * z, p(1) * z, p(2) * z, p(3) * z)
                        ' The label is placed at the midpoint of the line in view pixels.
                        g.DrawString(Math.Round(länge, 1).ToString & " mm", SystemFonts.DefaultFont, Brushes.Blue, (p(0) + p(2)) / 2 * z, (p(1) + p(3)) / 2 * z)
                    Next
                End If
            End With
            ' Curve points and text fields belong to the active window, so other windows draw none
            ' of them.
            If i = aktuelles_fenster Then
                For k As Integer = 0 To ak_index - 1
                    ' Slots with a negative X are cleared points; each marker is a 5 by 5 square
                    ' centred on the point, red for the selected one.
                    If ak(k).X >= 0 Then g.FillRectangle(If(k = letzter_punkt, Brushes.Red, Brushes.Black), ak(k).X * z - 2, ak(k).Y * z - 2, 5, 5)
                Next
                For n As Integer = 1 To 1000
                    ' Fields are drawn in slot order, so a higher slot covers a lower one,
                    ' matching the search order in text_unter.
                    If ti_aktuell(n).inhalt > "" Then pfadtext(g, ti_aktuell(n), ti_aktuell(n).inhalt, ti_aktuell(n).winkel)
                Next
                ' The selected field gets a dashed frame around its turned path, the same
                ' rectangle text_unter tests against.
                If textfeldnummer > 0 Then
                    With ti_aktuell(textfeldnummer)
                        Using f As New Font(.fontname, Math.Max(1, .fontgrösse), .fontdarstellung, GraphicsUnit.Pixel)
                            Dim r As rechteckf = umhüllung_pfad(.inhalt, f, New Point(.x, .y), .winkel)
                            g.DrawRectangle(stift, r.left, r.top, r.right - r.left, r.bottom - r.top)
                        End Using
                    End With
                End If
                ' The typed text is shown only once it has a font, so TextBox1 text without
                ' settings from bildtext stays hidden.
                If temptext.inhalt > "" And temptext.fontname > "" Then pfadtext(g, temptext, temptext.inhalt, temptext.winkel)
            End If
            If zickzackliste.Count > 0 Then
                ' The clicked zigzag points are copied and the mouse position appended, so a
                ' rubber band runs from the last point to the mouse.
                Dim zug As New List(Of Point)(zickzackliste)
                zug.Add(New Point(mausxalt, mausyalt))
                g.DrawLines(Pens.Red, zug.ToArray)
            End If
            If (neubild_geholt Or zwischenablage_geholt) And zwischenausschnitt IsNot Nothing Then
                ' The carried picture is scaled by the zoom and placed so its grip point stays
                ' under the mouse: at zoom 2, grip 30 and mouse x 200 its left edge is at 140.
                g.DrawImage(zwischenausschnitt, mausxalt - moffsetx * z, mausyalt - moffsety * z, zwischenausschnitt.Width * z, zwischenausschnitt.Height * z)
            End If
            ' During distortion the text picture is stretched into the rectangle being dragged, in
            ' view pixels.
            If text_verzerrt And linienstart And zwischenausschnitt IsNot Nothing Then g.DrawImage(zwischenausschnitt, bestimme_rechteck(malstartx, malstarty, mausxalt, mausyalt))
            If linienstart Then
                Dim r As RectangleF = bestimme_rechteck(malstartx, malstarty, mausxalt, mausyalt)
                If Hauptfenster.Vignette_E.Checked Or Hauptfenster.kreis.Checked Or Hauptfenster.Ellipse_s.Checked Or Hauptfenster.gefüllte_ellipse.Checked Then
                    g.DrawEllipse(stift, r)
                ElseIf Hauptfenster.Vignette_R.Checked Or Hauptfenster.rechteck.Checked Or Hauptfenster.Rechteck_s.Checked Or Hauptfenster.gefülltes_rechteck.Checked Then
                    g.DrawRectangle(stift, r.X, r.Y, r.Width, r.Height)
                ElseIf Not text_verzerrt Then
                    ' With masstabbutton on, momentaner_key 16 keeps the end x at the start x and
                    ' 17 keeps the end y at the start y, the same lock inhalt_MouseUp uses.
                    g.DrawLine(Pens.Red, malstartx, malstarty, If(momentaner_key = 16 And Hauptfenster.masstabbutton.Checked, malstartx, mausxalt), If(momentaner_key = 17 And Hauptfenster.masstabbutton.Checked, malstarty, mausyalt))
                End If
            End If
            ' Painting-mode marks come last, with the same dashed pen.
            If Hauptfenster.malgruppe.Visible Then mal_paint(g, stift)
        End Using
    End Sub
#End Region

#Region "Maus"
    Private Sub inhalt_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles inhalt.MouseDown
        Dim i As Integer = Val(Tag)
        Dim z As Single = zf()
        ' The start point and the last point both begin at the press; inhalt_MouseMove measures
        ' its steps from mausxalt.
        mausxalt = e.X : mausyalt = e.Y
        malstartx = e.X : malstarty = e.Y
        comenu = e.Button = MouseButtons.Right
        If comenu Then
            ' Right button: the items of the context menu follow what lies under the mouse.
            cmenugeklickt = True
            ' The right-click point is kept for pasting text there and for deleting the dimension
            ' line under it.
            bemassung_x = e.X : bemassung_y = e.Y
            ' text_unter also sets textfeldnummer, which the text menu items then act on.
            textfeldnummer = text_unter(e.X, e.Y)
            For Each punkt As ToolStripItem In New ToolStripItem() {TextLöschenToolStripMenuItem, TextKopierenToolStripMenuItem, TextAusschneidenToolStripMenuItem, AusgewähltenTextNachVorneBringenToolStripMenuItem, AusgewähltenTextNachHintenBringenToolStripMenuItem, TextInWasserzeichenWandelnToolStripMenuItem, AusgewähltenTextEinbindenToolStripMenuItem, TextInZierschriftWandeln, AusgewähltenTextVerzerren}
                punkt.Enabled = textfeldnummer > 0
            Next
            letzter_punkt = -1
            ' A point within 5 view pixels of the click is chosen; if several are that close, the
            ' last one wins.
            For k As Integer = 0 To ak_index - 1
                If Math.Abs(ak(k).X * z - e.X) < 5 And Math.Abs(ak(k).Y * z - e.Y) < 5 Then letzter_punkt = k
            Next
            GewähltenKurvenpunktLöschenToolStripMenuItem.Enabled = letzter_punkt >= 0
            KurvenpunktVorDemGewähltenEinfügenToolStripMenuItem.Enabled = letzter_punkt >= 0
            KurvenpunktNachDemGewähltenEinfügenToolStripMenuItem.Enabled = letzter_punkt >= 0
            AlleKurvenpunkteLöschenToolStripMenuItem.Enabled = ak_index > 0
            KurveAusFührenToolStripMenuItem.Enabled = ak_index > 1
            BemaßungToolStripMenuItem.Enabled = info(i).fe_bemassung > ""
            ' These items work on the painting layer's change picture and need one to exist.
            Dim eb As Integer = malebene()
            For Each punkt As ToolStripItem In New ToolStripItem() {inprozent, AuswahlZoomenToolStripMenuItem, BildAusZwischenablageHorizontalSpiegelnToolStripMenuItem, BildAusZwischenablageVertikalSpiegelnToolStripMenuItem, BildAusZwischenablageum90drehenToolStripMenuItem}
                punkt.Enabled = eb >= 0 AndAlso ebenen(eb).veränderungsbild IsNot Nothing
            Next
            ' The refresh frames the text field found under the click.
            inhalt.Refresh()
            ' A right click starts no tool.
            Exit Sub
        End If
        If e.Button <> MouseButtons.Left Then Exit Sub
        With Hauptfenster
            If textstart Then
                ' bildtext's text is written where the picture is clicked, which ends bildtext: in
                ' painting mode on the layer painted on (else the base picture), else into the picture.
                temptext.x = e.X / z : temptext.y = e.Y / z
                Dim eb As Integer = -1
                ' In painting mode the painted layer is taken, or else the layer number in the
                ' second column of the first layer row.
                If .malgruppe.Visible And .ebenenmanager.Items.Count > 0 Then eb = If(malebene() >= 0, malebene(), Val(.ebenenmanager.Items(0).SubItems(1).Text))
                If eb >= 0 Then schreibe_text_neu(temptext, ebenen(eb).bild, 1) Else schreibe_text_neu(temptext, bilder(info(i).fe_bild), 1)
                ' Closing raises FormClosed, which clears temptext, so the text must be written
                ' before this line.
                bildtext.Close()
                If eb >= 0 Then ebene_fertig(eb) Else bild_geändert()
                Exit Sub
            End If
            ' In attach mode a carried picture is put down through the anheften dialog further on,
            ' not here.
            If (neubild_geholt Or zwischenablage_geholt) And Not .heften.Checked Then
                ' A carried or pasted picture is put down where its grip point is.
                Using gr As Graphics = Graphics.FromImage(bilder(info(i).fe_bild))
                    ' The picture is drawn at its own size in picture pixels; at zoom 0.5 a click
                    ' at x 100 puts its left edge at 200 minus the grip offset.
                    gr.DrawImage(zwischenausschnitt, e.X / z - moffsetx, e.Y / z - moffsety, zwischenausschnitt.Width, zwischenausschnitt.Height)
                End Using
                neubild_geholt = False
                zwischenablage_geholt = False
                bild_geändert()
                Exit Sub
            End If
            ' The first press of a distortion drag; the rectangle is finished in inhalt_MouseUp.
            If text_verzerrt Then linienstart = True : Exit Sub
            ' Painting mode takes every press apart from text writing, putting down and
            ' distortion.
            If .malgruppe.Visible Then mal_down(e) : Exit Sub
            If .auswahltool.Checked Or .feste_auswahl_ok.Checked Or .ellipsenauswahl.Checked Then
                ' kante gives 1 to 8 for an edge or corner of the selection; 9 marks a press
                ' inside it and 0 one elsewhere, which starts a new selection.
                kante_geklickt = kante(i, e.X, e.Y)
                If kante_geklickt = 0 And im_ausschnitt(i, e.X, e.Y) Then kante_geklickt = 9
                If kante_geklickt = 0 Then
                    info(i).fe_lassodatenzaehler = 0
                    info(i).fe_lassodaten = ""
                    info(i).fe_auswahl = New Rectangle(e.X, e.Y, 0, 0)
                    ' The fixed size is kept in picture pixels and scaled to the view; code 9
                    ' makes the drag move this frame rather than draw one.
                    If .feste_auswahl_ok.Checked And prini.feste_breite > 0 Then info(i).fe_auswahl.Size = New Size(prini.feste_breite * z, prini.feste_hoehe * z) : kante_geklickt = 9
                End If
                ' The timer scrolls the window while the drag goes past its edge and stops at
                ' mouse up or when no button is held.
                scrolltimer.Start()
            ElseIf .lasso1.Checked Then
                ' A new lasso is started only when asked or when none exists; otherwise the
                ' stroke's points are collected into the same lasso data.
                If info(i).fe_lassoneubeginn Or info(i).fe_lassodatenzaehler = 0 Then
                    info(i).fe_lassodaten = ""
                    info(i).fe_lassodatenzaehler = 0
                    ' A lasso and a rectangle selection never stand together.
                    info(i).fe_auswahl = Rectangle.Empty
                End If
                info(i).fe_lassoneubeginn = False
                bildpunkte = New List(Of PointF)
                bildpunkte.Add(New PointF(e.X, e.Y))
            ElseIf .normal.Checked Or .heften.Checked Then
                If neubild_geholt And .heften.Checked Then
                    ' Attaching takes an undo snapshot; cancelling leaves the picture as it was.
                    Dim stand As Integer = info(i).fe_undozaehler
                    anheften.ShowDialog()
                    If info(i).fe_undozaehler > stand Then bild_geändert(False) Else ansicht_neu()
                Else
                    ' Picks up the selection (or the whole picture): it can be put down in a
                    ' window or dragged into the layout, which reads neubildinfo and moffsetx/y.
                    zwischenausschnitt = auswahl_bild()
                    ' The grip point is measured from the selection's top-left corner in picture
                    ' pixels; for a lasso, from the corner of the polygon's bounds that
                    ' auswahl_bild just filled.
                    Dim ecke As New PointF(info(i).fe_auswahl.X / z, info(i).fe_auswahl.Y / z)
                    If info(i).fe_lassodatenzaehler > 0 Then ecke = polygon_zu_rechteck(ausschnittgrenzen).Location
                    ' With no usable selection the whole picture is carried, gripped from its
                    ' origin.
                    If zwischenausschnitt Is Nothing Then zwischenausschnitt = New Bitmap(bilder(info(i).fe_bild)) : ecke = PointF.Empty
                    neubildinfo = i
                    ' The corner is clamped at 0 as auswahl_bild clips the selection; a selection
                    ' starting 20 pixels left of the picture and a click at 50 at zoom 1 gives
                    ' grip 50.
                    moffsetx = e.X / z - Math.Max(0, ecke.X)
                    moffsety = e.Y / z - Math.Max(0, ecke.Y)
                    neubild_geholt = True
                End If
            ElseIf .texteingabe.Checked Then
                ' Focus first: GotFocus puts back the text fields kept at LostFocus. On Windows it
                ' comes before the click, under Mono only with Focus(), so after it a text put
                ' down here would be lost.
                Focus()
                textfeldnummer = text_unter(e.X, e.Y)
                ' A click on a field selects it for dragging; a click elsewhere keeps the text
                ' being typed and moves the typing point here.
                If textfeldnummer < 0 Then text_ablegen() : mausx = e.X : mausy = e.Y
            ElseIf .farbtest.Checked Then
                ' The point is clamped to the last column and row, so a click on the view's far
                ' edge reads an existing pixel.
                colneu = bilder(info(i).fe_bild).GetPixel(Math.Min(e.X / z, info(i).fe_width - 1), Math.Min(e.Y / z, info(i).fe_height - 1))
                farbinfo.ShowDialog()
            ElseIf .masstabbutton.Checked Or .bemassung.Checked Or .DrehenNachBezugslinieToolStripMenuItem.Checked Or .Vignette_E.Checked Or .Vignette_R.Checked Then
                ' These tools draw a rubber band from the press point in inhalt_Paint until the
                ' button is released.
                linienstart = True
            End If
        End With
        inhalt.Refresh()
    End Sub

    Private Sub inhalt_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles inhalt.MouseMove
        Dim i As Integer = Val(Tag)
        Dim z As Single = zf()
        ' The step since the last event drives moving and resizing; mausxalt is updated before
        ' anything else returns.
        Dim dx As Integer = e.X - mausxalt
        Dim dy As Integer = e.Y - mausyalt
        mausxalt = e.X : mausyalt = e.Y
        ' Without the left button the mouse only hovers: the text to write follows it, and the
        ' view is redrawn only when something follows the mouse.
        If e.Button <> MouseButtons.Left Then
            If textstart Then temptext.x = e.X / z : temptext.y = e.Y / z
            If neubild_geholt Or zwischenablage_geholt Or zickzackliste.Count > 0 Or lpoint > 0 Or textstart Then inhalt.Refresh()
            Exit Sub
        End If
        ' Distortion is left out here so its drag can run in painting mode too.
        If Hauptfenster.malgruppe.Visible And Not text_verzerrt Then mal_move(e, dx, dy) : Exit Sub
        With Hauptfenster
            If (.auswahltool.Checked Or .feste_auswahl_ok.Checked Or .ellipsenauswahl.Checked) And Not text_verzerrt Then
                Dim r As Rectangle = info(i).fe_auswahl
                ' Code 9 moves the whole frame by the step.
                If kante_geklickt = 9 Then r.Offset(dx, dy)
                If kante_geklickt = 0 Then
                    Dim ey As Single = e.Y
                    ' Ctrl draws a square.
                    If Control.ModifierKeys = Keys.Control Then ey = malstarty + If(e.Y < malstarty, -1, 1) * Math.Abs(e.X - malstartx)
                    r = Rectangle.Round(bestimme_rechteck(malstartx, malstarty, e.X, ey))
                End If
                ' Codes 1, 5 and 7 move the left edge: a step of 4 adds 4 to X and takes 4 from
                ' the width, so the right edge stays.
                If kante_geklickt = 1 Or kante_geklickt = 5 Or kante_geklickt = 7 Then r.X += dx : r.Width -= dx
                If kante_geklickt = 2 Or kante_geklickt = 6 Or kante_geklickt = 8 Then r.Width += dx
                ' Codes 3, 5 and 6 move the top edge in the same way; the corner codes combine one
                ' horizontal and one vertical edge.
                If kante_geklickt = 3 Or kante_geklickt = 5 Or kante_geklickt = 6 Then r.Y += dy : r.Height -= dy
                If kante_geklickt = 4 Or kante_geklickt = 7 Or kante_geklickt = 8 Then r.Height += dy
                info(i).fe_auswahl = r
            ElseIf .lasso1.Checked Then
                bildpunkte.Add(New PointF(e.X, e.Y))
            ElseIf .texteingabe.Checked And textfeldnummer > 0 Then
                ' Field positions are in picture pixels, so the view step is divided by the zoom.
                ti_aktuell(textfeldnummer).x += dx / z
                ti_aktuell(textfeldnummer).y += dy / z
            End If
        End With
        inhalt.Refresh()
    End Sub

    Private Sub inhalt_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles inhalt.MouseUp
        Dim i As Integer = Val(Tag)
        Dim z As Single = zf()
        If e.Button <> MouseButtons.Left Then Exit Sub
        ' The selection drag has ended, so scrolling after the mouse ends too.
        scrolltimer.Stop()
        If text_verzerrt And linienstart Then
            ' The distorted text is put down stretched into the dragged rectangle.
            Using gr As Graphics = Graphics.FromImage(bilder(info(i).fe_bild))
                ' The dragged rectangle is turned into picture pixels before the text picture is
                ' stretched into it.
                Dim r As RectangleF = bestimme_rechteck(malstartx / z, malstarty / z, e.X / z, e.Y / z)
                ' A drag without area writes nothing, but the distortion mode still ends below.
                If r.Width > 0 And r.Height > 0 Then gr.DrawImage(zwischenausschnitt, r)
            End Using
            text_verzerrt = False
            linienstart = False
            bild_geändert()
            Exit Sub
        End If
        If Hauptfenster.malgruppe.Visible Then mal_up(e) : Exit Sub
        Dim ex As Integer = e.X
        Dim ey As Integer = e.Y
        ' Clearing linienstart before the tool branches removes the rubber band at the next
        ' refresh.
        linienstart = False
        With Hauptfenster
            If .auswahltool.Checked Or .feste_auswahl_ok.Checked Or .ellipsenauswahl.Checked Then
                Dim da As Boolean = info(i).fe_auswahl.Width > 0 And info(i).fe_auswahl.Height > 0
                .Auswahl.Enabled = da
                .ZuschneidenToolStripMenuItem.Enabled = da
                ' An ellipse selection becomes lasso data, so cutting, copying and deleting follow
                ' the ellipse rather than its rectangle.
                If da And .ellipsenauswahl.Checked Then
                    tausche_auswahl_zu_lasso()
                    passe_lassodaten_an(z, lassodaten1, info(i).fe_lassodaten)
                    übertrage_lassodaten(lassodaten1, ausschnittgrenzen, info(i).fe_lassodatenzaehler)
                End If
            ElseIf .lasso1.Checked Then
                Dim geglättet As New List(Of PointF)
                ' The stroke is smoothed before its points go into the lasso data.
                glaette(bildpunkte, 3, geglättet)
                For Each p As PointF In geglättet
                    sammle_lassodaten(p.X, p.Y, info(i).fe_lassodaten, info(i).fe_lassodatenzaehler)
                Next
                bildpunkte = New List(Of PointF)
                ' Only a lasso with more than two points is usable for cutting out.
                If info(i).fe_lassodatenzaehler > 2 Then
                    passe_lassodaten_an(z, lassodaten1, info(i).fe_lassodaten)
                    übertrage_lassodaten(lassodaten1, ausschnittgrenzen, info(i).fe_lassodatenzaehler)
                    .ZuschneidenToolStripMenuItem.Enabled = True
                End If
            ElseIf .masstabbutton.Checked Then
                ' The same axis lock as in inhalt_Paint straightens the measured line.
                If momentaner_key = 16 Then ex = malstartx
                If momentaner_key = 17 Then ey = malstarty
                ' The line is kept in picture pixels, and the print-size dialog opens only when it
                ' has length.
                info(i).fe_linie_start = New Point(malstartx / z, malstarty / z)
                info(i).fe_linie_end = New Point(ex / z, ey / z)
                If info(i).fe_linie_start <> info(i).fe_linie_end Then druckgröße_zeigen("Die angegebene Strecke soll auf dem Papier")
            ElseIf .bemassung.Checked And (ex <> malstartx Or ey <> malstarty) Then
                With info(i)
                    ' The start (100, 40) and end (300, 40) at zoom 2 add "50|20|150|20", with ";"
                    ' before it when lines exist already.
                    .fe_bemassung &= If(.fe_bemassung > "", ";", "") & CInt(malstartx / z) & "|" & CInt(malstarty / z) & "|" & CInt(ex / z) & "|" & CInt(ey / z)
                    ' A dimension line marks the picture changed but takes no undo snapshot.
                    .fe_geändert = True
                End With
            ' A drag with no horizontal extent leaves the picture unturned.
            ElseIf .DrehenNachBezugslinieToolStripMenuItem.Checked And ex <> malstartx Then
                ' The picture turns so that the drawn line becomes level.
                Dim neu As Bitmap = bild_drehen_layout(bilder(info(i).fe_bild), Math.Atan2(ey - malstarty, ex - malstartx) * 180 / Math.PI, info(i).fe_hintergrundfarbe)
                ' The old bitmap is disposed only after the turned one was made from it.
                bilder(info(i).fe_bild).Dispose()
                bilder(info(i).fe_bild) = neu
                bild_geändert()
            ElseIf .Vignette_E.Checked Or .Vignette_R.Checked Then
                ' Emptied first, so a dialog closed without a choice leaves it empty and nothing
                ' is drawn.
                info(i).fe_vignettenart = ""
                Vignette.ShowDialog()
                ' The vignette rectangle is turned into picture pixels.
                Dim r As Rectangle = Rectangle.Round(bestimme_rechteck(malstartx / z, malstarty / z, ex / z, ey / z))
                If info(i).fe_vignettenart > "" Then
                    Using gr As Graphics = Graphics.FromImage(bilder(info(i).fe_bild))
                        Vignette_a(r.X, r.Y, r.Width, r.Height, info(i).fe_vignettenbreite, gr, info(i).fe_vignettenart = "Rechteck", info(i).fe_vignettenfarbe)
                    End Using
                    bild_geändert()
                End If
            End If
        End With
        inhalt.Refresh()
    End Sub

    ''' <summary>
    ''' While text is typed, letters go to KeyPress; Mono would otherwise take them as menu
    ''' mnemonics of the main window without Alt.
    ''' </summary>
    Protected Overrides Function ProcessDialogChar(ByVal charCode As Char) As Boolean
        ' Returning False lets the character go on to KeyPress instead of the mnemonic handling.
        If Hauptfenster.texteingabe.Checked Or Hauptfenster.textangabe.Checked Then Return False
        Return MyBase.ProcessDialogChar(charCode)
    End Function

    Private Sub inhalt_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles inhalt.MouseClick
        ' Each left click adds a zigzag point in view pixels; painting mode gets none.
        If e.Button = MouseButtons.Left And Hauptfenster.Zickzack.Checked And Not Hauptfenster.malgruppe.Visible Then
            zickzackliste.Add(New Point(e.X, e.Y))
            inhalt.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' A double click ends the zigzag line; its length sets the print size.
    ''' </summary>
    Private Sub zickzack_fertig()
        ' The points are copied before clearing, since the dialog reads Momentane_zickzackliste.
        Momentane_zickzackliste = New List(Of Point)(zickzackliste)
        zickzackliste.Clear()
        druckgröße_zeigen("Der angegebene Streckenzug soll auf dem Papier")
    End Sub
#End Region

#Region "Zeitgeber und verdeckte Felder"
    ''' <summary>
    ''' Freehand strokes are saved for undo once the pen has rested for copytime.
    ''' </summary>
    Private Sub maltimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles maltimer.Tick
        ' Stopping first makes each rest save only one snapshot.
        maltimer.Stop()
        rette_fenster(Val(Tag), info(Val(Tag)).fe_undozaehler + 1)
    End Sub

    ''' <summary>
    ''' While a selection is dragged beyond the window's edge, the window scrolls after it.
    ''' </summary>
    Private Sub scrolltimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles scrolltimer.Tick
        Dim p As Point = PointToClient(MousePosition)
        ' The distance of the mouse beyond the client area: 30 pixels past the right edge gives
        ' 30, a point inside gives 0.
        scrolldeltax = If(p.X < 0, p.X, Math.Max(0, p.X - ClientSize.Width))
        scrolldeltay = If(p.Y < 0, p.Y, Math.Max(0, p.Y - ClientSize.Height))
        ' The getter of AutoScrollPosition gives negative values, so they are negated before the
        ' step is added.
        If scrolldeltax <> 0 Or scrolldeltay <> 0 Then AutoScrollPosition = New Point(-AutoScrollPosition.X + scrolldeltax, -AutoScrollPosition.Y + scrolldeltay)
        ' Without a pressed button the timer stops itself, even if mouse up was not seen.
        If MouseButtons = MouseButtons.None Then scrolltimer.Stop()
    End Sub

    ''' <summary>
    ''' Shows the picture again at the view size in fe_ansicht (the main window sets it first).
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        ' The view is rebuilt at the new zoom, then the window's Resize handler runs for the new
        ' view size.
        ansicht_neu()
        Bildfenster_Resize(Me, e)
    End Sub

    Private Sub neuegröße_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles neuegröße.TextChanged
        ' Text that is no positive number leaves the view as it is.
        If Val(neuegröße.Text) > 0 Then
            ' The previous percentage is kept in altegröße before it is overwritten.
            altegröße.Text = info(Val(Tag)).fe_ansicht.ToString
            info(Val(Tag)).fe_ansicht = Val(neuegröße.Text)
            Button1_Click(Me, e)
            Hauptfenster.Ansichtsgröße.Text = "Ansicht: " & neuegröße.Text & "%"
        End If
    End Sub

    ''' <summary>
    ''' Text typed in the editor window shows on the picture.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox1.TextChanged
        temptext.inhalt = TextBox1.Text
        inhalt.Refresh()
    End Sub

    ''' <summary>
    ''' bildtext reports here: "Text" when it opens, "Änderung" on each change. Its text, in its
    ''' font, size, colour and angle, follows the mouse over the picture until a click writes it.
    ''' </summary>
    Private Sub nachricht_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles nachricht.TextChanged
        ' Emptying nachricht below raises this event again; the empty text ends it here.
        If nachricht.Text = "" Then Exit Sub
        ' The handler is added only on "Text", when bildtext opens, not on each "Änderung".
        If nachricht.Text = "Text" Then AddHandler bildtext.FormClosed, AddressOf bildtext_zu
        With bildtext.bildtext_eingabe
            temptext.inhalt = .Text
            temptext.fontname = .Font.Name
            ' The editor's size is a print size, so it is divided by the print percentage: 24 at
            ' 50 % gives 48 picture pixels.
            temptext.fontgrösse = .Font.Size / info(Val(Tag)).fe_druckmass * 100
            temptext.fontdarstellung = .Font.Style
            temptext.farbe = .ForeColor
            temptext.fontfarbe = New SolidBrush(.ForeColor)
        End With
        temptext.winkel = bildtext.textwinkel.Value
        ' The text starts at the last mouse position, in picture pixels.
        temptext.x = mausxalt / zf()
        temptext.y = mausyalt / zf()
        textstart = True
        ' Emptied, so that the next "Änderung" is a change again.
        nachricht.Text = ""
        inhalt.Refresh()
    End Sub

    ''' <summary>
    ''' Closed bildtext leaves nothing to write: "schließen" drops its text.
    ''' </summary>
    Private Sub bildtext_zu(ByVal sender As Object, ByVal e As FormClosedEventArgs)
        textstart = False
        ' Nothing is written after closing: textstart ends and temptext is emptied.
        temptext = Nothing
        inhalt.Refresh()
    End Sub
#End Region

#Region "Kontextmenü: Auswahl"
    Private Sub KeineAuswahl_Click(ByVal sender As Object, ByVal e As EventArgs) Handles KeineAuswahl.Click
        With info(Val(Tag))
            ' Both kinds of selection are cleared, so auswahl_bild returns Nothing afterwards.
            .fe_auswahl = Rectangle.Empty
            .fe_lassodatenzaehler = 0
            .fe_lassodaten = ""
        End With
        Hauptfenster.Auswahl.Enabled = False
        Hauptfenster.ZuschneidenToolStripMenuItem.Enabled = False
        If Hauptfenster.malgruppe.Visible Then ebene_absetzen()
        inhalt.Refresh()
    End Sub

    Private Sub allesauswählen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles allesauswählen.Click
        With info(Val(Tag))
            .fe_lassodatenzaehler = 0
            ' The selection covers the whole view image, in view pixels like any drawn selection;
            ' the lasso counter of 0 makes the lasso string ignored.
            .fe_auswahl = New Rectangle(0, 0, inhalt.Image.Width, inhalt.Image.Height)
        End With
        Hauptfenster.Auswahl.Enabled = True
        Hauptfenster.ZuschneidenToolStripMenuItem.Enabled = True
        inhalt.Refresh()
    End Sub

    Private Sub AlsNeuesBild_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AlsNeuesBildToolStripMenuItem.Click, AlsNeuesBildToolStripMenuItem1.Click
        Dim b As Bitmap = auswahl_bild()
        If b Is Nothing Then Exit Sub
        ' The selected part goes through tempfile into a new window.
        b.Save(tempfile, Imaging.ImageFormat.Png)
        b.Dispose()
        ' The second menu item cuts: the selection is deleted after copying.
        If sender Is AlsNeuesBildToolStripMenuItem1 Then LöschenToolStripMenuItem.PerformClick()
        neues_fenster("")
        ' The new window's first snapshot takes undo slot 0.
        rette_fenster(aktuelles_fenster, 0)
    End Sub

    Private Sub InDieZwischenablage_Click(ByVal sender As Object, ByVal e As EventArgs) Handles InDieZwischenablageToolStripMenuItem.Click, InDieZwischenablageToolStripMenuItem1.Click
        Dim b As Bitmap = auswahl_bild()
        ' Without a selection the whole picture is copied.
        If b Is Nothing Then b = New Bitmap(bilder(info(Val(Tag)).fe_bild))
        zwischenablage = b
        Clipboard.SetImage(b)
        If sender Is InDieZwischenablageToolStripMenuItem1 Then LöschenToolStripMenuItem.PerformClick()
    End Sub

    Private Sub SpeichernUnter_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SpeichernUnterToolStripMenuItem.Click, SpeichernUnterToolStripMenuItem1.Click
        ' Saving a part works only when registriert is set.
        If Not registriert Then Exit Sub
        Dim b As Bitmap = auswahl_bild()
        If b Is Nothing Then Exit Sub
        Using d As New SaveFileDialog
            d.Filter = "PNG|*.png|JPG|*.jpg|BMP|*.bmp|TIF|*.tif|GIF|*.gif"
            If d.ShowDialog() = DialogResult.OK Then
                ' FilterIndex counts from 1 and the formats follow the filter's order: "JPG", the
                ' second entry, picks Jpeg.
                b.Save(d.FileName, New Imaging.ImageFormat() {Imaging.ImageFormat.Png, Imaging.ImageFormat.Jpeg, Imaging.ImageFormat.Bmp, Imaging.ImageFormat.Tiff, Imaging.ImageFormat.Gif}(d.FilterIndex - 1))
                If sender Is SpeichernUnterToolStripMenuItem1 Then LöschenToolStripMenuItem.PerformClick()
            End If
        End Using
        ' The cut-out bitmap is disposed whether or not it was saved.
        b.Dispose()
    End Sub

    ''' <summary>
    ''' The selected area takes the picture's background colour.
    ''' </summary>
    Private Sub LöschenToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles LöschenToolStripMenuItem.Click
        Dim z As Single = zf()
        With info(Val(Tag))
            Using gr As Graphics = Graphics.FromImage(bilder(.fe_bild)), pinsel As New SolidBrush(.fe_hintergrundfarbe)
                If .fe_lassodatenzaehler > 0 Then
                    ' The lasso polygon is in picture pixels already, while the rectangle below is
                    ' divided by the zoom.
                    string_zu_polygon(.fe_lassodaten, ausschnittgrenzen)
                    gr.FillPolygon(pinsel, ausschnittgrenzen)
                ElseIf .fe_auswahl.Width > 0 Then
                    gr.FillRectangle(pinsel, .fe_auswahl.X / z, .fe_auswahl.Y / z, .fe_auswahl.Width / z, .fe_auswahl.Height / z)
                Else
                    ' Leaving here disposes the graphics and brush, and without a selection no
                    ' snapshot is taken.
                    Exit Sub
                End If
            End Using
        End With
        bild_geändert()
    End Sub

    Private Sub AuswahlAlsFesteAuswahl_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AuswahlAlsFesteAuswahlÜbernehmenToolStripMenuItem.Click
        ' The size is kept in picture pixels; inhalt_MouseDown scales it back by the zoom.
        prini.feste_breite = info(Val(Tag)).fe_auswahl.Width / zf()
        prini.feste_hoehe = info(Val(Tag)).fe_auswahl.Height / zf()
        Hauptfenster.feste_auswahl_ok.Checked = True
    End Sub
#End Region

#Region "Kontextmenü: Ausdruckgröße und Bemaßung"
    Private Sub ÜberDieBildbreite_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ÜberDieBildbreiteToolStripMenuItem.Click, ÜberDieBildhöheToolStripMenuItem.Click
        With info(Val(Tag))
            .fe_linie_start = Point.Empty
            ' The reference line runs along the whole width or height in picture pixels, so the
            ' print size is given for that side.
            .fe_linie_end = If(sender Is ÜberDieBildbreiteToolStripMenuItem, New Point(.fe_width, 0), New Point(0, .fe_height))
        End With
        druckgröße_zeigen("Die angegebene Strecke soll auf dem Papier")
    End Sub

    Private Sub InProzent_Click(ByVal sender As Object, ByVal e As EventArgs) Handles InProzentToolStripMenuItem.Click, InOriginalgrößeToolStripMenuItem.Click
        With info(Val(Tag))
            ' Original size prints the picture at its own resolution.
            Dim wert As Single = If(sender Is InOriginalgrößeToolStripMenuItem, momentane_auflösungx / Math.Max(1, .fe_xaufl) * 100, Val(InputBox("Druckgröße in Prozent:", "Ausdruckgröße", Math.Round(.fe_druckmass, 2).ToString)))
            ' Zero or negative sizes are refused.
            If wert <= 0 Then Exit Sub
            .fe_druckmass = wert
            .fe_geändert = True
            Hauptfenster.druckausgabe.Text = "Druck: " & Math.Round(wert, 2).ToString & "%"
        End With
    End Sub

    Private Sub ÜberEineStrecke_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ÜberEineStreckeToolStripMenuItem.Click
        Hauptfenster.noaction.PerformClick()
        ' Checking masstabbutton lets the next drag measure the reference line.
        Hauptfenster.masstabbutton.Checked = True
    End Sub

    Private Sub BemassungAnzeigen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BemassungAnzeigenToolStripMenuItem.Click
        BemassungAnzeigenToolStripMenuItem.Checked = Not BemassungAnzeigenToolStripMenuItem.Checked
        inhalt.Refresh()
    End Sub

    Private Sub BemaßungLöschen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BemaßungLöschenToolStripMenuItem.Click, AlleLöschenToolStripMenuItem.Click
        Dim z As Single = zf()
        Dim bleiben As New List(Of String)
        With info(Val(Tag))
            ' With BemaßungLöschen only lines through the right-click point are dropped; with
            ' AlleLöschen AndAlso stops before in_linie and no line is kept.
            For Each linie As String In .fe_bemassung.Split(";"c)
                Dim p() As String = linie.Split("|"c)
                If sender Is BemaßungLöschenToolStripMenuItem AndAlso Not in_linie(bemassung_x / z, bemassung_y / z, p(0), p(1), p(2), p(3)) Then bleiben.Add(linie)
            Next
            .fe_bemassung = String.Join(";", bleiben.ToArray)
            .fe_geändert = True
        End With
        inhalt.Refresh()
    End Sub
#End Region

#Region "Kontextmenü: Kurve"
    Private Sub KurveAusFühren_Click(ByVal sender As Object, ByVal e As EventArgs) Handles KurveAusFührenToolStripMenuItem.Click
        führe_kurve_aus(False)
    End Sub

    Private Sub AlleKurvenpunkteLöschen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AlleKurvenpunkteLöschenToolStripMenuItem.Click
        ' Slots are set to (-1, -1), the value inhalt_Paint skips.
        For k As Integer = 0 To 5000
            ak(k) = New PointF(-1, -1)
        Next
        ak_index = 0
        letzter_punkt = -1
        ak_sichern()
    End Sub

    Private Sub GewähltenKurvenpunktLöschen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles GewähltenKurvenpunktLöschenToolStripMenuItem.Click
        ' The later points move down one slot over the chosen one.
        For k As Integer = letzter_punkt To ak_index - 1
            ak(k) = ak(k + 1)
        Next
        ak_index -= 1
        letzter_punkt = -1
        ak_sichern()
    End Sub

    Private Sub KurvenpunktVorDemGewählten_Click(ByVal sender As Object, ByVal e As EventArgs) Handles KurvenpunktVorDemGewähltenEinfügenToolStripMenuItem.Click
        ' Inserting at the chosen index puts the new point before it.
        kurvenpunkt_einfügen(letzter_punkt)
    End Sub

    Private Sub KurvenpunktNachDemGewählten_Click(ByVal sender As Object, ByVal e As EventArgs) Handles KurvenpunktNachDemGewähltenEinfügenToolStripMenuItem.Click
        ' Inserting one slot later puts the new point after it.
        kurvenpunkt_einfügen(letzter_punkt + 1)
    End Sub
#End Region

#Region "Kontextmenü: Text"
    Private Sub TextKopieren_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TextKopierenToolStripMenuItem.Click, TextAusschneidenToolStripMenuItem.Click
        ' ti_temp keeps the copied field, whose style later pastes take.
        ti_temp = ti_aktuell(textfeldnummer)
        Clipboard.SetText(ti_temp.inhalt)
        ' Cutting is copying followed by the delete item.
        If sender Is TextAusschneidenToolStripMenuItem Then TextLöschenToolStripMenuItem.PerformClick()
    End Sub

    Private Sub TextLöschen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TextLöschenToolStripMenuItem.Click
        ' Setting the slot to Nothing empties inhalt, so the slot counts as free.
        ti_aktuell(textfeldnummer) = Nothing
        textfeldnummer = -1
        inhalt.Refresh()
    End Sub

    ''' <summary>
    ''' Pastes clipboard text as a new text field at the mouse, styled like the last copied one
    ''' or, without one, like the text being typed.
    ''' </summary>
    Private Sub TextAusZwischenablageEinfügen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TextAusZwischenablageEinfügenToolStripMenuItem.Click
        If Not Clipboard.ContainsText Then Exit Sub
        ' Any text being typed is stored first, since temptext is replaced next.
        text_ablegen()
        ' Style comes from the last copied field, else from slot 1; with neither having a font
        ' nothing is pasted.
        temptext = If(ti_temp.fontname > "", ti_temp, ti_aktuell(1))
        If Not temptext.fontname > "" Then Exit Sub
        temptext.inhalt = Clipboard.GetText
        temptext.x = bemassung_x / zf()
        temptext.y = bemassung_y / zf()
        ' The pasted text goes into the first free slot like typed text.
        text_ablegen()
        inhalt.Refresh()
    End Sub

    Private Sub TextNachVorne_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AusgewähltenTextNachVorneBringenToolStripMenuItem.Click, AusgewähltenTextNachHintenBringenToolStripMenuItem.Click
        ' Later fields are drawn over earlier ones: front is one slot up, back one slot down.
        Dim ziel As Integer = textfeldnummer + If(sender Is AusgewähltenTextNachVorneBringenToolStripMenuItem, 1, -1)
        ' Moving past slot 1 or slot 1000 does nothing.
        If ziel < 1 Or ziel > 1000 Then Exit Sub
        Dim t As textinfo = ti_aktuell(ziel)
        ti_aktuell(ziel) = ti_aktuell(textfeldnummer)
        ti_aktuell(textfeldnummer) = t
        textfeldnummer = ziel
        inhalt.Refresh()
    End Sub

    Private Sub TextEinbinden_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AusgewähltenTextEinbindenToolStripMenuItem.Click, GesamtenTextEinbindenToolStripMenuItem.Click
        ' The typed text is stored first, so writing all text includes it.
        text_ablegen()
        For n As Integer = 1 To 1000
            If ti_aktuell(n).inhalt > "" And (n = textfeldnummer Or sender Is GesamtenTextEinbindenToolStripMenuItem) Then
                ' Each chosen field is drawn into the picture at factor 1 and then removed from
                ' the fields.
                schreibe_text_neu(ti_aktuell(n), bilder(info(Val(Tag)).fe_bild), 1)
                ti_aktuell(n) = Nothing
            End If
        Next
        textfeldnummer = -1
        ' One snapshot covers every field written.
        bild_geändert()
    End Sub

    Private Sub TextInWasserzeichenWandeln_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TextInWasserzeichenWandelnToolStripMenuItem.Click
        If textfeldnummer < 1 Then Exit Sub
        ' A cancelled dialog leaves the field as it is.
        If wasserzeichen.ShowDialog() <> DialogResult.OK Then Exit Sub
        schreibe_text_transparent(bilder(info(Val(Tag)).fe_bild), ti_aktuell(textfeldnummer), prini.wasserzeichen_transparenz, prini.wasserzeichen_schatten)
        ti_aktuell(textfeldnummer) = Nothing
        textfeldnummer = -1
        bild_geändert()
    End Sub

    Private Sub TextInZierschriftWandeln_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TextInZierschriftWandeln.Click
        Dim n As Integer = textfeldnummer
        Text_Aus_Layout_Gewählt = False
        ' The dialog opens even without a selected field, but then nothing is applied.
        If Brushmaker.ShowDialog() <> DialogResult.OK Or n < 1 Then Exit Sub
        With ti_aktuell(n)
            .brushbezeichner = PubBrush
            Using f As New Font(.fontname, Math.Max(1, .fontgrösse), .fontdarstellung, GraphicsUnit.Pixel)
                Dim r As rechteckf = umhüllung_pfad(.inhalt, f, New Point(.x, .y), .winkel)
                ' The brush area is the text's bounds, at least 1 by 1.
                .brushbezeichner.ausschnitt = New Rectangle(r.left, r.top, Math.Max(1, r.right - r.left), Math.Max(1, r.bottom - r.top))
            End Using
            .fontfarbe = make_brush(.brushbezeichner)
        End With
        ' PubBrush is set back to a solid brush after its settings were copied.
        PubBrush.art = "System.Drawing.Solidbrush"
        inhalt.Refresh()
    End Sub

    ''' <summary>
    ''' The chosen text becomes a picture that is stretched into the next dragged rectangle.
    ''' </summary>
    Private Sub AusgewähltenTextVerzerren_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AusgewähltenTextVerzerren.Click
        If textfeldnummer < 1 Then Exit Sub
        Dim t As textinfo = ti_aktuell(textfeldnummer)
        Dim r As rechteckf
        Using f As New Font(t.fontname, Math.Max(1, t.fontgrösse), t.fontdarstellung, GraphicsUnit.Pixel)
            r = umhüllung_pfad(t.inhalt, f, New Point(t.x, t.y), t.winkel)
        End Using
        ' The bitmap is the text's bounds in picture pixels, at least 1 by 1.
        zwischenausschnitt = New Bitmap(CInt(Math.Max(1, (r.right - r.left) / zf())), CInt(Math.Max(1, (r.bottom - r.top) / zf())))
        ' The position is moved so the text's bounds begin at the bitmap's origin.
        t.x -= r.left / zf()
        t.y -= r.top / zf()
        schreibe_text_neu(t, zwischenausschnitt, 1)
        ' The field is removed; the text returns only when inhalt_MouseUp draws the stretched
        ' picture.
        ti_aktuell(textfeldnummer) = Nothing
        textfeldnummer = -1
        text_verzerrt = True
        inhalt.Refresh()
    End Sub

    Private Sub EditorZeigen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles EditorZeigenToolStripMenuItem.Click
        bildtexteditor.Show()
        bildtexteditor.TextBox1.Text = temptext.inhalt
        ' The item stays disabled while the editor is shown.
        EditorZeigenToolStripMenuItem.Enabled = False
    End Sub

    Private Sub eigenschaft_Click(ByVal sender As Object, ByVal e As EventArgs) Handles eigenschaft.Click
        With info(Val(Tag))
            ' Millimetres are pixels over momentane_auflösungx times 25.4 times the print
            ' percentage: 3000 pixels at 300 and 100 % give 254 mm.
            MsgBox("Größe: " & .fe_width & " x " & .fe_height & " Pixel" & vbCr & "Auflösung: " & .fe_xaufl & " x " & .fe_yaufl & " dpi" & vbCr & _
                   "Format: " & .fe_format.ToString & ", " & .fe_farbtiefe & " Bit" & vbCr & "Datei: " & .fe_file & vbCr & _
                   "Druckgröße: " & Math.Round(.fe_druckmass, 2) & " % = " & Math.Round(.fe_width / momentane_auflösungx * 25.4 * .fe_druckmass / 100) & " x " & Math.Round(.fe_height / momentane_auflösungx * 25.4 * .fe_druckmass / 100) & " mm", MsgBoxStyle.OkOnly, "Bildeigenschaft")
        End With
    End Sub
#End Region

End Class
