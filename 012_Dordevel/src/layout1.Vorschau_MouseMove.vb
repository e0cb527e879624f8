' Handles mouse movement over the preview image of the layout form, branching on the mouse button,
' the neubild_geholt flag and the checked tool or mode items. While a button is held or a new
' picture is being placed, the surrounding panel scrolls when the pointer nears its edges. With no
' button held, the element under the pointer is found through liefere_objekt and stored in platz;
' its size and angle go into the info labels and a matching cursor is chosen. With the left button
' held, either a temporary shape is drawn from startx/starty to the pointer, or the element in
' platz is rotated, moved or resized using press-time values such as re_auswahl, schiebx, schieby,
' breit and hoch. Each drawing path calls male_vorschau, overlays onto vorschau.Image, refreshes
' and sets was_verändert.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System
Imports System.Drawing
Imports System.Drawing.Bitmap
Imports System.Drawing.Graphics
Imports System.Drawing.Printing
Imports System.Windows
Imports System.Resources

Partial Public Class layout1
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Pointer coordinates arrive in vorschau pixels, which include zoom; code that writes
	''' layout_feld divides them by fenstermasstab, while the temporary overlays draw in raw pixels.
	''' </summary>
	Private Sub vorschau_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles vorschau.MouseMove


        ' hor and ver first serve as new scroll targets, then as the saved scroll position that is
        ' written back after the labels change.
        Dim hor, ver As Integer
        ' The grid spacing converts millimetres to pixels as mm * dpi / 25.4; for example, 5 mm at
        ' 96 dpi gives about 18.9 pixels.
        Dim gw, gh As Single 'gitterlinienabstand

        gw = gitterbreite * momentane_auflösungx / 25.4
        gh = gitterhoehe * momentane_auflösungy / 25.4

        ' Scrolling happens when a new picture follows the pointer or when the left button is
        ' held, so dragging toward an edge brings hidden content into view.
        If neubild_geholt Or eventArgs.Button = Windows.Forms.MouseButtons.Left Then
            'Falls Bildelement in Arbeit, Schiebebalken verschieben

            If Panel1.HorizontalScroll.Visible Then
                ' X - Value is the pointer's visible position inside the panel, so Width - X +
                ' Value is its distance to the right edge; with width 500, value 100 and X 585
                ' this gives 15, which is below 20 and scrolls 10 pixels further.
                If Panel1.ClientSize.Width - eventArgs.X + Panel1.HorizontalScroll.Value < 20 Then
                    hor = Panel1.HorizontalScroll.Value + 10
                    ' The value is clamped to Maximum because ScrollProperties.Value throws when
                    ' set outside its range.
                    hor = Math.Min(hor, Panel1.HorizontalScroll.Maximum)
                    Panel1.HorizontalScroll.Value = hor
                End If
                ' X - Value is the distance to the left edge; under 20 pixels the panel scrolls
                ' back by 10.
                If eventArgs.X - Panel1.HorizontalScroll.Value < 20 Then
                    hor = Panel1.HorizontalScroll.Value - 10
                    ' Clamping at zero keeps the value valid near the start of the scroll range.
                    hor = Math.Max(0, hor)
                    Panel1.HorizontalScroll.Value = hor
                End If
            End If
            'Falls Bildelement in Arbeit, Schiebebalken verschieben
            If Panel1.VerticalScroll.Visible Then
                ' Same edge test as the horizontal case, using height and Y to find the distance
                ' to the bottom edge.
                If Panel1.ClientSize.Height - eventArgs.Y + Panel1.VerticalScroll.Value < 20 Then
                    ver = Panel1.VerticalScroll.Value + 10
                    ver = Math.Min(Panel1.VerticalScroll.Maximum, ver)
                    Panel1.VerticalScroll.Value = ver
                End If
                ' Within 20 pixels of the top edge, the panel scrolls up by 10.
                If eventArgs.Y - Panel1.VerticalScroll.Value < 20 Then
                    ver = Panel1.VerticalScroll.Value - 10
                    ver = Math.Max(0, ver)
                    Panel1.VerticalScroll.Value = ver
                End If
            End If
        End If

        ' In text mode the pending text ti_temp follows the pointer, whether or not a button is
        ' held.
        If textauswahl.Checked = True Then


            'für Cursoranzeige Koordinaten eintragen
            'unter Berücksichtigung des Zoomfaktors
            ti_temp.x = eventArgs.X / fenstermasstab
            ' Dividing by the zoom factor stores unzoomed layout coordinates; at zoom 2 a pointer
            ' X of 300 becomes 150.
            ti_temp.y = eventArgs.Y / fenstermasstab

            ' alle Buchstaben sichtbar?
            If ti_temp.brushbezeichner.art > "" And ti_temp.brushbezeichner.art <> "System.Drawing.Solidbrush" Then
                ' For any brush descriptor other than a solid brush, its ausschnitt origin is
                ' moved to the text position as well, so the brush region moves with the text.
                ti_temp.brushbezeichner.ausschnitt.X = CInt(ti_temp.x)
                ti_temp.brushbezeichner.ausschnitt.Y = CInt(ti_temp.y)
            End If



            ' The preview is redrawn only when the text has content; an empty text leaves the
            ' display untouched.
            If ti_temp.inhalt > "" Then
                male_vorschau()
                vorschau.Refresh()
            End If

        End If

        ' Hover branch: with no button held and no picture being placed, only labels and the
        ' cursor change, and layout_feld is not modified.
        If eventArgs.Button = Windows.Forms.MouseButtons.None And neubild_geholt = False Then
            'falls keine Maustaste gedrückt, Mauszeiger in die
            'Form des jeweiligen Feldes ändern

            platz = liefere_objekt(eventArgs.X, eventArgs.Y)

            ' platz is a form-level value, so the index found here stays in place and is reused by
            ' the left-button branch below on later drag moves.
            If platz >= 0 Then 'nur wenn etwas getroffen wurde

                ' All member accesses in this block refer to the hit element layout_feld(platz).
                With layout_feld(platz)


                    ' The current scroll position is saved before the labels are rewritten and
                    ' written back afterwards.
                    hor = Panel1.HorizontalScroll.Value
                    ver = Panel1.VerticalScroll.Value


                    ' art is matched as an exact lowercase string; an art that matches no case
                    ' leaves the labels with their previous text.
                    Select Case .art
                        Case "bild"

                            element_art.Text = "Bild"
                            ' Picture size converts pixels to millimetres and applies the print
                            ' scale in percent; 300 pixels at 300 dpi is 25.4 mm, which at 50 % is
                            ' shown as 12.7 mm.
                            element_breite.Text = Math.Round((.breite / momentane_auflösungx * 25.4) * .druckmasstab / 100, 2).ToString & " mm"
                            element_höhe.Text = Math.Round((.höhe / momentane_auflösungy * 25.4) * .druckmasstab / 100, 2).ToString & " mm"

                            element_dicke.Text = "Druckmasstab: " & .druckmasstab.ToString & "%"

                            ' The stored angle is passed through dreh_winkel before display; the
                            ' same formatting is used for text elements and while rotating.
                            element_winkel.Text = "Drehwinkel: " & dreh_winkel(.drehwinkel) & "°"

                        Case "linie"

                            element_art.Text = "Linie"
                            ' For a line, breite and höhe hold the end point rather than a size,
                            ' so the length comes from the difference of the two points.
                            Dim laenge As Single

                            '.x , .y : Startpunkt
                            '.breite , .höhe : Endpunkt

                            laenge = Math.Sqrt((.breite - .x) ^ 2 + (.höhe - .y) ^ 2)

                            ' The length uses only the horizontal resolution; a line from (0,0) to
                            ' (300,400) is 500 pixels, which at 100 dpi is shown as 127 mm.
                            element_breite.Text = "Länge: " & Math.Round(laenge / momentane_auflösungx * 25.4, 2).ToString & " mm"
                            ' For lines, font_size holds the stroke thickness and is shown without
                            ' zoom scaling.
                            element_höhe.Text = "Dicke: " & .font_size.ToString & " Pixel"

                            element_dicke.Text = ""

                            element_winkel.Text = ""


                        ' The three rectangle variants share the size labels; only the title and
                        ' the border thickness label differ.
                        Case "rechteck", "gefülltes rechteck", "rechteck mit muster"
                            If layout_feld(platz).art = "rechteck" Then
                                element_art.Text = "Rechteck"


                                ' Only the outlined rectangle shows a border thickness, scaled by
                                ' the current zoom; the filled and pattern variants clear this
                                ' label.
                                element_dicke.Text = "Randdicke: " & (.font_size * fenstermasstab).ToString & " Pixel"

                            ElseIf layout_feld(platz).art = "gefülltes rechteck" Then

                                element_art.Text = "Gefülltes Rechteck"

                                element_dicke.Text = ""

                            Else

                                element_art.Text = "Rechteck mit Muster"

                                element_dicke.Text = ""

                            End If


                            ' Unlike pictures, rectangles and ellipses show their size without a
                            ' print scale factor.
                            element_breite.Text = Math.Round(.breite / momentane_auflösungx * 25.4, 2).ToString & " mm"
                            element_höhe.Text = Math.Round(.höhe / momentane_auflösungy * 25.4, 2).ToString & " mm"
                            element_winkel.Text = ""

                        ' The five ellipse and circle variants are handled like rectangles: a
                        ' title and border label per variant, then shared size labels.
                        Case "ellipse", "gefüllte ellipse", "ellipse mit muster", "gefüllter kreis", "kreis mit muster"

                            If layout_feld(platz).art = "ellipse" Then

                                element_art.Text = "Ellipse"

                                element_dicke.Text = "Randdicke: " & (.font_size * fenstermasstab).ToString & " Pixel"

                            ElseIf layout_feld(platz).art = "gefüllte ellipse" Then

                                element_art.Text = "Gefüllte Ellipse"

                                element_dicke.Text = ""

                            ElseIf layout_feld(platz).art = "kreis mit muster" Then

                                element_art.Text = "Kreis mit Muster"

                                element_dicke.Text = ""

                            ElseIf layout_feld(platz).art = "gefüllter kreis" Then

                                element_art.Text = "gefüllter Kreis"

                                element_dicke.Text = ""

                            Else

                                element_art.Text = "Ellipse mit Muster"
                                element_dicke.Text = ""

                            End If


                            element_breite.Text = Math.Round(.breite / momentane_auflösungx * 25.4, 2).ToString & " mm"
                            element_höhe.Text = Math.Round(.höhe / momentane_auflösungy * 25.4, 2).ToString & " mm"
                            element_winkel.Text = ""

                        Case "text"

                            element_art.Text = "Text"
                            ' For text, the width label shows the font name and the height label
                            ' shows the font size in pixels.
                            element_breite.Text = .font_name
                            element_höhe.Text = "Höhe: " & .font_size.ToString & " Pixel"

                            element_dicke.Text = ""

                            element_winkel.Text = "Drehwinkel: " & dreh_winkel(.drehwinkel) & "°"


                    End Select


                    ' The saved scroll position is restored after the label updates.
                    Panel1.HorizontalScroll.Value = hor
                    Panel1.VerticalScroll.Value = ver

                    'die Formeln in den verschiedenen select case-Schleifen
                    'sehen so komisch aus, damit sinnvll Mauszeiger angezeigt wird
                    'auch bei falscher Maustaste

                    Panel1.HorizontalScroll.Value = hor
                    ' The restore is repeated, so the saved position is applied a second time
                    ' before the cursor is chosen.
                    Panel1.VerticalScroll.Value = ver


                    ' The cursor depends on the mode: moving gives resize, move or rotate cursors;
                    ' deleting and text mode give their own cursors.
                    If bewegen.Checked = True Then

                        If layout_feld(platz).art = "rechteck" Or layout_feld(platz).art = "gefülltes rechteck" Or layout_feld(platz).art = "rechteck mit muster" Then
                            ' layoutkante gets unzoomed coordinates and returns an edge code; a
                            ' code outside 1 to 8 leaves the cursor unchanged.
                            Select Case layoutkante(platz, eventArgs.X / fenstermasstab, eventArgs.Y / fenstermasstab)

                                Case 1, 2 'links, rechts
                                    vorschau.Cursor = Windows.Forms.Cursors.SizeWE
                                Case 3, 4 'oben, unten
                                    vorschau.Cursor = Windows.Forms.Cursors.SizeNS
                                Case 5 'im Inneren
                                    vorschau.Cursor = Windows.Forms.Cursors.SizeAll
                                Case 6, 7 'links oben, rechts unten
                                    vorschau.Cursor = Windows.Forms.Cursors.SizeNESW
                                Case 8 'rechts oben, links unten
                                    vorschau.Cursor = Windows.Forms.Cursors.SizeNWSE

                            End Select
                        ElseIf layout_feld(platz).art = "ellipse" Or layout_feld(platz).art = "gefüllte ellipse" Or layout_feld(platz).art = "ellipse mit muster" Or layout_feld(platz).art = "kreis mit muster" Or layout_feld(platz).art = "gefüllter kreis" Then

                            ' in_ellipse uses a different code order from rectangles (1 right, 2
                            ' top, 3 left, 4 bottom); every other result, including a miss, gives
                            ' the move cursor.
                            Select Case in_ellipse(platz, eventArgs.X / fenstermasstab, eventArgs.Y / fenstermasstab)

                                Case 1, 3 'rechts, links
                                    vorschau.Cursor = Windows.Forms.Cursors.SizeWE
                                Case 2, 4 'oben, unten
                                    vorschau.Cursor = Windows.Forms.Cursors.SizeNS
                                Case Else
                                    vorschau.Cursor = Windows.Forms.Cursors.SizeAll

                            End Select

                        ElseIf layout_feld(platz).art = "bild" And farbe_suchen = False Then
                            ' Pictures get edge codes from layoutkante_bild; codes 5, 6 and 7 show
                            ' the rotate cursor loaded from a cursor file.
                            Select Case layoutkante_bild(platz, eventArgs.X / fenstermasstab, eventArgs.Y / fenstermasstab)

                                Case 5, 6, 7 ' (mitte) oben links, oben rechts, rechts mitte
                                    'Bild dreht sich 
                                    vorschau.Cursor = lade_cursor("cursors/drehen.cur")
                                Case Else

                                    'wenn sich Mauszeiger im Bereich des Bildes
                                    'wird ein Handsymbol angezeigt

                                    vorschau.Cursor = Windows.Forms.Cursors.Hand


                                    ' im_kästchen receives raw control coordinates, not
                                    ' zoom-divided ones; when it reports a hit, the hand cursor is
                                    ' replaced by a diagonal resize cursor.
                                    If im_kästchen(layout_feld(platz), eventArgs.X, eventArgs.Y) = True Then
                                        vorschau.Cursor = Windows.Forms.Cursors.SizeNWSE
                                    End If

                            End Select

                        ElseIf farbe_suchen Then

                            ' This cursor is loaded from a resource embedded in the assembly of
                            ' the form type, not from a file on disk.
                            vorschau.Cursor = New Windows.Forms.Cursor(Me.GetType(), "pipette.cur")

                        Else

                            'wenn sich Mauszeiger im Bereich des Textes
                            'wird ein Handsymbol angezeigt

                            vorschau.Cursor = Windows.Forms.Cursors.Hand


                            ' Text and any other element types end here, with the hand cursor or,
                            ' inside the im_kästchen area, the diagonal resize cursor.
                            If im_kästchen(layout_feld(platz), eventArgs.X, eventArgs.Y) = True Then
                                vorschau.Cursor = Windows.Forms.Cursors.SizeNWSE
                            End If

                        End If

                    ElseIf löschen.Checked = True Then

                        ' In delete mode, any hit element shows the delete cursor loaded from a
                        ' file.
                        vorschau.Cursor = lade_cursor("cursors/loesch.cur")

                    ElseIf textauswahl.Checked = True Then

                        ' In text mode, a hit element still shows the I-beam cursor.
                        vorschau.Cursor = Windows.Forms.Cursors.IBeam

                    End If

                End With

            ElseIf textauswahl.Checked Then

                ' Nothing was hit, so the cursor reflects the active drawing tool; the ElseIf
                ' order sets the priority, and the first checked item wins.
                vorschau.Cursor = Windows.Forms.Cursors.IBeam

            ElseIf RechteckToolStripMenuItem.Checked Then
                'Cursor auf Rechteck stellen
                vorschau.Cursor = lade_cursor("cursors/rechteck.cur")

            ElseIf GefülltesRechteckToolStripMenuItem.Checked Then

                'Cursor auf gefülltes Rechteck stellen
                vorschau.Cursor = lade_cursor("cursors/rechteck_gefuellt.cur")

            ElseIf RechteckMitMusterToolStripMenuItem.Checked Then

                'Cursor auf Rechteck mit Muster stellen
                vorschau.Cursor = New Windows.Forms.Cursor(Me.GetType(), "Rechteck_schraffiert.cur")

            ElseIf LinieToolStripMenuItem.Checked Then
                'Cursor auf Linie stellen
                vorschau.Cursor = lade_cursor("cursors/linie.cur")

            ElseIf EllipseToolStripMenuItem.Checked Or KreisToolStripMenuItem.Checked Then

                'Cursor auf Ellipse stellen
                vorschau.Cursor = lade_cursor("cursors/ellipse.cur")

            ElseIf GefüllteEllipseToolStripMenuItem.Checked Or GefüllterKreisToolStripMenuItem.Checked Then

                'Cursor auf gefüllte Ellipse stellen
                vorschau.Cursor = lade_cursor("cursors/gefuellte_ellipse.cur")

            ElseIf EllipseMitMusterToolStripMenuItem.Checked Then

                'Cursor auf Ellipse mit Muster stellen
                vorschau.Cursor = New Windows.Forms.Cursor(Me.GetType(), "ellipse_schraffiert.cur")

            ElseIf KreisMitMusterToolStripMenuItem.Checked Then

                'Cursor auf Kreis mit Muster stellen
                vorschau.Cursor = New Windows.Forms.Cursor(Me.GetType(), "Kreis_schraffiert.cur")


            ElseIf farbe_suchen Then

                vorschau.Cursor = New Windows.Forms.Cursor(Me.GetType(), "pipette.cur")

            Else
                ' With no tool, text mode or colour search active, the default arrow is shown.
                vorschau.Cursor = Windows.Forms.Cursors.Default

            End If

        ElseIf eventArgs.Button = Windows.Forms.MouseButtons.Left And neubild_geholt = False Then
            'falls linke Maustaste gedrückt wird, soll das layoutelement vergrößert und
            'verkleinert werden

            If LinieToolStripMenuItem.Checked Then

                ' Drawing branch: the preview is rendered again by male_vorschau and the temporary
                ' shape is drawn into vorschau.Image; nothing is added to layout_feld here.
                male_vorschau()
                'Cursor auf Linie stellen
                vorschau.Cursor = lade_cursor("cursors/linie.cur")
                ' Graphics.FromImage needs vorschau.Image to exist; the Using block disposes the
                ' graphics after each move.
                Using g As Graphics = Graphics.FromImage(vorschau.Image)

                    ' Val takes the leading number of the thickness text and gives 0 when the text
                    ' starts with no number.
                    Dim p2 As New Pen(temp_grafikfarbe, Val(liniendicke.Text))
                    ' The list index is assigned directly as a DashStyle, which works only while
                    ' the list entries follow the enum order; Option Strict Off allows this
                    ' implicit conversion.
                    p2.DashStyle = linienmuster.SelectedIndex
                    p2.EndCap = Drawing2D.LineCap.Round

                    With p2

                        ' startx and starty are in the same raw pixel space as the pointer, so the
                        ' line runs straight from the press point to the current position.
                        g.DrawLine(p2, startx, starty, eventArgs.X, eventArgs.Y)

                        ' The pen is disposed each move because a new one is created on every
                        ' event.
                        .Dispose()

                    End With

                End Using

                vorschau.Refresh()
                ' was_verändert is set on every drag frame, not only when the button is released.
                was_verändert = True

            ElseIf RechteckToolStripMenuItem.CheckState = CheckState.Checked Then
                male_vorschau()
                'Cursor auf Rechteck stellen
                vorschau.Cursor = lade_cursor("cursors/rechteck.cur")

                Using g As Graphics = Graphics.FromImage(vorschau.Image)

                    Dim p2 As New Pen(temp_grafikfarbe, Val(liniendicke.Text))

                    p2.DashStyle = linienmuster.SelectedIndex
                    p2.EndCap = Drawing2D.LineCap.Round
                    With p2

                        ' Width and height are the offsets from the press point; pressing at
                        ' (100,50) and moving to (160,90) gives a 60 by 40 rectangle.
                        g.DrawRectangle(p2, startx, starty, eventArgs.X - startx, eventArgs.Y - starty)

                        .Dispose()

                    End With
                End Using
                vorschau.Refresh()
                was_verändert = True

            ElseIf GefülltesRechteckToolStripMenuItem.CheckState = CheckState.Checked Then
                male_vorschau()

                'Cursor auf gefülltes Rechteck stellen
                vorschau.Cursor = lade_cursor("cursors/rechteck_gefuellt.cur")
                Using g As Graphics = Graphics.FromImage(vorschau.Image)

                    ' temp_grafikfarbe is a brush here and is also used to build pens through the
                    ' Pen(Brush, width) overload.
                    g.FillRectangle(temp_grafikfarbe, startx, starty, eventArgs.X - startx, eventArgs.Y - starty)

                    ' The border is drawn only for a thickness above zero, in temp_randfarbe,
                    ' after the fill so that it lies on top.
                    If Val(liniendicke.Text) > 0 Then

                        Dim p2 As New Pen(temp_randfarbe, Val(liniendicke.Text))

                        p2.DashStyle = linienmuster.SelectedIndex
                        p2.EndCap = Drawing2D.LineCap.Round

                        With p2
                            g.DrawRectangle(p2, startx, starty, eventArgs.X - startx, eventArgs.Y - starty)
                            .Dispose()
                        End With
                    End If
                End Using
                vorschau.Refresh()
                was_verändert = True

            ElseIf RechteckMitMusterToolStripMenuItem.Checked Then
                male_vorschau()

                'Cursor auf Rechteck mit Muster stellen
                vorschau.Cursor = New Windows.Forms.Cursor(Me.GetType(), "Rechteck_schraffiert.cur")

                Using g As Graphics = Graphics.FromImage(vorschau.Image)

                    ' The pattern rectangle fills with the shared brush Muster.Layout_Rectfüll
                    ' instead of the colour brush.
                    g.FillRectangle(Muster.Layout_Rectfüll, startx, starty, eventArgs.X - startx, eventArgs.Y - starty)

                    If Val(liniendicke.Text) > 0 Then

                        Dim p2 As New Pen(temp_randfarbe, Val(liniendicke.Text))

                        p2.DashStyle = linienmuster.SelectedIndex
                        p2.EndCap = Drawing2D.LineCap.Round

                        With p2
                            g.DrawRectangle(p2, startx, starty, eventArgs.X - startx, eventArgs.Y - starty)
                            .Dispose()
                        End With
                    End If
                End Using

                vorschau.Refresh()
                was_verändert = True

            ElseIf EllipseToolStripMenuItem.Checked Or KreisToolStripMenuItem.Checked Then

                male_vorschau()

                Using g As Graphics = Graphics.FromImage(vorschau.Image)

                    Dim p2 As New Pen(temp_grafikfarbe, Val(liniendicke.Text))

                    p2.DashStyle = linienmuster.SelectedIndex
                    p2.EndCap = Drawing2D.LineCap.Round

                    If KreisToolStripMenuItem.Checked Then

                        ' For a circle, both dimensions use the horizontal offset; pressing at
                        ' (100,100) and moving to (150,300) gives a 50 by 50 circle, and vertical
                        ' movement has no effect.
                        g.DrawEllipse(p2, startx, starty, eventArgs.X - startx, eventArgs.X - startx)

                    Else

                        g.DrawEllipse(p2, startx, starty, eventArgs.X - startx, eventArgs.Y - starty)

                    End If
                    p2.Dispose()
                End Using
                vorschau.Refresh()
                was_verändert = True

            ElseIf GefüllteEllipseToolStripMenuItem.Checked Or EllipseMitMusterToolStripMenuItem.Checked Or GefüllterKreisToolStripMenuItem.Checked Or KreisMitMusterToolStripMenuItem.Checked Then


                ' The cursor is chosen separately from the fill; the filled circle uses the filled
                ' ellipse cursor.
                male_vorschau()
                If (EllipseMitMusterToolStripMenuItem.Checked) Then

                    'Cursor auf Ellipse mit Muster stellen
                    vorschau.Cursor = New Windows.Forms.Cursor(Me.GetType(), "ellipse_schraffiert.cur")

                ElseIf (KreisMitMusterToolStripMenuItem.Checked) Then

                    'Cursor auf Kreis mit Muster stellen
                    vorschau.Cursor = New Windows.Forms.Cursor(Me.GetType(), "Kreis_schraffiert.cur")
                Else

                    'Cursor auf gefüllteEllipse stellen
                    vorschau.Cursor = lade_cursor("cursors/gefuellte_ellipse.cur")
                End If


                Using g As Graphics = Graphics.FromImage(vorschau.Image)
                    ' Each variant fills first and then adds a border if the thickness is above
                    ' zero; circles again take both dimensions from the X offset.
                    If (GefüllterKreisToolStripMenuItem.Checked) Then

                        g.FillEllipse(temp_grafikfarbe, startx, starty, eventArgs.X - startx, eventArgs.X - startx)
                        If Val(liniendicke.Text) > 0 Then
                            Dim p2 As New Pen(temp_randfarbe, Val(liniendicke.Text))
                            p2.DashStyle = linienmuster.SelectedIndex
                            p2.EndCap = Drawing2D.LineCap.Round
                            g.DrawEllipse(p2, startx, starty, eventArgs.X - startx, eventArgs.X - startx)
                            p2.Dispose()
                        End If
                    ElseIf (KreisMitMusterToolStripMenuItem.Checked) Then

                        ' The pattern circle and pattern ellipse use separate brushes from Muster.
                        g.FillEllipse(Muster.layout_Kreisfüll, startx, starty, eventArgs.X - startx, eventArgs.X - startx)
                        If Val(liniendicke.Text) > 0 Then
                            Dim p2 As New Pen(temp_randfarbe, Val(liniendicke.Text))

                            p2.DashStyle = linienmuster.SelectedIndex
                            p2.EndCap = Drawing2D.LineCap.Round
                            g.DrawEllipse(p2, startx, starty, eventArgs.X - startx, eventArgs.X - startx)
                            p2.Dispose()
                        End If
                    ElseIf GefüllteEllipseToolStripMenuItem.Checked Then

                        ' The filled ellipse uses both offsets, so its shape follows the pointer
                        ' freely.
                        g.FillEllipse(temp_grafikfarbe, startx, starty, eventArgs.X - startx, eventArgs.Y - starty)
                        If Val(liniendicke.Text) > 0 Then
                            Dim p2 As New Pen(temp_randfarbe, Val(liniendicke.Text))
                            p2.DashStyle = linienmuster.SelectedIndex
                            p2.EndCap = Drawing2D.LineCap.Round
                            g.DrawEllipse(p2, startx, starty, eventArgs.X - startx, eventArgs.Y - starty)
                            p2.Dispose()
                        End If
                    ElseIf EllipseMitMusterToolStripMenuItem.Checked Then

                        g.FillEllipse(Muster.layout_Ellipsfüll, startx, starty, eventArgs.X - startx, eventArgs.Y - starty)
                        If Val(liniendicke.Text) > 0 Then
                            Dim p2 As New Pen(temp_randfarbe, Val(liniendicke.Text))
                            p2.DashStyle = linienmuster.SelectedIndex
                            p2.EndCap = Drawing2D.LineCap.Round
                            g.DrawEllipse(p2, startx, starty, eventArgs.X - startx, eventArgs.Y - starty)
                            p2.Dispose()
                        End If
                    End If

                End Using


                vorschau.Refresh()

                was_verändert = True

            Else
                ' gitterk is reset to -1 on every drag move and takes the element index only when
                ' gitter is checked.
                gitterk = -1

                ' platz comes from the last hover hit-test, because this branch does not hit-test
                ' again.
                If platz >= 0 Then
                    'nur wenn etwas getroffen wurde

                    If bewegen.Checked Then

                        With layout_feld(platz)
                            ' When bilddrehen_layout is set, the drag rotates: the angle from
                            ' zentrumx/zentrumy to the pointer minus startwinkel_layout; for
                            ' example, 75 now against a start of 30 stores 45.
                            If bilddrehen_layout Then
                                'bilder vorhanden und Drehung erlaubt

                                relativer_winkel_layout = winkel_relativ(zentrumx, zentrumy, eventArgs.X / fenstermasstab, eventArgs.Y / fenstermasstab) - startwinkel_layout

                                .drehwinkel = relativer_winkel_layout

                                element_winkel.Text = "Drehwinkel: " & dreh_winkel(.drehwinkel) & "°"
                                ' During rotation the whole form is refreshed, not just the
                                ' preview.
                                Me.Refresh()
                                was_verändert = True


                            Else

                                ' With the grid option on, the element type and index are recorded
                                ' in gitterart and gitterk.
                                If gitter.Checked Then

                                    gitterart = .art
                                    gitterk = platz

                                End If


                                If .art = "bild" Then

                                    ' schiebx and schieby are the pixel offsets between the
                                    ' pointer and the element origin; with X 220, schiebx 20 and
                                    ' zoom 2, x becomes 100.
                                    .x = (eventArgs.X - schiebx) / fenstermasstab
                                    .y = (eventArgs.Y - schieby) / fenstermasstab

                                    vorschau.Refresh()

                                    was_verändert = True

                                End If

                                If .art = "text" Then


                                    .x = (eventArgs.X - schiebx) / fenstermasstab
                                    .y = (eventArgs.Y - schieby) / fenstermasstab


                                    ' After moving text, the enclosing rectangle r_x, r_x1, r_y
                                    ' and r_y1 is recalculated from position, size and angle; only
                                    ' text updates these fields in this method.
                                    Dim umhüllungstemp As New rechteckf
                                    umhüllungstemp = umhüllung(.x, .y, .breite, .höhe, .drehwinkel)
                                    .r_x = umhüllungstemp.left
                                    .r_x1 = umhüllungstemp.right
                                    .r_y = umhüllungstemp.top
                                    .r_y1 = umhüllungstemp.bottom

                                    vorschau.Refresh()

                                    was_verändert = True

                                End If

                                If .art = "linie" Then

                                    ' l_top and l_bottom choose which end point follows the
                                    ' pointer; with neither set, the whole line moves.
                                    If l_top Then
                                        .x = eventArgs.X / fenstermasstab
                                        .y = eventArgs.Y / fenstermasstab
                                    ElseIf l_bottom Then
                                        .breite = eventArgs.X / fenstermasstab
                                        .höhe = eventArgs.Y / fenstermasstab
                                    Else
                                        ' These locals shadow the form-level breit and hoch only
                                        ' inside this Else block.
                                        Dim breit As Single
                                        Dim hoch As Single

                                        breit = .breite - .x
                                        hoch = .höhe - .y


                                        ' The old direction vector is added back to the new start,
                                        ' so a line from (10,10) to (50,30) moved to start
                                        ' (100,60) ends at (140,80).
                                        .x = (eventArgs.X - schiebx) / fenstermasstab
                                        .y = (eventArgs.Y - schieby) / fenstermasstab

                                        .breite = .x + breit
                                        .höhe = .y + hoch
                                    End If


                                    vorschau.Refresh()

                                    was_verändert = True

                                End If

                                If .art = "rechteck" Or .art = "gefülltes rechteck" Or .art = "rechteck mit muster" Then


                                    ' Here breit and hoch are the form-level values; the formulas
                                    ' treat them as the size at press time, with startx/starty as
                                    ' the press point.
                                    Select Case re_auswahl


                                        Case 1 'links

                                            ' The left edge follows the pointer and the width
                                            ' shrinks by the distance moved; with breit 100,
                                            ' startx 200, X 220 and zoom 2, x becomes 110 and the
                                            ' width 90.
                                            .x = eventArgs.X / fenstermasstab
                                            .breite = breit - (eventArgs.X - startx) / fenstermasstab

                                        Case 2 'rechts

                                            ' Right edge: with breit 100, startx 200, X 240 and
                                            ' zoom 2, the width becomes 100 - (200 - 240) / 2 =
                                            ' 120.
                                            .breite = breit - (startx - eventArgs.X) / fenstermasstab

                                        Case 3 ' oben

                                            ' The top edge follows the pointer and the height
                                            ' changes by the opposite amount, so the bottom stays
                                            ' in place.
                                            .y = eventArgs.Y / fenstermasstab
                                            .höhe = hoch - (eventArgs.Y - starty) / fenstermasstab

                                        Case 4 ' unten

                                            .höhe = hoch - (starty - eventArgs.Y) / fenstermasstab

                                        Case 5 ' (mitte)

                                            ' Code 5 moves the whole rectangle with the press-time
                                            ' offset, without resizing it.
                                            .x = (eventArgs.X - schiebx) / fenstermasstab
                                            .y = (eventArgs.Y - schieby) / fenstermasstab

                                        Case 6 ' oben links

                                            ' Code 6 moves the top edge and changes the width on
                                            ' the right, leaving x unchanged.
                                            .y = eventArgs.Y / fenstermasstab
                                            .höhe = hoch - (eventArgs.Y - starty) / fenstermasstab
                                            .breite = breit - (startx - eventArgs.X) / fenstermasstab

                                        Case 7 ' oben rechts

                                            ' Code 7 moves the left edge to the pointer, changes
                                            ' the width to match and grows the height downward.
                                            .x = eventArgs.X / fenstermasstab
                                            .höhe = hoch - (starty - eventArgs.Y) / fenstermasstab
                                            .breite = breit - (eventArgs.X - startx) / fenstermasstab

                                        Case 8 'rechts mitte

                                            ' Code 8 changes both width and height from the right
                                            ' and bottom.
                                            .breite = breit - (startx - eventArgs.X) / fenstermasstab
                                            .höhe = hoch - (starty - eventArgs.Y) / fenstermasstab


                                    End Select

                                    vorschau.Refresh()

                                    was_verändert = True

                                End If

                                If .art = "ellipse" Or .art = "gefüllte ellipse" Or .art = "ellipse mit muster" Or .art = "kreis mit muster" Or .art = "gefüllter kreis" Then
                                    ' Ellipse codes follow in_ellipse's order and differ from
                                    ' rectangles: 1 right, 2 bottom, 3 left, 4 top, 5 inside.
                                    Select Case re_auswahl
                                        Case 1 'rechts
                                            ' Right edge growth: with breit 80, startx 200, X 260
                                            ' and zoom 2, the width becomes 80 + 30 = 110.
                                            .breite = breit + (eventArgs.X - startx) / fenstermasstab

                                        Case 2 'unten
                                            .höhe = hoch + (eventArgs.Y - starty) / fenstermasstab

                                        Case 3 'links
                                            ' Left and top edges move the origin to the pointer
                                            ' and shrink the size by the same amount, so the
                                            ' opposite edge stays in place.
                                            .x = eventArgs.X / fenstermasstab
                                            .breite = breit - (eventArgs.X - startx) / fenstermasstab

                                        Case 4 'oben
                                            .y = eventArgs.Y / fenstermasstab
                                            .höhe = hoch - (eventArgs.Y - starty) / fenstermasstab

                                        Case 5 'innen
                                            .x = (eventArgs.X - schiebx) / fenstermasstab
                                            .y = (eventArgs.Y - schieby) / fenstermasstab

                                    End Select

                                    vorschau.Refresh()

                                    was_verändert = True

                                End If

							End If

                        End With

                    End If
                End If

            End If

        ElseIf neubild_geholt Then


            ' While a new picture is being placed, it is drawn onto the freshly rendered preview
            ' at the pointer on every move, whether or not a button is held.
            male_vorschau()

            Using g As Graphics = Graphics.FromImage(vorschau.Image)
                Dim drucklocal As Single
                ' fe_druckmass from the picture's info entry is the print scale in percent applied
                ' to the drawn image.
                With info(neubildinfo)

                    drucklocal = .fe_druckmass

                    ' Offset and size are scaled by zoom and print scale; with moffsetx 40, zoom
                    ' 1.5 and 50 %, the image starts 30 pixels left of the pointer, and a width of
                    ' 200 is drawn as 150.
                    g.DrawImage(zwischenausschnitt, eventArgs.X - moffsetx * fenstermasstab * drucklocal / 100, eventArgs.Y - moffsety * fenstermasstab * drucklocal / 100, zwischenausschnitt.Width * fenstermasstab * drucklocal / 100, zwischenausschnitt.Height * fenstermasstab * drucklocal / 100)

                End With

            End Using

            vorschau.Refresh()

            ' The change flag is set here even though no entry of layout_feld is modified in this
            ' branch.
            was_verändert = True

        End If

    End Sub
End Class
