' Handles mouse and paint events on the vorschau preview and the page setup for the layout. On
' mouse release the handler either snaps the element at index gitterk to the grid or turns the
' drag from startx/starty to the release point into a new line, rectangle or ellipse record in
' layout_feld. New records are stored in layout units by dividing by fenstermasstab. Each change
' redraws through male_vorschau and clears layout_gespeichert. A move always calls
' rette_layout(layoutstand + 1), while other releases call it only when was_verändert is set. Page
' setup copies the prini margins into the dialog, and after OK Stelle_Seite_ein recomputes the
' page and margin rectangles and builds a fresh preview bitmap.
Partial Public Class layout1
    Inherits System.Windows.Forms.Form

    Private Sub vorschau_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles vorschau.MouseUp
        ' breite and höhe hold the signed drag size in screen pixels, so a drag up or to the left
        ' gives negative values, which are stored as they are.
        Dim breite, höhe As Single
        Dim gbreite, ghöhe As Single

        ' The grid step in pixels: dividing by 25.4 turns millimetres into inches before scaling
        ' by the resolution, so a 5 mm grid at 96 dpi is about 18.9 pixels.
        gbreite = gitterbreite * momentane_auflösungx / 25.4
        ghöhe = gitterhoehe * momentane_auflösungy / 25.4

        bilddrehen_layout = False

        Dim stx, sty As Single
        ' Move mode with an element index in gitterk snaps that element, redraws, stores and
        ' returns early, so the tool branches and the resets at the end of this handler are
        ' skipped for this release.
        If bewegen.Checked And gitterk >= 0 Then
            Dim sx, sy As Single
            With layout_feld(gitterk)
                Select Case gitterart
                    Case "linie"
                        stx = .x
                        sty = .y
                        ' Int floors, so the start point moves to the grid line at or before it:
                        ' with gbreite 10, an x of 23 becomes 20 and an x of -3 becomes -10.
                        .x = Int(.x / gbreite) * gbreite
                        .y = Int(.y / ghöhe) * ghöhe
                        ' For a line, breite and höhe hold the absolute end point, so subtracting
                        ' the snap shift moves the end by the same amount and keeps length and
                        ' direction: x going from 23 to 20 turns an end x of 50 into 47.
                        .breite = .breite - (stx - .x)
                        .höhe = .höhe - (sty - .y)
                    Case "rechteck", "gefülltes rechteck", "gefüllte ellipse", "ellipse mit muster", "ellipse", "bild", "text", "rechteck mit muster", "kreis mit muster", "gefüllter kreis"
                        stx = .x
                        sty = .y
                        ' sx and sy are the snapped origin, used below for text as r_x/r_y whether
                        ' or not AlleElementeAnDasGitterAnpassenToolStripMenuItem is checked.
                        sx = Int(.x / gbreite) * gbreite
                        sy = Int(.y / ghöhe) * ghöhe

                        ' Shapes other than text snap only when this menu item is checked;
                        ' otherwise they keep the position where they were dropped.
                        If AlleElementeAnDasGitterAnpassenToolStripMenuItem.Checked Then
                            .x = Int(.x / gbreite) * gbreite
                            .y = Int(.y / ghöhe) * ghöhe
                        End If
                        ' Text always snaps, and r_x1/r_y1 shift by the same offset as the origin,
                        ' so their distance from r_x/r_y stays the same.
                        If gitterart = "text" Then
                            .x = Int(.x / gbreite) * gbreite
                            .y = Int(.y / ghöhe) * ghöhe
                            .r_x = sx
                            .r_y = sy
                            .r_x1 = .r_x1 - (stx - .r_x)
                            .r_y1 = .r_y1 - (sty - .r_y)
                        End If

                End Select

                male_vorschau()
                vorschau.Refresh()
                layout_gespeichert = False
                ' The string comparison enables KorrigiertesLayout only when letzter_layoutfile is
                ' non-empty.
                KorrigiertesLayout.Enabled = letzter_layoutfile > ""
            End With
            rette_layout(layoutstand + 1)
            Return
        End If
        ' Move mode with gitterk below zero only marks the layout unsaved and repaints.
        If bewegen.Checked Then
            layout_gespeichert = False
            male_vorschau()
            vorschau.Refresh()
        End If

        If LinieToolStripMenuItem.Checked Then
            endx = e.X
            endy = e.Y
            ' A release without movement on either axis creates nothing.
            If System.Math.Abs(startx - endx) > 0 Or System.Math.Abs(starty - endy) > 0 Then
                Dim feld As Integer
                ' suche_arrayfeld supplies the layout_feld slot that receives the new element.
                feld = suche_arrayfeld()
                With layout_feld(feld)
                    .art = "linie"
                    ' Dividing by fenstermasstab converts preview pixels to layout coordinates, so
                    ' at scale 2 a click at 200 is stored as 100.
                    .x = startx / fenstermasstab
                    .y = starty / fenstermasstab
                    ' For lines, breite and höhe store the end point and not a size, which the
                    ' move branch above relies on.
                    .breite = endx / fenstermasstab
                    .höhe = endy / fenstermasstab
                    If gitter.Checked Then
                        stx = .x
                        sty = .y
                        .x = Int(.x / gbreite) * gbreite
                        .y = Int(.y / ghöhe) * ghöhe
                        .breite = .breite - (stx - .x)
                        .höhe = .höhe - (sty - .y)
                    End If
                    .farbe = temp_grafikfarbe
                    ' font_size carries the line thickness, scaled like the coordinates, and r_x
                    ' carries the line pattern index.
                    .font_size = Val(liniendicke.Text) / fenstermasstab
                    .r_x = linienmuster.SelectedIndex
                End With


                ' Marks the new element as current and enables delete, move, print, PDF, save and
                ' mail; the folder-save entry stays off while katalogdruck_gestartet is set.
                aktuelles_layoutelement = feld
                löschen.Enabled = True
                bewegen.Enabled = True
                drucken_auswahl.Enabled = True
                pdfdrucker.Enabled = True
                LayoutSpeichernToolStripMenuItem.Enabled = True
                LayoutPerEMailVerschickenToolStripMenuItem.Enabled = True
                If Not katalogdruck_gestartet Then LayoutSpeichernUndInEineMappeEinfügenToolStripMenuItem.Enabled = True
                male_vorschau()
                vorschau.Refresh()
                layout_gespeichert = False
                KorrigiertesLayout.Enabled = letzter_layoutfile > ""
            End If
        End If

        ' A CheckState of 1 is CheckState.Checked, the same test as .Checked on the third item.
        If RechteckToolStripMenuItem.CheckState = 1 Or GefülltesRechteckToolStripMenuItem.CheckState = 1 Or RechteckMitMusterToolStripMenuItem.Checked Then

            endx = e.X
            endy = e.Y
            breite = endx - startx
            höhe = endy - starty
            ' Unlike the line, the rectangle keeps its width and height relative to x/y.
            If System.Math.Abs(breite) > 0 Or System.Math.Abs(höhe) > 0 Then
                Dim feld As Integer
                feld = suche_arrayfeld()
                With layout_feld(feld)
                    If RechteckToolStripMenuItem.Checked Then
                        .art = "rechteck"
                    ElseIf GefülltesRechteckToolStripMenuItem.Checked Then
                        .art = "gefülltes rechteck"
                    ElseIf RechteckMitMusterToolStripMenuItem.Checked Then
                        .art = "rechteck mit muster"
                        .pinsel = Muster.Layout_Rectfüll
                    End If
                    .x = startx / fenstermasstab
                    .y = starty / fenstermasstab
                    .breite = breite / fenstermasstab
                    .höhe = höhe / fenstermasstab
                    ' Only the origin snaps; width and height stay as drawn, so the opposite
                    ' corner usually lands off the grid.
                    If gitter.Checked Then
                        .x = Int(.x / gbreite) * gbreite
                        .y = Int(.y / ghöhe) * ghöhe
                    End If
                    .font_size = Val(liniendicke.Text) / fenstermasstab
                    .r_x = linienmuster.SelectedIndex
                    .farbe = temp_grafikfarbe
                    ' The border colour is kept as an ARGB integer in font_textrand.
                    .font_textrand = temp_randfarbe.ToArgb()
                End With

                aktuelles_layoutelement = feld
                löschen.Enabled = True
                bewegen.Enabled = True
                LayoutSpeichernToolStripMenuItem.Enabled = True
                LayoutPerEMailVerschickenToolStripMenuItem.Enabled = True
                If Not katalogdruck_gestartet Then LayoutSpeichernUndInEineMappeEinfügenToolStripMenuItem.Enabled = True
                drucken_auswahl.Enabled = True
                pdfdrucker.Enabled = True
                male_vorschau()
                vorschau.Refresh()
                layout_gespeichert = False
                KorrigiertesLayout.Enabled = letzter_layoutfile > ""
            End If
        End If


        If EllipseToolStripMenuItem.Checked Or GefüllteEllipseToolStripMenuItem.Checked Or EllipseMitMusterToolStripMenuItem.Checked Or KreisToolStripMenuItem.Checked Or GefüllterKreisToolStripMenuItem.Checked Or KreisMitMusterToolStripMenuItem.Checked Then

            endx = e.X
            endy = e.Y
            breite = endx - startx
            höhe = endy - starty
            ' Circle tools force the height to equal the horizontal drag: start (10,10) and
            ' release (50,30) give 40 by 40, and a purely vertical drag gives zero on both axes,
            ' so nothing is created.
            If KreisToolStripMenuItem.Checked Or GefüllterKreisToolStripMenuItem.Checked Or KreisMitMusterToolStripMenuItem.Checked Then höhe = breite

            If System.Math.Abs(breite) > 0 Or System.Math.Abs(höhe) > 0 Then
                Dim feld As Integer
                feld = suche_arrayfeld()

                With layout_feld(feld)
                    ' The plain circle tool is stored as "ellipse" too, so only its equal sides
                    ' set it apart from an ellipse.
                    If EllipseToolStripMenuItem.Checked Or KreisToolStripMenuItem.Checked Then
                        .art = "ellipse"
                    ElseIf GefüllteEllipseToolStripMenuItem.Checked Then
                        .art = "gefüllte ellipse"
                    ElseIf EllipseMitMusterToolStripMenuItem.Checked Then
                        .art = "ellipse mit muster"
                        .pinsel = Muster.layout_Ellipsfüll
                    ElseIf KreisMitMusterToolStripMenuItem.Checked Then
                        .art = "kreis mit muster"
                        .pinsel = Muster.layout_Kreisfüll
                    ElseIf GefüllterKreisToolStripMenuItem.Checked Then
                        .art = "gefüllter kreis"
                    End If

                    .font_size = Val(liniendicke.Text) / fenstermasstab
                    .r_x = linienmuster.SelectedIndex
                    .x = startx / fenstermasstab
                    .y = starty / fenstermasstab
                    .breite = breite / fenstermasstab
                    .höhe = höhe / fenstermasstab
                    .farbe = temp_grafikfarbe
                    .font_textrand = temp_randfarbe.ToArgb()
                    If gitter.Checked Then
                        .x = Int(.x / gbreite) * gbreite
                        .y = Int(.y / ghöhe) * ghöhe
                    End If
                End With

                aktuelles_layoutelement = feld
                löschen.Enabled = True
                bewegen.Enabled = True
                LayoutSpeichernToolStripMenuItem.Enabled = True
                LayoutPerEMailVerschickenToolStripMenuItem.Enabled = True
                If Not katalogdruck_gestartet Then LayoutSpeichernUndInEineMappeEinfügenToolStripMenuItem.Enabled = True
                drucken_auswahl.Enabled = True
                pdfdrucker.Enabled = True
                male_vorschau()
                vorschau.Refresh()
                layout_gespeichert = False
                KorrigiertesLayout.Enabled = letzter_layoutfile > ""
            End If
        End If
        ' These three are reset to 0 after every release that does not take the early return of
        ' the move branch.
        re_auswahl = 0
        l_bottom = 0
        l_top = 0
        ' When was_verändert is set, the change is stored once and the flag is cleared, so a later
        ' release does not store it again.
        If was_verändert Then
            layout_gespeichert = False
            was_verändert = False
            rette_layout(layoutstand + 1)
            KorrigiertesLayout.Enabled = letzter_layoutfile > ""
        End If
    End Sub

    Private Sub vorschau_MouseWheel(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles vorschau.MouseWheel
        ' A positive Delta lowers the scroll value, so the view scrolls up; the result is clamped
        ' to 0..Maximum, so a value of 100 with a Delta of 120 becomes 0.
        Dim pos As Integer = Math.Max(0, Panel1.VerticalScroll.Value - e.Delta)
        pos = Math.Min(pos, Panel1.VerticalScroll.Maximum)
        Panel1.VerticalScroll.Value = pos
    End Sub

    Private Sub vorschau_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles vorschau.Paint
        ' Each repaint redraws the preview content through male_vorschau.
        male_vorschau()
    End Sub

    Private Sub seitendialog_Click(sender As System.Object, e As System.EventArgs) Handles seitendialog.Click
        Dim a As DialogResult

        aktuelles_Fenster_nach_Dialog = aktuelles_fenster
        ' scan_aus(False) before and scan_aus(True) after bracket the modal ShowDialog call, and
        ' the second call runs on Cancel as well as on OK.
        scan_aus(False)
        With PageSetupDialog1
            With .PageSettings
                ' The dialog starts from the margins and orientation last stored in prini, which
                ' Stelle_Seite_ein writes back after OK.
                .Margins.Left = prini.layoutlinks
                .Margins.Right = prini.layoutrechts
                .Margins.Top = prini.layoutoben
                .Margins.Bottom = prini.layoutunten
                .Landscape = (prini.layout_querformat)
            End With
            .AllowPrinter = True

            a = .ShowDialog()
            scan_aus(True)
            If a = Windows.Forms.DialogResult.OK Then
                Call Stelle_Seite_ein()

                ' The printer chosen in page setup carries over to PrintDialog1.
                PrintDialog1.PrinterSettings = .PrinterSettings
            End If
        End With
    End Sub

    ''' <summary>
    ''' Computes druckseite (the paper) and druckrand (the area inside the margins) in pixels from
    ''' PageSettings, whose PaperSize and Margins are in hundredths of an inch, then saves the
    ''' settings to prini and rebuilds the preview bitmap.
    ''' </summary>
    Private Sub Stelle_Seite_ein()

        With PageSetupDialog1.PageSettings
            ' Portrait keeps the paper's width and height, while landscape swaps them for
            ' druckseite and takes druckrand's width from the paper height; the margins are used
            ' as given in both cases.
            If Not .Landscape Then
                druckseite.Width = .PaperSize.Width * druckseitenfaktorx * momentane_auflösungx
                druckseite.Height = .PaperSize.Height * druckseitenfaktory * momentane_auflösungy
                druckrand.X = .Margins.Left * druckseitenfaktorx * momentane_auflösungx
                druckrand.Y = .Margins.Top * druckseitenfaktory * momentane_auflösungy
                druckrand.Width = (.PaperSize.Width - .Margins.Left - .Margins.Right) * druckseitenfaktorx * momentane_auflösungx
                druckrand.Height = (.PaperSize.Height - .Margins.Top - .Margins.Bottom) * druckseitenfaktory * momentane_auflösungy
                prini.layout_querformat = False
            Else
                druckseite.Height = .PaperSize.Width * druckseitenfaktorx * momentane_auflösungx
                druckseite.Width = .PaperSize.Height * druckseitenfaktory * momentane_auflösungy
                druckrand.X = .Margins.Left * druckseitenfaktorx * momentane_auflösungx
                druckrand.Y = .Margins.Top * druckseitenfaktory * momentane_auflösungy
                druckrand.Width = (.PaperSize.Height - .Margins.Left - .Margins.Right) * druckseitenfaktorx * momentane_auflösungx
                druckrand.Height = (.PaperSize.Width - .Margins.Top - .Margins.Bottom) * druckseitenfaktory * momentane_auflösungy
                prini.layout_querformat = True
            End If

            ' Margins and paper name are written back, so the next dialog opens with the chosen
            ' page.
            prini.layoutlinks = .Margins.Left
            prini.layoutoben = .Margins.Top
            prini.layoutrechts = .Margins.Right
            prini.layoutunten = .Margins.Bottom
            prini.layout_druckseitenformat = .PaperSize.PaperName
            papierformat.Text = .PaperSize.PaperName

            ' Both products must be at least 1, or the Bitmap constructor throws.
            ' Not Format24bppRgb: Mono shows such a bitmap blank in the PictureBox.
            Dim Temp As New System.Drawing.Bitmap(druckseite.Width * fenstermasstab, druckseite.Height * fenstermasstab, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
            ' The old image is disposed only after the new one is assigned, so the PictureBox
            ' never holds a disposed bitmap.
            Dim altesBild As System.Drawing.Image = vorschau.Image
            vorschau.Image = Temp
            If altesBild IsNot Nothing Then altesBild.Dispose()

        End With


        male_vorschau()
        vorschau.Refresh()
        BildschirmAnpassenToolStripMenuItem.Enabled = True
        ' When prini.layout_geändert is set, PerformClick runs the Click handler of
        ' BildschirmAnpassenToolStripMenuItem at once.
        If prini.layout_geändert Then Call BildschirmAnpassenToolStripMenuItem.PerformClick()
    End Sub

    ''' <summary>
    ''' Makes the items in grafik's dropdown act like radio buttons, leaves move, delete and text
    ''' selection modes and hides textgruppe, so MouseUp's separate checks find the chosen drawing
    ''' tool and not move mode.
    ''' </summary>
    Private Sub grafikbuttons(ByRef menüpoint As ToolStripMenuItem)
        For Each a As ToolStripMenuItem In grafik.DropDownItems
            a.Checked = False
        Next
        menüpoint.Checked = True

        bewegen.Checked = False
        löschen.Checked = False
        textauswahl.Checked = False
        textgruppe.Visible = False
    End Sub

End Class
