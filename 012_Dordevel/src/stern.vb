''' <summary>
''' Dialog that takes a star's outer and inner radii, spike count, start angle, unit and two fill
''' options, then draws the star onto a layer of the current picture window. On load it reads the
''' last values from prini and converts the stored pixel radii into the selected unit. Changing the
''' unit converts the boxes in place through masse_einrichten and setze_um. ok_Click validates the
''' input, converts it back to pixels and saves it in prini. It then must call erzeuge_sternpunkte
''' before male_stern, because male_stern draws and shifts the points array and uses the extent and
''' centre computed there.
''' </summary>
Public Class stern
    ''' <summary>
    ''' Star vertices, two per spike: outer points at even indexes and inner points at odd ones.
    ''' </summary>
    Dim points() As PointF
    Dim zackenzahl As Integer
    ''' <summary>
    ''' Outer and inner radii in pixels along x and y, and the start angle in degrees, all set by
    ''' ok_Click.
    ''' </summary>
    Dim br_i, hö_i, br_a, hö_a, stw As Integer
    ''' <summary>
    ''' Unit the radius boxes currently show, so masse_einrichten knows which conversion to apply.
    ''' </summary>
    Dim lasteinheit As String
    ''' <summary>
    ''' Extent of the outer points and the middle of that extent, which male_stern uses for bitmap
    ''' size and centring.
    ''' </summary>
    Dim gesamtbreite, gesamthöhe As Integer
    Dim mitte_x, mitte_y As Single

    Private Sub abbruch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles abbruch.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Each check shows a message, focuses the box and leaves before anything is stored, so a
    ''' failed check changes neither prini nor the picture.
    ''' </summary>
    Private Sub ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ok.Click
        'alle eingaben überprüfen 
        If aussen_x.Text = "" Then
            MsgBox("Es fehlt eine Massangabe für die äußere Breite des Sterns.", , "Fehlende Angabe")
            aussen_x.Focus()
            Exit Sub
        End If
        If aussen_y.Text = "" Then
            MsgBox("Es fehlt eine Massangabe für die äußere Höhe des Sterns.", , "Fehlende Angabe")
            aussen_y.Focus()
            Exit Sub
        End If
        If innen_x.Text = "" Then
            MsgBox("Es fehlt eine Massangabe für die innere Breite des Sterns.", , "Fehlende Angabe")
            innen_x.Focus()
            Exit Sub
        End If
        If innen_y.Text = "" Then
            MsgBox("Es fehlt eine Massangabe für die innere Höhe des Sterns.", , "Fehlende Angabe")
            innen_y.Focus()
            Exit Sub
        End If
        If zacken.Text = "" Then
            MsgBox("Es fehlt eine Angabe für die Anzahl der Zacken des Sterns.", , "Fehlende Angabe")
            zacken.Focus()
            Exit Sub
        End If
        ' This runs only after the empty check above, because CInt of an empty string throws.
        If CInt(zacken.Text) = 0 Then
            MsgBox("Der Stern braucht mindestens eine Zacke.", , "Falsche Angabe")
            zacken.Focus()
            Exit Sub
        End If
        If startwinkel.Text = "" Then
            MsgBox("Es fehlt eine Angabe für die Drehung des Sterns.", , "Fehlende Angabe")
            startwinkel.Focus()
            Exit Sub
        End If
        Dim fx As Single

        prini.stern_einheiten = einheiten.SelectedItem

        Select Case einheiten.SelectedItem
            Case "PIXEL"
                br_a = CSng(aussen_x.Text)
                hö_a = CSng(aussen_y.Text)
                br_i = CSng(innen_x.Text)
                hö_i = CSng(innen_y.Text)
            Case "CM"
                ' With momentane_auflösungx 300 and fe_druckmass 100, fx is about 118.11, so 2 cm
                ' become about 236 pixels.
                fx = momentane_auflösungx / 2.54 / info(aktuelles_fenster).fe_druckmass * 100
                br_a = CSng(aussen_x.Text) * fx
                hö_a = CSng(aussen_y.Text) * fx
                br_i = CSng(innen_x.Text) * fx
                hö_i = CSng(innen_y.Text) * fx
            Case "INCH"
                ' Same as CM without the 2.54 division, so with the values above 1 inch becomes
                ' 300 pixels.
                fx = momentane_auflösungx / info(aktuelles_fenster).fe_druckmass * 100
                br_a = CSng(aussen_x.Text) * fx
                hö_a = CSng(aussen_y.Text) * fx
                br_i = CSng(innen_x.Text) * fx
                hö_i = CSng(innen_y.Text) * fx
        End Select
        stw = CInt(startwinkel.Text)
        zackenzahl = CInt(zacken.Text)
        ' prini keeps the radii in pixels, and stern_Load converts them back into the chosen unit
        ' next time.
        prini.stern_radius_aussen_x = br_a
        prini.stern_radius_aussen_y = hö_a
        prini.stern_radius_innen_x = br_i
        prini.stern_radius_innen_y = hö_i
        prini.stern_startwinkel = stw
        prini.stern_zackenanzahl = zackenzahl
        prini.stern_innenfarbe = innenfarbe.BackColor
        ' A disabled colour button means transparent, so both flags store the negated Enabled
        ' state.
        prini.stern_transparent = Not innenfarbe.Enabled
        prini.stern_innen = innen_farbe.BackColor
        prini.stern_innen_transparent = Not innen_farbe.Enabled
        ' The points must be built first, since male_stern both reads and shifts them.
        erzeuge_sternpunkte()
        male_stern()
        Dim fx4, fx2 As Integer
        fx4 = aktuelles_fenster
        ' rette_fenster receives the current window and the undo counter plus one, after the star
        ' is on the layer.
        fx2 = info(aktuelles_fenster).fe_undozaehler + 1
        rette_fenster(fx4, fx2)
        Me.Close()
    End Sub

    Private Sub aussen_x_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles aussen_x.KeyDown
        ' Keys that nursingle rejects are suppressed before they reach the box. The spike count
        ' below uses nurinteger instead.
        If Not nursingle(e.KeyCode) Then e.SuppressKeyPress = True
    End Sub

    Private Sub aussen_y_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles aussen_y.KeyDown
        If Not nursingle(e.KeyCode) Then e.SuppressKeyPress = True
    End Sub

    Private Sub innen_x_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles innen_x.KeyDown
        If Not nursingle(e.KeyCode) Then e.SuppressKeyPress = True
    End Sub

    Private Sub innen_y_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles innen_y.KeyDown
        If Not nursingle(e.KeyCode) Then e.SuppressKeyPress = True
    End Sub

    Private Sub zacken_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles zacken.KeyDown
        If Not nurinteger(e.KeyCode) Then e.SuppressKeyPress = True
    End Sub

    Private Sub startwinkel_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles startwinkel.KeyDown
        If Not nursingle(e.KeyCode) Then e.SuppressKeyPress = True
    End Sub

    Private Sub stern_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If prini.stern_einheiten = "" Then
            prini.stern_einheiten = "PIXEL"
            ' Setting the selection raises SelectedIndexChanged. masse_einrichten then finds
            ' lasteinheit unset, matches no conversion case and only records the unit, so
            ' lasteinheit is set on this branch as well.
            einheiten.SelectedIndex = 0
        Else
            einheiten.SelectedItem = prini.stern_einheiten
            lasteinheit = einheiten.SelectedItem
        End If
        Dim fx As Single
        Select Case einheiten.SelectedItem
            Case "PIXEL"
                fx = 1
            Case "CM"
                ' Inverse of the factor in ok_Click. With momentane_auflösungx 300 and
                ' fe_druckmass 100, a stored 200 pixels shows as about 1.69 cm.
                fx = 1 / momentane_auflösungx * 2.54 * info(aktuelles_fenster).fe_druckmass / 100
            Case "INCH"
                fx = 1 / momentane_auflösungx * info(aktuelles_fenster).fe_druckmass / 100
        End Select
        ' Only the outer radii and the spike count get defaults. Zero inner radii stay zero and
        ' put every inner vertex at the centre.
        If prini.stern_radius_aussen_x = 0 Then prini.stern_radius_aussen_x = 200
        If prini.stern_radius_aussen_y = 0 Then prini.stern_radius_aussen_y = 200
        If prini.stern_zackenanzahl = 0 Then prini.stern_zackenanzahl = 8
        innenfarbe.BackColor = prini.stern_innenfarbe
        innen_farbe.BackColor = prini.stern_innen
        aussen_x.Text = (prini.stern_radius_aussen_x * fx).ToString
        aussen_y.Text = (prini.stern_radius_aussen_y * fx).ToString
        innen_x.Text = (prini.stern_radius_innen_x * fx).ToString
        innen_y.Text = (prini.stern_radius_innen_y * fx).ToString
        zacken.Text = prini.stern_zackenanzahl.ToString
        startwinkel.Text = prini.stern_startwinkel.ToString
        innenfarbe.Enabled = Not prini.stern_transparent
        innen_farbe.Enabled = Not prini.stern_innen_transparent
        ' The button caption mirrors the enabled state, and transparent_Click reads the caption
        ' back to decide which way to toggle.
        If innenfarbe.Enabled Then
            transparent.Text = "Innenfarbe" & vbCrLf & "bei Parallele"
        Else
            transparent.Text = "Transparent" & vbCrLf & "bei Parallele"
        End If
        If innen_farbe.Enabled Then
            ganzer_stern.Text = "Innenfarbe" & vbCrLf & "des ganzen Sterns"
        Else
            ganzer_stern.Text = "Transparente" & vbCrLf & "Innenfläche"
        End If
    End Sub
    ''' <summary>
    ''' Only the four radii depend on the unit. An empty or non-numeric box is left as it is.
    ''' </summary>
    Private Sub setze_um(ByVal fx As Single)
        Dim v As Single
        If Single.TryParse(aussen_x.Text, v) Then aussen_x.Text = (v * fx).ToString
        If Single.TryParse(aussen_y.Text, v) Then aussen_y.Text = (v * fx).ToString
        If Single.TryParse(innen_x.Text, v) Then innen_x.Text = (v * fx).ToString
        If Single.TryParse(innen_y.Text, v) Then innen_y.Text = (v * fx).ToString
    End Sub
    ''' <summary>
    ''' Converts the radius boxes from lasteinheit to the newly selected unit, using a different
    ''' factor for each pair of units. Reselecting the same unit does nothing.
    ''' </summary>
    Private Sub masse_einrichten()
        Dim fx As Single
        If einheiten.SelectedItem <> lasteinheit Then
            Select Case lasteinheit
                Case "PIXEL"
                    Select Case einheiten.SelectedItem
                        Case "CM"
                            ' Pixel to cm with momentane_auflösungx 300 and fe_druckmass 100: 236
                            ' pixels become about 2.0 cm.
                            fx = 1 / momentane_auflösungx * 2.54 * info(aktuelles_fenster).fe_druckmass / 100
                            setze_um(fx)
                        Case "INCH"
                            fx = 1 / momentane_auflösungx * info(aktuelles_fenster).fe_druckmass / 100
                            setze_um(fx)
                    End Select
                Case "CM"
                    Select Case einheiten.SelectedItem
                        Case "PIXEL"
                            fx = momentane_auflösungx / 2.54 / info(aktuelles_fenster).fe_druckmass * 100
                            setze_um(fx)
                        Case "INCH"
                            ' 0.3937007874 is 1 / 2.54, so 2.54 cm become 1 inch.
                            fx = 0.3937007874
                            setze_um(fx)
                    End Select
                Case "INCH"
                    Select Case einheiten.SelectedItem
                        Case "PIXEL"
                            fx = momentane_auflösungx / info(aktuelles_fenster).fe_druckmass * 100
                            setze_um(fx)
                        Case "CM"
                            fx = 2.54
                            setze_um(fx)
                    End Select
            End Select

            ' This is recorded only after the conversion, so the next change converts from the
            ' unit the boxes now show.
            lasteinheit = einheiten.SelectedItem
        End If
    End Sub

    ''' <summary>
    ''' Places outer vertices on an ellipse with radii br_a and hö_a, and inner vertices on one with
    ''' br_i and hö_i, rotated by stw. It records the extent of the outer vertices.
    ''' </summary>
    Private Sub erzeuge_sternpunkte()
        Dim i As Single, y As Integer
        Dim w, w1 As Single
        Dim b As Single
        ' 360 / zackenzahl is the step in degrees. 8 spikes give 45 and 7 give about 51.43.
        b = 360 / zackenzahl
        ' Inner vertices sit halfway between outer ones. With 8 spikes, outer points lie at 0, 45,
        ' 90 degrees and so on, and inner points at 22.5, 67.5 and so on, each plus stw.
        Dim startwinkeladd As Single = b / 2
        Dim minx, miny, maxx, maxy As Integer
        ' Two slots per spike, so 8 spikes give indexes 0 to 15.
        ReDim points(zackenzahl * 2 - 1)
        ' The sentinels start beyond any real coordinate, so the first outer point sets all four
        ' bounds.
        minx = 999999999
        maxx = -999999999
        maxy = -999999999
        miny = 999999999
        y = 0
        For i = 0 To 359 Step b
            ' The step is not exact, so this guards against a pass beyond the last pair of slots.
            If y + 1 >= points.Length Then Exit For
            w = (i + stw) * Math.PI / 180
            w1 = ((i + startwinkeladd + stw) * Math.PI / 180)
            points(y).X = br_a * Math.Cos(w)
            points(y).Y = hö_a * Math.Sin(w)
            points(y + 1).X = br_i * Math.Cos(w1)
            points(y + 1).Y = hö_i * Math.Sin(w1)
            ' Only outer points enter the extent. With 8 spikes, br_a 200 and stw 0, x runs from
            ' -200 to 200, so gesamtbreite is 400 and mitte_x is 0.
            minx = Math.Min(minx, points(y).X)
            maxx = Math.Max(maxx, points(y).X)
            miny = Math.Min(miny, points(y).Y)
            maxy = Math.Max(maxy, points(y).Y)
            y += 2
        Next i
        gesamtbreite = maxx - minx
        gesamthöhe = maxy - miny
        mitte_x = (maxx + minx) / 2
        mitte_y = (maxy + miny) / 2
    End Sub

    Private Sub einheiten_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles einheiten.SelectedIndexChanged
        masse_einrichten()
    End Sub

    ''' <summary>
    ''' Draws the star into a temporary bitmap sized from the extent plus a margin. It then copies
    ''' the bitmap, with the background colour made transparent, into the first selected layer and
    ''' positions it in the window.
    ''' </summary>
    Private Sub male_stern()
        Dim i, br, hö As Integer
        With Hauptfenster
            ' Without a selected layer in Hauptfenster.ebenenmanager nothing is drawn.
            If .ebenenmanager.SelectedItems.Count > 0 Then
                Dim borderpen As Pen = Pens.Black
                Dim pen As Pen
                If .parallele.Checked Then
                    ' The margin is 16 line widths. An extent of 400 with parallelenbreite 3 gives
                    ' a 448-pixel bitmap.
                    br = gesamtbreite + CInt(16 * .parallelenbreite.Value)
                    hö = gesamthöhe + CInt(16 * .parallelenbreite.Value)
                    pen = New Pen(New SolidBrush(.linienfarbe.BackColor), CSng(.parallelenbreite.Value))
                    pen.DashCap = Drawing2D.DashCap.Triangle
                    If innenfarbe.Enabled Then
                        ' The inner pen is narrower by two line thicknesses. parallelenbreite 10
                        ' and liniendicke 2 give 6, which leaves a 2-pixel edge of line colour on
                        ' each side. The width never drops below 1.
                        borderpen = New Pen(New SolidBrush(innenfarbe.BackColor), CSng(Math.Max(1D, .parallelenbreite.Value - 2 * .liniendicke.Value)))
                    Else
                        ' Without an inner colour, the inner pen uses the background colour, which
                        ' MakeTransparent later clears, so only the two edges remain.
                        borderpen = New Pen(New SolidBrush(info(aktuelles_fenster).fe_hintergrundfarbe), CSng(Math.Max(1D, .parallelenbreite.Value - 2 * .liniendicke.Value)))
                    End If
                    borderpen.DashCap = Drawing2D.DashCap.Triangle
                Else
                    br = gesamtbreite + CInt(16 * .liniendicke.Value)
                    hö = gesamthöhe + CInt(16 * .liniendicke.Value)
                    pen = New Pen(New SolidBrush(.linienfarbe.BackColor), CSng(.liniendicke.Value))
                End If
                .auswahl_aufheben.PerformClick()
                Dim bm As New Bitmap(br, hö)
                Dim f As Bildfenster = fensterobjekt(aktuelles_fenster)
                ' cx moves the extent's middle to the bitmap centre. With a 448-pixel bitmap and
                ' mitte_x 0, cx is 224.
                Dim cx As Integer = bm.Width / 2 - mitte_x
                Dim cy As Integer = bm.Height / 2 - mitte_y
                ' This shifts the points in place so the middle of their extent sits at the bitmap centre.
                ' erzeuge_sternpunkte must run again before any further male_stern, or the shift
                ' is applied twice.
                For i = 0 To points.Length - 1
                    points(i).X = points(i).X + cx
                    points(i).Y = points(i).Y + cy
                Next i
                Using g As Graphics = Graphics.FromImage(bm)
                    g.Clear(info(aktuelles_fenster).fe_hintergrundfarbe)
                    ' The fill comes before the outline, so the outline stays on top.
                    If innen_farbe.Enabled Then g.FillPolygon(New SolidBrush(innen_farbe.BackColor), points)
                    g.DrawPolygon(pen, points)
                    If .parallele.Checked Then
                        ' The narrower pen goes over the wide one, which turns one line into two
                        ' parallel lines.
                        g.DrawPolygon(borderpen, points)
                        borderpen.Dispose()
                    End If
                End Using
                Dim r As New RectangleF
                ' Centres the bitmap in the window's client area, corrected by the inhalt position
                ' and clamped at 0. Client width 800, bitmap 448 and inhalt.Left 0 give X 176.
                r.X = Math.Max(0, (f.ClientRectangle.Width - bm.Width) / 2 - f.inhalt.Left)
                r.Y = Math.Max(0, (f.ClientRectangle.Height - bm.Height) / 2 - f.inhalt.Top)
                r.Width = bm.Width
                r.Height = bm.Height
                Dim selektierteebenen As ListView.SelectedIndexCollection = Hauptfenster.ebenenmanager.SelectedIndices
                ' Only the first selected layer is used, and only when its item is checked. The
                ' layer number comes from its second column.
                If Hauptfenster.ebenenmanager.Items(selektierteebenen(0)).Checked = True Then
                    i = Val(Hauptfenster.ebenenmanager.Items(selektierteebenen(0)).SubItems(1).Text)
                    ' The layer gets its own copy, because bm is disposed at the end of this
                    ' method.
                    ebenen(i).veränderungsbild = New Bitmap(bm.Width, bm.Height)
                    Using g As Graphics = Graphics.FromImage(ebenen(i).veränderungsbild)
                        g.DrawImage(bm, 0, 0, bm.Width, bm.Height)
                    End Using
                    ' Every pixel still in the exact background colour becomes transparent, so the
                    ' star keeps only its drawn pixels.
                    ebenen(i).veränderungsbild.MakeTransparent(info(aktuelles_fenster).fe_hintergrundfarbe)
                    ebenen(i).auswahl = r
                    ebenen(i).veränderung = r
                    Hauptfenster.ebene_verschieben.Enabled = True
                    Hauptfenster.auswahl_aufheben.Enabled = True
                    Hauptfenster.ebene_verschieben.Checked = True
                    f.inhalt.Refresh()
                End If
                ' Disposing these is safe here because the layer holds its own bitmap copy.
                pen.Dispose()
                bm.Dispose()
            End If
        End With
    End Sub

    Private Sub innenfarbe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles innenfarbe.Click
        ' If the dialog is cancelled, ColorDialog1.Color keeps the value set here, so the button
        ' keeps its old colour.
        ColorDialog1.Color = innenfarbe.BackColor
        ColorDialog1.ShowDialog()
        innenfarbe.BackColor = ColorDialog1.Color
        ' Pure white is nudged to (254, 255, 255) so it no longer equals Color.White exactly. This
        ' keeps MakeTransparent in male_stern from clearing it when the window background is
        ' white.
        If innenfarbe.BackColor = Color.White Then innenfarbe.BackColor = Color.FromArgb(255, 254, 255, 255)
    End Sub

    Private Sub transparent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles transparent.Click
        ' The caption, not the button state, decides the toggle. It must stay in step with
        ' innenfarbe.Enabled, as stern_Load sets it.
        If transparent.Text.IndexOf("Innenfarbe") >= 0 Then
            transparent.Text = "Transparent" & vbCrLf & "bei Parallele"
            innenfarbe.Enabled = False
        Else
            transparent.Text = "Innenfarbe" & vbCrLf & "bei Parallele"
            innenfarbe.Enabled = True
        End If
    End Sub

    Private Sub ganzer_stern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ganzer_stern.Click
        ' Unlike transparent_Click, this toggle is driven by the button's Enabled state, and the
        ' caption follows it.
        If innen_farbe.Enabled Then
            innen_farbe.Enabled = False
            ganzer_stern.Text = "Transparente" & vbCrLf & "Innenfläche"
        Else
            innen_farbe.Enabled = True
            ganzer_stern.Text = "Innenfarbe" & vbCrLf & "des ganzen Sterns"
        End If
    End Sub

    Private Sub innen_farbe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles innen_farbe.Click
        ColorDialog1.Color = innen_farbe.BackColor
        ColorDialog1.ShowDialog()
        innen_farbe.BackColor = ColorDialog1.Color
        ' Same white substitution as for innenfarbe, since this colour also fills the star before
        ' MakeTransparent runs.
        If innen_farbe.BackColor = Color.White Then innen_farbe.BackColor = Color.FromArgb(255, 254, 255, 255)
    End Sub

End Class
