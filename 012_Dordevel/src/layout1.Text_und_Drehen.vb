' Drives the layout form's printing, preview scaling, text-style setup, keyboard editing of the
' selected layout element, rotation and mirroring buttons, opening an element in its own window,
' and moving elements to the top or bottom of the draw order. The handlers share form state: the
' page size druckseite, the printable area druckrand, the preview scale fenstermasstab, the print
' settings in prini, the element array layout_feld and the selection indices
' aktuelles_layoutelement and platz. Most handlers change that state, sometimes put a new bitmap
' into vorschau.Image and dispose the old one, then call male_vorschau followed by
' vorschau.Refresh so the preview is redrawn from the changed data.
Imports Microsoft.Win32
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports System.Drawing.Text
Imports System.IO

Partial Public Class layout1

    Inherits System.Windows.Forms.Form

#Region " Vom Windows Form-Designer generierter Code "

    ''' <summary>
    ''' Shows the print dialog. If the dialog is confirmed and its orientation differs from
    ''' prini.layout_querformat, page and margin geometry are recomputed, the preview is rebuilt at
    ''' scale 1 and the user must confirm before printing. With unchanged orientation it prints at
    ''' once. Stelle_Seite_ein runs after every outcome, including a cancelled dialog.
    ''' </summary>
    Private Sub DruckerdialogAufrufen_Click(ByVal sender As System.Object, _
          ByVal e As System.EventArgs) _
          Handles DruckerdialogAufrufen.Click
        Dim druck_einstellung As DialogResult
        Dim page As PageSettings
        druck_einstellung = PrintDialog1.ShowDialog()
        page = PrintDialog1.Document.DefaultPageSettings

        If druck_einstellung = DialogResult.OK Then

            'Falls das Querformat in den Druckerdialogen geändert wurde, wird alles getauscht

            If prini.layout_querformat <> page.Landscape Then
                ' The new preview bitmap below is sized to the full page, so both the window scale
                ' and the stored layout scale must return to 1 to match it.
                fenstermasstab = 1.0 'jetzt wird das gebaute Bild auf Originalgröße gedruckt
                prini.layout_masstab = 1.0
                prini.layout_querformat = page.Landscape
                PageSetupDialog1.PageSettings.Landscape = prini.layout_querformat
                ' Each axis is converted separately, height with the y resolution and factor and
                ' width with the x ones, so the page holds the same units as druckrand below.
                druckseite.Height = page.PaperSize.Height * momentane_auflösungy * druckseitenfaktory
                druckseite.Width = page.PaperSize.Width * momentane_auflösungx * druckseitenfaktorx

                ' PaperSize is built in its width/height order and, for landscape, the two are then
                ' exchanged. For example, a computed 827 x 1169 page becomes 1169 wide and 827 high.
                ' The margin origin and printable area below get the same exchange, so all three stay
                ' consistent.
                Dim hilfsdruckseite As Single = druckseite.Height
                If page.Landscape Then
                    druckseite.Height = druckseite.Width
                    druckseite.Width = hilfsdruckseite
                End If

                ' The margin origin is converted with the same per-axis products as the page size,
                ' so druckrand and druckseite can be compared directly.
                druckrand.X = page.Margins.Left * momentane_auflösungx * druckseitenfaktorx
                druckrand.Y = page.Margins.Top * momentane_auflösungy * druckseitenfaktory

                If page.Landscape Then
                    hilfsdruckseite = druckrand.X
                    druckrand.X = druckrand.Y
                    druckrand.Y = hilfsdruckseite
                End If

                ' The printable extent is the paper size minus both margins on that axis. For
                ' example, 827 wide with left and right margins of 100 leaves 627 before scaling.
                druckrand.Width = (page.PaperSize.Width - page.Margins.Right - page.Margins.Left) * momentane_auflösungx * druckseitenfaktorx
                druckrand.Height = (page.PaperSize.Height - page.Margins.Bottom - page.Margins.Top) * momentane_auflösungy * druckseitenfaktory

                If page.Landscape Then
                    hilfsdruckseite = druckrand.Height
                    druckrand.Height = druckrand.Width
                    druckrand.Width = hilfsdruckseite
                End If


                ' CInt rounds the single-precision page size to whole pixels for the bitmap.
                Dim ziel As New Bitmap(CInt(druckseite.Width), CInt(druckseite.Height))

                ' The new bitmap is assigned before the old one is disposed, so the picture box
                ' never points at a disposed image.
                Dim altes_bild As Image = vorschau.Image
                vorschau.Image = ziel
                If altes_bild IsNot Nothing Then altes_bild.Dispose()

                male_vorschau()
                vorschau.Refresh()

                ' The menu now shows original-size mode, matching fenstermasstab = 1. The
                ' fit-to-screen entry is enabled again so the user can switch back.
                OriginalgrößeToolStripMenuItem.Enabled = False
                OriginalgrößeToolStripMenuItem.Checked = True
                BildschirmAnpassenToolStripMenuItem.Enabled = True
                BildschirmAnpassenToolStripMenuItem.Checked = False

                ' MsgBox returns a MsgBoxResult that is compared with DialogResult.Yes below. The
                ' comparison works because both enumerations use the same number for Yes.
                druck_einstellung = MsgBox("Sie haben die Layoutlage geändert." & Chr(13) & "Soll es so gedruckt werden?", MsgBoxStyle.YesNo)

                If druck_einstellung = DialogResult.Yes Then
                    PrintDocument1.Print()
                End If
            Else
                ' The orientation is unchanged, so the existing preview and page geometry are
                ' printed without asking.
                PrintDocument1.Print()
            End If
        End If
        page = Nothing
        Stelle_Seite_ein()
    End Sub

    ''' <summary>
    ''' Fits the page preview to the primary screen's working area. For each axis it compares the
    ''' screen-to-page ratio, and the smaller ratio decides which axis limits the window. Example: a
    ''' page of 827 x 1169 on a 1920 x 1040 area gives fwr ≈ 2.32 and fhr ≈ 0.89, so height limits.
    ''' The window becomes 1040 high and about 736 wide (1040 × 0.707), and it is placed at left
    ''' 1184 so it touches the right screen edge.
    ''' </summary>
    Private Sub BildschirmAnpassenToolStripMenuItem_Click(ByVal sender As System.Object, _
          ByVal e As System.EventArgs) Handles BildschirmAnpassenToolStripMenuItem.Click

        Dim fsize As Rectangle
        Dim bheight, bwidth As Integer
        Dim bhr, fhr, fwr As Single

        OriginalgrößeToolStripMenuItem.Checked = False
        OriginalgrößeToolStripMenuItem.Enabled = True
        BildschirmAnpassenToolStripMenuItem.Checked = True
        BildschirmAnpassenToolStripMenuItem.Enabled = False
        fsize = Screen.PrimaryScreen.WorkingArea

        bheight = CInt(druckseite.Height)
        bwidth = CInt(druckseite.Width)

        ' bhr is width divided by height. It turns one window side into the other, keeping the
        ' page's proportions.
        bhr = bwidth / bheight 'Seitenverhältnis des Textes
        fwr = fsize.Width / bwidth
        fhr = fsize.Height / bheight

        If fhr < fwr Then

            Me.Height = fsize.Height
            ' The scale is read from Panel1's client height after Me.Height has been set. It
            ' therefore reflects the panel's size at that moment, not the whole window height.
            fenstermasstab = Panel1.ClientRectangle.Height / bheight
            prini.layout_masstab = fenstermasstab
            Dim ziel As New Bitmap(CInt(bwidth * fenstermasstab), CInt(bheight * fenstermasstab))
            Dim altes_bild As Image = vorschau.Image
            vorschau.Image = ziel
            If altes_bild IsNot Nothing Then altes_bild.Dispose()
            Me.Width = Me.Height * bhr
            Me.Top = 0
            Me.Left = fsize.Width - Me.Width
            ' Window position and size are copied into prini and layout_geändert is set. In this
            ' mode the fitted window geometry is stored with the print settings.
            prini.layout_x = Me.Left
            prini.layout_y = 0
            prini.layout_breite = Me.Width
            prini.layout_höhe = Me.Height
            prini.layout_geändert = True
            male_vorschau()
        Else
            ' The width is the limiting side: the mirror of the branch above. The window fills the
            ' screen width, the height follows from bhr, and the window sits at the top-left
            ' corner.
            Me.Width = fsize.Width
            fenstermasstab = Panel1.ClientRectangle.Width / bwidth
            prini.layout_masstab = fenstermasstab
            Dim ziel As New Bitmap(CInt(bwidth * fenstermasstab), CInt(bheight * fenstermasstab))
            Dim altes_bild As Image = vorschau.Image
            vorschau.Image = ziel
            If altes_bild IsNot Nothing Then altes_bild.Dispose()
            Me.Height = Me.Width / bhr
            Me.Left = 0
            Me.Top = 0
            prini.layout_x = Me.Left
            prini.layout_y = 0
            prini.layout_breite = Me.Width
            prini.layout_höhe = Me.Height
            prini.layout_geändert = True
            male_vorschau()
        End If
        vorschau.Refresh()


    End Sub

    ''' <summary>
    ''' Returns to original-size mode. Both scales go back to 1, the fitted-geometry flag is
    ''' cleared, and the preview bitmap is rebuilt at the full page size before redrawing.
    ''' </summary>
    Private Sub OriginalgrößeToolStripMenuItem_Click(ByVal sender As System.Object, _
          ByVal e As System.EventArgs) Handles OriginalgrößeToolStripMenuItem.Click
        BildschirmAnpassenToolStripMenuItem.Checked = False
        BildschirmAnpassenToolStripMenuItem.Enabled = True
        OriginalgrößeToolStripMenuItem.Enabled = False
        prini.layout_geändert = False
        prini.layout_masstab = 1.0
        fenstermasstab = 1.0
        Dim heigh As Integer = CInt(druckseite.Height)
        Dim widt As Integer = CInt(druckseite.Width)
        Dim ziel As New Bitmap(widt, heigh)
        Dim altes_bild As Image = vorschau.Image
        vorschau.Image = ziel
        If altes_bild IsNot Nothing Then altes_bild.Dispose()
        male_vorschau()
    End Sub

    ''' <summary>
    ''' Keeps the text settings group visible exactly while the text option is checked.
    ''' </summary>
    Private Sub textauswahl_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles textauswahl.CheckedChanged
        textgruppe.Visible = textauswahl.Checked

    End Sub

    ''' <summary>
    ''' Clears the other tool buttons and sets a text cursor. richte_text_ein runs only on the first
    ''' click made while neither text editing nor text copying is active. Clearing firsttime makes
    ''' later clicks skip it.
    ''' </summary>
    Private Sub textauswahl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles textauswahl.Click

        buttons_clear("textauswahl")
        vorschau.Cursor = Cursors.IBeam
        If Not (text_bearbeiten Or text_kopieren) And firsttime Then
            richte_text_ein()
            firsttime = False
        End If
        textgruppe.Visible = textauswahl.Checked
    End Sub

    ''' <summary>
    ''' Copies the text-group controls into ti_temp and the layout_text* fields. It does nothing
    ''' unless the group is visible and the font list has entries, because the font name comes from
    ''' the selected combo box item.
    ''' </summary>
    Private Sub richte_text_ein()
        ' --------------------------- in ti_temp--------------------------
        If textgruppe.Visible Then
            If ComboBox1.Items.Count > 0 Then 'wenn Textgruppe angewählt, dann wird die Vorschau auf Text angepasst
                ' The current cursor is saved so the wait cursor can be replaced by it again at
                ' the end.
                Dim alte_cursor As Cursor = vorschau.Cursor
                vorschau.Cursor = Cursors.WaitCursor
                With ti_temp
                    .fontname = ComboBox1.SelectedItem.Name
                    ' An empty angle box is set to "0" first, so CSng gets a number instead of an
                    ' empty string.
                    If winkelgruppe.Text = "" Then winkelgruppe.Text = "0"
                    .winkel = CSng(winkelgruppe.Text)
                    layout_textdrehung = .winkel
                    .fontfarbe = temp_fontfarbe
                    Dim intstil As New FontStyle
                    ' Each checkbox adds its flag only when checked. For example, bold plus
                    ' underline gives Bold (1) Or Underline (4) = 5.
                    intstil = (If(fettgruppe.Checked, 1, 0) * FontStyle.Bold) Or _
                            (If(italicgruppe.Checked, 1, 0) * FontStyle.Italic) Or _
                            (If(underlinegruppe.Checked, 1, 0) * FontStyle.Underline)
                    Dim familie = New FontFamily(.fontname)
                    ' neustil may return a style different from the request. The three checkboxes
                    ' are rewritten from its result, so the controls show the style actually used.
                    Dim style As FontStyle = neustil(familie, intstil)
                    fettgruppe.Checked = (style And FontStyle.Bold) <> 0
                    italicgruppe.Checked = (style And FontStyle.Italic) <> 0
                    underlinegruppe.Checked = (style And FontStyle.Underline) <> 0
                    ' The test font is at least size 6 whatever the box holds. neue_fontgröße1
                    ' derives .fontgrösse from it, and the font is disposed right after.
                    Dim testfont As New Font(.fontname, Math.Max(6, CSng(grössegruppe.Text)), style)
                    .fontgrösse = neue_fontgröße1(testfont)
                    testfont.Dispose()
                    .fontdarstellung = style
                    ' CInt rounds the entered size for layout_texthöhe, while .höhe_in_einheit
                    ' keeps the unrounded value.
                    layout_texthöhe = CInt(CSng(grössegruppe.Text))
                    .höhe_in_einheit = CSng(grössegruppe.Text)
                    .einheit = einheitengruppe.Text
                    .outlined = Outlinedgruppe.Checked
                    ' Val reads only a leading number and gives 0 for text without one, and the
                    ' Max raises that to 1. So "3mm" becomes 3 and "abc" becomes 1.
                    .textrand = CInt(Math.Max(1, Val(Randdickegruppe.Text)))
                    ' The brush descriptor receives the same outline flag and border width, so it
                    ' always matches the text settings.
                    .brushbezeichner.outlined = .outlined
                    .brushbezeichner.textrand = .textrand


                    layout_textnamen = ComboBox1.SelectedItem.Name
                End With
                vorschau.Cursor = alte_cursor
            End If
        End If
        ' -------------------------------------------------------------------------
    End Sub

    ''' <summary>
    ''' The bold, italic and underline menu handlers do the same thing. They re-read the text
    ''' settings, refresh the text editor only while it is visible, and reset menü_aus. None has a
    ''' Handles clause, so they run only where they are wired up elsewhere.
    ''' </summary>
    Private Sub FettToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        richte_text_ein()
        If Layout_Texteditor.Visible Then
            text_editor_einrichten()
        End If
        menü_aus = False
    End Sub

    ''' <summary>
    ''' Runs the same three steps as the bold handler.
    ''' </summary>
    Private Sub UnterstrichenToolStripMenuItem_Click(ByVal sender As System.Object, _
          ByVal e As System.EventArgs)
        richte_text_ein()
        If Layout_Texteditor.Visible Then
            text_editor_einrichten()
        End If
        menü_aus = False
    End Sub

    ''' <summary>
    ''' Runs the same three steps as the bold handler.
    ''' </summary>
    Private Sub ItalicToolStripMenuItem_Click(ByVal sender As System.Object, _
          ByVal e As System.EventArgs)
        richte_text_ein()
        If Layout_Texteditor.Visible Then
            text_editor_einrichten()
        End If
        menü_aus = False

    End Sub

#End Region

#Region " Layoutfelder im Panel1 rechts mit Tastatur auf 1 Bildschirmpunkt genau plazieren"

    ''' <summary>
    ''' Edits the selected element from the keyboard, and only when an element is selected (index 0
    ''' or above). The branch order matters: images come first, then any pending text in ti_temp,
    ''' then shapes, then placed text. While ti_temp.inhalt is not empty, shape and text elements
    ''' never receive their keys. Every key event with a selection marks the layout unsaved, even
    ''' when no branch matched.
    ''' </summary>
    Private Sub vorschau_PreviewKeyDown(ByVal sender As System.Object, _
            ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) _
            Handles vorschau.PreviewKeyDown

        If aktuelles_layoutelement >= 0 Then
            With layout_feld(aktuelles_layoutelement)
                If .art = "bild" Then
                    With layout_feld(aktuelles_layoutelement)
                        ' Ctrl+arrow moves the image one unit in page coordinates. The position is
                        ' clamped between 0 and the preview size divided by the scale, minus 50.
                        ' Example: a preview 600 wide at scale 0.5 allows x up to 1150.
                        If e.KeyData = (Keys.Down Or Keys.Control) Then
                            .y += 1
                            .y = Math.Min(.y, vorschau.Height / fenstermasstab - 50)
                            male_vorschau()
                            vorschau.Refresh()
                        End If

                        If e.KeyData = (Keys.Up Or Keys.Control) Then
                            .y -= 1
                            .y = Math.Max(0, .y)
                            male_vorschau()
                            vorschau.Refresh()
                        End If

                        If e.KeyData = (Keys.Left Or Keys.Control) Then
                            .x -= 1
                            .x = Math.Max(0, .x)
                            male_vorschau()
                            vorschau.Refresh()
                        End If

                        If e.KeyData = (Keys.Right Or Keys.Control) Then
                            .x += 1
                            .x = Math.Min(.x, vorschau.Width / fenstermasstab - 50)
                            male_vorschau()
                            vorschau.Refresh()
                        End If
                    End With

                    ' Up raises the print scale by 0.1 and Shift+Up by 1. The thumbnail is then
                    ' rebuilt at breite × druckmasstab / 100; for example, breite 400 at scale 50
                    ' gives a thumbnail 200 wide.
                    If e.KeyData = Keys.Up Or e.KeyData = (Keys.Up Or Keys.Shift) Then
                        If e.KeyData = Keys.Up Then
                            layout_feld(aktuelles_layoutelement).druckmasstab += 0.1
                        Else
                            layout_feld(aktuelles_layoutelement).druckmasstab += 1
                        End If
                        Dim breite1 As Single = layout_feld(aktuelles_layoutelement).breite
                        Dim höhe1 As Single = layout_feld(aktuelles_layoutelement).höhe
                        Dim kleines_bild As New Bitmap(CInt(breite1 * layout_feld(aktuelles_layoutelement).druckmasstab / 100), CInt(höhe1 * layout_feld(aktuelles_layoutelement).druckmasstab / 100))
                        Dim grafik As Graphics = Graphics.FromImage(kleines_bild)
                        ' The Using block disposes the Graphics object. The stored thumbnail is a
                        ' clone, so the local bitmap can be disposed right after.
                        Using grafik
                            grafik.DrawImage(layout_feld(aktuelles_layoutelement).bild, 0, 0, kleines_bild.Width, kleines_bild.Height)
                            layout_feld(aktuelles_layoutelement).kleines_bild = CType(kleines_bild.Clone, Image)
                        End Using
                        kleines_bild.Dispose()
                        male_vorschau()
                        vorschau.Refresh()
                    End If

                    If e.KeyData = Keys.Down Or e.KeyData = (Keys.Down Or Keys.Shift) Then
                        If e.KeyData = Keys.Down Then
                            layout_feld(aktuelles_layoutelement).druckmasstab -= 0.1
                        Else
                            layout_feld(aktuelles_layoutelement).druckmasstab -= 1
                        End If
                        ' After lowering, the print scale is kept at 1 or more before the
                        ' thumbnail size is computed from it.
                        layout_feld(aktuelles_layoutelement).druckmasstab = Math.Max(layout_feld(aktuelles_layoutelement).druckmasstab, 1)
                        Dim breite1 As Single = layout_feld(aktuelles_layoutelement).breite
                        Dim hoehe1 As Single = layout_feld(aktuelles_layoutelement).höhe
                        Dim kleines_bild As New Bitmap(CInt(breite1 * layout_feld(aktuelles_layoutelement).druckmasstab / 100), CInt(hoehe1 * layout_feld(aktuelles_layoutelement).druckmasstab / 100))
                        Dim grafik As Graphics = Graphics.FromImage(kleines_bild)
                        Using grafik
                            grafik.DrawImage(layout_feld(aktuelles_layoutelement).bild, 0, 0, kleines_bild.Width, kleines_bild.Height)
                            layout_feld(aktuelles_layoutelement).kleines_bild = CType(kleines_bild.Clone, Image)
                        End Using
                        kleines_bild.Dispose()
                        male_vorschau()
                        vorschau.Refresh()
                    End If
                    ' PageUp and PageDown turn the image by one degree, and Shift with them by
                    ' 0.1. The label shows the value after it passes through dreh_winkel, not the
                    ' raw drehwinkel.
                    If e.KeyData = Keys.PageUp Then
                        layout_feld(aktuelles_layoutelement).drehwinkel += 1
                        element_winkel.Text = "Drehwinkel: " & dreh_winkel(layout_feld(aktuelles_layoutelement).drehwinkel) & "°"
                        male_vorschau()
                        vorschau.Refresh()
                    End If

                    If e.KeyData = Keys.PageDown Then
                        layout_feld(aktuelles_layoutelement).drehwinkel -= 1
                        element_winkel.Text = "Drehwinkel: " & dreh_winkel(layout_feld(aktuelles_layoutelement).drehwinkel) & "°"
                        male_vorschau()
                        vorschau.Refresh()
                    End If

                    If e.KeyData = (Keys.PageUp Or Keys.Shift) Then
                        layout_feld(aktuelles_layoutelement).drehwinkel += 0.1
                        element_winkel.Text = "Drehwinkel: " & dreh_winkel(layout_feld(aktuelles_layoutelement).drehwinkel) & "°"
                        male_vorschau()
                        vorschau.Refresh()
                    End If

                    If e.KeyData = (Keys.PageDown Or Keys.Shift) Then
                        layout_feld(aktuelles_layoutelement).drehwinkel += -0.1
                        element_winkel.Text = "Drehwinkel: " & dreh_winkel(layout_feld(aktuelles_layoutelement).drehwinkel) & "°"
                        male_vorschau()
                        vorschau.Refresh()
                    End If
                ElseIf ti_temp.inhalt > "" Then
                    Dim fontgröße As Single = CSng(grössegruppe.Text)
                    If e.KeyData = Keys.PageDown Then
                        winkelgruppe.Text = (CSng(winkelgruppe.Text) + 1).ToString
                    End If
                    If e.KeyData = Keys.PageUp Then
                        winkelgruppe.Text = (CSng(winkelgruppe.Text) - 1).ToString
                    End If
                    If e.KeyData = Keys.Down Then
                        fontgröße -= 1
                        fontgröße = Math.Max(fontgröße, 1)
                        grössegruppe.Text = fontgröße.ToString
                    End If
                    If e.KeyData = Keys.Up Then
                        grössegruppe.Text = (CSng(grössegruppe.Text) + 1).ToString
                    End If
                    male_vorschau()
                    vorschau.Refresh()
                ' Plain arrows resize a rectangle or ellipse by one unit: Down and Right grow it,
                ' Up and Left shrink it to no less than 0. The labels convert units to millimetres
                ' via resolution and 25.4. For example, 96 units at a resolution of 96 shows 25.4
                ' mm.
                ElseIf .art = "rechteck" Or .art = "gefülltes rechteck" Or .art = "rechteck mit muster" Or .art = "ellipse" _
                       Or .art = "gefüllte ellipse" Or .art = "ellipse mit muster" Or .art = "gefüllter kreis" Or .art = "kreis mit muster" Then
                    If e.KeyData = Keys.Down Then
                        layout_feld(aktuelles_layoutelement).höhe += 1
                        element_höhe.Text = (Math.Round((layout_feld(aktuelles_layoutelement).höhe / momentane_auflösungy * 25.4), 2)).ToString & " mm"
                    End If
                    If e.KeyData = Keys.Up Then
                        layout_feld(aktuelles_layoutelement).höhe -= 1
                        layout_feld(aktuelles_layoutelement).höhe = Math.Max(0, layout_feld(aktuelles_layoutelement).höhe)
                        element_höhe.Text = (Math.Round((layout_feld(aktuelles_layoutelement).höhe / momentane_auflösungy * 25.4), 2)).ToString & " mm"
                    End If
                    If e.KeyData = Keys.Left Then
                        layout_feld(aktuelles_layoutelement).breite -= 1
                        layout_feld(aktuelles_layoutelement).breite = Math.Max(0, layout_feld(aktuelles_layoutelement).breite)
                        element_breite.Text = (Math.Round((layout_feld(aktuelles_layoutelement).breite / momentane_auflösungx * 25.4), 2)).ToString & " mm"
                    End If
                    If e.KeyData = Keys.Right Then
                        layout_feld(aktuelles_layoutelement).breite += 1
                        element_breite.Text = (Math.Round((layout_feld(aktuelles_layoutelement).breite / momentane_auflösungx * 25.4), 2)).ToString & " mm"
                    End If
                    'Cursor verschieben
                    '-------------------------------
                    If e.KeyData = (Keys.Down Or Keys.Shift) Then
                        layout_feld(aktuelles_layoutelement).y += 1
                    End If
                    If e.KeyData = (Keys.Up Or Keys.Shift) Then
                        layout_feld(aktuelles_layoutelement).y -= 1
                    End If
                    If e.KeyData = (Keys.Left Or Keys.Shift) Then
                        layout_feld(aktuelles_layoutelement).x -= 1
                    End If
                    If e.KeyData = (Keys.Right Or Keys.Shift) Then
                        layout_feld(aktuelles_layoutelement).x += 1
                    End If
                    male_vorschau()
                    vorschau.Refresh()
                ' A text element keeps its anchor x/y and both r_x/r_x1 or r_y/r_y1 values moving
                ' together, so its stored rectangle stays aligned with its position.
                ElseIf .art = "text" Then
                    If e.KeyData = Keys.Down Then
                        layout_feld(aktuelles_layoutelement).y += 1
                        layout_feld(aktuelles_layoutelement).r_y += 1
                        layout_feld(aktuelles_layoutelement).r_y1 += 1
                    End If
                    If e.KeyData = Keys.Up Then
                        layout_feld(aktuelles_layoutelement).y -= 1
                        layout_feld(aktuelles_layoutelement).r_y -= 1
                        layout_feld(aktuelles_layoutelement).r_y1 -= 1
                    End If
                    If e.KeyData = Keys.Left Then
                        layout_feld(aktuelles_layoutelement).x -= 1
                        layout_feld(aktuelles_layoutelement).r_x -= 1
                        layout_feld(aktuelles_layoutelement).r_x1 -= 1
                    End If
                    If e.KeyData = Keys.Right Then
                        layout_feld(aktuelles_layoutelement).x += 1
                        layout_feld(aktuelles_layoutelement).r_x += 1
                        layout_feld(aktuelles_layoutelement).r_x1 += 1
                    End If
                    male_vorschau()
                    vorschau.Refresh()
                End If
                layout_gespeichert = False
                ' The corrected-layout command is available only when a layout file name has been
                ' recorded.
                KorrigiertesLayout.Enabled = letzter_layoutfile > ""
            End With


        End If

    End Sub

#End Region

    ''' <summary>
    ''' Each rotate or mirror button changes the image of the selected element, then redraws and
    ''' refreshes the preview.
    ''' </summary>
    Private Sub rechts90_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rechts90.Click
        bild_drehen(90)
        male_vorschau()
        vorschau.Refresh()
    End Sub

    Private Sub links90_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles links90.Click
        ' The left turn passes 270, which is three quarter turns in the direction that 90 gives
        ' the right button.
        bild_drehen(270)
        male_vorschau()
        vorschau.Refresh()
    End Sub

    Private Sub dreh180_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dreh180.Click
        bild_drehen(180)
        male_vorschau()
        vorschau.Refresh()
    End Sub

    ''' <summary>
    ''' Mirroring is selected by the strings "horizontal" and "vertikal".
    ''' </summary>
    Private Sub flipphorizontal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles flipphorizontal.Click
        bild_spiegeln("horizontal")
        male_vorschau()
        vorschau.Refresh()
    End Sub

    Private Sub flippvertikal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles flippvertikal.Click
        bild_spiegeln("vertikal")
        male_vorschau()
        vorschau.Refresh()
    End Sub

    ''' <summary>
    ''' Opens the image of element platz in a new document window. The image is copied, and rotated
    ''' first if its drehwinkel is not 0. The copy is written to tempfile, which exists only across
    ''' neues_fenster and the optional fit-to-window, and is deleted afterwards. The new window then
    ''' gets the element's scales, resolutions and colours, and the main window's status fields are
    ''' updated.
    ''' </summary>
    Private Sub anzeige_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles anzeige.Click
        Dim quellfenster As Form
        quellfenster = fensterobjekt(CInt(Val(layout_feld(platz).herkunft)))
        Dim file_bmp As New Bitmap(layout_feld(platz).bild)
        If layout_feld(platz).drehwinkel <> 0 Then
            Dim vorher_bmp As Bitmap = file_bmp
            file_bmp = bild_drehen_layout(file_bmp, layout_feld(platz).drehwinkel, layout_feld(platz).transparente_farbe)
            ' The source copy is disposed only if rotation returned a different bitmap, so the
            ' result that is saved next is never disposed early.
            If vorher_bmp IsNot file_bmp Then vorher_bmp.Dispose()
        End If

        file_bmp.Save(tempfile)
        file_bmp.Dispose()
        neues_fenster("")
        ' The element now records the new window's number as its origin.
        layout_feld(platz).herkunft = aktuelles_fenster.ToString
        If prini.an_fenster_anpassen Then
            Hauptfenster.AnFensterAnpassenToolStripMenuItem.PerformClick()
        End If
        File.Delete(tempfile)
        With info(aktuelles_fenster)
            .fe_druckmass = layout_feld(platz).druckmasstab 'neuen Massstab merken
            .fe_realmass = layout_feld(platz).realmasstab 'neuen realen Massstab merken
            .fe_xaufl = CInt(layout_feld(platz).horizontale_auflösung)
            .fe_yaufl = CInt(layout_feld(platz).vertikale_auflösung)
            .fe_transparente_farbe = layout_feld(platz).transparente_farbe

            ' A stored background of fully transparent black becomes opaque white. Any other value
            ' keeps its colour but gets full opacity; for example, a background of &H00FF0000
            ' becomes opaque red.
            .fe_hintergrundfarbe = Color.FromArgb(layout_feld(platz).bildheader.hintergrund)
            If .fe_hintergrundfarbe = Color.FromArgb(0, 0, 0, 0) Then
                .fe_hintergrundfarbe = Color.FromArgb(255, 255, 255, 255)
            Else
                .fe_hintergrundfarbe = Color.FromArgb(255, .fe_hintergrundfarbe)
            End If
        End With
        ' rette_fenster is called only after every info field is set, so it sees the complete
        ' window settings.
        rette_fenster(aktuelles_fenster, 0)
        With Hauptfenster
            ' Any failure while filling the status labels is shown to the user instead of stopping
            ' the handler. Save As is enabled only when registriert is set, and Save is always
            ' disabled.
            Try
                .bilddaten1.Text = bilder(info(aktuelles_fenster).fe_bild).Width.ToString & " x " & bilder(info(aktuelles_fenster).fe_bild).Height.ToString & " Pixel "
                .bilddaten2.Text = info(aktuelles_fenster).fe_xaufl.ToString & " dpi"

                .fensternummer.Text = "Fensternummer: " & aktuelles_fenster.ToString
                .Ansichtsgröße.Text = "Ansicht: " & info(aktuelles_fenster).fe_ansicht.ToString & "%"
                .druckausgabe.Text = "Druck: " & Math.Round(info(aktuelles_fenster).fe_druckmass, 2).ToString & "%"
                If registriert Then
                    .SpeichernUnterToolStripMenuItem.Enabled = True
                End If
                .speichernToolStripMenuItem.Enabled = False
            Catch exp As Exception
                MsgBox(exp)
            End Try
        End With
    End Sub


    Private Sub nachoben_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nachoben.Click
        element_nachoben()
    End Sub

    ''' <summary>
    ''' Moves the selected element to the slot returned by suche_arrayfeld. The copy gets its own
    ''' clone of the image, so it does not share the Image object with the entry that lösche_element
    ''' removes. The selection becomes one below the found slot, never below 0, and the layout is
    ''' stored under the next layoutstand number.
    ''' </summary>
    Private Sub element_nachoben()
        Dim arrayfeld As Integer
        arrayfeld = suche_arrayfeld()
        layout_feld(arrayfeld) = layout_feld(platz)
        If layout_feld(platz).bild IsNot Nothing Then
            layout_feld(arrayfeld).bild = CType(layout_feld(platz).bild.Clone(), Image)
        End If
        lösche_element(platz)
        platz = Math.Max(0, arrayfeld - 1)
        aktuelles_layoutelement = Math.Max(0, arrayfeld - 1)
        male_vorschau()
        vorschau.Refresh()
        layout_gespeichert = False
        KorrigiertesLayout.Enabled = letzter_layoutfile > ""
        rette_layout(layoutstand + 1)
    End Sub

    ''' <summary>
    ''' Moves the selected element to index 0. The code reads it from platz + 1 after
    ''' insert_element(0), so it relies on that call moving every entry up one place. The image is
    ''' cloned before the old entry is deleted, and the selection is set to 0.
    ''' </summary>
    Private Sub element_nachunten()
        insert_element(0)
        layout_feld(0) = layout_feld(platz + 1)
        If layout_feld(platz + 1).bild IsNot Nothing Then
            layout_feld(0).bild = CType(layout_feld(platz + 1).bild.Clone(), Image)
        End If
        lösche_element(platz + 1)
        platz = 0
        aktuelles_layoutelement = 0
        male_vorschau()
        vorschau.Refresh()
        layout_gespeichert = False
        KorrigiertesLayout.Enabled = letzter_layoutfile > ""
        rette_layout(layoutstand + 1)
    End Sub
    ''' <summary>
    ''' Delegates to element_nachunten, which also redraws and stores the layout.
    ''' </summary>
    Private Sub NachUnten_Click(ByVal sender As System.Object, _
                  ByVal e As System.EventArgs) Handles NachUnten.Click
        element_nachunten()
    End Sub

End Class
