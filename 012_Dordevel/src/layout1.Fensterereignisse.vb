' Runs the layout window's lifecycle and its mouse and keyboard events. It restores and saves
' window geometry and page settings through prini, builds the preview bitmap, and fills the font,
' size, angle and unit lists on load. Placed objects live in layout_feld slots 0 to 5000, and an
' empty art marks a free slot: suche_arrayfeld finds a free slot and liefere_objekt hit-tests the
' preview. Picture rotation and mirroring and double-click text editing act on the object in
' platz, and both picture edits mark the layout unsaved and store an undo state through
' rette_layout. male_vorschau draws into vorschau.Image, which Load creates and FormClosed
' disposes.
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Drawing.Text
Imports System.IO
Partial Public Class layout1
    Inherits System.Windows.Forms.Form

    Private Sub layout1_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' The preview bitmap created in Load is released here, so the form must not be redrawn
        ' after closing.
        vorschau.Image.Dispose()
        ' Clears the text being edited so that a later window does not start with leftover text.
        ti_temp.inhalt = ""
        If Layout_Texteditor.Visible = True Then
            Layout_Texteditor.Close()
        End If
    End Sub

    ''' <summary>
    ''' Saves the geometry before the form is gone so that Load can restore it next time. The print
    ''' size is divided by fenstermasstab to store it unscaled, so a 1200-pixel-wide preview at
    ''' scale 1.5 is stored as 800.
    ''' </summary>
    Private Sub layout1_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        With prini
            .layout_x = Left
            .layout_y = Top
            .layout_breite = Width
            .layout_höhe = Height
            .layout_druckbreite = vorschau.Width / fenstermasstab
            .layout_druckhöhe = vorschau.Height / fenstermasstab
            .layout_querformat = PageSetupDialog1.PageSettings.Landscape
        End With
    End Sub

    Private Sub layout1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Dim tp As String

        ' Typing edits the current text only while the preview has focus and text mode is on.
        ' Otherwise the keystroke is ignored here.
        If vorschau.Focused = True Then
            If textauswahl.Checked = True Then
                tp = ti_temp.inhalt
                ' bearbeite_text applies the typed character to the text and returns the new text,
                ' which replaces the stored one.
                ti_temp.inhalt = bearbeite_text(tp, e.KeyChar)
                male_vorschau()
                ' Redraws the bitmap and then refreshes the control, so each keystroke shows at
                ' once.
                vorschau.Refresh()
            End If
        End If
    End Sub


    Private Sub layout1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim indx As Integer
        fenstermasstab = 1.0#

        With prini
            ' Geometry is restored only when the saved size exceeds 100 by 100, which keeps a
            ' missing or collapsed size from being applied. The scale is taken only if it is
            ' positive.
            If .layout_breite > 100 And .layout_höhe > 100 Then
                Width = .layout_breite
                Height = .layout_höhe
                Top = .layout_y
                Left = .layout_x
                If .layout_masstab > 0 Then fenstermasstab = .layout_masstab
            End If
        End With
        ' Once the layout has been changed, the saved geometry and scale are applied without the
        ' size check, and the page margins are rebuilt from druckrand.
        If prini.layout_geändert = True Then
            With prini
                Width = .layout_breite
                Height = .layout_höhe
                Top = .layout_y
                Left = .layout_x
                fenstermasstab = .layout_masstab
            End With

            Dim druckseite As New PageSettings
            druckseite.Landscape = prini.layout_querformat

            PageSetupDialog1.PageSettings.Landscape = druckseite.Landscape
            If prini.layout_querformat = False Then
                ' Each margin converts a druckrand coordinate through the page factor and screen
                ' resolution. For example, with factor 0.01 and resolution 96, a druckrand.X of 96
                ' gives 96 / 0.01 / 96 = 100 hundredths of an inch.
                druckseite.Margins.Left = CInt((druckrand.X / druckseitenfaktorx) / momentane_auflösungx)
                druckseite.Margins.Top = CInt((druckrand.Y / druckseitenfaktory) / momentane_auflösungy)
                druckseite.Margins.Right = CInt(druckseite.PaperSize.Width - ((druckrand.Width + druckrand.X) / druckseitenfaktorx) / momentane_auflösungx)
                druckseite.Margins.Bottom = CInt(druckseite.PaperSize.Height - ((druckrand.Height + druckrand.Y) / druckseitenfaktory) / momentane_auflösungy)
            Else 'druckseite.Landscape = True
                ' In landscape the X and Y axes of druckrand are swapped, so the left margin comes
                ' from the Y values and the top margin from the X values.
                druckseite.Margins.Left = CInt((druckrand.Y / druckseitenfaktory) / momentane_auflösungy)
                druckseite.Margins.Top = CInt((druckrand.X / druckseitenfaktorx) / momentane_auflösungx)
                druckseite.Margins.Right = CInt(druckseite.PaperSize.Width - ((druckrand.Height + druckrand.Y) / druckseitenfaktory) / momentane_auflösungy)
                druckseite.Margins.Bottom = CInt(druckseite.PaperSize.Height - ((druckrand.Width + druckrand.X) / druckseitenfaktorx) / momentane_auflösungx)
            End If
            With PageSetupDialog1.PageSettings.Margins
                .Left = druckseite.Margins.Left
                .Right = druckseite.Margins.Right
                .Top = druckseite.Margins.Top
                .Bottom = druckseite.Margins.Bottom
            End With

            ' Selects fit-to-screen mode and disables its menu item, leaving the original-size
            ' item as the one the user can choose.
            BildschirmAnpassenToolStripMenuItem.Checked = True
            BildschirmAnpassenToolStripMenuItem.Enabled = False
            OriginalgrößeToolStripMenuItem.Checked = False
            OriginalgrößeToolStripMenuItem.Enabled = True

        End If

        ' Paper sizes are in hundredths of an inch. A page not set yet is the printer's page at
        ' screen resolution.
        druckseitenfaktorx = 0.01F : druckseitenfaktory = 0.01F
        If momentane_auflösungx = 0 Then momentane_auflösungx = 96 : momentane_auflösungy = 96
        ' Stelle_Seite_ein runs only when the page size has not been set yet.
        If druckseite.Width = 0 Then Stelle_Seite_ein()
        'bitmap laden
        ' Not Format24bppRgb: Mono shows such a bitmap blank in the PictureBox.
        Dim bm As New System.Drawing.Bitmap(CInt(druckseite.Width * fenstermasstab), CInt(druckseite.Height * fenstermasstab), PixelFormat.Format32bppArgb)
        ' The preview is sized as the page times the window scale. For example, a page 800 wide at
        ' scale 1.5 gives a bitmap 1200 wide.
        vorschau.Image = bm
        male_vorschau()

        ' Pasting is enabled only while the main window has at least one child window open.
        If Hauptfenster.MdiChildren.Count > 0 Then einfügen.Enabled = True

        'Schriftgröße in der Liste begrenzen
        For indx = 6 To 128
            grössegruppe.Items.Add(indx)
        Next
        ' Saved text heights of 5 or less are treated as unset, and the size box then shows 16.
        If layout_texthöhe > 5 Then
            grössegruppe.Text = layout_texthöhe.ToString
        Else
            grössegruppe.Text = "16"
        End If
        'Schriftdrehwinkel in der Liste begrenzen
        For indx = 0 To 359
            winkelgruppe.Items.Add(indx)
        Next
        winkelgruppe.Text = layout_textdrehung.ToString


        'Schriftarten aufführen
        If ComboBox1.Items.Count = 0 Then
            With ComboBox1.Items

                'FontFamily
                Dim stri As String
                Dim installedFonts As New InstalledFontCollection()
                Dim family_scruffy() As FontFamily
                family_scruffy = installedFonts.Families
                For indx = 0 To family_scruffy.Count - 1
                    .Add(family_scruffy(indx))
                Next
                installedFonts.Dispose()

                indx = 0
                stri = layout_textnamen

                ' The loop stops at the first family whose name matches the saved font, or "Arial"
                ' if none was saved. If no family matches, it stops at the last index and the last
                ' family stays selected.
                If stri = "" Then stri = "Arial"
                Do
                    If indx = ComboBox1.Items.Count - 1 OrElse ComboBox1.Items(indx).Name = stri Then Exit Do
                    indx += 1
                Loop
                ComboBox1.SelectedIndex = indx
            End With
        End If
        If einheitengruppe.Items.Count > 0 Then
            If layout_einheit > 0 Then
                ' Math.Min keeps a saved unit index from pointing past the end of the list.
                einheitengruppe.SelectedIndex = Math.Min(layout_einheit, einheitengruppe.Items.Count - 1)
            Else 'layout_einheit = 0
                einheitengruppe.SelectedIndex = 0
            End If
        End If

        temp_fontfarbe = Brushes.Black
        linienmuster.SelectedIndex = 0
        menü_aus = False

        winkelgruppe.Text = layout_textdrehung.ToString
        papierformat.Text = prini.layout_druckseitenformat

        ' A pending layout name is loaded once and then cleared, so later opens start empty unless
        ' the name is set again.
        If layoutbearbeitung > "" Then
            layout_laden(layoutbearbeitung)
        End If
        layoutbearbeitung = ""

        MehrereLayoutseitenZuEinerMappeVerbindenToolStripMenuItem.Enabled = Not layout_katalog

        ' On first use the temp layouts folder is created and the initial state is saved as the
        ' first undo step.
        If Directory.Exists(tempfolder & "\layouts") = False Then
            Directory.CreateDirectory(tempfolder & "\layouts")
            rette_layout(layoutstand + 1)
        End If

        ' Undo needs at least one earlier saved state. Redo needs states saved after the current
        ' one, up to layoutrettung.
        undo.Enabled = (layoutstand > 0)
        redo.Enabled = (layoutstand < layoutrettung)
        KorrigiertesLayout.Enabled = (letzter_layoutfile > "")
        firsttime = True
    End Sub

    Private Sub Panel1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1.Resize

        ' Both scroll positions are reset to zero first, so the new Left and Top apply to the
        ' unscrolled panel.
        Panel1.HorizontalScroll.Value = 0
        Panel1.VerticalScroll.Value = 0
        ' Centers the preview in the panel. For example, a panel 800 wide with a 600-wide preview
        ' gives Left = 100. A preview larger than the panel is clamped to 0 so it starts at the
        ' top-left and can be scrolled.
        vorschau.Left = CInt(Math.Max(0, (Panel1.ClientRectangle.Width - vorschau.Width) / 2))
        vorschau.Top = CInt(Math.Max(0, (Panel1.ClientRectangle.Height - vorschau.Height) / 2))
    End Sub
 
    ''' <summary>
    ''' Returns the first layout_feld index whose art is empty, or -1 when the indices below 5001
    ''' are all in use.
    ''' </summary>
    Private Function suche_arrayfeld() As Integer
        Dim indx As Integer

        indx = 0
        Do While layout_feld(indx).art > "" And indx < 5001
            indx += 1
        Loop
        If indx < 5001 Then
            Return indx
        Else
            Return -1
        End If
    End Function


    Private Function liefere_objekt(ByVal x As Integer, ByVal y As Integer) As Integer

        Dim indx As Integer

        ' Scans from the highest index down, so when objects overlap, the one in the highest slot
        ' is returned.
        For indx = 5000 To 0 Step -1
            With layout_feld(indx)
                If .art > "" Then
                    Select Case .art
                        Case "bild"
                            ' A picture's extent is its size scaled by druckmasstab percent and
                            ' then by the window scale. For example, x 100, breite 400 and
                            ' druckmasstab 50 cover 100 to 300, which is 200 to 600 on screen at
                            ' scale 2. The edges themselves do not count as hits.
                            If x > .x * fenstermasstab And x < (.x + .breite * .druckmasstab / 100) * fenstermasstab And y > .y * fenstermasstab And y < (.y + .höhe * .druckmasstab / 100) * fenstermasstab Then
                                Return indx
                            End If
                        Case "text"
                            ' Text is hit-tested against its stored bounding rectangle, r_x to
                            ' r_x1 and r_y to r_y1.
                            If x > .r_x * fenstermasstab And x < .r_x1 * fenstermasstab And y > .r_y * fenstermasstab And y < .r_y1 * fenstermasstab Then
                                Return indx
                            End If
                        Case "linie"
                            ' Lines are tested in screen coordinates, with the line's values
                            ' multiplied by the window scale.
                            If in_linie(x, y, .x * fenstermasstab, .y * fenstermasstab, .breite * fenstermasstab, .höhe * fenstermasstab) Then
                                Return indx
                            End If
                        Case "rechteck", "gefülltes rechteck", "rechteck mit muster"
                            ' Rectangles and ellipses are tested in layout coordinates, with the
                            ' mouse position divided by the window scale. A result above 0 counts
                            ' as a hit.
                            If layoutkante(indx, x / fenstermasstab, y / fenstermasstab) > 0 Then
                                Return indx
                            End If
                        Case "ellipse", "gefüllte ellipse", "ellipse mit muster", "kreis mit muster", "gefüllter kreis"
                            If in_ellipse(indx, x / fenstermasstab, y / fenstermasstab) > 0 Then
                                Return indx
                            End If
                    End Select 'art
                End If 'art > ""
            End With
        Next indx
        Return -1
    End Function

    ''' <summary>
    ''' Rotates both the full picture and its small copy of the object in platz by 90, 180 or 270
    ''' degrees. Any other angle leaves the images unchanged, but still stores an undo state.
    ''' </summary>
    Private Sub bild_drehen(ByVal winkel As Integer)

        Dim bm As Bitmap
        Dim kl As Object

        bm = CType(layout_feld(platz).bild, System.Drawing.Bitmap)
        kl = layout_feld(platz).kleines_bild
        Select Case winkel
            Case 90
                bm.RotateFlip(RotateFlipType.Rotate90FlipNone)
                kl.RotateFlip(RotateFlipType.Rotate90FlipNone)
            Case 180
                bm.RotateFlip(RotateFlipType.Rotate180FlipNone)
                kl.RotateFlip(RotateFlipType.Rotate180FlipNone)
            Case 270
                bm.RotateFlip(RotateFlipType.Rotate270FlipNone)
                kl.RotateFlip(RotateFlipType.Rotate270FlipNone)
        End Select
        layout_feld(platz).bild = bm
        layout_feld(platz).kleines_bild = kl
        ' Size is read back from the rotated bitmap, so 90 or 270 degrees swaps breite and höhe.
        layout_feld(platz).breite = bm.Width
        layout_feld(platz).höhe = bm.Height
        layout_gespeichert = False
        ' Saves the edited layout as the next undo step after the current one.
        rette_layout(layoutstand + 1)

        KorrigiertesLayout.Enabled = (letzter_layoutfile > "")
    End Sub


    ''' <summary>
    ''' Mirrors the full picture and its small copy together so that they stay matched. The flag
    ''' passed to gespiegelt is True for "horizontal" and False for "vertikal". Any other value
    ''' leaves both images unchanged.
    ''' </summary>
    Private Sub bild_spiegeln(ByVal hor As String)

        Dim bm As Bitmap
        Dim kl As Object

        bm = layout_feld(platz).bild
        kl = layout_feld(platz).kleines_bild
        Select Case hor
            Case "horizontal"
                bm = gespiegelt(bm, True)
                kl = gespiegelt(kl, True)
            Case "vertikal"
                ' A vertical mirror image. The size does not change, so breite and höhe are not
                ' updated.
                bm = gespiegelt(bm, False)
                kl = gespiegelt(kl, False)
        End Select
        layout_feld(platz).bild = bm
        layout_feld(platz).kleines_bild = kl
        layout_gespeichert = False
        rette_layout(layoutstand + 1)

        KorrigiertesLayout.Enabled = (letzter_layoutfile > "")
    End Sub


    Private Sub vorschau_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles vorschau.MouseDoubleClick

        ' Acts only when an object is selected and it is a text object. A double-click on anything
        ' else does nothing.
        If platz >= 0 Then
            If layout_feld(platz).art = "text" Then
                text_bearbeiten = True
                ' Copies the text object into ti_temp, which typing and text mode then edit.
                ti_temp = layout_totextinfo(layout_feld(platz))

                If textgruppe IsNot Nothing Then
                    If ComboBox1.Items.Count > 0 Then
                        With ti_temp
                            Dim indx As Integer
                            indx = 0
                            ' Finds the text's font in the list. If the font is not found, the
                            ' search stops at the last entry.
                            Do Until indx = ComboBox1.Items.Count - 1 Or ComboBox1.Items(indx).Name = .fontname
                                indx += 1
                            Loop
                            ComboBox1.SelectedIndex = indx
                            grössegruppe.Text = .höhe_in_einheit.ToString
                            winkelgruppe.Text = .winkel.ToString
                            indx = 0
                            Do Until indx = einheitengruppe.Items.Count - 1 Or einheitengruppe.Items(indx) = .einheit
                                indx += 1
                            Loop
                            einheitengruppe.SelectedIndex = indx
                            Dim textschreibstärke As SolidBrush
                            textschreibstärke = CType(.fontfarbe, System.Drawing.SolidBrush)
                            farbegruppe.BackColor = textschreibstärke.Color
                            ' Each style flag is masked out of fontdarstellung, and a nonzero
                            ' result ticks its checkbox.
                            fettgruppe.Checked = (.fontdarstellung And FontStyle.Bold)
                            italicgruppe.Checked = (.fontdarstellung And FontStyle.Italic)
                            underlinegruppe.Checked = (.fontdarstellung And FontStyle.Underline)
                            Outlinedgruppe.Checked = .outlined
                            Randdickegruppe.Text = .textrand.ToString
                            temp_fontfarbe = ti_temp.fontfarbe
                        End With
                    End If
                End If

                ' Switches the window into text mode with the loaded settings, then closes any
                ' open text editor.
                textauswahl.PerformClick()
                If Layout_Texteditor.Visible = True Then Layout_Texteditor.Close()
                buttons_unter_maus(False)
            End If
        End If
    End Sub

End Class
