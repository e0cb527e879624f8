' Hit-tests the mouse against a window's selection rectangle and against layout fields, computes
' the bounding box of a rotated rectangle and uses it to rotate bitmaps, mirrors images, opens
' image windows, draws a spoked wheel and renders preview text. Several routines work on shared
' module arrays: info() holds per-window data indexed by window number, layout_feld() holds layout
' elements and ebenen() holds layers. The fixed-size arrays are kept compact by shifting elements
' and refilling the last slot. umhüllung feeds bild_drehen_layout. scan_aus is called with False
' before and True after a message box in neues_fenster.
Imports System.Math
Imports System.Drawing.Drawing2D


Partial Module allgemeines




    ''' <summary>
    ''' Returns 1 to 4 for the left, right, top or bottom edge and 5 to 8 for the top-left,
    ''' top-right, bottom-left or bottom-right corner of the window's selection rectangle, or 0 for
    ''' a miss. Each hit zone reaches 3 pixels either side of the line. Example: with X=10, Y=20,
    ''' Width=100, Height=50, point (12,22) gives 5, (12,40) gives 1 and (60,70) gives 4.
    ''' </summary>
    Function kante(ByVal nummer As Integer, ByVal x As Integer, ByVal y As Integer) As Integer
        'bestimmt die Kante, die das Bildfenster berührt
        'Dimension: Breite des gezeichneten Streifens / 2 im Bildschirm

        'Auswahlrechteck wird mit den Ecken und anschließend mit seinen Seiten verglichen;
        'zuerst die diagonalen Ecken (oben links, unten rechts), dann die anderen (oben rechts, unten links)

        With info(nummer).fe_auswahl
            ' A zero-width selection counts as no selection, so nothing can be grabbed. The height
            ' is not checked here.
            If .Width > 0 Then
                'liefer Wert der Ecke zurück
                If x >= .X - 3 And x <= .X + 3 And y >= .Y - 3 And y <= .Y + 3 Then
                    ' Corners are tested first, in the order top-left, top-right, bottom-left,
                    ' bottom-right. When the rectangle is narrower than 6 pixels the corner zones
                    ' overlap, and the earlier corner wins.
                    Return 5    'obere linke Ecke
                ElseIf x >= .X + .Width - 3 And x <= .X + .Width + 3 And y >= .Y - 3 And y <= .Y + 3 Then
                    Return 6    'obere rechte Ecke
                ElseIf x >= .X - 3 And y >= .Y + .Height - 3 And x <= .X + 3 And y <= .Y + .Height + 3 Then
                    Return 7    'untere linke Ecke
                ElseIf x >= .X + .Width - 3 And y >= .Y + .Height - 3 And x <= .X + .Width + 3 And y <= .Y + .Height + 3 Then
                    Return 8    'untere rechte Ecke
                End If

                'liefert Wert der Kante zurück
                If x >= .X - 3 And x < .X + 3 Then
                    If y >= .Y And y <= .Y + .Height Then
                        Return 1    'linke Kante
                    End If
                End If
                ' The zone bounds differ from edge to edge: the left zone includes X-3 but not
                ' X+3, the right and bottom zones exclude both ends, and the top zone includes
                ' both. The left edge is tested before the right one, so on a very narrow
                ' rectangle the left edge wins.
                If x > .X + .Width - 3 And x < .X + .Width + 3 Then
                    If y >= .Y And y <= .Y + .Height Then
                        Return 2    'rechte Kante
                    End If
                End If

                If y >= .Y - 3 And y <= .Y + 3 Then
                    If x >= .X And x <= .X + .Width Then
                        Return 3    'obere kante
                    End If
                End If
                If y > .Y + .Height - 3 And y < .Y + .Height + 3 Then
                    If x >= .X And x <= .X + .Width Then
                        Return 4    'untere kante
                    End If
                End If

                Return 0
            Else
                Return 0
            End If
        End With
    End Function
    ''' <summary>
    ''' Uses the same corner and edge codes and 3-pixel zones as kante, but works on a layout
    ''' element's x, y, breite and höhe in Single coordinates. A field counts if either its width or
    ''' its height is positive.
    ''' </summary>
    Function layoutkante(ByVal nummer As Integer, ByVal x As Single, ByVal y As Single) As Integer

        With layout_feld(nummer)
            'liefert zurück, wo die Maus auf das Feld geklickt wird:
            '1 links/2 rechts/3 oben/4 unten/5 oben links/6 oben rechts/7 unten links/8 unten rechts

            If .breite > 0 Or .höhe > 0 Then
                ' Example: x=50, y=50, breite=200. A click at (248,52) fails the top-left test and
                ' matches top-right, giving 6.
                If x >= .x - 3 And x <= .x + 3 And y >= .y - 3 And y <= .y + 3 Then Return 5 'obere linke Ecke
                If x >= .x + .breite - 3 And x <= .x + .breite + 3 And y >= .y - 3 And y <= .y + 3 Then Return 6 'obere rechte Ecke
                If x >= .x - 3 And y >= .y + .höhe - 3 And x <= .x + 3 And y <= .y + .höhe + 3 Then Return 7 'untere linke Ecke
                If x >= .x + .breite - 3 And y >= .y + .höhe - 3 And x <= .x + .breite + 3 And y <= .y + .höhe + 3 Then Return 8 'untere rechte Ecke

                If x >= .x - 3 And x < .x + 3 Then 'Seiten
                    If y >= .y And y <= .y + .höhe Then Return 1    'linke Kante
                End If
                If x > .x + .breite - 3 And x < .x + .breite + 3 Then
                    If y >= .y And y <= .y + .höhe Then Return 2    'rechte Kante
                End If

                If y >= .y - 3 And y <= .y + 3 Then     'obere Kante
                    If x >= .x And x <= .x + .breite Then Return 3
                End If
                If y > .y + .höhe - 3 And y < .y + .höhe + 3 Then   'untere kante
                    If x >= .x And x <= .x + .breite Then Return 4
                End If
                Return 0
            Else
                Return 0    'keine gültige Kante bei Texten (höhe = breite = 0)
            End If
        End With

    End Function
    ''' <summary>
    ''' Hit-tests a layout element as drawn at its print scale. Width and height are scaled, but the
    ''' origin and the 3-pixel tolerance are not.
    ''' </summary>
    Function layoutkante_bild(ByVal nummer As Integer, ByVal x As Single, ByVal y As Single) As Integer
        'layoutkante für große Darstellung

        With layout_feld(nummer)
            ' druckmasstab is a percentage. Example: breite=200 and druckmasstab=50 give maßs=0.5,
            ' so the right edge lies at x+100.
            Dim maßs As Single = .druckmasstab / 100
            If .breite > 0 Or .höhe > 0 Then
                If x >= .x - 3 And x <= .x + 3 And y >= .y - 3 And y <= .y + 3 Then Return 5 'obere linke Ecke
                If x >= .x + .breite * maßs - 3 And x <= .x + .breite * maßs + 3 And y >= .y - 3 And y <= .y + 3 Then Return 6 'obere rechte Ecke
                If x >= .x - 3 And y >= .y + .höhe * maßs - 3 And x <= .x + 3 And y <= .y + .höhe * maßs + 3 Then Return 7 'untere linke Ecke
                If x >= .x + .breite * maßs - 3 And y >= .y + .höhe * maßs - 3 And x <= .x + .breite * maßs + 3 And y <= .y + .höhe * maßs + 3 Then Return 8 'untere rechte Ecke

                If x >= .x - 3 And x < .x + 3 Then 'Seiten
                    If y >= .y And y <= .y + .höhe * maßs Then Return 1    'linke Kante
                End If
                If x > .x + .breite * maßs - 3 And x < .x + .breite * maßs + 3 Then
                    If y >= .y And y <= .y + .höhe * maßs Then Return 2    'rechte Kante
                End If

                If y >= .y - 3 And y <= .y + 3 Then     'obere Kante
                    If x >= .x And x <= .x + .breite * maßs Then Return 3
                End If
                If y > .y + .höhe * maßs - 3 And y < .y + .höhe * maßs + 3 Then   'untere kante
                    If x >= .x And x <= .x + .breite * maßs Then Return 4
                End If
                Return 0
            Else
                Return 0    'keine gültige Kante bei Texten (höhe = breite = 0)
            End If
        End With

    End Function
    ''' <summary>
    ''' Returns the axis-aligned bounding box of a breite×höhe rectangle rotated by winkel degrees
    ''' about the insertion point (x,y). One formula is chosen per quadrant of the angle. winkel is
    ''' passed ByRef and receives the normalised angle.
    ''' </summary>
    Function umhüllung(ByVal x As Single, ByVal y As Single, ByVal breite As Single, ByVal höhe As Single, ByRef winkel As Single) As rechteckf
        'gibt die Bounds zur Bestimmung des Fensters bei Drehung, gegeben sind Einfügepunkt und Rechtecksdaten und Winkel

        Dim web As Double = (winkel Mod 360)
        ' A negative angle is shifted up by 360, so -90 becomes 270.
        If winkel < 0 Then
            web = 360 + winkel
        End If
        ' The caller's angle variable is overwritten with the normalised value.
        winkel = web
        web = web * PI / 180
        Dim x0, y0 As Single
        x0 = x
        y0 = y
        Dim f As rechteckf

        'überprüfung für den ersten quadranten:
        If winkel <= 90 Then
            'sicher für x>0 und y<0
            f.left = x0 - Abs(höhe) * Sin(web)
            ' Example: breite=100, höhe=50 at 90° gives left=-50, right=0, top=0, bottom=100, so
            ' width and height swap. At 45° the box is about 106 by 106, that is (100+50)·0.707.
            f.right = x0 + Abs(breite) * Cos(web)
            f.top = y0
            f.bottom = y0 + Abs(höhe) * Cos(web) + Abs(breite) * Sin(web)
        End If

        ' Example at 180°: cos=-1 and sin=0 give left=-100, right=0, top=-50, bottom=0. The box
        ' keeps its size of 100×50 but lies up and to the left of the insertion point.
        If winkel > 90 And winkel <= 180 Then
            'überprüfung für den zweiten quadranten: x<0, y<0
            f.left = x0 + Abs(breite) * Cos(web) - Abs(höhe) * Sin(web)
            f.right = x0
            f.top = y0 + Abs(höhe) * Cos(web)
            f.bottom = y0 + Abs(breite) * Sin(web)

        End If
        If winkel > 180 And winkel <= 270 Then
            'überprüfung für den dritten quadranten: y>0; x<0
            f.left = x0 + Abs(breite) * Cos(web)
            f.right = x0 - Abs(höhe) * Sin(web)
            f.top = y0 + Abs(höhe) * Cos(web) + Abs(breite) * Sin(web)
            f.bottom = y0
        End If

        ' A full 360 is reduced to 0 by Mod, so no angle needs to reach this branch at 360.
        If winkel > 270 And winkel < 360 Then
            'überprüfung für den vierten quadranten: x>0, y>0
            f.left = x0
            f.right = x0 + Abs(breite) * Cos(web) - Abs(höhe) * Sin(web)
            f.top = y0 + Abs(breite) * Sin(web)
            f.bottom = y0 + Abs(höhe) * Cos(web)
        End If
        Return f
    End Function


    ''' <summary>
    ''' Makes a new bitmap just large enough for the image rotated by winkel, fills the uncovered
    ''' corners with füllfarbe and draws the image centred.
    ''' </summary>
    Function bild_drehen_layout(ByVal bild As Bitmap, ByVal winkel As Single, ByVal füllfarbe As Color) As Bitmap
        'Layout: Linkskoordinatensystem, zeichne das Bild vom Rand mit seinem Rechteckskoordinaten
        Dim b As Bitmap
        Dim f As rechteckf
        ' winkel is ByVal here, so the normalisation inside umhüllung changes only this local
        ' copy, and that copy is used for the rotation below. Example: a 100×50 image at 90°
        ' yields a 50×100 bitmap.
        f = umhüllung(0, 0, bild.Width, bild.Height, winkel)
        Dim breite, höhe As Integer
        breite = CInt(f.right - f.left)
        höhe = CInt(f.bottom - f.top)
        b = New Bitmap(breite, höhe)
        Using g As Graphics = Graphics.FromImage(b)

            g.InterpolationMode = InterpolationMode.HighQualityBicubic

            g.Clear(füllfarbe)
            ' Appending the translation while the rotation is prepended makes each point rotate
            ' about the origin first and then move to the bitmap centre. That is why the image is
            ' drawn centred on (0,0).
            g.TranslateTransform(breite / 2, höhe / 2, Drawing2D.MatrixOrder.Append)
            ' GDI+ turns positive angles clockwise on screen, so 360-winkel turns the image
            ' counter-clockwise by winkel.
            g.RotateTransform(360 - winkel)  'drehen
            g.DrawImage(bild, New Rectangle(CInt((0 - bild.Width) / 2), CInt((0 - bild.Height) / 2), bild.Width, bild.Height))
            g.ResetTransform()
        End Using
        Return b
    End Function 'lässt ein bild drehen, Füllfarbe muss angegeben werden

    ''' <summary>
    ''' The picture mirrored left to right (horizontal) or top to bottom, drawn anew onto three
    ''' corner points: libgdiplus's RotateFlip leaves a bitmap that was drawn on unchanged (Mono).
    ''' </summary>
    Function gespiegelt(ByVal bild As Image, ByVal horizontal As Boolean) As Bitmap
        ' DrawImage with three points maps the source's upper-left, upper-right and lower-left
        ' corners onto these destinations. The default set sends the top row to the bottom, which
        ' is a top-to-bottom flip. The result always has the source's size.
        Dim w As Integer = bild.Width
        Dim h As Integer = bild.Height
        Dim ecken() As PointF = {New PointF(0, h), New PointF(w, h), New PointF(0, 0)}
        ' Sending upper-left to (w,0) and upper-right to (0,0) swaps left and right.
        If horizontal Then ecken = New PointF() {New PointF(w, 0), New PointF(0, 0), New PointF(w, h)}
        gespiegelt = New Bitmap(w, h)
        Using g As Graphics = Graphics.FromImage(gespiegelt)
            g.DrawImage(bild, ecken)
        End Using
    End Function

    ''' <summary>
    ''' anaus=True puts the scanner overlay, the layout window and the text editor back on top.
    ''' False lets them drop behind, so a dialog can be seen.
    ''' </summary>
    Public Sub scan_aus(ByVal anaus As Boolean)
        'schaltet den Scanner (topmost == true) bzw die ganze sache aus
        If scannerunterlage IsNot Nothing Then
            scannerunterlage.TopMost = anaus
        End If

        If layout1.Visible Then
            If anaus = False Then
                ' The oben control is only clicked when its Checked state differs from anaus, so
                ' its own click handling performs the switch. It is never clicked twice.
                If layout1.oben.Checked = True Then layout1.oben.PerformClick()
            Else
                If layout1.oben.Checked = False Then layout1.oben.PerformClick()
            End If
        End If

        If Layout_Texteditor.Visible Then Layout_Texteditor.TopMost = anaus

        If anaus = True Then
            ' After the topmost windows are restored, focus returns to the image window that was
            ' current before the dialog.
            If fensterobjekt(aktuelles_Fenster_nach_Dialog) IsNot Nothing Then fensterobjekt(aktuelles_Fenster_nach_Dialog).Focus()
        End If
    End Sub
    ''' <summary>
    ''' Opens a new image window under Hauptfenster with a free number N from freies_fenster. It
    ''' resets info(N), makes the window current and enables the image menus. A number of 100 or
    ''' more means no slot is free.
    ''' </summary>
    Public Sub neues_fenster(ByVal namen As String)
        Dim N As Integer = freies_fenster()
        If N < 100 Then
            'freie Fensternummer gefunden

            Dim bm As New Bildfenster()

            bm.MdiParent = Hauptfenster

            ' An empty name creates an untitled window marked as unsaved. A given name is used as
            ' the title and the window counts as saved.
            If namen = "" Then
                bm.Text = "Ohne Titel [" & (N.ToString) & "]"
                info(N).fe_gespeichert = False
            Else
                bm.Text = namen
                info(N).fe_gespeichert = True
            End If



            ' The pending file path is consumed here and cleared, so the next window opened does
            ' not inherit it.
            info(N).fe_file = frischer_file
            frischer_file = ""

            info(N).fe_name = bm.Text
            info(N).fe_tag = N
            info(N).fe_posx = 0
            info(N).fe_posy = 0
            info(N).fe_hintergrundfarbe = Color.White
            info(N).fe_lassodaten = ""
            Dim r As New Rectangle
            r.X = 0
            r.Y = 0
            r.Width = 0
            r.Height = 0
            info(N).fe_auswahl = r

            ' The form's Tag holds the slot number as a string. This is what links the window to
            ' info(N).
            bm.Tag = N.ToString

            ' Both current-window numbers are set before Show and Focus, so the new window is
            ' already current while it is shown.
            aktuelles_fenster = N
            aktuelles_Fenster_nach_Dialog = N
            bm.Show()


            bm.Focus()

            'Menü anpassen
            With Hauptfenster
                ' Save As is only enabled when registriert is True. The other menu items are
                ' always enabled once a window exists.
                If registriert = True Then .SpeichernUnterToolStripMenuItem.Enabled = True
                .AnsichtToolStripMenuItem.Enabled = True
                .AllesAuswählenToolStripMenuItem.Enabled = True
                .BildVerzerren.Enabled = True
                .SchwarzweißBildSäubernToolStripMenuItem.Enabled = True
                .ObjekteImBildFreistellen.Enabled = True
            End With

        Else
            'kein freies Fenster
            scan_aus(False)
            ' The message box is bracketed by scan_aus(False) and scan_aus(True) so that topmost
            ' windows cannot hide it.
            MsgBox("Sie können nur maximal 100 Fenster öffnen." & vbCr & "Bitte schließen Sie ein anderes Fenster" & vbCr & "bevor Sie ein neues öffnen!")
            scan_aus(True)
        End If
    End Sub
    ''' <summary>
    ''' Draws a spoked wheel on a bitmap: spokes, a rim ring, an optional tyre line, a hub with an
    ''' axle hole and optional tick lines. The background colour is made transparent at the end.
    ''' Sizes come in the unit chosen by faktor. The wheel centre is (ra, ra).
    ''' </summary>
    Public Function male_rad(ByVal ra As Single, ByVal rd As Single, ByVal nd As Single, ByVal ni As Single, ByVal sz As Integer, ByVal sd As Single, ByVal sdi As Single, ByVal drehwinkel As Single, ByVal innenfarbe As Color, ByVal faktor As Integer, ByVal transparent As Boolean) As Bitmap
        'ra = radius außen
        'rd = radiusdicke außen
        'nd = radius nabe
        'ni = radius nabeninnen
        'sz = speichenzahl
        'sd = speichendicke
        'sdi = speichendickeinnen in grad
        'drehwinkel; gibt an, um wieviel Grad die Speichen gegenüber der horiz. Linie nach oben in math. Positivem Sinn (nach rechts) gedreht sind
        Dim breite, höhe, radiusf, i As Single
        Dim px As Integer
        Dim messbild As Bitmap
        Dim groesse(0 To 4) As Point, sw, x As Single
        Dim hintergrundfarbe As Color = info(aktuelles_fenster).fe_hintergrundfarbe

        ' 0 takes the sizes as pixels, 1 as centimetres and 2 as inches, converted with the screen
        ' resolution and the window's print scale in percent. Any other value leaves radiusf at 0.
        Select Case faktor 'umrechnung der maße auf die physikalische größe
            Case 0 'prozent
                radiusf = 1
            Case 1 '(cm in bildpunkte)
                ' Example: resolution 300 and fe_druckmass 100 give radiusf of about 118.1, so
                ' ra=5 cm becomes 591 pixels after rounding.
                radiusf = momentane_auflösungx / 2.54 / info(aktuelles_fenster).fe_druckmass * 100
            Case 2 '(inch)
                radiusf = momentane_auflösungx / info(aktuelles_fenster).fe_druckmass * 100
        End Select

        'umskalieren
        ra = CInt(ra * radiusf)
        rd = CInt(rd * radiusf)
        nd = CInt(nd * radiusf)
        ni = CInt(ni * radiusf)
        sd = CInt(sd * radiusf)
        sdi = CInt(sdi * radiusf)

        ' The bitmap allows a line width of margin on each side beyond the wheel's diameter of
        ' 2·ra.
        messbild = New Bitmap(CInt(2 * ra + 2 * Hauptfenster.liniendicke.Value), CInt(2 * ra + 2 * Hauptfenster.liniendicke.Value))
        breite = ra
        höhe = ra
        Dim pen As Pen = New Pen(Hauptfenster.linienfarbe.BackColor, CSng(Hauptfenster.liniendicke.Value))

        ' ToArgb of -1 is opaque white. It is nudged to 254,255,255 so that the MakeTransparent on
        ' a white background at the end does not also clear the wheel's interior.
        If innenfarbe.ToArgb = -1 Then
            'ersetzen der weißen farbe durch einen leicht getönten farbkode
            innenfarbe = Color.FromArgb(255, 254, 255, 255)
        End If


        Dim brush As Brush = New SolidBrush(innenfarbe)
        Using g As Graphics = Graphics.FromImage(messbild)
            g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality

            g.Clear(hintergrundfarbe)

            If sz > 0 Then 'nur wenn speichen gezeichnet werden sollen
                'die speichen:
                x = CSng(360 / sz)
                sw = sd / 2
                Dim sinnenweg As Single
                sinnenweg = sdi / 2
                ' x is the spoke spacing in degrees. Example: sz=7 gives 51.43, and the loop runs
                ' for 0 up to 308.57, seven spokes in all, because the next step passes 359.
                For i = 0 To 359 Step x
                    Dim wi1, wa1, x1, y1, wi2, x2, y2, x3, y3, wi4, x4, y4 As Single
                    'außen
                    wa1 = (i + drehwinkel) * Math.PI / 180 - sinnenweg / nd

                    ' The hub ends of a spoke sit on radius nd at ± sinnenweg/nd radians. Dividing
                    ' a half-width by the radius turns it into an angle, so the spoke's width at
                    ' the hub is about sdi.
                    x1 = nd * Cos(wa1)
                    y1 = nd * Sin(wa1)


                    'aussenkante
                    wi2 = ((i + drehwinkel) * Math.PI / 180) + sinnenweg / nd

                    x2 = nd * Cos(wi2)
                    y2 = nd * Sin(wi2)

                    'in der mitte
                    wi1 = (i + drehwinkel) * Math.PI / 180 - sw / (ra - rd)

                    ' The rim ends sit on the rim's inner radius ra-rd, at ± half of sd turned
                    ' into an angle the same way.
                    x3 = (ra - rd) * Cos(wi1)
                    y3 = (ra - rd) * Sin(wi1)
                    'außenkante
                    wi4 = (i + drehwinkel) * Math.PI / 180 + sw / (ra - rd)

                    x4 = (ra - rd) * Cos(wi4)
                    y4 = (ra - rd) * Sin(wi4)
                    ' The points are ordered hub-left, rim-left, rim-right, hub-right and back to
                    ' hub-left, so the quadrilateral does not cross itself.
                    groesse(0).X = CInt(x1 + breite)
                    groesse(0).Y = CInt(y1 + höhe)
                    groesse(1).X = CInt(x3 + breite)
                    groesse(1).Y = CInt(y3 + höhe)
                    groesse(3).X = CInt(x2 + breite)
                    groesse(3).Y = CInt(y2 + höhe)
                    groesse(2).X = CInt(x4 + breite)
                    groesse(2).Y = CInt(y4 + höhe)
                    groesse(4).X = CInt(x1 + breite)
                    groesse(4).Y = CInt(y1 + höhe)
                    g.FillPolygon(brush, groesse)
                    ' Only the two long sides are stroked. The hub and the rim ring drawn
                    ' afterwards cover the spoke ends.
                    g.DrawLine(pen, x1 + breite, y1 + höhe, x3 + breite, y3 + höhe)
                    g.DrawLine(pen, x2 + breite, y2 + höhe, x4 + breite, y4 + höhe)
                Next
            End If


            Dim pend As New Pen(Hauptfenster.linienfarbe.BackColor, rd)
            Dim peni As New Pen(innenfarbe, Max(1, rd - 2 * Hauptfenster.liniendicke.Value))
            px = CInt(breite)
            Dim py As Integer = CInt(höhe)
            Dim dm As Integer = CInt(2 * ra)
            ' Insetting by rd/2 and shrinking the diameter by rd keeps the rd-wide stroke inside
            ' the bitmap, from 0 to 2·ra.
            g.DrawEllipse(pend, rd / 2, rd / 2, dm - rd, dm - rd)
            ' The narrower interior-colour stroke over the line-colour ring leaves an outline one
            ' line width thick on both sides of the rim.
            g.DrawEllipse(peni, rd / 2, rd / 2, dm - rd, dm - rd)
            If rad.reifen.Checked = True Then
                'das reifenprofil tun
                Dim pene As Pen = New Pen(Hauptfenster.linienfarbe.BackColor, CSng(Max(1, Hauptfenster.liniendicke.Value)))
                ' The tyre line runs inside the rim at an inset of two line widths.
                g.DrawEllipse(pene, 2 * Hauptfenster.liniendicke.Value, 2 * Hauptfenster.liniendicke.Value, dm - 4 * Hauptfenster.liniendicke.Value, dm - 4 * Hauptfenster.liniendicke.Value)
                pene.Dispose()
            End If

            pend.Dispose()
            peni.Dispose()
            ' The hub is filled after the spokes, which hides their inner ends. The circle of
            ' radius ni is only outlined and marks the axle hole.
            g.FillEllipse(brush, px - nd, py - nd, nd * 2, nd * 2)
            g.DrawEllipse(pen, px - nd, py - nd, nd * 2, nd * 2)
            g.DrawEllipse(pen, px - ni, py - ni, ni * 2, ni * 2)
            If rad.unterteilung.Checked = True Then
                'sind striche vorgegeben
                Dim penu As Pen = New Pen(Hauptfenster.linienfarbe.BackColor, CSng(Max(1, Hauptfenster.liniendicke.Value)))
                If sz > 0 Then
                    Dim i0 As Single


                    x = 360 / sz
                    ' The ticks fall in every second gap between spokes, offset by half a spacing.
                    For i0 = 0 To 359 Step x * 2
                        Dim winkel As Single = (i0 + drehwinkel + x / 2) * Math.PI / 180
                        Dim x1, x2, y1, y2 As Single
                        x1 = (px - rd) * Cos(winkel)
                        y1 = (py - rd) * Sin(winkel)
                        ' In VB arithmetic a checked Boolean counts as -1. With the tyre shown,
                        ' the tick therefore stops 2 line widths inside the outer edge. Example:
                        ' px=100 and line width 2 give radius 96 instead of 100.
                        x2 = (px + 2 * Hauptfenster.liniendicke.Value * rad.reifen.Checked) * Cos(winkel)
                        y2 = (py + 2 * Hauptfenster.liniendicke.Value * rad.reifen.Checked) * Sin(winkel)
                        g.DrawLine(penu, px + x1, py + y1, px + x2, py + y2)
                    Next
                End If
                penu.Dispose()
            End If

            brush.Dispose()
            pen.Dispose()
        End Using
        ' Only the background colour becomes transparent. The interior follows only when
        ' transparent is True, using the tinted colour if white was replaced.
        messbild.MakeTransparent(hintergrundfarbe)
        If transparent = True Then
            messbild.MakeTransparent(innenfarbe)
        End If
        Return messbild
    End Function

    ''' <summary>
    ''' Copies a layout text element into a textinfo, with the cursor placed at position 0.
    ''' </summary>
    Public Function layout_totextinfo(ByVal la As layout) As textinfo
        Return New textinfo With {.inhalt = la.textinhalt, .x = la.x, .y = la.y, .winkel = la.drehwinkel, .fontdarstellung = la.font_style, .fontfarbe = la.farbe, .fontname = la.font_name, .cursor_pos = 0, .fontgrösse = la.font_size, .höhe_in_einheit = la.font_anzeige, .einheit = la.herkunft, .outlined = la.font_outlined, .textrand = la.font_textrand, .brushbezeichner = la.font_brushbezeichner}
    End Function
    ''' <summary>
    ''' Removes the entry at Nummer by moving every later entry up one place and clearing the last
    ''' slot. The array keeps its length, and an index past the end changes nothing. Example:
    ''' {"a","b","c"} with Nummer 0 becomes {"b","c",""}.
    ''' </summary>
    Public Sub lösche_array_element(ByRef feld() As String, ByVal Nummer As Integer)
        If Nummer < feld.Length Then
            If Nummer < feld.Length - 1 Then
                Dim zähler As Integer
                For zähler = Nummer To feld.Length - 2
                    feld(zähler) = feld(zähler + 1)
                Next
                ' When the For loop ends, zähler equals Length-1, so this clears the last slot.
                feld(zähler) = ""
            Else
                feld(Nummer) = ""
            End If
        End If
    End Sub
    ''' <summary>
    ''' Inserts texte at nummer by moving later entries down one place. The array keeps its length,
    ''' so the last entry is lost. Example: {"a","b","c"} with 1 and "x" becomes {"a","x","b"}.
    ''' </summary>
    Public Sub insert_array_element(ByRef feld() As String, ByVal nummer As Integer, ByVal texte As String)
        If nummer < feld.Length Then
            If nummer < feld.Length - 1 Then
                For i As Integer = feld.Length - 1 To nummer + 1 Step -1
                    feld(i) = feld(i - 1)
                Next
                feld(nummer) = texte
            Else
                feld(nummer) = texte
            End If
        End If
    End Sub

    ''' <summary>
    ''' Deletes layout element nummer and disposes its bitmap. It moves the elements up to 5000
    ''' forward one place and puts a new empty layout into slot 5000.
    ''' </summary>
    Sub lösche_element(ByVal nummer As Integer)
        Dim i As Integer
        Dim l As layout
        l = New layout
        If layout_feld(nummer).bild IsNot Nothing Then layout_feld(nummer).bild.Dispose()
        For i = nummer To 4999
            layout_feld(i) = layout_feld(i + 1)
        Next
        layout_feld(5000) = l
    End Sub
    ''' <summary>
    ''' Opens a gap at nummer by moving elements down one place, which overwrites the old slot 5000.
    ''' The emptied slot is left as Nothing for the caller to fill.
    ''' </summary>
    Sub insert_element(ByVal nummer As Integer)
        Dim i As Integer
        For i = 4999 To nummer Step -1
            layout_feld(i + 1) = layout_feld(i)
        Next
        layout_feld(nummer) = Nothing
    End Sub

    ''' <summary>
    ''' Deletes the temporary layer files of one window from temporaire_malebenen.
    ''' </summary>
    Public Sub lösche_retouren(ByVal fensternummer As Integer)
        If IO.Directory.Exists(temporaire_malebenen) Then
            Dim dateien() As String = IO.Directory.GetFiles(temporaire_malebenen)
            ' The trailing dash stops window 1's prefix "sa1-" from matching window 10's "sa10-"
            ' files.
            Dim suchbegriff As String = temporaire_malebenen & "\sa" & fensternummer.ToString & "-"
            Dim zähler As Integer
            For zähler = 0 To dateien.Length - 1
                If dateien(zähler).StartsWith(suchbegriff) Then
                    IO.File.Delete(dateien(zähler))
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Removes every layer of window fenummer from ebenen, indexes 0 to 4999, and disposes its
    ''' three bitmaps. The later entries move up each time. Example: if layers 3 and 4 both belong
    ''' to the window, removing 3 moves 4 into slot 3, and that slot is tested again.
    ''' </summary>
    Sub lösche_alle_layer(ByVal fenummer As Integer)
        Dim i As Integer = 0
        Dim z As Integer = 0
        ' The filler for the freed last slot is based on ebenen(5000), with its window number set
        ' to -1.
        Dim l As layer = ebenen(5000)
        l.fensternummer = -1
        While i <> 5000
            If ebenen(i).fensternummer = fenummer Then
                If ebenen(i).bild IsNot Nothing Then ebenen(i).bild.Dispose()
                If ebenen(i).veränderungsbild IsNot Nothing Then ebenen(i).veränderungsbild.Dispose()
                If ebenen(i).drehbild IsNot Nothing Then ebenen(i).drehbild.Dispose()
                For z = i To 4999
                    ebenen(z) = ebenen(z + 1)
                Next
                ebenen(5000) = l
                i -= 1 'damit im nächsten Durchgang das nachgerückte Element geprüft wird
            End If
            i += 1
        End While

    End Sub

    ''' <summary>
    ''' Draws ti's text onto bild, scaled by masstab, as a filled path that is optionally rotated
    ''' and outlined. Empty text draws nothing. qu values other than 1 request anti-aliased text
    ''' rendering.
    ''' </summary>
    Public Sub schreibe_vorschautext(ByRef ti As textinfo, ByVal bild As Bitmap, ByVal masstab As Single, Optional ByVal qu As Integer = 1)
        'einfache routine, die nur den neuen text auf das ti bringt, nicht aber auf dem text editor
        Dim textdaten As textinfo = ti
        Dim familie As FontFamily
        Dim graph As GraphicsPath
        Dim col As FontFamily
        Dim br As Brush
        Dim einfügepunkt As PointF
        Dim matrix As Drawing2D.Matrix
        If ti.inhalt.Length > 0 Then
            graph = New GraphicsPath
            matrix = New Drawing2D.Matrix
            Try
                ' Creating a FontFamily with an unknown name throws. In that case Arial is used
                ' and written back into the caller's ti through ByRef.
                familie = New FontFamily(ti.fontname)
            Catch
                ti.fontname = "Arial"
                familie = New FontFamily(ti.fontname)
            End Try

            Dim font As Font
            Try
                ' Some fonts do not offer every style, and the Font constructor throws for those.
                ' Regular, Bold, Italic and Underline are tried in turn. Example: fontgrösse 12
                ' and masstab 2 give a 24-pixel font.
                font = New Font(ti.fontname, ti.fontgrösse * masstab, ti.fontdarstellung, GraphicsUnit.Pixel)
            Catch
                Try
                    font = New Font(ti.fontname, ti.fontgrösse * masstab, FontStyle.Regular, GraphicsUnit.Pixel)
                Catch
                    Try
                        font = New Font(ti.fontname, ti.fontgrösse * masstab, FontStyle.Bold, GraphicsUnit.Pixel)
                    Catch
                        Try
                            font = New Font(ti.fontname, ti.fontgrösse * masstab, FontStyle.Italic, GraphicsUnit.Pixel)
                        Catch
                            font = New Font(ti.fontname, ti.fontgrösse * masstab, FontStyle.Underline, GraphicsUnit.Pixel)
                        End Try
                    End Try
                End Try
            End Try
            Using g As Graphics = Graphics.FromImage(bild)
                If qu <> 1 Then
                    g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAliasGridFit
                End If

                If ti.winkel = 0 Then 'Text wird zeilenweise ausgegeben
                    graph.Reset()
                    ' The stored position is in unscaled units, so it is scaled here just as the
                    ' font size is.
                    einfügepunkt.X = textdaten.x * masstab
                    einfügepunkt.Y = textdaten.y * masstab
                    textdaten.fontname = font.Name
                    textdaten.fontdarstellung = font.Style
                    ' Taking name, style and size from the font that was actually created means
                    ' the path uses whichever fallback style succeeded. The size is in pixels
                    ' because of GraphicsUnit.Pixel.
                    textdaten.fontgrösse = font.Size
                    col = New FontFamily(ti.fontname)
                    graph.AddString(textdaten.inhalt, col, textdaten.fontdarstellung, textdaten.fontgrösse, einfügepunkt, StringFormat.GenericDefault)
                    With ti.brushbezeichner
                        ' An art value that is Nothing or empty compares equal to "", so such a
                        ' text gets the solid colour branch.
                        If .art > "" And .art <> "System.Drawing.Solidbrush" Then
                            br = make_brush(ti.brushbezeichner)
                        Else
                            ' fontfarbe must hold a SolidBrush. A new brush is made from its
                            ' colour so that disposing br later leaves ti's brush intact.
                            Dim h1 As SolidBrush = CType(ti.fontfarbe, SolidBrush)
                            br = New SolidBrush(h1.Color)
                        End If
                    End With

                    g.SmoothingMode = SmoothingMode.AntiAlias
                    graph.FillMode = Drawing2D.FillMode.Winding
                    g.FillPath(br, graph)
                    If textdaten.outlined = True Then
                        Using stift As New Pen(Color.Black, CSng(textdaten.textrand))
                            g.DrawPath(stift, graph)
                        End Using

                    End If
                Else


                    einfügepunkt.X = textdaten.x * masstab
                    einfügepunkt.Y = textdaten.y * masstab
                    graph.Reset()
                    textdaten.fontname = font.Name
                    textdaten.fontdarstellung = font.Style
                    textdaten.fontgrösse = font.Size
                    col = New FontFamily(ti.fontname)
                    graph.AddString(textdaten.inhalt, col, textdaten.fontdarstellung, textdaten.fontgrösse, einfügepunkt, StringFormat.GenericDefault)
                    With ti.brushbezeichner
                        If .art > "" And .art <> "System.Drawing.Solidbrush" Then
                            br = make_brush(ti.brushbezeichner)
                        Else
                            Dim h1 As SolidBrush = CType(ti.fontfarbe, SolidBrush)
                            br = New SolidBrush(h1.Color)
                        End If
                    End With

                    ' The path is rotated by winkel degrees around the scaled insertion point, so
                    ' the text pivots at its anchor.
                    matrix.RotateAt(textdaten.winkel, einfügepunkt)
                    graph.Transform(matrix)
                    g.SmoothingMode = SmoothingMode.AntiAlias
                    graph.FillMode = Drawing2D.FillMode.Winding
                    g.FillPath(br, graph)
                    If ti.outlined = True Then
                        Using stift As New Pen(Color.Black, CSng(textdaten.textrand))
                            g.DrawPath(stift, graph)
                        End Using
                    End If
                End If
                ' These objects are created on each call and released here. The font is disposed
                ' inside the Using block, and the family, path and matrix are disposed after it.
                font.Dispose()
                br.Dispose()
                col.Dispose()
            End Using
            familie.Dispose()
            graph.Dispose()
            matrix.Dispose()
        End If
    End Sub

End Module
