''' <summary>
''' Builds a heart from two mirrored nine-point curves, lets the user set its width, height, fill,
''' border colour and border thickness, then renders it to a bitmap and hands it to the selected
''' layer of the current window. Load reads the window's resolution, and every pixel/mm/inch
''' conversion depends on it. Shown and Reset build the unscaled path and measure its bounds in
''' pixels (brei, hoe). The unit lists use lastx/lasty (0 pixel, 1 mm, 2 inch) to convert the typed
''' values when the unit changes. The lock button keeps a width/height ratio, and OK scales the
''' points from the measured bounds, draws them, places the result and closes the form.
''' </summary>
Public Class Herz
    Dim auflx, aufly As Integer

    ''' <summary>
    ''' Left half of the heart, running from the top notch (249,62) down to the tip (249,440); pts2
    ''' runs back up the right side, so the two halves share both end points.
    ''' </summary>
    Dim pts As PointF() = _
      {New PointF(249, 62), New PointF(160, 0), New PointF(62, 5), _
       New PointF(0, 77), New PointF(1, 170), New PointF(56, 254), _
       New PointF(146, 330), New PointF(205, 388), New PointF(249, 440)}

    Dim pts2 As PointF() = _
         {New PointF(249, 440), New PointF(293, 388), New PointF(352, 330), _
          New PointF(442, 254), New PointF(497, 170), New PointF(498, 77), _
          New PointF(442, 5), New PointF(352, 0), New PointF(249, 62)}

    Dim pa As New System.Drawing.Drawing2D.GraphicsPath
    ''' <summary>
    ''' Width and height in pixels of the unscaled path's bounds; OK divides the requested pixel
    ''' size by these to get the scale factors.
    ''' </summary>
    Dim brei, hoe As Double
    Dim breimm, hoemm As Double
    ''' <summary>
    ''' Width divided by height, taken when the lock is engaged and used by both KeyUp handlers to
    ''' derive the other dimension.
    ''' </summary>
    Dim standardverhältnis As Double

    Private Sub Abbruch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Abbruch.Click
        Me.Close()
    End Sub

    Private Sub Breite_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Breite.KeyDown
        ' Keys for which nursingle returns False are swallowed, so they never reach the text box.
        If nursingle(e.KeyCode) = False Then e.SuppressKeyPress = True
    End Sub

    Private Sub Farbe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Farbe.Click
        Dim x As DialogResult = ColorDialog1.ShowDialog()
        If x = Windows.Forms.DialogResult.OK Then Farbe.BackColor = ColorDialog1.Color
    End Sub

    Private Sub Rand_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Rand.Click
        Dim x As DialogResult = ColorDialog1.ShowDialog()
        If x = Windows.Forms.DialogResult.OK Then Rand.BackColor = ColorDialog1.Color
    End Sub

    Private Sub Transparent_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Transparent.CheckedChanged
        ' A transparent heart has no fill, so the fill colour button and its label are shown as
        ' inactive; OK skips the fill while this is checked.
        Farbe.Enabled = Not Transparent.Checked
        If Transparent.Checked = True Then
            Label4.ForeColor = Color.Gray
        Else
            Label4.ForeColor = Color.Black
        End If
    End Sub

    Private Sub Herz_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Horizontal and vertical resolution of the current window, used as pixels per inch by
        ' every conversion function.
        auflx = info(aktuelles_fenster).fe_xaufl
        aufly = info(aktuelles_fenster).fe_yaufl
    End Sub

    Private Sub Herz_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' The units are selected before the text boxes are filled: the selection fires the unit
        ' handlers, which convert whatever text is present, so setting the texts afterwards keeps
        ' them from being converted a second time.
        Breitebox.SelectedItem = Breitebox.Items(1)
        Höhebox.SelectedItem = Höhebox.Items(1)

        pa.AddCurve(pts)
        pa.AddCurve(pts2)

        brei = pa.GetBounds.Width
        hoe = pa.GetBounds.Height

        breimm = Pix_to_mm(brei, 0).Width
        hoemm = Pix_to_mm(0, hoe).Height

        Breite.Text = breimm.ToString
        Höhe.Text = hoemm.ToString

        ' Records mm as the previous unit, matching the entries just selected, so the next unit
        ' change converts from mm.
        lastx = 1
        lasty = 1

        Randdicke.Value = 1
        Rand.BackColor = Color.Black
    End Sub

    Private Sub Breitebox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Breitebox.SelectedIndexChanged
        ' The previous unit is kept before lastx is overwritten; the outer Select picks the source
        ' unit, the inner one the target.
        Dim lx As Single = lastx

        lastx = Breitebox.SelectedIndex
        ' Val only accepts a dot as decimal separator, so a comma from ToString or user input is
        ' replaced first; "12,5" becomes 12.5 instead of 12.
        Dim breitetext As String = Breite.Text.Replace(",", ".")
        Dim höhetext As String = Höhe.Text.Replace(",", ".")

        Dim xc As Double = Val(breitetext)
        Dim yc As Double = Val(höhetext)

        Select Case lx
            Case 0 'von Pix zu mm oder inch

                Select Case lastx
                    Case 1
                        Breite.Text = Pix_to_mm(xc, 0).Width.ToString
                    Case 2
                        Breite.Text = Pix_to_inch(xc, 0).Width.ToString
                End Select

            Case 1 'von mm zu pix oder inch

                Select Case lastx
                    Case 0 'Pixel
                        Breite.Text = Mm_to_pix(xc, 0).Width.ToString
                    Case 2 'inch
                        ' 25.4 mm per inch, so 50.8 mm becomes 2.
                        Breite.Text = (xc / 25.4).ToString
                End Select

            Case 2
                Select Case lastx 'von inch zu pix oder mm
                    Case 0 'Pixel
                        Breite.Text = Inch_to_pix(xc, 0).Width.ToString
                    Case 1
                        Breite.Text = (xc * 25.4.ToString)
                End Select
        End Select
    End Sub

    Private Sub Höhebox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Höhebox.SelectedIndexChanged
        Dim ly As Single = lasty

        lasty = Höhebox.SelectedIndex
        ' Mirrors the width handler for the height, using lasty as the previous unit.
        Dim breitetext As String = Breite.Text.Replace(",", ".")
        Dim höhetext As String = Höhe.Text.Replace(",", ".")

        Dim xc As Double = Val(breitetext)
        Dim yc As Double = Val(höhetext)

        Select Case ly

            Case 0 'von Pix zu mm oder inch

                Select Case lasty
                    Case 1
                        Höhe.Text = Pix_to_mm(0, yc).Height.ToString
                    Case 2
                        Höhe.Text = Pix_to_inch(0, yc).Height.ToString
                End Select

            Case 1 'von mm zu pix oder inch


                Select Case lasty
                    Case 0 'Pixel
                        Höhe.Text = Mm_to_pix(0, yc).Height.ToString
                    Case 2 'inch
                        Höhe.Text = (yc / 25.4).ToString
                End Select

            Case 2 'von Inch zu Pixel oder mm

                Select Case lasty
                    Case 0 'Pixel
                        Höhe.Text = Inch_to_pix(0, yc).Height.ToString
                    Case 1 'mm
                        Höhe.Text = (yc * 25.4.ToString)
                End Select
        End Select
    End Sub

    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        Dim breitetext As String = Breite.Text.Replace(",", ".")
        Dim höhetext As String = Höhe.Text.Replace(",", ".")

        Dim xc As Single = CSng(Val(breitetext))
        Dim yc As Single = CSng(Val(höhetext))

        Dim breitep As Single
        ' The scale factor is target pixels over the unscaled width; e.g. 249 px requested against
        ' a 498 px bound gives 0.5.
        Select Case Breitebox.SelectedIndex
            Case 0 'Pixel
                breitep = CSng(xc / brei)
            Case 1 'mm
                breitep = CSng(Mm_to_pix(xc, 0).Width / brei)
            Case 2 'inch
                breitep = CSng(Inch_to_pix(xc, 0).Width / brei)
        End Select

        Dim höhep As Single
        Select Case Höhebox.SelectedIndex
            Case 0 'Pixel
                höhep = CSng(yc / hoe)
            Case 1 'mm
                höhep = CSng(Mm_to_pix(0, yc).Height / hoe)
            Case 2 'inch
                höhep = CSng(Inch_to_pix(0, yc).Height / hoe)
        End Select

        Dim i As Integer

        'Eckpunkte des Herzens verändern!
        For i = 0 To pts.Length - 1
            pts(i).X *= breitep
            pts(i).Y *= höhep
        Next

        For i = 0 To pts2.Length - 1
            pts2(i).X *= breitep
            pts2(i).Y *= höhep
        Next

        pa.Reset()
        pa.AddCurve(pts)
        ' The right half becomes its own figure; when filling, each open figure is closed by a
        ' straight line between its ends, which both lie on the centre line.
        pa.StartFigure()
        pa.AddCurve(pts2)

        Dim randfarbe As Color = Me.Rand.BackColor 'pen.Color

        Dim füllfarbe As Color = Me.Farbe.BackColor 'brush.Color

        Dim messer As Pen

        ' MakeTransparent later clears pure white, so a user-chosen white is shifted to
        ' (254,255,255) to keep it visible.
        If randfarbe = Color.White Then
            randfarbe = Color.FromArgb(255, 254, 255, 255)
        End If

        If füllfarbe = Color.White Then
            füllfarbe = Color.FromArgb(255, 254, 255, 255)
        End If

        Dim rahmen As RectangleF = pa.GetBounds
        Dim matrix As New Drawing2D.Matrix
        ' Moves the shape to the origin plus half the pen width, so the outer half of the border
        ' stays inside the bitmap; Convert.ToInt32 rounds to even, e.g. thickness 3 gives 1.5,
        ' which rounds to 2.
        matrix.Translate(-rahmen.X + Convert.ToInt32(Randdicke.Value / 2D), -rahmen.Y + Convert.ToInt32(Randdicke.Value / 2D))
        pa.Transform(matrix)

        ' The bitmap is the shape's bounds plus one full pen width, covering half a stroke on each
        ' side.
        Dim newbitmap As New Bitmap(CInt(rahmen.Width + Randdicke.Value), CInt(rahmen.Height + Randdicke.Value))
        ' Gives the bitmap the window's resolution so its physical size matches the converted
        ' values.
        newbitmap.SetResolution(auflx, aufly)
        Dim g As Graphics = Graphics.FromImage(newbitmap)
        ' The white background is removed by MakeTransparent below, leaving only the fill and
        ' border opaque.
        g.FillRectangle(Brushes.White, rahmen)

        'Herz-Füllung
        If Transparent.Checked = False Then
            Dim b As New SolidBrush(füllfarbe)
            g.FillPath(b, pa)
            b.Dispose()
        End If

        'Rand
        messer = New Pen(randfarbe)
        ' A thickness of zero draws no border.
        If Randdicke.Value > 0 Then
            messer.Width = CSng(Randdicke.Value)
            g.DrawPath(messer, pa)
        End If

        newbitmap.MakeTransparent(Color.White)

        ' Clears any existing selection in the main window before the new shape is placed.
        Hauptfenster.auswahl_aufheben.PerformClick()

        Dim aktfenster As Bildfenster = DirectCast(fensterobjekt(aktuelles_fenster), Bildfenster)
        Dim veraenderung As New RectangleF
        With veraenderung
            ' Centres the bitmap in the window's client area relative to the content control's
            ' position and clamps at zero; e.g. client width 800, bitmap 200, content left 0 gives
            ' X = 300.
            .X = CSng(Math.Max(0, (aktfenster.ClientRectangle.Width - newbitmap.Width) / 2 - aktfenster.inhalt.Left))
            .Y = CSng(Math.Max(0, (aktfenster.ClientRectangle.Height - newbitmap.Height) / 2 - aktfenster.inhalt.Top))
            .Width = newbitmap.Width
            .Height = newbitmap.Height
        End With

        ' The shape is only handed over when a layer is selected and its check box is set;
        ' otherwise the form closes without changing anything.
        If Hauptfenster.ebenenmanager.SelectedItems.Count > 0 Then
            Dim aktuelle_ebenen As Windows.Forms.ListView.SelectedIndexCollection = Hauptfenster.ebenenmanager.SelectedIndices
            If Hauptfenster.ebenenmanager.Items(aktuelle_ebenen(0)).Checked = True Then
                ' The second column of the layer list holds the index into ebenen.
                Dim pointer As Integer = CInt(Val(Hauptfenster.ebenenmanager.Items(aktuelle_ebenen(0)).SubItems(1).Text))
                ' The shape is copied into a layer-owned bitmap because newbitmap is disposed at
                ' the end of this method.
                ebenen(pointer).veränderungsbild = New Bitmap(newbitmap.Width, newbitmap.Height)
                Using t As Graphics = Graphics.FromImage(ebenen(pointer).veränderungsbild)
                    t.DrawImage(newbitmap, 0, 0, newbitmap.Width, newbitmap.Height)
                End Using
                ebenen(pointer).auswahl = veraenderung
                ebenen(pointer).veränderung = veraenderung
                ' Turns on layer moving so the freshly placed shape can be positioned straight
                ' away.
                Hauptfenster.ebene_verschieben.Enabled = True
                Hauptfenster.auswahl_aufheben.Enabled = True
                Hauptfenster.ebene_verschieben.Checked = True
                aktfenster.inhalt.Refresh()
            End If
        End If

        messer.Dispose()
        newbitmap.Dispose()
        g.Dispose()
        Me.Close()
    End Sub

    Private Sub Schloss_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Schloss.Click
        ' Toggles the image between 0 (locked) and 1 (unlocked).
        Schloss.ImageIndex = Schloss.ImageIndex Xor 1

        If Schloss.ImageIndex = 0 Then
            ' On locking, the height takes the width's unit, which converts its text through the
            ' height handler before the ratio is read; a height of 0 makes the ratio infinite.
            Höhebox.SelectedIndex = Breitebox.SelectedIndex
            Dim breitetext As String = Breite.Text.Replace(",", ".")
            Dim höhetext As String = Höhe.Text.Replace(",", ".")
            standardverhältnis = Val(breitetext) / Val(höhetext)
        End If
    End Sub

    Private Sub Breite_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Breite.KeyUp
        If Schloss.ImageIndex = 0 Then
            Dim breitetext As String = Breite.Text.Replace(",", ".")
            Dim höhetext As String = Höhe.Text.Replace(",", ".")

            ' Recomputed on every key release while locked, so the height follows the typed width.
            ' The height first takes the width's unit so the stored ratio still applies.
            If Höhebox.SelectedIndex <> Breitebox.SelectedIndex Then Höhebox.SelectedIndex = Breitebox.SelectedIndex
            Höhe.Text = (Val(breitetext) / standardverhältnis).ToString
        End If
    End Sub

    Private Sub Höhe_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Höhe.KeyUp
        ' While locked, each key release recomputes the width from the height; e.g. ratio 1.2 and
        ' height 50 gives 60.
        If Schloss.ImageIndex = 0 Then
            Dim breitetext As String = Breite.Text.Replace(",", ".")
            Dim höhetext As String = Höhe.Text.Replace(",", ".")

            If Breitebox.SelectedIndex <> Höhebox.SelectedIndex Then Breitebox.SelectedIndex = Höhebox.SelectedIndex
            Breite.Text = (Val(höhetext) * standardverhältnis).ToString
        End If

    End Sub

    ''' <summary>
    ''' Same key filter as for the width box.
    ''' </summary>
    Private Sub Höhe_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Höhe.KeyDown
        If nursingle(e.KeyCode) = False Then e.SuppressKeyPress = True
    End Sub

    Private Sub Reset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Reset.Click
        ' Empties the path so the curves are not added a second time, then repeats the setup from
        ' Shown and unlocks the ratio.
        pa.Reset()
        Breitebox.SelectedItem = Breitebox.Items(1)
        Höhebox.SelectedItem = Höhebox.Items(1)

        pa.AddCurve(pts)
        pa.AddCurve(pts2)

        brei = pa.GetBounds.Width
        hoe = pa.GetBounds.Height

        breimm = Pix_to_mm(brei, 0).Width
        hoemm = Pix_to_mm(0, hoe).Height

        Breite.Text = breimm.ToString
        Höhe.Text = hoemm.ToString

        lastx = 1
        lasty = 1
        Schloss.ImageIndex = 1
    End Sub

    Private Function Mm_to_pix(ByVal mmx As Double, ByVal mmy As Double) As System.Drawing.SizeF
        ' Pixels per millimetre; at 96 dpi this is about 3.78, so 25.4 mm become 96 pixels.
        Dim inchx As Double = auflx / 25.4
        Dim inchy As Double = aufly / 25.4

        Dim t As System.Drawing.SizeF

        t.Width = CSng(mmx * inchx)
        t.Height = CSng(mmy * inchy)

        Return t
    End Function

    Private Function Pix_to_mm(ByVal pixx As Double, ByVal pixy As Double) As System.Drawing.SizeF
        Dim inchx As Double = auflx / 25.4
        Dim inchy As Double = aufly / 25.4

        Dim t As System.Drawing.SizeF

        ' Divides by pixels per millimetre; at 96 dpi, 96 pixels become 25.4 mm.
        t.Width = CSng(pixx / inchx)
        t.Height = CSng(pixy / inchy)

        Return t
    End Function

    Private Function Pix_to_inch(ByVal pixx As Double, ByVal pixy As Double) As System.Drawing.SizeF
        Dim t As System.Drawing.SizeF

        ' Pixels divided by dots per inch; at 96 dpi, 192 pixels become 2 inches.
        t.Width = CSng(pixx / auflx)
        t.Height = CSng(pixy / aufly)

        Return t
    End Function

    Private Function Inch_to_pix(ByVal pixx As Single, ByVal pixy As Single) As System.Drawing.SizeF
        Dim t As System.Drawing.SizeF

        ' Inches times dots per inch; at 96 dpi, 2 inches become 192 pixels.
        t.Width = pixx * auflx
        t.Height = pixy * aufly

        Return t
    End Function

    ''' <summary>
    ''' Unit index of the width and height as last seen by the unit handlers; it is compared with
    ''' the new selection to choose the conversion.
    ''' </summary>
    Private lastx As Integer
    Private lasty As Integer
End Class
