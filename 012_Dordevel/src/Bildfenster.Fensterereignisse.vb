' Handles keyboard, lifecycle and curve events of an image window, using the entry of the shared
' info array at the index held in Me.Tag for zoom, print scale and picture-box position. Typed
' characters go through bearbeite_text into the shared temptext record, which is refilled from the
' main window's controls on each key and placed at the last mouse position converted from view to
' image pixels. Load, Shown, Resize and Scroll keep the picture box centred when it is smaller
' than the client area and store its position back into info; Shown also builds the view bitmap
' from the base image and the checked layers. führe_kurve_aus draws the points in ak onto the
' selected layer, repaints the view, clears ak, refreshes the layer thumbnail and saves an undo
' state.
Partial Public Class Bildfenster
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Acts only while the text tool is enabled and one of the two text modes is checked; each
    ''' keystroke rebuilds the whole temptext record from the current controls, so a format change
    ''' between keystrokes applies to the entire text, not only to the new character.
    ''' </summary>
    Private Sub Bildfenster_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If Hauptfenster.texteingabe.Enabled Then
            If Hauptfenster.texteingabe.Checked Or Hauptfenster.textangabe.Checked Then
                ' On the first character the brush kind is cleared and the font size recomputed,
                ' so a new text starts from the main window's settings rather than from the
                ' previous text's brush.
                If temptext.inhalt = "" Then 'die Brushgröße auffrischen!
                    temptext.brushbezeichner.art = ""
                    ' The size chosen in the main window, measured in the chosen font, for this new
                    ' text, also when no click into the picture came before it.
                    Using f As New Font(CStr(Hauptfenster.ComboBox1.SelectedItem.Name), 12)
                        neue_fontgröße(f)
                    End Using
                End If
                ' If bearbeite_text returns an empty string, position and formatting are left as
                ' they were and only the editor mirror and repaint below run.
                temptext.inhalt = bearbeite_text(temptext.inhalt, e.KeyChar)
                If temptext.inhalt > "" Then 'es gibt einen text
                    ' Mouse coordinates are view pixels; dividing by the zoom gives image pixels,
                    ' e.g. fe_ansicht 200 gives factor 2, so mausx 300 becomes x 150.
                    Dim rZoomFactor As Single = info(Me.Tag).fe_ansicht / 100
                    With temptext
                        .x = mausx / rZoomFactor
                        .y = mausy / rZoomFactor
                        ' An empty angle field means an unrotated text (0).
                        If Hauptfenster.textart_winkel.Text > "" Then
                            .winkel = Hauptfenster.textart_winkel.Text
                        Else
                            .winkel = 0
                        End If
                        If .brushbezeichner.art > "" Then
                            ' For a linear gradient the brush area is set to the measured size of
                            ' the text, so the gradient runs across the text itself; font name,
                            ' size and style are only assigned further down, so the measurement
                            ' uses the values the record already held.
                            If .brushbezeichner.art = "System.Drawing.Drawing2D.LinearGradientBrush" Then
                                'Brush-Ausschnitt = Textausdruck!
                                Using g As Graphics = Graphics.FromImage(Me.inhalt.Image)
                                    Dim myFont As New Font(.fontname, .fontgrösse, .fontdarstellung)
                                    Dim sg As SizeF = g.MeasureString(.inhalt, myFont)
                                    myFont.Dispose()
                                    .brushbezeichner.ausschnitt.Width = sg.Width
                                    .brushbezeichner.ausschnitt.Height = sg.Height
                                End Using
                            End If
                            ' A non-empty brush kind means make_brush builds the brush from
                            ' brushbezeichner; otherwise a plain brush in the chosen text colour
                            ' is used.
                            .fontfarbe = make_brush(.brushbezeichner)
                        Else
                            .fontfarbe = New SolidBrush(Hauptfenster.textart_farbe.BackColor)
                        End If
                        .fontname = Hauptfenster.ComboBox1.SelectedItem.Name
                        If Hauptfenster.textgroessen.Text > "" Then
                            ' The size field is only tested for being non-empty here; the size
                            ' comes from momentane_ebenenfontgröße scaled by the print measure,
                            ' e.g. 12 with fe_druckmass 50 gives 24.
                            .fontgrösse = (momentane_ebenenfontgröße / info(Me.Tag).fe_druckmass) * 100
                        Else
                            .fontgrösse = 10
                        End If
                        ' In VB CInt(True) is -1, so the weighted sum is zero or negative and
                        ' Math.Abs turns it into the flag value: bold 1, italic 2, underline 4,
                        ' e.g. bold plus underline gives -1 + -4 = -5, so 5.
                        .fontdarstellung = Math.Abs(CInt(Hauptfenster.textart_fett.Checked) + 2 * CInt(Hauptfenster.textart_italic.Checked) + 4 * CInt(Hauptfenster.textart_underline.Checked)) 'macht bit-werte aus den vier buchstaben
                        ' The cursor position is set back to the start on every keystroke.
                        .cursor_pos = 0
                        TextBox1.Text = .inhalt
                        .einheit = Hauptfenster.texteinheit.Text
                        .höhe_in_einheit = Val(Hauptfenster.textgroessen.Text)
                        .outlined = Hauptfenster.Textart_outlined.Checked
                        .farbe = Hauptfenster.textart_farbe.BackColor
                        .textrand = Val(Hauptfenster.Randdicke.Text)
                        .brushbezeichner.textrand = Val(Hauptfenster.Randdicke.Text)
                    End With
                End If
                ' Keeps the separate text editor's box in step with the typed content while that
                ' editor is open.
                If bildtexteditor.Visible Then
                    bildtexteditor.TextBox1.Text = temptext.inhalt
                End If
                Me.inhalt.Refresh()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clears kcode on release of any key, whichever key it was.
    ''' </summary>
    Private Sub Bildfenster_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        kcode = Keys.None
    End Sub

    ''' <summary>
    ''' Starts from the top-left scroll position before the picture is loaded from tempfile.
    ''' </summary>
    Private Sub Bildfenster_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.HorizontalScroll.Value = 0
        Me.VerticalScroll.Value = 0
        hole_bild(tempfile) 'kopiert das Bild aus info.bild in's Bild

        Dim i As Integer
        ' Sets entries 0 to 5000 to -1; führe_kurve_aus counts points only up to the first entry
        ' with negative X, so this empties the point list, and ak needs at least 5001 entries.
        For i = 0 To 5000 'löscht die alte Kurve!
            ak(i).X = -1
            ak(i).Y = -1
        Next
        MemoryStatus.Refresh()
        'ende des Ladevorganges
        If Hauptfenster.malgruppe.Visible Then
            ' The layer lookup for this window runs only when the painting group is shown.
            suche_layer(Val(Me.Tag))
        End If
        ' A copytime of zero or less falls back to 200 ms and is written back, so later reads of
        ' copytime also see 200.
        If copytime > 0 Then
            maltimer.Interval = copytime
        Else
            maltimer.Interval = 200 'default
            copytime = 200
        End If
        Button1.BringToFront()
    End Sub

    ''' <summary>
    ''' With extern False, entries 0 to 1000 of ti_aktuell are copied into bildtext_extern; with
    ''' True they are copied back, so the two calls pair up as save and restore.
    ''' </summary>
    Private Sub lade_text_um(ByVal extern As Boolean)
        Dim i As Integer
        If extern = False Then
            For i = 0 To 1000
                'erzeuge Kopie für restaurierung..
                bildtext_extern(i) = ti_aktuell(i) 'das gleiche Textfeld: wird weiter verändert!
                'convertiere solidbrushes in normale texte!
                If TypeOf (ti_aktuell(i).fontfarbe) Is SolidBrush Then
                    ' In the saved copy a SolidBrush is replaced by a new one built from the
                    ' entry's farbe, so its colour follows farbe rather than the brush held in
                    ' ti_aktuell.
                    bildtext_extern(i).fontfarbe = New SolidBrush(ti_aktuell(i).farbe)
                End If
            Next
        Else
            For i = 0 To 1000
                ti_aktuell(i) = bildtext_extern(i)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Losing focus saves the text records first; with the clone brush active, the source point is
    ''' moved to -10,-10 and the view repainted.
    ''' </summary>
    Private Sub Bildfenster_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus
        lade_text_um(False)
        If Hauptfenster.klonpinsel.Enabled And Hauptfenster.klonpinsel.Checked Then
            quell_pinselx = -10
            quell_pinsely = -10
            erneuert = True
            Me.inhalt.Refresh()
        End If
        ' With the lasso tool checked, the next lasso in this window is marked to start anew.
        If Hauptfenster.lasso1.Checked Then
            info(Me.Tag).fe_lassoneubeginn = True
        End If
    End Sub

    Private Sub Bildfenster_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' just_started stays True until Shown has run, so resizes during construction do not move
        ' the picture box.
        If just_started = False Then
            'Größe anpassen
            If Not inhalt.Width > Me.ClientSize.Width Then
                Me.HorizontalScroll.Value = 0
                inhalt.Left = Math.Max(0, ((Me.ClientSize.Width - inhalt.Width) / 2))
            End If
            If Not inhalt.Height > Me.ClientSize.Height Then
                Me.VerticalScroll.Value = 0
                inhalt.Top = Math.Max(0, ((Me.ClientSize.Height - inhalt.Height) / 2))
            End If
            ' The position is stored even when nothing was centred, so info always holds the
            ' current scrolled offset.
            info(Val(Me.Tag)).fe_posy = inhalt.Top
            info(Val(Me.Tag)).fe_posx = inhalt.Left
        End If
    End Sub

    ''' <summary>
    ''' Scrolling moves the picture box, so its new Left and Top are recorded in this window's info
    ''' entry.
    ''' </summary>
    Private Sub Bildfenster_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles Me.Scroll
        Dim i As Integer = Me.Tag
        info(i).fe_posx = inhalt.Left
        info(i).fe_posy = inhalt.Top
    End Sub

    Private Sub Bildfenster_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim i As Integer = Me.Tag
        ' Without a loaded picture (bildda False) the window closes itself instead of showing.
        If bildda Then
            inhalt.Image = ansichtbild()
            Dim rZoomFactor As Single
            ' The print measure is recomputed only when a screen resolution is stored, as
            ' |druckmasstab| times image resolution over screen resolution, e.g. 300 / 100 = 3 and
            ' druckmasstab -50 give 150.
            If info(Val(Me.Tag)).fe_pczinfo.schirm > 0 Then
                'neue rechnung: braucht nur die schirmauflösung.
                'momentane_auflösungx enthält die auflösung des eingelesenen bildes!
                rZoomFactor = momentane_auflösungx / info(Val(Me.Tag)).fe_pczinfo.schirm
                info(Val(Me.Tag)).fe_druckmass = Math.Abs(info(Val(Me.Tag)).fe_pczinfo.druckmasstab) * rZoomFactor
            End If
            ' Fills the main window's status labels with pixel size, dpi, window number, view zoom
            ' and print scale rounded to two decimals.
            With Hauptfenster
                .bilddaten1.Text = bilder(info(i).fe_bild).Width.ToString + " x " + bilder(info(i).fe_bild).Height.ToString + " Pixel "
                .bilddaten2.Text = info(i).fe_xaufl.ToString + " dpi"
                .fensternummer.Text = "Fensternummer: " + i.ToString
                .Ansichtsgröße.Text = "Ansicht: " + info(Val(Me.Tag)).fe_ansicht.ToString + "%"
                .druckausgabe.Text = "Druck: " + Math.Round(info(Val(Me.Tag)).fe_druckmass, 2).ToString + "%"
                ' An open image-text dialog is closed before suche_layer prepares the curve store
                ' for this window.
                If .malgruppe.Visible Then
                    ' testen ob ein  bildtext geöffnet ist
                    If bildtext.Visible Then
                        bildtext.Close()
                    End If
                    'kein bildtext: !
                    suche_layer(Me.Tag) 'Initialisierung des kurvenpeichers!
                End If
            End With
            ' Cleared before the centring below, so the Resize handler centres from now on.
            just_started = False
            'zentriert das Bild ,wenn es kleiner als das Fenster ist
            If Me.ClientSize.Height > inhalt.Height Then
                inhalt.Top = Math.Max(0, (Me.ClientSize.Height - inhalt.Height) / 2)
                info(Val(Me.Tag)).fe_posy = inhalt.Top
            End If
            If Me.ClientSize.Width > inhalt.Width Then
                inhalt.Left = Math.Max(0, (Me.ClientSize.Width - inhalt.Width) / 2)
                info(Val(Me.Tag)).fe_posx = inhalt.Left
            End If
            Hauptfenster.BildEinramenToolStripMenuItem.Enabled = True
            ' Each Shown event gives this window a new empty polygon list.
            poligone(Me.Tag) = New List(Of Point)
        Else
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Builds the on-screen bitmap at the current zoom from the base image and the layers returned
    ''' by finde_layer, drawn in layer order.
    ''' </summary>
    Private Function ansichtbild() As Image

        ' Licht und Luftbild
        Dim lBild As Image
        Dim index As Integer = Me.Tag

        Dim layers(5000) As Integer
        Dim layercount As Integer

        Dim posy As Integer
        With info(index)
            Try
                ' View size is image size times zoom: 1000 x 800 at 50% gives 500 x 400; 333 x 50
                ' / 100 = 166.5 rounds to 166.
                Dim ra As Integer = bilder(.fe_bild).Width * .fe_ansicht / 100
                Dim txa As Integer = bilder(.fe_bild).Height * .fe_ansicht / 100
                Dim bAnsichtbild As New Bitmap(ra, txa)
                layercount = finde_layer(layers, index)
                'hole zuerst das Luftbild.
                Using g As Graphics = Graphics.FromImage(bAnsichtbild)
                    g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                    ' A non-negative layercount means layers exist, and the base image is drawn
                    ' only when the first listed layer is checked; a negative count draws the base
                    ' image unconditionally.
                    If layercount >= 0 Then
                        'es gibt Ebenen!
                        If ebenen(layers(0)).check Then
                            g.DrawImage(bilder(.fe_bild), New Rectangle(0, 0, ra, txa))
                        End If
                    Else
                        'Die Ebene existiert wohl nicht
                        g.DrawImage(bilder(.fe_bild), New Rectangle(0, 0, ra, txa))
                    End If
                    If layercount > 0 Then
                        posy = 1 ' sichere den index
                        ' Further layers from index 1 are drawn until a negative entry or index
                        ' 5000, each stretched over the whole view rectangle.
                        While Not (layers(posy) < 0 Or posy = 5000)
                            If ebenen(layers(posy)).check Then
                                g.DrawImage(ebenen(layers(posy)).bild, New Rectangle(0, 0, ra, txa))
                            End If
                            posy = posy + 1 'nächster index
                        End While
                    End If

                End Using
                lBild = bAnsichtbild
            Catch ex As Exception
                ' Any exception, such as a zero width or height making the Bitmap constructor
                ' fail, yields a 5 x 5 placeholder instead of propagating.
                Dim bAnsichtbild As New Bitmap(5, 5)
                lBild = bAnsichtbild
            End Try
        End With
        Return lBild
    End Function

    ''' <summary>
    ''' Draws the curve from ak onto the layer selected in the layer manager, or, with fewer than
    ''' two points recorded, only clears ak; dblklk tells whether a double click ended the curve.
    ''' </summary>
    Private Sub führe_kurve_aus(ByVal dblklk As Boolean)
        If Hauptfenster.ebenenmanager.SelectedItems.Count > 0 Then
            Dim items As System.Windows.Forms.ListView.SelectedIndexCollection = Hauptfenster.ebenenmanager.SelectedIndices
            Dim item As Integer = items(0)
            If ak_index > 1 Then
                ' A pure white background is replaced by almost-white (red 254) so the inner
                ' parallel stroke drawn in it survives MakeTransparent(Color.White) below.
                Dim hintergrundfarbe As Color = Me.inhalt.BackColor
                If hintergrundfarbe = Color.White Then
                    hintergrundfarbe = Color.FromArgb(255, 254, 255, 255)
                End If

                ' linienschluss is how many trailing entries are left out: with 6 points a single
                ' click uses all 6, a double click uses 5, or 4 when the last two points are
                ' equal.
                Dim linienschluss As Integer
                If dblklk Then
                    If ak(ak_index - 2) = ak(ak_index - 1) Then
                        linienschluss = 3
                    Else
                        linienschluss = 2
                    End If
                Else
                    linienschluss = 1
                End If
                Dim index As Integer
                ' Only a checked selected layer is drawn on; otherwise a message is shown instead.
                If Hauptfenster.ebenenmanager.Items(items(0)).Checked Then
                    ' The layer number is read from the item's second column; layer 0 is never
                    ' drawn on, as index must be above 0.
                    index = Val(Hauptfenster.ebenenmanager.Items(items(0)).SubItems(1).Text)
                    If Hauptfenster.kurve.Checked Or Hauptfenster.kurve_gefüllt.Checked Or Hauptfenster.Kurve_S.Checked Then 'Kurve

                        KurveAusFührenToolStripMenuItem.Enabled = False
                        AlleKurvenpunkteLöschenToolStripMenuItem.Enabled = False
                        Dim i As Integer

                        If Hauptfenster.ebenenmanager.SelectedItems.Count > 0 Then
                            If ak(0).X >= 0 And ak(1).X >= 0 Then
                                If index > 0 Then
                                    Dim kurvenindex As Integer = 0
                                    ' Counts entries up to the first negative X, the marker
                                    ' written whenever ak is cleared.
                                    While Not ak(kurvenindex).X < 0
                                        kurvenindex = kurvenindex + 1
                                    End While
                                    ' The test guarantees pk holds at least two points.
                                    If kurvenindex - linienschluss > 0 Then
                                        Dim pk(0 To (kurvenindex - linienschluss)) As PointF
                                        For i2 As Integer = 0 To (kurvenindex - linienschluss)
                                            pk(i2) = ak(i2)
                                        Next
                                        Using gi As Graphics = Graphics.FromImage(ebenen(index).bild)
                                            Dim myPen As Pen
                                            Dim BackPen As Pen = Pens.White
                                            If Hauptfenster.radiergummi.Checked Then
                                                gi.SmoothingMode = Drawing2D.SmoothingMode.None
                                                myPen = New Pen(Color.White, Hauptfenster.liniendicke.Value)
                                            Else
                                                If Hauptfenster.parallele.Checked Then
                                                    gi.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
                                                    myPen = New Pen(Hauptfenster.linienfarbe.BackColor, Hauptfenster.parallelenbreite.Value)
                                                    BackPen = New Pen(hintergrundfarbe, Math.Max(1, Hauptfenster.parallelenbreite.Value - (2 * Hauptfenster.liniendicke.Value)))
                                                Else
                                                    gi.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
                                                    myPen = New Pen(Hauptfenster.linienfarbe.BackColor, Hauptfenster.liniendicke.Value)
                                                End If
                                            End If
                                            myPen.EndCap = Drawing2D.LineCap.Round
                                            ' Open curve, filled closed curve, or closed curve
                                            ' filled with the Muster.Curvefüll hatch; the optional
                                            ' outline in randfarbe's colour needs more than two
                                            ' points.
                                            If Hauptfenster.kurve.Checked Then
                                                gi.DrawCurve(myPen, pk)
                                            ElseIf Hauptfenster.kurve_gefüllt.Checked Then
                                                Dim myhatchbrush As Brush
                                                If Hauptfenster.radiergummi.Checked Then
                                                    myhatchbrush = New SolidBrush(Color.White)
                                                Else
                                                    myhatchbrush = New SolidBrush(Hauptfenster.linienfarbe.BackColor)
                                                End If
                                                gi.FillClosedCurve(myhatchbrush, pk)
                                                myhatchbrush.Dispose()
                                                If Hauptfenster.randfarbe.Checked Then
                                                    myPen.Dispose()
                                                    myPen = New Pen(Hauptfenster.randfarbe.BackColor, Hauptfenster.liniendicke.Value)
                                                    If pk.Count > 2 Then
                                                        gi.DrawClosedCurve(myPen, pk)
                                                    End If
                                                End If
                                            ElseIf Hauptfenster.Kurve_S.Checked Then
                                                If Hauptfenster.radiergummi.Checked Then
                                                    Dim myhatchbrush2 As New SolidBrush(Color.White)
                                                    gi.FillClosedCurve(myhatchbrush2, pk)
                                                    myhatchbrush2.Dispose()
                                                Else
                                                    ' fülle die unterkurve
                                                    Dim myhatchbrush As Drawing2D.HatchBrush = Muster.Curvefüll
                                                    gi.FillClosedCurve(myhatchbrush, pk)
                                                End If


                                                If Hauptfenster.randfarbe.Checked Then
                                                    myPen.Dispose()
                                                    myPen = New Pen(Hauptfenster.randfarbe.BackColor, Hauptfenster.liniendicke.Value)
                                                    If pk.Count > 2 Then
                                                        gi.DrawClosedCurve(myPen, pk)
                                                    End If
                                                End If
                                            End If

                                            ' In parallel mode filled shapes are filled again,
                                            ' then outlined with the wide pen and the background
                                            ' pen to give a double border; an open curve only gets
                                            ' the background stroke over the wide one.
                                            If Hauptfenster.parallele.Checked Then
                                                If Hauptfenster.kurve_gefüllt.Checked Or Hauptfenster.Kurve_S.Checked Then
                                                    Dim myhatchbrush As Brush = New SolidBrush(Hauptfenster.linienfarbe.BackColor)
                                                    Dim myhatchbrush3 As Drawing2D.HatchBrush = Muster.Curvefüll
                                                    If Hauptfenster.kurve_gefüllt.Checked Then ' kurve gefüllt
                                                        gi.FillClosedCurve(myhatchbrush, pk)
                                                        myhatchbrush.Dispose()
                                                        myPen.Dispose()
                                                    ElseIf Hauptfenster.Kurve_S.Checked Then 'kurve (su,pet s)
                                                        gi.FillClosedCurve(myhatchbrush3, pk)
                                                        myPen.Dispose()
                                                    End If

                                                    myPen = New Pen(Hauptfenster.randfarbe.BackColor, Hauptfenster.parallelenbreite.Value)

                                                    If pk.Count > 2 Then
                                                        gi.DrawClosedCurve(myPen, pk)
                                                        gi.DrawClosedCurve(BackPen, pk)
                                                    End If

                                                    ' Pens.White is a shared system pen, which may not
                                                    ' be disposed, so only a pen created above is
                                                    ' disposed.
                                                    If BackPen IsNot Pens.White Then BackPen.Dispose()
                                                Else
                                                    gi.DrawCurve(BackPen, pk)
                                                    If BackPen IsNot Pens.White Then BackPen.Dispose()
                                                End If
                                            End If


                                            myPen.Dispose()

                                            ' Every pure white pixel of the layer becomes
                                            ' transparent, so eraser strokes clear the layer and
                                            ' white parallel interiors show what lies below.
                                            If Hauptfenster.radiergummi.Checked Or Hauptfenster.parallele.Checked Then
                                                ebenen(index).bild.MakeTransparent(Color.White)
                                            End If
                                        End Using
                                        ' Source is the whole layer and destination the same
                                        ' rectangle scaled by zoom, e.g. 800 x 600 at 150% becomes
                                        ' 1200 x 900.
                                        Dim RectSource As New RectangleF
                                        RectSource.X = 0
                                        RectSource.Y = 0
                                        RectSource.Width = ebenen(index).bild.Width
                                        RectSource.Height = ebenen(index).bild.Height
                                        Dim rZoomFactor As Single = info(Me.Tag).fe_ansicht / 100
                                        Dim RectDest As New RectangleF
                                        RectDest.X = RectSource.X * rZoomFactor
                                        RectDest.Y = RectSource.Y * rZoomFactor
                                        RectDest.Width = RectSource.Width * rZoomFactor
                                        RectDest.Height = RectSource.Height * rZoomFactor

                                        'Erzeuge eine graphics und setze sie als ziel für die inhaltbox
                                        Using gig As Graphics = Graphics.FromImage(Me.inhalt.Image)
                                            gig.InterpolationMode = Drawing2D.InterpolationMode.NearestNeighbor
                                            ' Eraser and parallel change transparency, so every
                                            ' checked layer is redrawn in list order, and an
                                            ' unchecked first layer clears the view to its back
                                            ' colour; otherwise only the edited layer is drawn
                                            ' over the view.
                                            If Hauptfenster.radiergummi.Checked Or Hauptfenster.parallele.Checked Then
                                                For i = 0 To Hauptfenster.ebenenmanager.Items.Count - 1
                                                    Dim ebene As Integer = Val(Hauptfenster.ebenenmanager.Items(i).SubItems(1).Text)
                                                    If ebenen(ebene).check Then
                                                        gig.DrawImage(ebenen(ebene).bild, RectDest, RectSource, GraphicsUnit.Pixel)
                                                    Else
                                                        'sichert die erste ebene
                                                        If i = 0 Then
                                                            gig.Clear(Me.inhalt.BackColor)
                                                        End If
                                                    End If
                                                Next
                                            Else
                                                gig.DrawImage(ebenen(index).bild, RectDest, RectSource, GraphicsUnit.Pixel) ' das original
                                            End If
                                        End Using
                                        ' Clears the point list so the next curve starts empty.
                                        ak_index = 0
                                        For i = 0 To 5000 'löscht die alte Kurve!
                                            ak(i).X = -1
                                            ak(i).Y = -1
                                        Next
                                        Me.inhalt.Refresh()
                                        ' Replaces the selected item's image in the layer list
                                        ' with a 32 x 32 thumbnail of the edited layer.
                                        With Hauptfenster.ebenenmanager
                                            If .SelectedItems.Count > 0 Then
                                                Dim items2 As System.Windows.Forms.ListView.SelectedListViewItemCollection = .SelectedItems
                                                Dim vorschaubild As New Bitmap(32, 32)
                                                Using gr As Graphics = Graphics.FromImage(vorschaubild)
                                                    gr.InterpolationMode = Drawing2D.InterpolationMode.NearestNeighbor
                                                    gr.DrawImage(ebenen(index).bild, 0, 0, 32, 32)
                                                    Hauptfenster.ebenenliste.Images(items2(0).Index) = vorschaubild 'bild
                                                    .Refresh()
                                                    items2(0).EnsureVisible()
                                                End Using
                                            End If
                                        End With

                                        ' The stored points file is named after the current window
                                        ' and the selected item's position in the list, not the
                                        ' layer number, and is deleted once the curve is applied.
                                        If System.IO.File.Exists(temporaire_malebenen & "\ak" & aktuelles_fenster.ToString & "-" & item.ToString & ".points") Then
                                            System.IO.File.Delete(temporaire_malebenen & "\ak" & aktuelles_fenster.ToString & "-" & item.ToString & ".points")
                                        End If
                                        info(aktuelles_fenster).fe_geändert = True
                                        ' Save stays enabled only when the window has changes and
                                        ' a file name.
                                        Hauptfenster.speichernToolStripMenuItem.Enabled = info(aktuelles_fenster).fe_geändert And info(aktuelles_fenster).fe_file > ""
                                        Hauptfenster.speichern.Enabled = info(aktuelles_fenster).fe_geändert And info(aktuelles_fenster).fe_file > ""
                                        ' Saves an undo state with the next undo counter value.
                                        rette_fenster(Val(Me.Tag), info(Val(Me.Tag)).fe_undozaehler + 1)
                                        KurvenpunktVorDemGewähltenEinfügenToolStripMenuItem.Enabled = False
                                        KurvenpunktNachDemGewähltenEinfügenToolStripMenuItem.Enabled = False
                                        GewähltenKurvenpunktLöschenToolStripMenuItem.Enabled = False
                                        letzter_punkt = -1
                                    End If
                                End If 'index > 0
                            End If
                        End If 'select item > 0
                    End If 'kurve etc
                Else
                    MsgBox("Sie Haben keine Ebene ausgewählt, selectieren Sie bitte die Ebene im Ebenenmanager, die die Kurve enthält.", MsgBoxStyle.OkOnly)
                End If
            Else
                ' With fewer than two points ak is cleared and ak_index set to -1, not 0 as after
                ' drawing, and the points file is deleted.
                Dim pf As PointF
                pf.Y = -1
                pf.X = -1
                For i As Integer = 0 To 5000
                    ak(i) = pf
                Next
                ak_index = -1
                If System.IO.File.Exists(temporaire_malebenen & "\ak" & aktuelles_fenster.ToString & "-" & item.ToString & ".points") Then
                    System.IO.File.Delete(temporaire_malebenen & "\ak" & aktuelles_fenster.ToString & "-" & item.ToString & ".points")
                End If
                KurvenpunktVorDemGewähltenEinfügenToolStripMenuItem.Enabled = False
                KurvenpunktNachDemGewähltenEinfügenToolStripMenuItem.Enabled = False
                GewähltenKurvenpunktLöschenToolStripMenuItem.Enabled = False
                letzter_punkt = -1
                Me.inhalt.Refresh()
            End If
        End If
        ' The spline cursor is set again on every call, whatever branch was taken.
        inhalt.Cursor = lade_cursor("cursors/spline1.cur")
    End Sub


End Class
