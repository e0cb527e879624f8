' Handles a group of menu and control events of the layout form: snapping text elements to the
' grid, importing one picture file into a free layout slot, keeping two grid menu items opposite,
' reapplying text settings, turning a text element's brush into a texture fill through the
' Brushmaker dialog, and picking an edge color. All of them work on the shared layout_feld array,
' where an entry counts as occupied when its art is non-empty, and on the form-wide resolution,
' scale and undo counters. Editing handlers end by redrawing vorschau and calling rette_layout
' with layoutstand + 1. The import then also enables undo and redo from layoutstand and
' layoutrettung. Option Strict Off allows the implicit narrowing used throughout, such as Single
' to Integer and attribute flags to String.
Option Strict Off

Imports System.IO

Partial Public Class layout1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Moves each text element's top-left corner down to the nearest grid line at or before it, and
    ''' leaves other element kinds and empty slots alone. The grid spacing is given in millimetres
    ''' and turned into pixels with the current resolution: 5 mm at 96 dpi is 5 × 96 / 25.4 ≈ 18.9
    ''' px, so x = 50 becomes Int(2.65) × 18.9 ≈ 37.8.
    ''' </summary>
    Private Sub NurTextelementeAnDasGitterAnpassenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NurTextelementeAnDasGitterAnpassenToolStripMenuItem.Click
        Dim abstandx, abstandy As Single
        Dim counter1 As Integer
        Dim sicherx, sichery As Single
        abstandx = gitterbreite * momentane_auflösungx / 25.4
        abstandy = gitterhoehe * momentane_auflösungy / 25.4
        ' Walks slots 0 to 5000, so layout_feld must hold at least 5001 entries.
        For counter1 = 0 To 5000
            With layout_feld(counter1)
                ' ist dieses feld schon vergeben ?
                If .art > "" Then
                    Select Case .art
                        Case "text"
                            ' x einrasten lassen
                            sicherx = .x
                            sichery = .y
                            ' Int rounds toward negative infinity, so a positive position is never
                            ' pushed right or down, and a negative one moves to the next grid line
                            ' further out.
                            .x = Int(.x / abstandx) * abstandx
                            .y = Int(.y / abstandy) * abstandy
                            .r_x = .x
                            .r_y = .y
                            ' r_x1 and r_y1 move by the same distance as the corner, 12.2 px in
                            ' the example above, using the positions saved before snapping.
                            .r_x1 = .r_x1 - (sicherx - .r_x)
                            .r_y1 = .r_y1 - (sichery - .r_y)
                    End Select
                End If
            End With
        Next
        vorschau.Refresh()
        ' zweimal weil es manchmal nicht beim ersten Mal aktuallisiert wird !
        vorschau.Refresh()
        ' As in the other editing handlers here, the change is passed to rette_layout at
        ' layoutstand + 1 and the layout is flagged as unsaved.
        rette_layout(layoutstand + 1)
        layout_gespeichert = False
    End Sub

    ''' <summary>
    ''' Asks for one picture and puts it into a free slot from suche_arrayfeld, at position 0,0, as
    ''' art "bild". Common raster formats are probed with FreeImage for size and resolution and then
    ''' decoded with GDI+. PCZ and PPZ files carry their own binary header followed by embedded
    ''' image bytes, which are copied to tempfile and decoded from there. Both paths end the same
    ''' way: a full image, a scaled preview image, text layers drawn on both, a redraw, an undo save
    ''' and menu updates.
    ''' </summary>
    Private Sub EinzelnesBildAusDateiZumLayoutHinzufügenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EinzelnesBildAusDateiZumLayoutHinzufügenToolStripMenuItem.Click
        Dim dateiname, zusatz, gross As String
        ' PCZ and PPZ are in the filter but have their own branch below; a typed name with any
        ' other extension matches no Case, and nothing is imported.
        OpenFileDialog1.Filter = "Alle Bilder|*.JPG;*.JPEG;*.PNG;*.TIF;*.TIFF;*.BMP;*.GIF;*.PCZ;*.PPZ;*.ICO"
        If OpenFileDialog1.ShowDialog = DialogResult.OK Then
            dateiname = OpenFileDialog1.FileName
            zusatz = Path.GetExtension(dateiname)
            ' Upper-casing makes the extension test case-insensitive, so .jpg and .JPG both match.
            gross = zusatz.ToUpper
            Select Case gross
                Case ".JPG", ".JPEG", ".PNG", ".ICO", ".BMP", ".GIF", ".TIF", ".TIFF"
                    Try
                        Me.Cursor = Cursors.WaitCursor
                        Dim fileFormat As FreeImage.FIF = _
                        FreeImage.FreeImage_GetFIFFromFilename(dateiname)
                        Dim ret As FreeImage.FIBITMAP = _
                        FreeImage.FreeImage_Load(fileFormat, dateiname, 0)
                        ' A negative result means no free slot; the Else branch then frees the
                        ' FreeImage bitmap and reports it.
                        Dim counter As Integer = suche_arrayfeld()
                        If counter >= 0 Then
                            With layout_feld(counter)
                                ' Auflösung holen
                                .horizontale_auflösung = FreeImage.FreeImage_GetDotsPerMeterX(ret) * 0.0254
                                .vertikale_auflösung = FreeImage.FreeImage_GetDotsPerMeterY(ret) * 0.0254
                                ' A file without a stored resolution counts as screen resolution.
                                If .horizontale_auflösung = 0 Then .horizontale_auflösung = momentane_auflösungx
                                If .vertikale_auflösung = 0 Then .vertikale_auflösung = momentane_auflösungy
                                ' Breite & höhe holen
                                .breite = FreeImage.FreeImage_GetWidth(ret)
                                .höhe = FreeImage.FreeImage_GetHeight(ret)
                                ' FreeImage supplies only these four values. Its bitmap is freed
                                ' here, before the size check, and the pixels are loaded again
                                ' with GDI+ below.
                                FreeImage.FreeImage_Unload(ret)
                                .herkunft = 500000000
                                ' pcz-header erzeugen
                                Dim pcz_header1 As pczheader = New pczheader
                                pcz_header1.ansicht = 100
                                pcz_header1.auflösungx = .horizontale_auflösung
                                pcz_header1.auflösungy = .vertikale_auflösung
                                pcz_header1.breite = .breite
                                pcz_header1.höhe = .höhe
                                ' Limit of 49,000,000 pixels, e.g. 7000 × 7000. The Catch
                                ' below shows this message and resets the cursor.
                                If pcz_header1.breite * pcz_header1.höhe > 49000000 Then
                                    Throw New Exception("Kein ausreichender Arbeitsspeicher für diese Grafik!")
                                End If
                                ' neu:
                                pcz_header1.druckmasstab = (momentane_auflösungx / .horizontale_auflösung) * 100
                                pcz_header1.halbtransparenz = 0
                                pcz_header1.hintergrund = Color.White.ToArgb
                                pcz_header1.nully = 0
                                pcz_header1.realmass = 100
                                pcz_header1.schirm = momentane_auflösungx
                                pcz_header1.startx = 0
                                pcz_header1.starty = 0
                                pcz_header1.transparent = 0
                                pcz_header1.transparente_farbe = 0
                                pcz_header1.zuordnung = 50000
                                ' bildelement erzeugen . . . 
                                .art = "bild"
                                ' bild einlesen
                                Dim bild, bild1 As Bitmap
                                ' Bitmap.FromFile keeps the file open while the bitmap lives.
                                ' Drawing it into a new Bitmap and disposing the original leaves a
                                ' copy with no tie to the file.
                                bild = Bitmap.FromFile(dateiname)
                                ' Bitmap selbst erzeugen und skalieren:
                                bild1 = New Bitmap(bild.Width, bild.Height)
                                Using g As Graphics = Graphics.FromImage(bild1)
                                    g.DrawImage(bild, 0, 0, bild1.Width, _
                                                bild1.Height)
                                End Using
                                .bild = bild1.Clone
                                bild.Dispose()
                                bild1.Dispose()
                                ' alle textlayerinfos auf dem großen bild 
                                ' schreiben :
                                For counter = 0 To 1000
                                    If ti_aktuell(counter).inhalt > "" Then
                                        schreibe_text_neu(ti_aktuell(counter), _
                                                          .bild, 1, 1)
                                    End If
                                Next
                                ' Umrechnung Transfomationen:
                                .druckmasstab = pcz_header1.druckmasstab
                                .realmasstab = pcz_header1.realmass
                                .x = 0
                                .y = 0
                                .herkunft = 500000000
                                .bildheader = pcz_header1
                                Dim farbe As System.Drawing.Color
                                farbe = System.Drawing.Color.FromArgb( _
                                        pcz_header1.hintergrund)
                                ' In this branch hintergrund is white, whose ToArgb is -1, and
                                ' transparente_farbe is 0, so this test fails and transparency is
                                ' left unchanged.
                                If pcz_header1.hintergrund = _
                                    pcz_header1.transparente_farbe Then
                                    .transparenz = True
                                    .transparente_farbe = farbe
                                End If
                                ' Bildbrush für Hintergrund erzeugen
                                Dim br As SolidBrush = New SolidBrush(farbe)
                                ' Zugriff auf public variable Hintergrund
                                .farbe = br
                                ' Neues und kleineres Bild erzeugen:
                                Dim bild2 As Bitmap = _
                                    New Bitmap(CInt(.breite * .druckmasstab _
                                    / 100 / auflösungskorrektur), CInt( _
                                    .höhe * .druckmasstab / 100 / _
                                    auflösungskorrektur))
                                ' bild2 is breite × druckmasstab / 100 / auflösungskorrektur
                                ' pixels per side, e.g. 3000 × 50 / 100 / 2 = 750. A side that
                                ' rounds to 0 makes the Bitmap constructor throw, and the Catch
                                ' then shows the error and ends the import.
                                Using g As Graphics = Graphics.FromImage(bild2)
                                    g.DrawImage(.bild, 0, 0, bild2.Width, _
                                                bild2.Height)
                                    ' The clone is taken before the text loop, so the text layers,
                                    ' scaled by druckmasstab / 100, are drawn onto kleines_bild,
                                    ' and bild2 is disposed unchanged.
                                    .kleines_bild = bild2.Clone
                                    ' alle textlayerinfos
                                    ' auf dem kleinen bild schreiben :
                                    For counter = 0 To 1000
                                        If ti_aktuell(counter).inhalt > "" Then
                                            schreibe_text_neu _
                                            (ti_aktuell(counter), .kleines_bild, _
                                             .druckmasstab / 100, 1)
                                        End If
                                    Next
                                End Using
                                bild2.Dispose()
                                male_vorschau()
                                vorschau.Refresh()
                                buttons_activate(bewegen.Name)
                                buttons_clear("bewegen")
                                ' menüs aktivieren:
                                layout_gespeichert = False
                                rette_layout(layoutstand + 1)
                                ' neu:
                                KorrigiertesLayout.Enabled = _
                                    letzter_layoutfile > ""
                                undo.Enabled = layoutstand > 0
                                redo.Enabled = layoutstand < layoutrettung
                                ' neu:
                                LayoutKomplettAlsBild.Enabled = True
                                AlleImLayoutEnthalteneBilderInFensternAnzeigenToolStripMenuItem.Enabled = _
                                    layout_feld(0).art > ""
                            End With
                        Else
                            ' The FreeImage bitmap is freed on this path too, because the branch
                            ' that frees it was not taken.
                            FreeImage.FreeImage_Unload(ret)
                            MsgBox("Sie können kein weiteres Objekt mehr in das" + vbCrLf + _
                                   "Layout einfügen.", , "Layoutplätze belegt")
                        End If
                    Catch ex As Exception
                        ' Every failure in this branch ends here and its message is shown. The cursor
                        ' must be reset here because Exit Sub skips the reset at the end.
                        MsgBox(ex.Message)
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End Try
                Case ".PCZ", ".PPZ"
                    ' With Option Strict Off the attributes are stored as their numeric text.
                    ' Setting the file to Normal before opening clears flags such as read-only or
                    ' hidden. The Finally block below restores the saved value.
                    Dim archivbit As String = File.GetAttributes(dateiname)
                    File.SetAttributes(dateiname, FileAttributes.Normal)
                    Me.Cursor = Cursors.WaitCursor
                    Dim pcz_header As pczheader = New pczheader
                    Try
                        Dim buffer() As Byte
                        ' einen Fileinputstream öffnen, um die Daten zu lesen
                        Using fs As New System.IO.FileStream(dateiname, System.IO.FileMode.Open, System.IO.FileAccess.Read)
                            Using reader As New BinaryReader(fs)
                                Dim ma As IO.BinaryReader
                                Dim bsize As Integer
                                ma = reader
                                With pcz_header
                                    ' The header fields are read in this fixed order and with
                                    ' these types, as little-endian Singles and Int32s; any change
                                    ' must match the code that writes these files. A negative
                                    ' stored scale is taken as its absolute value, and 0 means 100
                                    ' percent.
                                    .druckmasstab = Math.Abs(ma.ReadSingle)
                                    If .druckmasstab = 0 Then .druckmasstab = 100
                                    .ansicht = ma.ReadSingle
                                    .auflösungx = ma.ReadInt32
                                    .auflösungy = ma.ReadInt32
                                    .realmass = ma.ReadSingle
                                    .nully = ma.ReadSingle
                                    .breite = ma.ReadSingle
                                    .höhe = ma.ReadSingle
                                    ' The same 49,000,000 pixel limit as the other branch, checked
                                    ' before the rest of the header is read. The throw leaves
                                    ' through Catch, the Using blocks close the stream and Finally
                                    ' restores the attributes.
                                    If .breite * .höhe > 49000000 Then
                                        Throw New Exception("Kein ausreichender Arbeitsspeicher für diese Grafik!")
                                    End If
                                    .startx = ma.ReadSingle
                                    .starty = ma.ReadSingle
                                    .zuordnung = ma.ReadInt32
                                    .schirm = ma.ReadInt32
                                    .hintergrund = ma.ReadInt32
                                    ' A stored background of 0 is replaced by opaque white.
                                    If .hintergrund = 0 Then .hintergrund = System.Drawing.Color.White.ToArgb
                                    .transparente_farbe = ma.ReadInt32
                                    .transparent = ma.ReadSingle
                                    .halbtransparenz = ma.ReadSingle
                                    ' Everything after the header is taken as the embedded image,
                                    ' and bsize is derived from the file length and Len of the
                                    ' header structure. ReadBytes stops at the end of the stream,
                                    ' so it returns at most the bytes that are left.
                                    bsize = fs.Length - Len(pcz_header) + 4
                                    buffer = ma.ReadBytes(bsize)
                                    ' Datenstrom schließen:
                                    ma.Close()
                                    ma = Nothing
                                End With
                            End Using
                            fs.Close()
                        End Using
                        'In tempfile speichern:
                        Using fs1 As New System.IO.FileStream(tempfile, IO.FileMode.Create)
                            Using mb As New BinaryWriter(fs1)
                                mb.Write(buffer)
                            End Using
                            fs1.Close()
                        End Using

                        ' Bild anlegen:
                        Dim breite, höhe As Integer
                        Dim bildW As Single
                        bildW = pcz_header.druckmasstab
                        ' Width and height come from the header, not from the decoded bitmap, and
                        ' are narrowed to Integer with rounding, e.g. 1023.6 becomes 1024; they
                        ' size kleines_bild below.
                        breite = pcz_header.breite
                        höhe = pcz_header.höhe
                        Dim counter As Integer = suche_arrayfeld()
                        If counter >= 0 Then
                            With layout_feld(counter)
                                ' bildelement erzeugen . . . 
                                .art = "bild"
                                .druckmasstab = pcz_header.druckmasstab
                                .realmasstab = pcz_header.realmass
                                .x = 0
                                .y = 0
                                ' bild einlesen
                                Dim bild, bild1 As Bitmap
                                bild = Bitmap.FromFile(tempfile)
                                ' Bitmap selbst erzeugen und skalieren:
                                bild1 = New Bitmap(bild.Width, bild.Height)
                                Using g As Graphics = Graphics.FromImage(bild1)
                                    g.DrawImage(bild, 0, 0, bild1.Width, _
                                                bild1.Height)
                                End Using
                                .bild = bild1.Clone
                                bild.Dispose()
                                bild1.Dispose()
                                ' tempfile can be deleted here because the bitmap read from it was
                                ' disposed just before.
                                File.Delete(tempfile)
                                ' alle textlayerinfos auf dem großen bild 
                                ' schreiben :
                                For counter = 0 To 1000
                                    If ti_aktuell(counter).inhalt > "" Then
                                        schreibe_text_neu(ti_aktuell(counter), _
                                                          .bild, 1, 1)
                                    End If
                                Next
                                ' Umrechnung Transfomationen:
                                .breite = breite
                                .höhe = höhe
                                .herkunft = 500000000
                                .horizontale_auflösung = pcz_header.auflösungx
                                .vertikale_auflösung = pcz_header.auflösungy
                                .bildheader = pcz_header
                                Dim farbe As System.Drawing.Color
                                farbe = System.Drawing.Color.FromArgb( _
                                        pcz_header.hintergrund)
                                ' Both colors come from the header here. An image whose stored
                                ' transparent color equals its background, after the 0-to-white
                                ' replacement, is marked transparent with that color.
                                If pcz_header.hintergrund = _
                                    pcz_header.transparente_farbe Then
                                    .transparenz = True
                                    .transparente_farbe = farbe
                                End If
                                ' Bildbrush für Hintergrund erzeugen
                                Dim br As SolidBrush = New SolidBrush(farbe)
                                ' Zugriff auf public variable Hintergrund
                                .farbe = br
                                ' Neues und kleineres Bild erzeugen:
                                Dim bild2 As Bitmap = _
                                    New Bitmap(CInt(breite * .druckmasstab _
                                    / 100 / auflösungskorrektur), CInt( _
                                    höhe * .druckmasstab / 100 / _
                                    auflösungskorrektur))
                                Using g As Graphics = Graphics.FromImage(bild2)
                                    g.DrawImage(.bild, 0, 0, bild2.Width, _
                                                bild2.Height)
                                    .kleines_bild = bild2.Clone
                                    ' alle textlayerinfos
                                    ' auf dem kleinen bild schreiben :
                                    For counter = 0 To 1000
                                        If ti_aktuell(counter).inhalt > "" Then
                                            schreibe_text_neu _
                                            (ti_aktuell(counter), .kleines_bild, _
                                             .druckmasstab / 100, 1)
                                        End If
                                    Next
                                End Using
                                bild2.Dispose()
                                male_vorschau()
                                vorschau.Refresh()
                                buttons_activate(bewegen.Name)
                                buttons_clear("bewegen")
                                ' menüs aktivieren:
                                layout_gespeichert = False
                                rette_layout(layoutstand + 1)
                                KorrigiertesLayout.Enabled = _
                                        letzter_layoutfile > ""
                                undo.Enabled = layoutstand > 0
                                redo.Enabled = layoutstand < layoutrettung
                                ' neu:
                                LayoutKomplettAlsBild.Enabled = True
                                AlleImLayoutEnthalteneBilderInFensternAnzeigenToolStripMenuItem.Enabled = _
                                        layout_feld(0).art > ""
                            End With
                        Else
                            MsgBox("Sie können kein weiteres Objekt mehr in das" + vbCrLf + _
                                   "Layout einfügen.", , "Layoutplätze belegt")
                        End If
                    Catch ex As Exception
                        MsgBox(ex.Message)
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    Finally
                        ' This runs after success and after failure, including the Exit Sub in
                        ' Catch. CInt turns the saved numeric text back into the attribute flags.
                        File.SetAttributes(dateiname, CType(CInt(archivbit), FileAttributes))
                    End Try
            End Select
            ' Reached when either branch finishes without an exception; the Catch blocks reset the
            ' cursor themselves before leaving.
            Me.Cursor = Cursors.Default
        End If
    End Sub

    Private Sub NurTextelementeAnDasGitterAnpassenToolStripMenuItem_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NurTextelementeAnDasGitterAnpassenToolStripMenuItem.CheckedChanged
        ' The two grid items are kept opposite, so checking one unchecks the other. The other
        ' item's handler then sets this one to the value it already has, which ends the exchange.
        AlleElementeAnDasGitterAnpassenToolStripMenuItem.Checked = Not NurTextelementeAnDasGitterAnpassenToolStripMenuItem.Checked
    End Sub

    Private Sub AlleElementeAnDasGitterAnpassenToolStripMenuItem_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles AlleElementeAnDasGitterAnpassenToolStripMenuItem.CheckedChanged
        NurTextelementeAnDasGitterAnpassenToolStripMenuItem.Checked = Not AlleElementeAnDasGitterAnpassenToolStripMenuItem.Checked
    End Sub

    Private Sub Outlinedgruppe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Outlinedgruppe.Click
        ' The outline toggle and the edge-width field both reapply the text settings through
        ' richte_text_ein. The text editor is refreshed only while it is shown.
        richte_text_ein()
        If Layout_Texteditor.Visible Then text_editor_einrichten()
        menü_aus = False
    End Sub

    ''' <summary>
    ''' Runs on every edit of the field's text, so each typed character reapplies the settings.
    ''' </summary>
    Private Sub Randdickegruppe_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Randdickegruppe.TextChanged
        richte_text_ein()
        If Layout_Texteditor.Visible Then text_editor_einrichten()
        menü_aus = False
    End Sub

    ''' <summary>
    ''' Lets the Brushmaker dialog build a brush for the current text element and stores it there.
    ''' The dialog starts from the outline state and edge width shown on this form, and
    ''' Text_Aus_Layout_Gewählt is set before it opens. The brush is assigned only on OK and only
    ''' for an element of art "text". On OK the undo save and the reset of PubBrush to a solid brush
    ''' happen for any element.
    ''' </summary>
    Private Sub TextInZierschriftWandeln_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextInZierschriftWandeln.Click
        ' Pinsel konstruieren lassen!!!
        Brushmaker.Outlined.Checked = Outlinedgruppe.Checked
        Brushmaker.Textrand.Text = Randdickegruppe.Text
        Text_Aus_Layout_Gewählt = True
        Dim result As DialogResult = Brushmaker.ShowDialog()
        If result = DialogResult.OK Then
            Dim umschliessendes As rechteckf
            Dim breite1 As Single
            Dim höhe1 As Single
            With layout_feld(aktuelles_layoutelement)
                If .art = "text" Then
                    ' Braucht der Pinsel vorher eine Teadditions?
                    If PubBrush.art = "System.Drawing.TextureBrush" Then
                        ' größe des Brushs bestimmen:
                        umschliessendes = umhüllung(0, 0, .breite * fenstermasstab, .höhe * fenstermasstab, .drehwinkel)
                        breite1 = umschliessendes.right - umschliessendes.left
                        höhe1 = umschliessendes.bottom - umschliessendes.top
                        Dim momentane_breite, momentane_höhe, verhältnis, verhältnis2, masstab As Single
                        ' A picture is shrunk only when it is larger than the box in either
                        ' direction; smaller pictures stay as they are and are never enlarged.
                        If PubBrush.Foto.Width > breite1 Or PubBrush.Foto.Height > höhe1 Then
                            momentane_breite = breite1 / PubBrush.Foto.Width
                            momentane_höhe = höhe1 / PubBrush.Foto.Height
                            ' The smaller ratio keeps the aspect ratio and makes both sides fit.
                            ' For a 200 × 100 box and an 800 × 200 picture the ratios are 0.25 and
                            ' 0.5, so 0.25 is used, giving 200 × 50.
                            verhältnis = Math.Min(momentane_höhe, momentane_breite)
                            breite1 = PubBrush.Foto.Width * verhältnis
                            höhe1 = PubBrush.Foto.Height * verhältnis
                            ' Muster verkleinern:
                            Dim bild1 As Bitmap
                            bild1 = New Bitmap(CInt(breite1), CInt(höhe1), _
                                               Imaging.PixelFormat.Format32bppArgb)
                            Using g As Graphics = Graphics.FromImage(bild1)
                                Dim ausschnitt1, ausschnitt2 As Rectangle
                                ausschnitt1.X = 0
                                ausschnitt1.Y = 0
                                ausschnitt1.Width = PubBrush.Foto.Width
                                ausschnitt1.Height = PubBrush.Foto.Height
                                ausschnitt2.X = 0
                                ausschnitt2.Y = 0
                                ausschnitt2.Width = CInt(breite1)
                                ausschnitt2.Height = CInt(höhe1)
                                ' The whole source picture is copied into the smaller target
                                ' rectangle with bicubic filtering to limit aliasing in the shrunk
                                ' pattern.
                                g.InterpolationMode = System.Drawing. _
                                                      Drawing2D. _
                                                      InterpolationMode. _
                                                      HighQualityBicubic
                                g.DrawImage(PubBrush.Foto, ausschnitt2, _
                                            ausschnitt1, GraphicsUnit.Pixel)
                            End Using
                            ' The clone replaces PubBrush.Foto so the local bitmap can be
                            ' disposed.
                            PubBrush.Foto = bild1.Clone
                            bild1.Dispose()
                            FlushMemory()
                        End If
                    End If
                    .font_brushbezeichner = PubBrush
                    ' Rectangle takes x, y, width and height, so r_x1 and r_y1 go in as width and
                    ' height, each rounded to Integer.
                    .font_brushbezeichner.ausschnitt = _
                        New Rectangle(CInt(.r_x), _
                                      CInt(.r_y), _
                                      CInt(.r_x1), _
                                      CInt(.r_y1))
                    ' The form's outline toggle follows the outline state chosen in the dialog.
                    Outlinedgruppe.Checked = .font_brushbezeichner.outlined
                    vorschau.Refresh()
                    ' doppelt wg. anstossen der aktualisierung:
                    vorschau.Refresh()
                    vorschau.Refresh()
                End If
                rette_layout(layoutstand + 1)
                ' Resetting PubBrush.art and Pbgewählt after the brush was stored leaves the
                ' shared brush state at a plain solid brush for the next use of the dialog.
                PubBrush.art = "System.Drawing.Solidbrush"
                Pbgewählt = False
            End With
        End If
    End Sub

    Private Sub Randfarbe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Randfarbe.Click
        Dim result As DialogResult = ColorDialog1.ShowDialog
        ' Only a confirmed choice replaces temp_randfarbe; Cancel keeps the previous color.
        If result = DialogResult.OK Then
            temp_randfarbe = ColorDialog1.Color
        End If
    End Sub
End Class
