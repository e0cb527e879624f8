' Handles mouse input on the layout preview picture box of a partial form class. A mouse press
' picks one mode by testing flags in a fixed order: placing a fetched picture, placing a pending
' text, starting a drawn shape, picking a transparent colour with the pipette, or acting on the
' element under the pointer (moving, resizing, rotating, deleting or opening a context menu).
' Placements write into the shared layout_feld array, redraw through male_vorschau, clear
' layout_gespeichert and store a new state with rette_layout(layoutstand + 1). MouseEnter gives
' the preview focus while keeping the panel's scroll position and shows a picture cursor while a
' placement is pending; MouseLeave only repaints.
Imports System.Drawing.Drawing2D
Imports Microsoft.Win32
Partial Public Class layout1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Custom cursor for a pending picture placement, loaded from an embedded resource on first use
    ''' and then reused.
    ''' </summary>
    Private bild_cursor As Cursor

    ''' <summary>
    ''' Branch order matters: neubild_geholt wins over a pending text, which wins over the shape
    ''' tools, then pipette mode, then selection through platz. The three statements after the
    ''' branches run for every press except when picture placement fails and leaves early.
    ''' </summary>
    Private Sub vorschau_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles vorschau.MouseDown
        If neubild_geholt Then
            Dim feldindex As Integer = suche_arrayfeld()
            ' Example: a 5 mm grid at 300 dpi gives 5 * 300 / 25.4 ≈ 59.06 pixels between grid
            ' lines.
            Dim gitterhoriz As Single = gitterbreite * momentane_auflösungx / 25.4 'durch 25.4 damit das Ergebnis Pixel Ergibt, da ja die Gitterbreite in mm angegeben wird
            Dim gittervert As Single = gitterhoehe * momentane_auflösungy / 25.4
            ' Values of 5000 or more from suche_arrayfeld mean no slot is available, which leads
            ' to the message below.
            If feldindex < 5000 Then
                Try

                    ' Filling with the background colour first means transparent areas of
                    ' zwischenausschnitt show that colour once it is drawn on top.
                    Dim neubildmini As New Bitmap(zwischenausschnitt.Width, zwischenausschnitt.Height)
                    Using gr As Graphics = Graphics.FromImage(neubildmini)
                        gr.FillRectangle(New SolidBrush(info(neubildinfo).fe_hintergrundfarbe), 0, 0, neubildmini.Width, neubildmini.Height)
                        gr.DrawImage(zwischenausschnitt, 0, 0, neubildmini.Width, neubildmini.Height)
                        With layout_feld(feldindex)
                            ' A copy is stored because neubildmini is disposed at the end of this
                            ' block.
                            .bild = New Bitmap(neubildmini)
                            .druckmasstab = info(neubildinfo).fe_druckmass
                            .realmasstab = info(neubildinfo).fe_realmass
                            .herkunft = neubildinfo.ToString
                            .art = "bild"
                            ' The click is turned into layout coordinates by dividing by
                            ' fenstermasstab, then moffsetx is scaled by the print scale in
                            ' percent. Example: e.X = 200, fenstermasstab = 0.5, moffsetx = 40,
                            ' druckmasstab = 50 gives 400 - 20 = 380.
                            .x = (e.X / fenstermasstab) - (moffsetx * .druckmasstab / 100)
                            .y = (e.Y / fenstermasstab) - (moffsety * .druckmasstab / 100)
                            .horizontale_auflösung = info(neubildinfo).fe_xaufl
                            .vertikale_auflösung = info(neubildinfo).fe_yaufl
                            .breite = neubildmini.Width
                            .höhe = neubildmini.Height
                            .drehwinkel = 0
                            .bildheader = info(neubildinfo).fe_pczinfo
                            Dim sb As New SolidBrush(info(neubildinfo).fe_hintergrundfarbe)
                            .farbe = sb
                            If gitter.Checked Then 'WenngeWählt ist wird an einem Gitter der Größe gittermasstab ausgerichtet.
                                ' Int floors, so the position snaps down to the grid line at or
                                ' before it. Example: x = 130 with a 59.06 pixel grid gives
                                ' Int(2.2) = 2, so x becomes 118.1.
                                .x = Int(.x / gitterhoriz) * gitterhoriz
                                .y = Int(.y / gittervert) * gittervert
                            End If
                            ' The small copy is the cut-out scaled by druckmasstab percent and
                            ' divided by auflösungskorrektur. Example: width 1000, druckmasstab
                            ' 50, auflösungskorrektur 2 gives 250 pixels. A size that rounds to 0
                            ' makes the Bitmap constructor throw, which lands in the Catch below.
                            Dim kleines_neubild As New Bitmap(CInt(zwischenausschnitt.Width * .druckmasstab / 100 / auflösungskorrektur), CInt(zwischenausschnitt.Height * .druckmasstab / 100 / auflösungskorrektur))
                            Using gr2 As Graphics = Graphics.FromImage(kleines_neubild)
                                gr2.DrawImage(zwischenausschnitt, 0, 0, kleines_neubild.Width, kleines_neubild.Height)
                                ' Clone gives kleines_bild its own bitmap, so disposing
                                ' kleines_neubild a few lines later leaves it intact.
                                .kleines_bild = kleines_neubild.Clone 'Kopie zur späteren Speicherung in .pcl-Datei
                            End Using
                            ' When the picture header marks a transparent colour, the background
                            ' colour is taken as that colour.
                            If info(neubildinfo).fe_pczinfo.transparent <> 0 Then 'wenn im Bild eine Farbe als transparent definiert wurde.
                                .transparente_farbe = info(neubildinfo).fe_hintergrundfarbe
                                .transparenz = True
                            End If
                            kleines_neubild.Dispose()
                            ' The cut-out is consumed here; a later placement reads
                            ' zwischenausschnitt again, so a new one must be supplied first.
                            zwischenausschnitt = Nothing
                            neubildmini.Dispose()
                        End With
                    End Using

                    ' After placement the form switches to move mode and enables the save and
                    ' e-mail items; the folder item is enabled only while katalogdruck_gestartet
                    ' is not set.
                    buttons_activate("bewegen")
                    LayoutSpeichernToolStripMenuItem.Enabled = True
                    LayoutPerEMailVerschickenToolStripMenuItem.Enabled = True
                    If Not katalogdruck_gestartet Then
                        LayoutSpeichernUndInEineMappeEinfügenToolStripMenuItem.Enabled = True
                    End If
                    male_vorschau()
                    vorschau.Refresh()
                    layout_gespeichert = False
                    ' Saving the next layoutstand records the new state; KorrigiertesLayout is
                    ' enabled only when letzter_layoutfile is non-empty.
                    rette_layout(layoutstand + 1)
                    KorrigiertesLayout.Enabled = letzter_layoutfile > ""
                Catch ex As Exception
                    ' Any exception, including running out of memory, ends the handler here, so
                    ' neubild_geholt and the picture cursor stay set and the menu updates at the
                    ' end of the handler are skipped.
                    MsgBox(ex.ToString & vbCrLf & "Wenn nicht genügend Arbeitsspeicher vorhanden ist, müssen Sie ein Bild im Hauptfenster schließen.")
                    Exit Sub
                End Try

            Else
                MsgBox("Sie können kein weiteres Element mehr in das Layout einfügen!")
            End If
            ' Cleared both after a successful placement and after the full-layout message, so the
            ' next click selects again.
            neubild_geholt = False
            vorschau.Cursor = Cursors.Default
        ElseIf ti_temp.inhalt > "" And Not menü_aus Then
            'ein Text ist zur Kopie vorgesehen
            Dim feldindex As Integer
            ' Editing reuses the current element's slot; copying or new text takes a free slot.
            If text_bearbeiten Then
                feldindex = aktuelles_layoutelement
            Else
                feldindex = suche_arrayfeld()
            End If
            ' Only a negative index is rejected in this branch.
            If feldindex >= 0 Then
                With layout_feld(feldindex)
                    .art = "text"
                    .textinhalt = ti_temp.inhalt
                    .x = ti_temp.x
                    .y = ti_temp.y
                    .bild = Nothing
                    .drehwinkel = ti_temp.winkel
                    .druckmasstab = 100     'Schriftgröße wird ja bereits als Font-size festgelegt.
                    .farbe = ti_temp.fontfarbe
                    .font_name = ti_temp.fontname
                    .font_size = ti_temp.fontgrösse
                    .font_style = ti_temp.fontdarstellung
                    .font_anzeige = ti_temp.höhe_in_einheit
                    .herkunft = ti_temp.einheit
                    .font_textrand = ti_temp.textrand
                    .font_outlined = ti_temp.outlined
                    .font_brushbezeichner = ti_temp.brushbezeichner

                    ' The font is built in pixel units so MeasureString on the preview image's
                    ' Graphics returns the text size in those pixels.
                    Dim ffm As New FontFamily(ti_temp.fontname)
                    Dim ft As Font 'Font mit Höhenangabe in Pixel
                    Try
                        ' If building the font with the style from neustil throws, the error is
                        ' shown and a font without a style argument is used, so measuring still
                        ' goes ahead.
                        ft = New Font(ffm, .font_size, neustil(ffm, ti_temp.fontdarstellung), GraphicsUnit.Pixel)
                    Catch ex As Exception
                        MsgBox(ex.ToString)
                        ft = New Font(ffm, .font_size, GraphicsUnit.Pixel)
                    End Try
                    Using gr As Graphics = Graphics.FromImage(vorschau.Image)
                        Dim txtgr As SizeF = gr.MeasureString(ti_temp.inhalt, ft)
                        .breite = txtgr.Width
                        .höhe = txtgr.Height
                        ' umhüllung gets position, measured size and angle, and the sides of the
                        ' rectangle it returns are stored as r_x, r_x1, r_y and r_y1.
                        Dim hülle As rechteckf = umhüllung(.x, .y, txtgr.Width, txtgr.Height, .drehwinkel)
                        .r_x = hülle.left
                        .r_x1 = hülle.right
                        .r_y = hülle.top
                        .r_y1 = hülle.bottom
                    End Using
                    ' The placed or edited text becomes the current element.
                    aktuelles_layoutelement = feldindex
                    ffm.Dispose()
                    ft.Dispose()
                End With
                ' Clearing inhalt stops the next click from entering this branch again, since the
                ' branch tests ti_temp.inhalt > "".
                ti_temp.inhalt = ""
                layout_gespeichert = False
                male_vorschau()
                vorschau.Refresh()
                buttons_unter_maus(True)
                ' Both text modes end after one placement.
                If text_kopieren Then
                    text_kopieren = False
                End If
                If text_bearbeiten Then
                    text_bearbeiten = False
                End If
                ti_temp.inhalt = ""
                LayoutSpeichernToolStripMenuItem.Enabled = True
                LayoutPerEMailVerschickenToolStripMenuItem.Enabled = True
                If Not katalogdruck_gestartet Then
                    LayoutSpeichernUndInEineMappeEinfügenToolStripMenuItem.Enabled = True
                End If
                layout_gespeichert = False
                rette_layout(layoutstand + 1)
                KorrigiertesLayout.Enabled = letzter_layoutfile > ""
            Else
                MsgBox("Sie können kein weiteres Element mehr in das Layout einfügen!")
            End If
        ElseIf LinieToolStripMenuItem.CheckState = CheckState.Checked Or RechteckToolStripMenuItem.CheckState = CheckState.Checked Or _
                GefülltesRechteckToolStripMenuItem.CheckState = CheckState.Checked Or RechteckMitMusterToolStripMenuItem.Checked Or _
                EllipseToolStripMenuItem.Checked Or GefüllteEllipseToolStripMenuItem.Checked Or EllipseMitMusterToolStripMenuItem.Checked Or _
                KreisToolStripMenuItem.Checked Or GefüllterKreisToolStripMenuItem.Checked Or KreisMitMusterToolStripMenuItem.Checked Then  'wenn irgendein grafisches Element gewählt ist.
            ' For shape tools the press only records startx and starty; no layout element is
            ' created in this handler.
            startx = e.X
            starty = e.Y
        ElseIf farbe_suchen Then
            ' Pipette mode lasts for one click, so the flag is cleared before the colour is read.
            farbe_suchen = False
            Dim akt_farbe As Color
            ' GetPixel works on a copy of the preview image and reads the drawn preview at the
            ' click point; a point outside the image makes GetPixel throw.
            Dim temp_bild As New Bitmap(vorschau.Image)
            akt_farbe = temp_bild.GetPixel(e.X, e.Y)
            temp_bild.Dispose()
            ' The colour is removed from the small picture of element pipettenbild and recorded as
            ' its transparent colour.
            mach_transparent(layout_feld(pipettenbild).kleines_bild, akt_farbe)
            layout_feld(pipettenbild).transparenz = True
            layout_feld(pipettenbild).transparente_farbe = akt_farbe
            male_vorschau()
            vorschau.Refresh()
            layout_gespeichert = False
            KorrigiertesLayout.Enabled = letzter_layoutfile > ""
            rette_layout(layoutstand + 1)
        Else
            ' Only a non-negative platz is acted on; it becomes the current element before the
            ' mouse buttons are checked.
            If platz >= 0 Then
                aktuelles_layoutelement = platz
                male_vorschau()
                Me.Refresh() 'nur um auf Nummer sicher zu gehen.
                If e.Button = MouseButtons.Left Then
                    If bewegen.Checked Then
                        ' schiebx and schieby hold the pointer's offset from the element origin in
                        ' screen pixels. Example: e.X = 310, x = 100, fenstermasstab = 3 gives 10.
                        schiebx = e.X - layout_feld(platz).x * fenstermasstab
                        schieby = e.Y - layout_feld(platz).y * fenstermasstab
                        If layout_feld(platz).art = "linie" Then
                            'bei Linien zusätzlich noch die Test, ob die Endpunkte angeklickt wurden.
                            With layout_feld(platz)
                                ' Endpoint hit test within 2 screen pixels: a line starts at (x,
                                ' y) and ends at (breite, höhe). Example: fenstermasstab 2 and x =
                                ' 50 accept e.X of 99, 100 or 101.
                                If e.X > (.x * fenstermasstab) - 2 And e.X < (.x * fenstermasstab) + 2 And e.Y > (.y * fenstermasstab) - 2 And e.Y < (.y * fenstermasstab) + 2 Then
                                    l_top = True
                                End If
                                If e.X > (.breite * fenstermasstab) - 2 And e.X < (.breite * fenstermasstab) + 2 And e.Y > (.höhe * fenstermasstab) - 2 And e.Y < (.höhe * fenstermasstab) + 2 Then
                                    l_bottom = True
                                End If
                            End With
                        End If
                        ' Kantenauswahl für Vergrößern/ Verkleinern von Rechtecken und Linien
                        If layout_feld(platz).art = "rechteck" Or layout_feld(platz).art = "gefülltes rechteck" Or layout_feld(platz).art = "rechteck mit muster" Then
                            ' layoutkante classifies the click in layout coordinates; the start
                            ' point and original size are kept alongside the result in re_auswahl.
                            re_auswahl = layoutkante(platz, e.X / fenstermasstab, e.Y / fenstermasstab)
                            startx = e.X
                            starty = e.Y
                            breit = layout_feld(platz).breite
                            hoch = layout_feld(platz).höhe
                        End If
                        '---------------------------------------------------------------
                        ' Elliptische Kantenauswahl für Vergrößern/ Verkleinern von Ellipsen und Kreisen
                        If layout_feld(platz).art = "ellipse" Or layout_feld(platz).art = "gefüllte ellipse" Or layout_feld(platz).art = "ellipse mit muster" _
                            Or layout_feld(platz).art = "kreis mit muster" Or layout_feld(platz).art = "gefüllter kreis" Then
                            ' Ellipse-type elements use in_ellipse instead of layoutkante, with
                            ' the same bookkeeping.
                            re_auswahl = in_ellipse(platz, e.X / fenstermasstab, e.Y / fenstermasstab)
                            startx = e.X
                            starty = e.Y
                            breit = layout_feld(platz).breite
                            hoch = layout_feld(platz).höhe
                        End If

                        '---------------------------------------------------------------
                        'drehen von Bildern
                        If layout_feld(platz).art = "bild" Then
                            ' Results 5 to 7 from layoutkante_bild start a rotation; any other
                            ' result opens zoomer_layout when im_kästchen, called with the
                            ' unscaled screen point, returns True.
                            Dim akk_resulat As Integer = layoutkante_bild(platz, e.X / fenstermasstab, e.Y / fenstermasstab)
                            Select Case akk_resulat
                                Case 5 To 7
                                    Dim centerx As Single
                                    Dim centery As Single
                                    With layout_feld(platz)
                                        Dim skala As Single = .druckmasstab / 100
                                        ' The centre is the origin plus half the printed size.
                                        ' Example: breite 400 at druckmasstab 50 gives skala 0.5
                                        ' and centerx = x + 100.
                                        centerx = .x + (.breite * skala / 2)
                                        centery = .y + (.höhe * skala / 2)
                                        Dim aktwinkel As Double = winkel_relativ(centerx, centery, e.X / fenstermasstab, e.Y / fenstermasstab)
                                        ' startwinkel_layout is the pointer angle minus the
                                        ' current rotation. Example: pointer at 70 on a picture
                                        ' turned by 30 gives 40.
                                        startwinkel_layout = CSng(aktwinkel) - .drehwinkel
                                        zentrumx = centerx
                                        zentrumy = centery
                                        bilddrehen_layout = True
                                        drehplatz_layout = platz
                                    End With
                                Case Else
                                    If im_kästchen(layout_feld(platz), e.X, e.Y) Then
                                        zoomer_layout.ShowDialog()
                                    End If
                            End Select
                        End If
                    ElseIf löschen.Checked Then
                        ' In delete mode a left click removes the selected element.
                        lösche_layout_element()
                    End If
                ElseIf e.Button = MouseButtons.Right Then
                    ' Right-click chooses the context menu by element type; the two transparency
                    ' items are always enabled opposite to each other.
                    If layout_feld(platz).art = "bild" Then
                        If layout_feld(platz).transparenz Then
                            BildTransparenzAufhebenToolStripMenuItem.Enabled = True
                            BildTransparentAnzeigenToolStripMenuItem.Enabled = False
                        Else
                            BildTransparenzAufhebenToolStripMenuItem.Enabled = False
                            BildTransparentAnzeigenToolStripMenuItem.Enabled = True
                        End If
                        LayoutContextMenuBild.Show(vorschau, e.X, e.Y)
                    ElseIf layout_feld(platz).art = "text" Then
                        'wenn ein Text im Layout angeklickt wurde.
                        With layout_feld(platz)
                            Dim platznummer As Integer
                            ' The text context menu's controls are filled from the stored element.
                            grössegruppe.Text = .font_anzeige.ToString 'Die vom Benutzer eingegebene Größe 
                            If ComboBox1.Items.Count > 0 Then 'ist für Fehlersuche, wenn Fonts on the fly installiert.
                                ' Linear search by font name that stops at the last item, so an
                                ' unknown name selects the last font. Example: three fonts with no
                                ' match ends at index 2.
                                While ComboBox1.Items(platznummer).name <> .font_name And platznummer <> ComboBox1.Items.Count - 1
                                    platznummer += 1
                                End While
                                ComboBox1.SelectedIndex = platznummer
                            End If
                            winkelgruppe.Text = .drehwinkel.ToString
                            If einheitengruppe.Items.Count > 0 Then
                                Dim einheitennummer As Integer = 0
                                ' For texts herkunft holds the unit from ti_temp.einheit; the
                                ' search likewise falls back to the last unit.
                                Do Until einheitennummer = einheitengruppe.Items.Count - 1 Or einheitengruppe.Items(einheitennummer) = .herkunft
                                    einheitennummer += 1
                                Loop
                                einheitengruppe.SelectedIndex = einheitennummer
                            End If
                            Dim temp_farbe As SolidBrush = .farbe
                            farbegruppe.BackColor = temp_farbe.Color
                            ' Each check box is the bit test of one FontStyle flag in font_style.
                            fettgruppe.Checked = CBool(.font_style And FontStyle.Bold)
                            italicgruppe.Checked = CBool(.font_style And FontStyle.Italic)
                            underlinegruppe.Checked = CBool(.font_style And FontStyle.Underline)
                            Randdickegruppe.Text = .font_textrand.ToString
                            Outlinedgruppe.Checked = .font_outlined
                            temp_fontfarbe = .farbe
                            LayoutContextMenuText.Show(vorschau, e.X, e.Y)
                        End With
                    Else
                        ' aktuelles_layoutelement equals platz here because of the assignment
                        ' above. Types containing "füllt" are filled shapes, so line thickness and
                        ' pattern are disabled for them.
                        Dim akt_eintrag As String = layout_feld(aktuelles_layoutelement).art
                        If InStr(akt_eintrag, "füllt") > 0 Then
                            ElementLiniendickeFestlegenToolStripMenuItem.Enabled = False
                            ElementLinienmusterFestlegenToolStripMenuItem.Enabled = False
                        Else
                            ElementLiniendickeFestlegenToolStripMenuItem.Enabled = True
                            ElementLinienmusterFestlegenToolStripMenuItem.Enabled = True
                        End If
                        LayoutContextMenuGrafik.Show(vorschau, e.X, e.Y)
                    End If
                End If
            End If
            ' Reached for every press in this branch, even when platz is negative and nothing was
            ' selected.
            layout_gespeichert = False
        End If
        ' A non-empty art in slot 0 is taken as the layout holding at least one element.
        LayoutKomplettAlsBild.Enabled = layout_feld(0).art > ""
        AlleImLayoutEnthalteneBilderInFensternAnzeigenToolStripMenuItem.Enabled = layout_feld(0).art > ""
        ' menü_aus is reset on every press, so it blocks the text branch for only one click.
        menü_aus = False
    End Sub

    ''' <summary>
    ''' Focusing the picture box can scroll Panel1, so both scroll values are saved before Focus and
    ''' written back afterwards.
    ''' </summary>
    Private Sub vorschau_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles vorschau.MouseEnter
        Dim roll As Integer = Panel1.HorizontalScroll.Value
        Dim feinroll As Integer = Panel1.VerticalScroll.Value
        vorschau.Focus()
        Panel1.HorizontalScroll.Value = roll
        Panel1.VerticalScroll.Value = feinroll
        Panel1.HorizontalScroll.Value = roll
        Panel1.VerticalScroll.Value = feinroll
        If neubild_geholt Then
            If bild_cursor Is Nothing Then
                ' The cursor is read from the embedded resource "bild.cur" next to the form's
                ' type, and only on first use.
                bild_cursor = New Cursor(Me.GetType(), "bild.cur")
            End If
            vorschau.Cursor = bild_cursor 'muss hier nochmals gemacht werden, sonst geht es nicht bei Layoutstand ohne Bearbeitung. Scroll-Leisten werden sonst nicht bewegt
        End If
    End Sub

    ''' <summary>
    ''' Repainting on leave redraws the preview once the pointer is outside it.
    ''' </summary>
    Private Sub vorschau_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles vorschau.MouseLeave
        vorschau.Refresh()
    End Sub

End Class
