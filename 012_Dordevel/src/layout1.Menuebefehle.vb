' Menu and toolbar handlers for the layout form: they load, clear, mail and export a page layout
' held in the layout_feld array, open its pictures as separate image windows, and change colour,
' transparency, text and grid settings. Most handlers change layout_feld or form-wide flags, then
' redraw through male_vorschau and vorschau.Refresh. Where the layout content changed, they also
' record a new state with rette_layout(layoutstand + 1). Every image export ends in speichere,
' which turns a save-dialog filter index into one write path: some paths go through a temp file
' and the FreeImage library, others pass the bitmap on to a follow-up dialog through
' temporaires_bild. papiermasse and im_kästchen are small helpers for paper size in pixels and for
' hit testing an element's corner.
Partial Public Class layout1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Converts a DIN paper name to a pixel size at the current screen resolution as centimetres
    ''' times dpi divided by 2.54. For example, A4 at 96 dpi gives 21 * 96 / 2.54 ≈ 793.7, stored as
    ''' 794, by 29.7 * 96 / 2.54 ≈ 1122.5, stored as 1123. Matching is a case-insensitive substring
    ''' test in the order A4, A3, A5, A6. A name matching none of them falls off the end and returns
    ''' an empty Size (0 x 0).
    ''' </summary>
    Private Function papiermasse(ByVal papierformat As String) As Size
        If InStr(papierformat.ToUpper, "A4") > 0 Then
            Dim a4 As New Size
            a4.Width = 21 * momentane_auflösungx / 2.54
            a4.Height = 29.7 * momentane_auflösungy / 2.54
            Return a4
        ElseIf InStr(papierformat.ToUpper, "A3") > 0 Then
            Dim a3 As New Size
            a3.Width = 29.7 * momentane_auflösungx / 2.54
            a3.Height = 42 * momentane_auflösungy / 2.54
            Return a3
        ElseIf InStr(papierformat.ToUpper, "A5") > 0 Then
            Dim a5 As New Size
            a5.Width = 14.8 * momentane_auflösungx / 2.54
            a5.Height = 21 * momentane_auflösungy / 2.54
            Return a5
        ElseIf InStr(papierformat.ToUpper, "A6") > 0 Then
            Dim a6 As New Size
            a6.Width = 10.5 * momentane_auflösungx / 2.54
            a6.Height = 14.8 * momentane_auflösungy / 2.54
            Return a6
        Else
        End If
    End Function

    ''' <summary>
    ''' Opens a layout file of either extension. Afterwards, the menu items that need content are
    ''' enabled only when the first layout slot has a non-empty art.
    ''' </summary>
    Private Sub LayoutLadenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LayoutLadenToolStripMenuItem.Click
        OpenFileDialog1.Filter = "Alle Layoutformate|*.pcv;*.ppv"
        OpenFileDialog1.FileName = ""
        Dim dr As Windows.Forms.DialogResult = OpenFileDialog1.ShowDialog
        If dr = Windows.Forms.DialogResult.OK And OpenFileDialog1.FileName > "" Then
            Dim fn As String = OpenFileDialog1.FileName
            layout_laden(fn)
            LayoutKomplettAlsBild.Enabled = layout_feld(0).art > ""
            AlleImLayoutEnthalteneBilderInFensternAnzeigenToolStripMenuItem.Enabled = layout_feld(0).art > ""
            ' While a catalogue print is running, this item keeps its current state whatever was
            ' loaded.
            If katalogdruck_gestartet = False Then LayoutSpeichernUndInEineMappeEinfügenToolStripMenuItem.Enabled = layout_feld(0).art > ""
            ' Records the freshly loaded layout as the next numbered layout state.
            rette_layout(layoutstand + 1)
        End If
    End Sub

    Private Sub DenGanzenLayoutInhaltLöschenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DenGanzenLayoutInhaltLöschenToolStripMenuItem.Click
        ' The modal question is bracketed by scan_aus(0) and scan_aus(1), the same pairing used
        ' around several dialogs in this file.
        scan_aus(0)
        Dim dr As DialogResult = MsgBox("Sie wollen den gesamten Layout-Inhalt löschen." & vbCrLf & _
                                        "Soll das Layout vorher gespeichert werden?", MsgBoxStyle.YesNoCancel, _
                                        "Layout löschen?")
        scan_aus(1)
        ' Yes saves first through the normal save handler, Cancel leaves everything untouched, and
        ' No falls through to clearing without saving.
        If dr = Windows.Forms.DialogResult.Yes Then
            LayoutSpeichernToolStripMenuItem.PerformClick()
        ElseIf dr = Windows.Forms.DialogResult.Cancel Then
        Exit Sub
        End If
        Dim nullstring As New layout
        ' Walks all 5001 slots (0 to 5000), disposing each held image before the slot is
        ' overwritten with the empty value, so no bitmap handle is left behind.
        For g = 0 To 5000
            If layout_feld(g).bild IsNot Nothing Then layout_feld(g).bild.Dispose()
            layout_feld(g) = nullstring
        Next g
        DenGanzenLayoutInhaltLöschenToolStripMenuItem.Enabled = 0
        LayoutSpeichernToolStripMenuItem.Enabled = 0
        LayoutPerEMailVerschickenToolStripMenuItem.Enabled = 0
        AlleImLayoutEnthalteneBilderInFensternAnzeigenToolStripMenuItem.Enabled = 0
        LayoutSpeichernUndInEineMappeEinfügenToolStripMenuItem.Enabled = 0
        male_vorschau()
        vorschau.Refresh()
        ' An empty layout counts as saved, so no unsaved-changes prompt follows.
        layout_gespeichert = True
        ' For a layout that was new, the remembered file name is dropped as well.
        If neulay = True Then
            letzter_layoutfile = ""
            neulay = 0
        End If
        LayoutKomplettAlsBild.Enabled = 0
    End Sub

    ''' <summary>
    ''' Opens every picture element of the layout in its own image window. Only elements whose
    ''' herkunft is empty or "5001" are opened, and herkunft is then set to the new window number,
    ''' so a repeated click skips pictures already opened.
    ''' </summary>
    Private Sub AlleImLayoutEnthalteneBilderInFensternAnzeigenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AlleImLayoutEnthalteneBilderInFensternAnzeigenToolStripMenuItem.Click
        Dim b As Bitmap
        Dim g As Short
        For g = 0 To 5000
            If layout_feld(g).art = "bild" Then
                If layout_feld(g).herkunft = "" Or layout_feld(g).herkunft = "5001" Then
                    ' Works on a copy, so saving and disposing here leave the layout's own bitmap
                    ' intact.
                    b = New Bitmap(layout_feld(g).bild)
                    ' The temp file exists only around the neues_fenster call and is deleted right
                    ' after it.
                    b.Save(tempfile)
                    b.Dispose()
                    neues_fenster("")
                    If prini.an_fenster_anpassen = True Then
                        Hauptfenster.AnFensterAnpassenToolStripMenuItem.PerformClick()
                    End If
                    layout_feld(g).herkunft = aktuelles_fenster.ToString
                    System.IO.File.Delete(tempfile)
                    ' Hands the element's print scale and resolutions to the new window's info
                    ' record before rette_fenster stores that window.
                    With info(aktuelles_fenster)
                        .fe_druckmass = layout_feld(g).druckmasstab
                        .fe_xaufl = layout_feld(g).horizontale_auflösung
                        .fe_yaufl = layout_feld(g).vertikale_auflösung
                    End With
                    rette_fenster(aktuelles_fenster, 0)
                End If
            End If
        Next g
        ' The status bar ends up describing aktuelles_fenster, which is the last window opened in
        ' the loop. The Try block reports any failure, for instance when no window exists, in a
        ' message box instead of throwing.
        With Hauptfenster
            Try
                .bilddaten1.Text = bilder(info(aktuelles_fenster).fe_bild).Width.ToString & " x " & bilder(info(aktuelles_fenster).fe_bild).Height.ToString & " Pixel "
                .bilddaten2.Text = info(aktuelles_fenster).fe_xaufl.ToString & " dpi"
                .fensternummer.Text = "Fensternummer: " & aktuelles_fenster.ToString
                .Ansichtsgröße.Text = "Ansicht: " & info(aktuelles_fenster).fe_ansicht.ToString & "%"
                .druckausgabe.Text = "Druck: " & Math.Round(info(aktuelles_fenster).fe_druckmass, 2).ToString & "%"
            Catch ex As Exception
                MsgBox("Layoutfenster " & ex.ToString)
            End Try
        End With
    End Sub

    Private Sub hintergrundfarbe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles hintergrundfarbe.Click
        ' The dialog starts at the current colour. If the user cancels, ColorDialog1.Color keeps
        ' that value, so druckfarbe stays the same, but the layout is still marked changed and a
        ' new state is recorded.
        ColorDialog1.Color = druckfarbe
        aktuelles_Fenster_nach_Dialog = aktuelles_fenster
        scan_aus(0)
        ColorDialog1.ShowDialog()
        scan_aus(1)
        druckfarbe = ColorDialog1.Color
        male_vorschau()
        vorschau.Refresh()
        layout_gespeichert = False
        ' KorrigiertesLayout is enabled only when the layout already has a file name.
        KorrigiertesLayout.Enabled = letzter_layoutfile > ""
        rette_layout(layoutstand + 1)
    End Sub

    Private Sub BildTransparentAnzeigenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BildTransparentAnzeigenToolStripMenuItem.Click
        ' Loads the pipette cursor from a resource embedded under this form's type. The state is
        ' then set so that the element at platz becomes the picture to pick a colour from while
        ' farbe_suchen is True.
        vorschau.Cursor = New Cursor(Me.GetType(), "pipette.cur")
        pipettenbild = platz
        farbe_suchen = True
    End Sub

    ''' <summary>
    ''' Replaces the caller's image, passed ByRef, with a copy in which every pixel of farbe is
    ''' transparent. A Nothing image is left as it is. The previous image object is not disposed
    ''' here, so the caller keeps that responsibility.
    ''' </summary>
    Private Sub mach_transparent(ByRef bild As Image, ByVal farbe As Color)
        If Not bild Is Nothing Then
            Dim bt As New Bitmap(bild)
            bt.MakeTransparent(farbe)
            bild = bt.Clone
            bt.Dispose()
        End If
    End Sub


    ''' <summary>
    ''' Removes transparency by redrawing the full-size .bild, scaled down, into a bitmap of the
    ''' thumbnail's size. Whatever had been changed in kleines_bild is replaced by this fresh copy
    ''' of the original.
    ''' </summary>
    Private Sub BildTransparenzAufhebenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BildTransparenzAufhebenToolStripMenuItem.Click
        farbe_suchen = False
        With layout_feld(platz)
            Dim zbild As New Bitmap(.kleines_bild.Width, .kleines_bild.Height)
            Using pic As Graphics = Graphics.FromImage(zbild)
                pic.DrawImage(.bild, 0, 0, zbild.Width, zbild.Height)
                .kleines_bild = zbild.Clone
            End Using
            zbild.Dispose()
            .transparenz = False
        End With
        male_vorschau()
        vorschau.Refresh()
    End Sub

    ''' <summary>
    ''' Giving the form focus can make the panel scroll on its own. The scroll positions are
    ''' therefore saved before Me.Focus and written back afterwards, so the visible part of the
    ''' layout does not jump.
    ''' </summary>
    Private Sub ToolStrip1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStrip1.MouseEnter
        Dim hstat, vstat As Integer
        hstat = Panel1.HorizontalScroll.Value
        vstat = Panel1.VerticalScroll.Value
        Me.Focus()
        Panel1.HorizontalScroll.Value = hstat
        Panel1.VerticalScroll.Value = vstat
        Panel1.HorizontalScroll.Value = hstat
        Panel1.VerticalScroll.Value = vstat
    End Sub

    ''' <summary>
    ''' Marks the current layout element as the one being edited. If the editor window is already
    ''' open, it is loaded with that element's text, font and colour at once; otherwise it is shown.
    ''' </summary>
    Private Sub TextImEditorBearbeitenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextImEditorBearbeitenToolStripMenuItem.Click
        element_im_editor = aktuelles_layoutelement
        editorbearbeitung = True
        If Layout_Texteditor.Visible Then
            With layout_feld(element_im_editor)
                Layout_Texteditor.TextBox1.Text = .textinhalt
                Dim fn As Font
                Try
                    ' The font is built in pixel units. If the family does not support the stored
                    ' style, the constructor throws, and the code falls back to the same family
                    ' and size without a style.
                    fn = New Font(.font_name, .font_size, .font_style, GraphicsUnit.Pixel)
                Catch ex As Exception
                    MsgBox(ex.ToString)
                    fn = New Font(.font_name, .font_size, System.Drawing.GraphicsUnit.Pixel)
                End Try
                ' The text box gets a clone, so disposing fn afterwards does not affect the
                ' editor.
                Layout_Texteditor.TextBox1.Font = fn.Clone
                fn.Dispose()
                Dim farbif As New Pen(.farbe)
                Layout_Texteditor.TextBox1.ForeColor = farbif.Color
                farbif.Dispose()
                Layout_Texteditor.TextBox1.Refresh()
            End With
        Else
            Layout_Texteditor.Show()
        End If
        ' The toolbar stays disabled while the editor is in use.
        ToolStrip1.Enabled = False
    End Sub

    ''' <summary>
    ''' Opens the editor for new text rather than for an existing element, which is why
    ''' editorbearbeitung is False here.
    ''' </summary>
    Private Sub EditorAufrufenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        editorbearbeitung = False
        menü_aus = False
        Layout_Texteditor.Show()
        ToolStrip1.Enabled = False
    End Sub

    ''' <summary>
    ''' When text_bearbeiten is set, fills the text controls from ti_temp. The font is chosen by
    ''' matching item names in ComboBox1. If no item matches, fn keeps its start value 0 and the
    ''' first font is selected.
    ''' </summary>
    Private Sub textwerkzeug_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim fn As Integer
        If text_bearbeiten = True Then
            winkelgruppe.Text = ti_temp.winkel.ToString
            grössegruppe.Text = ti_temp.fontgrösse.ToString
            For g = 0 To ComboBox1.Items.Count - 1
                If ComboBox1.Items(g).Name = ti_temp.fontname Then fn = g
            Next g
            ComboBox1.SelectedIndex = fn
            ' Each style checkbox tests its own bit of the combined FontStyle value. For example,
            ' Bold Or Italic ticks fettgruppe and italicgruppe but not underlinegruppe.
            fettgruppe.Checked = (ti_temp.fontdarstellung And Drawing.FontStyle.Bold) = Drawing.FontStyle.Bold
            italicgruppe.Checked = (ti_temp.fontdarstellung And Drawing.FontStyle.Italic) = Drawing.FontStyle.Italic
            underlinegruppe.Checked = (ti_temp.fontdarstellung And Drawing.FontStyle.Underline) = Drawing.FontStyle.Underline
        End If
        menü_aus = True
    End Sub

    ''' <summary>
    ''' The shape menu items all go through grafikbuttons, passing the item that was clicked.
    ''' </summary>
    Private Sub KreisToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KreisToolStripMenuItem.Click
        grafikbuttons(KreisToolStripMenuItem)
    End Sub

    Private Sub GefüllterKreisToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GefüllterKreisToolStripMenuItem.Click
        grafikbuttons(GefüllterKreisToolStripMenuItem)
    End Sub

    Private Sub KreisMitMusterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KreisMitMusterToolStripMenuItem.Click
        grafikbuttons(KreisMitMusterToolStripMenuItem)
        ' The patterned circle additionally asks for a pattern, modally, after the tool is
        ' selected.
        Musterwahl.ShowDialog()
    End Sub


    Private Sub gitter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gitter.Click
        ' Unticking the grid repaints the preview without it and hides the Anpassen control.
        ' Ticking it opens the grid settings, and Anpassen then follows the checkbox state as it
        ' stands after that dialog closes.
        If gitter.Checked = False Then
            vorschau.Refresh()
            vorschau.Refresh()
            Anpassen.Visible = False
        Else
            gitterform.ShowDialog()
            Anpassen.Visible = gitter.Checked
        End If
    End Sub

    Private Sub BildInProzentZoomenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BildInProzentZoomenToolStripMenuItem.Click
        zoomer_layout.ShowDialog()
    End Sub

    ''' <summary>
    ''' Exports the layout in a chosen format and passes it to the external email.exe helper. Each
    ''' ticked format sets email_filter and the extension; if several are ticked, the last test
    ''' wins, and if none is ticked the extension stays empty.
    ''' </summary>
    Private Sub LayoutPerEMailVerschickenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LayoutPerEMailVerschickenToolStripMenuItem.Click
        Dim an As String
        Dim erw As String
        scan_aus(0)
        Dim x As Windows.Forms.DialogResult = layoutformate.ShowDialog
        scan_aus(1)
        erw = ""
        If x = Windows.Forms.DialogResult.OK Then
            If layoutformate.cydanorgepackt.Checked = True Then email_filter = 2 : erw = ".ppv"
            If layoutformate.jepeg.Checked = True Then email_filter = 4 : erw = ".jpg"
            If layoutformate.tiff.Checked = True Then email_filter = 6 : erw = ".tif"
            If layoutformate.gif.Checked = True Then email_filter = 5 : erw = ".gif"
            an = InputBox("Bitte geben Sie für das Layout einen Namen (ohne Extension) ein.", "Layout", "", -1, -1)
            If an > "" Then
                ' Cuts the name at its first dot unless the dot is the first character, so
                ' "plan.v2" becomes "plan".
                If an.IndexOf(".") > 0 Then an = an.Substring(0, an.IndexOf("."))
                mailpfad = tempfolder & "\" & an & erw
                Dim temps As String
                ' For the packed layout format, a JPEG preview of vorschau is written next to it
                ' and used as the second file handed to the helper. For every other format, both
                ' paths are the same file.
                If erw = ".ppv" Then
                    temps = tempfolder & "\" & an & ".jpg"
                    Dim jb As Bitmap = vorschau.Image.Clone
                    jb.Save(temps, System.Drawing.Imaging.ImageFormat.Jpeg)
                    jb.Dispose()
                Else
                    temps = mailpfad
                End If
                ' email is 1 only while the save handler runs. layout_gespeichert is restored
                ' afterwards, so a mail export does not change whether the layout counts as saved.
                email = 1
                Dim as_gespeichert As Boolean = layout_gespeichert
                LayoutSpeichernToolStripMenuItem.PerformClick()
                layout_gespeichert = as_gespeichert
                email = 0
                Dim s5 As New System.IO.FileStream(temps, IO.FileMode.Open)
                Dim rs As MsgBoxResult = MsgBoxResult.Yes
                ' Files over 10,000,000 bytes ask for confirmation. For example, a 12,000,000-byte
                ' file prompts, and answering No sends nothing.
                If s5.Length > 10 * 1000 * 1000 Then
                    rs = MsgBox("Die Größe des Bildes im Emailanhang beträgt: " & s5.Length.ToString & _
                                " Bytes" & vbCrLf & _
                    "Es besteht die Möglichkeit, dass das Bild nicht per E-Mail" & _
                    " übermittelt werden kann. Wollen Sie es trotzdem versuchen?", _
                    MsgBoxStyle.YesNo, "Größenkonflikt")
                End If
                s5.Dispose()
                If rs = MsgBoxResult.Yes Then
                    ' Both paths are passed in double quotes so that names with spaces stay single
                    ' arguments. Disposing the Process object does not end the started program.
                    Using myprozzesie As New Diagnostics.Process
                        myprozzesie.StartInfo.FileName = Application.StartupPath & "\" & "email.exe"
                        myprozzesie.StartInfo.Arguments = Chr(34) & mailpfad & Chr(34) & " " & Chr(34) & temps & Chr(34)
                        myprozzesie.Start()
                    End Using
                End If
                s5.Dispose()
            Else
                MsgBox("Bitte einen Namen für das Layout eingeben!")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Saves the picture of the current layout element as an image file. The filter index follows
    ''' the order of the filter string: 1 pcz, 2 ppz, 3 bmp, 4 jpg, 5 png, 6 tif, 7 gif.
    ''' </summary>
    Private Sub layoutbildspeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles layoutbildspeichern.Click
        aktuelles_Fenster_nach_Dialog = aktuelles_fenster
        scan_aus(0)
        With SaveFileDialog1
            .Filter = "Cydanor Format|*.pcz|gepacktes Cydanor Format|*.ppz|Windows Bitmap|*.bmp" & _
            "|JPEG|*.jpg|PNG|*.png|Tiff|*.tif|Gif|*.gif"
            .Title = "Bild speichern"
            .OverwritePrompt = True
        End With
        Dim drs As DialogResult = SaveFileDialog1.ShowDialog
        Dim name As String = SaveFileDialog1.FileName
        Dim index As Integer = SaveFileDialog1.FilterIndex
        scan_aus(1)
        ' Nothing happens unless the dialog returned OK and the path is longer than three
        ' characters. Indexes 2 and 4 go through the JPEG quality dialog inside speichere, which
        ' is why layoutfenster_gewählt is set for them.
        If name.Length > 3 And drs = Windows.Forms.DialogResult.OK Then
            If index = 2 Or index = 4 Then layoutfenster_gewählt = True
            speichere(name, index, layout_feld(platz).bild, 0)
        End If
    End Sub

    ''' <summary>
    ''' Writes an image to namen in the format picked by the filter index filt. A read-only target
    ''' is refused before anything is written.
    ''' </summary>
    Private Sub speichere(ByVal namen As String, filt As Integer, Optional ByVal abbild As Image = Nothing, Optional ByVal ausschnitt As Boolean = False)

        If System.IO.File.Exists(namen) Then
            Dim fa As System.IO.FileAttributes = System.IO.File.GetAttributes(namen)
            If (fa And IO.FileAttributes.ReadOnly) = IO.FileAttributes.ReadOnly Then
                MsgBox("Sie versuchen eine schreibgeschützte Datei zu überschreiben. Der Schreibschutz hat sicher seinen Grund, daher wählen Sie bitte einen anderen Speicherort, indem Sie Speichern unter benutzen!")
                Exit Sub
            End If
        End If

        Dim bild_nach_freeimage As Bitmap, loeschen As Boolean
        ' Without abbild, the picture of the current image window is saved, and loeschen marks
        ' that the window's saved and changed flags may be updated. The source is copied in both
        ' cases.
        If abbild Is Nothing Then
            bild_nach_freeimage = New Bitmap(bilder(info(aktuelles_fenster).fe_bild))
            loeschen = True
        Else
            bild_nach_freeimage = New Bitmap(abbild)
            loeschen = False
        End If
        Dim fnheute As String
        Dim retu As Integer

        ' Takes the part of the path after the last backslash, so "C:\a\b.pcz" gives "b.pcz".
        fnheute = namen.Substring(namen.LastIndexOf("\") + 1, namen.Length - namen.LastIndexOf("\") - 1)
        aktfilename = namen

        Select Case filt

            ' Packed format: the header is filled from the layout element. The print scale is
            ' stored negated, and fields not set keep pczheader's defaults.
            Case 2

                With layout_feld(platz)
                    Dim pcz_head As New pczheader
                    pcz_head.ansicht = 100
                    pcz_head.auflösungx = .horizontale_auflösung
                    pcz_head.auflösungy = .vertikale_auflösung
                    pcz_head.breite = .breite
                    pcz_head.höhe = .höhe
                    pcz_head.druckmasstab = -.druckmasstab
                    pcz_head.schirm = momentane_auflösungx
                    pcz_head.transparente_farbe = 0
                    pcz_head.transparent = 0
                    pcz_head.halbtransparenz = 0
                    temporaires_bild = bild_nach_freeimage
                    scan_aus(0)
                    aktuelles_Fenster_nach_Dialog = aktuelles_fenster
                    Dim drs As Windows.Forms.DialogResult = jpeg_quality.ShowDialog
                    scan_aus(1)
                    If drs = Windows.Forms.DialogResult.Cancel Then bild_nach_freeimage.Dispose() : Exit Sub
                    ' After the quality dialog returns, the file at aktfilename (set above to
                    ' namen) is opened with FileMode.Open, so that dialog must already have
                    ' written it. Its bytes are read back and written again with the header in
                    ' front.
                    Dim jpegs As New System.IO.FileStream(aktfilename, System.IO.FileMode.Open)
                    Dim jpegbuf As Byte()
                    ReDim jpegbuf(jpegs.Length - 1)
                    jpegs.Read(jpegbuf, 0, jpegs.Length)
                    jpegs.Close()
                    jpegs = New System.IO.FileStream(aktfilename, System.IO.FileMode.Create)
                    Using pwr As IO.BinaryWriter = New IO.BinaryWriter(jpegs)
                        ' The sixteen header fields are written in this fixed order, ahead of the
                        ' image bytes. Any reader of the format has to use the same order and
                        ' types.
                        pwr.Write(pcz_head.druckmasstab)
                        pwr.Write(pcz_head.ansicht)
                        pwr.Write(pcz_head.auflösungx)
                        pwr.Write(pcz_head.auflösungy)
                        pwr.Write(pcz_head.realmass)
                        pwr.Write(pcz_head.nully)
                        pwr.Write(pcz_head.breite)
                        pwr.Write(pcz_head.höhe)
                        pwr.Write(pcz_head.startx)
                        pwr.Write(pcz_head.starty)
                        pwr.Write(pcz_head.zuordnung)
                        pwr.Write(pcz_head.schirm)
                        pwr.Write(pcz_head.hintergrund)
                        pwr.Write(pcz_head.transparente_farbe)
                        pwr.Write(pcz_head.transparent)
                        pwr.Write(pcz_head.halbtransparenz)
                        pwr.Write(jpegbuf)
                    End Using
                    jpegs.Close()
                    jpegs.Dispose()
                    info(aktuelles_fenster).fe_gespeichert = True
                    info(aktuelles_fenster).fe_geändert = False
                End With

            ' Unpacked format: the image goes through a temp BMP so that FreeImage can stamp the
            ' element's resolution into it. The BMP bytes are then written after the same header
            ' as in the packed case.
            Case 1
                With layout_feld(platz)
                    Dim pcz_head As New pczheader
                    pcz_head.ansicht = 100
                    pcz_head.auflösungx = .horizontale_auflösung
                    pcz_head.auflösungy = .vertikale_auflösung
                    pcz_head.breite = .breite
                    pcz_head.höhe = .höhe
                    pcz_head.druckmasstab = -.druckmasstab
                    pcz_head.schirm = momentane_auflösungx
                    pcz_head.transparente_farbe = 0
                    pcz_head.transparent = 0
                    pcz_head.halbtransparenz = 0
                    bild_nach_freeimage.Save(tempfile, Drawing.Imaging.ImageFormat.Bmp)
                    bild_nach_freeimage.Dispose()
                    Dim bitm As FreeImage.FIBITMAP = FreeImage.FreeImage_Load(FreeImage.FIF.FIF_BMP, tempfile, 0)
                    ' Dots per metre is dpi / 0.0254, e.g. 300 dpi gives about 11811. The
                    ' resolution comes from the layout element, as in the header.
                    FreeImage.FreeImage_SetDotsPerMeterX(bitm, .horizontale_auflösung / 0.0254)
                    FreeImage.FreeImage_SetDotsPerMeterY(bitm, .vertikale_auflösung / 0.0254)
                    FreeImage.FreeImage_Save(FreeImage.FIF.FIF_BMP, bitm, tempfile, 0)
                    FreeImage.FreeImage_Unload(bitm)
                    Dim s5 As New System.IO.FileStream(tempfile, IO.FileMode.Open)
                    Dim pczbuf As Byte()
                    ReDim pczbuf(s5.Length - 1)
                    s5.Read(pczbuf, 0, s5.Length)
                    s5.Close()
                    System.IO.File.Delete(tempfile)
                    s5 = New System.IO.FileStream(namen, IO.FileMode.Create)
                    Using pwr As IO.BinaryWriter = New IO.BinaryWriter(s5)
                        pwr.Write(pcz_head.druckmasstab)
                        pwr.Write(pcz_head.ansicht)
                        pwr.Write(pcz_head.auflösungx)
                        pwr.Write(pcz_head.auflösungy)
                        pwr.Write(pcz_head.realmass)
                        pwr.Write(pcz_head.nully)
                        pwr.Write(pcz_head.breite)
                        pwr.Write(pcz_head.höhe)
                        pwr.Write(pcz_head.startx)
                        pwr.Write(pcz_head.starty)
                        pwr.Write(pcz_head.zuordnung)
                        pwr.Write(pcz_head.schirm)
                        pwr.Write(pcz_head.hintergrund)
                        pwr.Write(pcz_head.transparente_farbe)
                        pwr.Write(pcz_head.transparent)
                        pwr.Write(pcz_head.halbtransparenz)
                        pwr.Write(pczbuf)
                    End Using
                    s5.Close()
                    s5.Dispose()
                    ' Window flags are touched only when the window's own picture was saved, not
                    ' an image passed in by the caller.
                    If loeschen Then info(aktuelles_fenster).fe_gespeichert = True
                    If loeschen Then info(aktuelles_fenster).fe_geändert = False

                End With

            ' Plain BMP: unlike the unpacked format, the resolution comes from the current
            ' window's info record, and FreeImage writes straight to namen.
            Case 3 'BMP
                bild_nach_freeimage.Save(tempfile, Drawing.Imaging.ImageFormat.Bmp)
                bild_nach_freeimage.Dispose()
                bild_nach_freeimage = Nothing
                Dim bitm As FreeImage.FIBITMAP = FreeImage.FreeImage_Load(FreeImage.FIF.FIF_BMP, tempfile, 0)
                FreeImage.FreeImage_SetDotsPerMeterX(bitm, info(aktuelles_fenster).fe_xaufl / 0.0254)
                FreeImage.FreeImage_SetDotsPerMeterY(bitm, info(aktuelles_fenster).fe_yaufl / 0.0254)
                retu = FreeImage.FreeImage_Save(FreeImage.FIF.FIF_BMP, bitm, namen, 0)
                FreeImage.FreeImage_Unload(bitm)
                System.IO.File.Delete(tempfile)

            ' JPEG: the bitmap is handed to the quality dialog through temporaires_bild. Nothing
            ' in this branch writes the file itself.
            Case 4 'JPG
                temporaires_bild = bild_nach_freeimage
                aktuelles_Fenster_nach_Dialog = aktuelles_fenster
                scan_aus(0)
                Dim ds As Windows.Forms.DialogResult = jpeg_quality.ShowDialog
                scan_aus(1)
                If ds = Windows.Forms.DialogResult.Cancel Then temporaires_bild.Dispose() : bild_nach_freeimage.Dispose() : Exit Sub

            ' TIFF takes the same route as BMP, with FreeImage converting the temp BMP to TIFF at
            ' namen.
            Case 6
                bild_nach_freeimage.Save(tempfile, Drawing.Imaging.ImageFormat.Bmp)
                bild_nach_freeimage.Dispose()
                bild_nach_freeimage = Nothing
                Dim bitm As FreeImage.FIBITMAP = FreeImage.FreeImage_Load(FreeImage.FIF.FIF_BMP, tempfile, 0)
                FreeImage.FreeImage_SetDotsPerMeterX(bitm, info(aktuelles_fenster).fe_xaufl / 0.0254)
                FreeImage.FreeImage_SetDotsPerMeterY(bitm, info(aktuelles_fenster).fe_yaufl / 0.0254)
                retu = FreeImage.FreeImage_Save(FreeImage.FIF.FIF_TIFF, bitm, namen, 0)
                FreeImage.FreeImage_Unload(bitm)
                System.IO.File.Delete(tempfile)

            ' PNG and GIF are first saved as GIF to tempgif. A GIF or PNG source is redrawn onto a
            ' fresh bitmap before saving, while other sources are saved directly.
            Case 5, 7
                If bild_nach_freeimage.RawFormat.Equals(Imaging.ImageFormat.Gif) Or _
                    bild_nach_freeimage.RawFormat.Equals(Imaging.ImageFormat.Png) Then
                    Dim zbild As New Bitmap(bild_nach_freeimage.Width, bild_nach_freeimage.Height)
                    Using pic As Graphics = Graphics.FromImage(zbild)
                        pic.DrawImage(bild_nach_freeimage, New PointF(0, 0))
                    End Using
                    zbild.Save(tempgif, System.Drawing.Imaging.ImageFormat.Gif)
                    zbild.Dispose()
                Else
                    bild_nach_freeimage.Save(tempgif, System.Drawing.Imaging.ImageFormat.Gif)
                    bild_nach_freeimage.Dispose()
                    bild_nach_freeimage = Nothing
                End If
                ' momentane_art tells the transparency dialog which format the export is to take.
                If filt = 5 Then momentane_art = "PNG" Else momentane_art = "GIF"
                aktuelles_Fenster_nach_Dialog = aktuelles_fenster
                scan_aus(0)
                transparenz.ShowDialog()
                scan_aus(1)

        End Select
    End Sub

    ''' <summary>
    ''' Tests whether point (x, y), in window pixels, lies in the 5-pixel square just inside an
    ''' element's bottom-right corner. Elements with zero or negative width or height never match.
    ''' </summary>
    Private Function im_kästchen(ByVal liv As layout, ByVal x As Single, ByVal y As Single) As Boolean
        If liv.breite > 0 And liv.höhe > 0 Then
            ' The element's size is scaled by its print percentage and the window scale. For
            ' example, breite 200, druckmasstab 50 and fenstermasstab 0.5 give 200 * 50 / 100 *
            ' 0.5 = 50.
            Dim hbr As Integer = liv.breite * liv.druckmasstab / 100 * fenstermasstab
            Dim hhö As Integer = liv.höhe * liv.druckmasstab / 100 * fenstermasstab
            Dim xlinks As Integer = liv.x * fenstermasstab + hbr
            Dim yoben As Integer = liv.y * fenstermasstab + hhö
            ' The bounds are strict. With the corner at 100, x must satisfy 95 < x < 100, so
            ' exactly 95 or 100 misses.
            If x > xlinks - 5 And x < xlinks And y > yoben - 5 And y < yoben Then Return True _
            Else Return False
        Else
            Return False
        End If
    End Function

End Class
