' Puts the image of the active child window of Hauptfenster into the layout, keeps the toolbar
' buttons in step with the layout, and draws every layout element onto a printed page. Inserting
' takes a free slot in layout_feld and stores a full-size copy of the window's image with text
' items drawn on it, plus a preview copy reduced by druckmasstab and auflösungskorrektur; it then
' redraws the preview and saves an undo step. Printing walks layout_feld in index order and
' converts each element's layout coordinates to printer pixels using the printer DPI, the current
' resolution and auflösungskorrektur, minus the hardware margin. When pdfdrucker is checked, it
' prints a bitmap of the saved preview instead. The button helpers keep bewegen, löschen and
' textauswahl mutually exclusive and uncheck every grafik menu entry.
Imports System.Drawing.Printing
Imports System.IO
Imports System.Drawing.Drawing2D

Partial Public Class layout1
    Inherits System.Windows.Forms.Form

#Region "Deklarationen"

#End Region
#Region "Subs und Funktionen"
    ''' <summary>
    ''' Does nothing unless a child window exists and fensterobjekt returns a form for
    ''' aktuelles_fenster; the form's Tag is the index into info for all image data.
    ''' </summary>
    Private Sub einfügen_Click(sender As Object, e As EventArgs) Handles einfügen.Click
        Dim stelle, breite, höhe, index As Integer, dm As Single 'einzufügendes teil
        With Hauptfenster
            If .MdiChildren.Count > 0 Then
                Dim geladenesform As Form = fensterobjekt(aktuelles_fenster)
                If Not geladenesform Is Nothing Then
                    ' Width and height come from the full-size image and are stored later as the
                    ' element's breite and höhe.
                    breite = bilder(info(geladenesform.Tag).fe_bild).Width
                    höhe = bilder(info(geladenesform.Tag).fe_bild).Height 'bild unten einfügen
                    dm = info(geladenesform.Tag).fe_druckmass
                    ' A negative slot means layout_feld is full, which leads to the message in the
                    ' Else branch.
                    stelle = suche_arrayfeld()
                    If stelle >= 0 Then
                        With layout_feld(stelle)
                            .art = "bild"
                            .druckmasstab = info(Val(geladenesform.Tag)).fe_druckmass
                            .realmasstab = info(Val(geladenesform.Tag)).fe_realmass
                            .x = 0
                            .y = 0
                            ' For transparent images the picture is drawn over a rectangle filled
                            ' with the background colour, so transparent pixels become that colour
                            ' in the stored copy.
                            If info(geladenesform.Tag).fe_pczinfo.transparent <> 0 Then
                                Dim bild As New Bitmap(breite, höhe)
                                Using zeichenfläche As Graphics = Graphics.FromImage(bild)
                                    zeichenfläche.FillRectangle(New SolidBrush(info(geladenesform.Tag).fe_hintergrundfarbe), 0, 0, breite, höhe)
                                    zeichenfläche.DrawImage(bilder(info(geladenesform.Tag).fe_bild), 0, 0, breite, höhe)
                                End Using
                                ' New Bitmap makes an independent copy, so the temporary bitmap
                                ' can be disposed on the next line.
                                .bild = New Bitmap(bild)
                                bild.Dispose()
                            Else
                                .bild = New Bitmap(bilder(info(Val(geladenesform.Tag)).fe_bild))
                            End If  'ggfs text auf bild bringen
                            ' Scans all 1001 entries of ti_aktuell and draws each non-empty text
                            ' onto the full-size image at scale 1.
                            For index = 0 To 1000
                                If ti_aktuell(index).inhalt > "" Then schreibe_text_neu(ti_aktuell(index), .bild, 1, 1)
                            Next
                            ' The whole image rectangle is handed to ergänze_layer.
                            ergänze_layer(Val(geladenesform.Tag), .bild, New Rectangle(0, 0, .bild.Width, .bild.Height))
                            .breite = breite
                            .höhe = höhe
                            .herkunft = geladenesform.Tag
                            .horizontale_auflösung = info(Val(geladenesform.Tag)).fe_xaufl
                            .vertikale_auflösung = info(Val(geladenesform.Tag)).fe_yaufl
                            .bildheader = info(Val(geladenesform.Tag)).fe_pczinfo
                            ' Flag and key colour are what the print routine later uses to cut the
                            ' background out again.
                            If info(geladenesform.Tag).fe_pczinfo.transparent <> 0 Then
                                .transparenz = True
                                .transparente_farbe = info(geladenesform.Tag).fe_hintergrundfarbe
                            End If
                            Dim pinsel As New SolidBrush(info(CInt(Val(geladenesform.Tag))).fe_hintergrundfarbe)
                            .farbe = pinsel
                            ' Preview size is the image size times druckmasstab/100 divided by
                            ' auflösungskorrektur, e.g. 2000 px at druckmasstab 50 and
                            ' auflösungskorrektur 2 gives 2000*0.5/2 = 500 px.
                            Dim kleines_bild As New Bitmap(CInt(breite * .druckmasstab / 100 / auflösungskorrektur), CInt(höhe * .druckmasstab / 100 / auflösungskorrektur))
                            Using zeichenfläche As Graphics = Graphics.FromImage(kleines_bild)
                                zeichenfläche.DrawImage(.bild, 0, 0, kleines_bild.Width, kleines_bild.Height)
                                ' Clone keeps a copy in the slot, because kleines_bild itself is
                                ' disposed after the Using block.
                                .kleines_bild = kleines_bild.Clone
                                ' Only the preview copy is made transparent; the full-size image
                                ' keeps the filled background, and the print routine keys it out
                                ' instead.
                                If info(geladenesform.Tag).fe_pczinfo.transparent <> 0 Then mach_transparent(.kleines_bild, info(CInt(Val(geladenesform.Tag))).fe_hintergrundfarbe)
                                For index = 0 To 1000
                                    ' Texts are drawn onto the preview again, this time scaled by
                                    ' druckmasstab/100 to match the reduced size.
                                    If ti_aktuell(index).inhalt > "" Then schreibe_text_neu(ti_aktuell(index), .kleines_bild, .druckmasstab / 100, 1)
                                Next
                            End Using
                            kleines_bild.Dispose()
                            ' Once the slot is complete, the preview is redrawn and move mode
                            ' becomes the checked tool.
                            male_vorschau()
                            vorschau.Refresh()
                            buttons_activate(bewegen.Name)
                            buttons_clear("bewegen")
                            layout_gespeichert = False
                            ' Saves the layout as the next undo step; undo and redo are then
                            ' enabled from layoutstand and layoutrettung as they stand after
                            ' saving.
                            rette_layout(layoutstand + 1) 'step beginnt mit 1
                            KorrigiertesLayout.Enabled = letzter_layoutfile > ""
                            undo.Enabled = layoutstand > 0
                            redo.Enabled = layoutstand < layoutrettung
                            LayoutKomplettAlsBild.Enabled = True
                            ' Enabled only when slot 0 holds an element.
                            AlleImLayoutEnthalteneBilderInFensternAnzeigenToolStripMenuItem.Enabled = layout_feld(0).art > ""
                        End With
                    Else
                        MsgBox("Sie können kein weiteres Objekt mehr in das" & vbCrLf &
                               "Layout einfügen.", MsgBoxStyle.OkOnly, "Layoutplätze belegt")
                    End If
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Keeps the window on top while oben is checked and sets the caption to describe the current
    ''' state.
    ''' </summary>
    Private Sub oben_Click(sender As Object, e As EventArgs) Handles oben.Click
        Me.TopMost = oben.Checked
        If oben.Checked Then
            oben.Text = "immer oben"
        Else
            oben.Text = "kann verdeckt werden"
        End If
    End Sub

    ''' <summary>
    ''' Selects move mode by checking only bewegen.
    ''' </summary>
    Private Sub bewegen_Click(sender As Object, e As EventArgs) Handles bewegen.Click
        buttons_clear(bewegen.Name)
    End Sub

    ''' <summary>
    ''' Enables or disables the tools together; when enabling, the tools that need an existing
    ''' element are switched off again if layout_feld is empty.
    ''' </summary>
    Private Sub buttons_unter_maus(aktivieren As Boolean)
        einfügen.Enabled = aktivieren
        drucken_auswahl.Enabled = aktivieren
        pdfdrucker.Enabled = aktivieren
        bewegen.Enabled = aktivieren
        löschen.Enabled = aktivieren
        grafik.Enabled = aktivieren
        grafikfarbe.Enabled = aktivieren
        If aktivieren Then
            ' Searches downward from 5000, the same upper index the print loop uses, and stops at
            ' the first occupied slot; z ends below 0 only if no slot has an art.
            Dim z As Integer = 5000
            Do
                If layout_feld(z).art > "" Then Exit Do
                z -= 1
            Loop Until z < 0
            If z < 0 Then
                drucken_auswahl.Enabled = False
                pdfdrucker.Enabled = False
                bewegen.Enabled = False
                löschen.Enabled = False
            End If
            ' Inserting needs a child window as the image source.
            If Hauptfenster.MdiChildren.Count = 0 Then einfügen.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Checks only the tool whose Name equals knopf; a name matching none unchecks all three. Every
    ''' grafik drop-down entry is unchecked as well.
    ''' </summary>
    Private Sub buttons_clear(ByVal knopf As String)
        bewegen.Checked = knopf = bewegen.Name
        löschen.Checked = knopf = löschen.Name
        textauswahl.Checked = knopf = textauswahl.Name
        Dim item As ToolStripMenuItem
        For Each item In grafik.DropDownItems
            item.Checked = False
        Next
    End Sub

    ''' <summary>
    ''' Does the same checking as buttons_clear and also enables the save, mail, clear and print
    ''' commands; the save-into-folder command is enabled only while katalogdruck_gestartet is
    ''' False.
    ''' </summary>
    Private Sub buttons_activate(ByVal knopf As String)
        bewegen.Enabled = True
        löschen.Enabled = True
        LayoutSpeichernToolStripMenuItem.Enabled = True
        LayoutPerEMailVerschickenToolStripMenuItem.Enabled = True
        DenGanzenLayoutInhaltLöschenToolStripMenuItem.Enabled = True
        If Not katalogdruck_gestartet Then LayoutSpeichernUndInEineMappeEinfügenToolStripMenuItem.Enabled = True
        bewegen.Checked = knopf = bewegen.Name
        löschen.Checked = knopf = löschen.Name
        textauswahl.Checked = knopf = textauswahl.Name
        drucken_auswahl.Enabled = True
        pdfdrucker.Enabled = True
        Dim item As ToolStripMenuItem
        For Each item In grafik.DropDownItems
            item.Checked = False
        Next
    End Sub

    ''' <summary>
    ''' Selects delete mode by checking only löschen.
    ''' </summary>
    Private Sub löschen_Click(sender As Object, e As EventArgs) Handles löschen.Click
        buttons_clear(löschen.Name)
    End Sub

#End Region
#Region "drucken"
    ''' <summary>
    ''' Starts printing with the current PrintDocument1 settings; the page is drawn in
    ''' PrintDocument1_PrintPage.
    ''' </summary>
    Private Sub MitGegebenenEistellungenDruckenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MitGegebenenEistellungenDruckenToolStripMenuItem.Click
        PrintDocument1.Print()
    End Sub

    ''' <summary>
    ''' Draws one page; e.HasMorePages is never set, so each print job has one page. path and matrix
    ''' are shared by all text elements and are reset before each use.
    ''' </summary>
    Friend Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim i As Integer
        Dim path As New GraphicsPath()
        Dim matrix As New Matrix()
        ' All later sizes and positions are in device pixels derived from DpiX and DpiY.
        e.Graphics.PageUnit = GraphicsUnit.Pixel
        e.Graphics.InterpolationMode = InterpolationMode.HighQualityBicubic
        Dim br As Brush_definer, fillbrush As Brush
        ' vkorrektur comes from DpiX and scales x values and widths; hkorrektur scales y values
        ' and heights. E.g. DpiX 600, momentane_auflösungx 300 and auflösungskorrektur 1 give 2,
        ' so layout x 100 prints at 200 px.
        Dim vkorrektur As Single = e.Graphics.DpiX / momentane_auflösungx * auflösungskorrektur
        Dim hkorrektur As Single = e.Graphics.DpiY / momentane_auflösungy * auflösungskorrektur
        Dim drucklinie As New PointF
        ' HardMarginX/Y are in hundredths of an inch, so 25 at 600 dpi gives 0.25*600 = 150 px;
        ' this offset is subtracted from every element position.
        drucker_hardware_rand.X = e.PageSettings.HardMarginX / 100 * e.Graphics.DpiX
        drucker_hardware_rand.Y = e.PageSettings.HardMarginY / 100 * e.Graphics.DpiY
        e.Graphics.Clear(druckfarbe)
        ' In this branch speicher_vorschau is expected to write the preview as BMP to tempfile; if
        ' the file is missing, the page only gets the background colour.
        If pdfdrucker.Checked Then
            momentane_art = "BMP"
            speicher_vorschau()
            ' A further factor of resolution/300, e.g. 600/300 = 2, is applied on top of
            ' vkorrektur and hkorrektur.
            Dim vkorrektur1 = momentane_auflösungx / 300  'auflösung ändert sich bei pdf in 600 dpi statt 300
            Dim hkorrektur1 = momentane_auflösungy / 300
            If File.Exists(tempfile) Then
                ' Bitmap.FromFile keeps the file open until the bitmap is disposed, so Dispose
                ' must come before File.Delete.
                Dim bild As Bitmap = Bitmap.FromFile(tempfile)
                e.Graphics.DrawImage(bild, 0, 0, CInt(bild.Width * vkorrektur * vkorrektur1), CInt(bild.Height * hkorrektur * hkorrektur1))
                bild.Dispose()
                File.Delete(tempfile)
            End If
        Else
            ' Elements are drawn in index order, so higher slots paint over lower ones; path is
            ' reset so text from an earlier slot is not redrawn.
            For i = 0 To 5000
                path.Reset()
                If layout_feld(i).art = "bild" Then
                    If layout_feld(i).drehwinkel = 0 Then
                        ' Printed size is the stored size times the device factor times
                        ' druckmasstab/100, e.g. 1000 * 2 * 50/100 = 1000 px.
                        Dim bildseite_x As Single = layout_feld(i).breite * vkorrektur * layout_feld(i).druckmasstab / 100
                        Dim bildseite_y As Single = layout_feld(i).höhe * hkorrektur * layout_feld(i).druckmasstab / 100
                        Dim pos_x As Single = layout_feld(i).x * vkorrektur - drucker_hardware_rand.X
                        Dim pos_y As Single = layout_feld(i).y * hkorrektur - drucker_hardware_rand.Y
                        If Not layout_feld(i).transparenz Then
                            e.Graphics.DrawImage(layout_feld(i).bild, pos_x, pos_y, bildseite_x, bildseite_y)
                        Else
                            ' A transparent image is first drawn at print size over its key
                            ' colour, then that colour is made transparent, so only the picture
                            ' content reaches the page.
                            Dim bild As New Bitmap(CInt(bildseite_x), CInt(bildseite_y))
                            Using zeichenfläche As Graphics = Graphics.FromImage(bild)
                                zeichenfläche.Clear(layout_feld(i).transparente_farbe)
                                zeichenfläche.DrawImage(layout_feld(i).bild, 0, 0, CInt(bildseite_x), CInt(bildseite_y))
                            End Using
                            bild.MakeTransparent(layout_feld(i).transparente_farbe)
                            e.Graphics.DrawImage(bild, pos_x, pos_y, bildseite_x, bildseite_y)
                            bild.Dispose()
                        End If
                    Else  'drehwinkel > 0
                        ' bild_drehen_layout returns the rotated image, and its size is used below
                        ' in place of breite and höhe.
                        Dim bild As Bitmap = bild_drehen_layout(layout_feld(i).bild, layout_feld(i).drehwinkel, layout_feld(i).transparente_farbe)
                        Dim breite, höhe, girokorr As Single
                        breite = layout_feld(i).breite
                        höhe = layout_feld(i).höhe
                        girokorr = layout_feld(i).druckmasstab / 100
                        ' The position is moved back by half of the size gained through rotation,
                        ' scaled by druckmasstab, so the centre stays put; e.g. breite 100,
                        ' rotated width 140 and girokorr 0.5 shift x left by 10.
                        Dim x_neu As Single = (layout_feld(i).x - (bild.Width - breite) / 2 * girokorr) * vkorrektur - drucker_hardware_rand.X
                        Dim y_neu As Single = (layout_feld(i).y - (bild.Height - höhe) / 2 * girokorr) * hkorrektur - drucker_hardware_rand.Y
                        If layout_feld(i).transparenz Then bild.MakeTransparent(layout_feld(i).transparente_farbe)
                        e.Graphics.DrawImage(bild, x_neu, y_neu, bild.Width * vkorrektur * girokorr, bild.Height * hkorrektur * girokorr)
                        bild.Dispose()
                    End If
                End If
                ' Text is turned into a GraphicsPath, so it can be filled with any brush, outlined
                ' and rotated as one shape.
                If layout_feld(i).art = "text" Then
                    With layout_feld(i)
                        Dim fontfamily As New FontFamily(.font_name)
                        Dim font As New Font(fontfamily, .font_size * vkorrektur, .font_style, GraphicsUnit.Pixel)
                        e.Graphics.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAliasGridFit
                        drucklinie.X = .x * vkorrektur - drucker_hardware_rand.X ' don't know why drucker_hardware_rand is necessary but it 
                        drucklinie.Y = .y * hkorrektur - drucker_hardware_rand.Y 'compensates the difference between ruler and picture
                        ' The size is scaled by vkorrektur like all widths; GenericTypographic
                        ' places the glyphs without the extra padding of the default format.
                        path.AddString(.textinhalt, fontfamily, .font_style, .font_size * vkorrektur, drucklinie, StringFormat.GenericTypographic)
                        ' Non-solid brushes are rebuilt at print scale: the ausschnitt origin is
                        ' set to 0 and its size converted to device pixels before make_brush
                        ' creates the brush.
                        If .font_brushbezeichner.art > "" And .font_brushbezeichner.art <> "System.Drawing.Solidbrush" Then
                            br = .font_brushbezeichner
                            br.ausschnitt.X = 0
                            br.ausschnitt.Y = 0
                            br.ausschnitt.Width *= vkorrektur
                            br.ausschnitt.Height *= hkorrektur
                            If br.art = "System.Drawing.TextureBrush" Then
                                ' The texture photo is resampled to device scale, so the pattern
                                ' keeps its size on paper.
                                Dim bild As New Bitmap(CInt(br.Foto.Width * vkorrektur), CInt(br.Foto.Height * hkorrektur))
                                Using zeichenfläche As Graphics = Graphics.FromImage(bild)
                                    zeichenfläche.DrawImage(br.Foto, New Rectangle(0, 0, bild.Width, bild.Height), New Rectangle(0, 0, br.Foto.Width, br.Foto.Height), GraphicsUnit.Pixel)
                                    br.Foto = bild.Clone
                                End Using
                                bild.Dispose()
                            Else 'gradient
                                ' For gradients the photo is released, and any error from that is
                                ' ignored.
                                Try : br.Foto.Dispose() : Catch : End Try
                            End If
                            fillbrush = make_brush(br)
                        Else
                            ' A new SolidBrush with the stored colour is used, so disposing
                            ' fillbrush afterwards leaves the element's own brush intact.
                            Dim pinsel As SolidBrush = .farbe
                            fillbrush = New SolidBrush(pinsel.Color)
                        End If
                        If .drehwinkel = 0 Then
                            e.Graphics.FillPath(fillbrush, path)
                            If .font_outlined Then
                                ' The outline is black and its width is font_textrand scaled to
                                ' device pixels.
                                Using randstift As New Pen(Color.Black, .font_textrand * vkorrektur)
                                    e.Graphics.DrawPath(randstift, path)
                                End Using
                            End If
                            fillbrush.Dispose()
                        Else
                            ' The path is rotated by drehwinkel degrees around the text's start
                            ' point; Winding fill keeps overlapping glyph contours filled solid.
                            matrix.Reset()
                            matrix.RotateAt(.drehwinkel, drucklinie)
                            path.Transform(matrix)
                            e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                            path.FillMode = FillMode.Winding
                            e.Graphics.FillPath(fillbrush, path)
                            If .font_outlined Then
                                Using randstift As New Pen(Color.Black, .font_textrand * vkorrektur)
                                    e.Graphics.DrawPath(randstift, path)
                                End Using
                            End If
                            fillbrush.Dispose()
                        End If
                        fontfamily.Dispose()
                        font.Dispose()
                    End With
                End If
                ' For lines, breite and höhe hold the end point rather than a size, so the
                ' hardware margin is subtracted from them too; pen width is font_size and r_x sets
                ' the dash style.
                If layout_feld(i).art = "linie" Then
                    With layout_feld(i)
                        Dim xneu As Single = .x * vkorrektur - drucker_hardware_rand.X
                        Dim yneu As Single = .y * hkorrektur - drucker_hardware_rand.Y
                        Dim xneu1 As Single = .breite * vkorrektur - drucker_hardware_rand.X
                        Dim yneu1 As Single = .höhe * hkorrektur - drucker_hardware_rand.Y
                        Dim grau As New Pen(.farbe, .font_size * vkorrektur)
                        grau.DashStyle = .r_x
                        e.Graphics.DrawLine(grau, xneu, yneu, xneu1, yneu1)
                        grau.Dispose()
                    End With
                End If
                ' For rectangles, breite and höhe are a size and get no margin offset. The plain
                ' variant only draws the border, the filled one uses the brush in farbe, and the
                ' pattern one uses pinsel. The filled and pattern variants draw a border only when
                ' font_size is above 0.
                If layout_feld(i).art = "rechteck" Or layout_feld(i).art = "gefülltes rechteck" Or layout_feld(i).art = "rechteck mit muster" Then
                    With layout_feld(i)
                        Dim xneu As Single = .x * vkorrektur - drucker_hardware_rand.X
                        Dim yneu As Single = .y * hkorrektur - drucker_hardware_rand.Y
                        Dim xneu1 As Single = .breite * vkorrektur
                        Dim yneu1 As Single = .höhe * hkorrektur
                        If .art = "rechteck" Then
                            Dim grau As New Pen(.farbe, .font_size * vkorrektur)
                            grau.DashStyle = .r_x
                            e.Graphics.DrawRectangle(grau, xneu, yneu, xneu1, yneu1)
                            grau.Dispose()
                        ElseIf .art = "gefülltes rechteck" Then
                            e.Graphics.FillRectangle(.farbe, xneu, yneu, xneu1, yneu1)
                            If .font_size > 0 Then
                                Using grau As New Pen(.farbe, .font_size * vkorrektur)
                                    grau.DashStyle = .r_x
                                    e.Graphics.DrawRectangle(grau, xneu, yneu, xneu1, yneu1)
                                End Using
                            End If
                        Else
                            e.Graphics.FillRectangle(.pinsel, xneu, yneu, xneu1, yneu1)
                            If .font_size > 0 Then
                                Using grau As New Pen(.farbe, .font_size * vkorrektur)
                                    grau.DashStyle = .r_x
                                    e.Graphics.DrawRectangle(grau, xneu, yneu, xneu1, yneu1)
                                End Using
                            End If
                        End If
                    End With
                End If
                ' Ellipses and circles follow the rectangle scheme: only "ellipse" draws just the
                ' outline. The "gefüllte" and "gefüllter" forms fill with farbe, the "mit muster"
                ' forms fill with pinsel, and those four add a border only when font_size is above
                ' 0.
                If layout_feld(i).art = "ellipse" Or layout_feld(i).art = "gefüllte ellipse" Or
                    layout_feld(i).art = "ellipse mit muster" Or layout_feld(i).art = "kreis mit muster" Or layout_feld(i).art = "gefüllter kreis" Then
                    With layout_feld(i)
                        Dim xneu As Single = .x * vkorrektur - drucker_hardware_rand.X
                        Dim yneu As Single = .y * hkorrektur - drucker_hardware_rand.Y
                        Dim xneu1 As Single = .breite * vkorrektur
                        Dim yneu1 As Single = .höhe * hkorrektur
                        If .art = "ellipse" Then
                            Dim grau As New Pen(.farbe, .font_size * vkorrektur)
                            grau.DashStyle = .r_x
                            e.Graphics.DrawEllipse(grau, xneu, yneu, xneu1, yneu1)
                            grau.Dispose()
                        ElseIf .art = "gefüllte ellipse" Then
                            e.Graphics.FillEllipse(.farbe, xneu, yneu, xneu1, yneu1)
                            If .font_size > 0 Then
                                Using grau As New Pen(.farbe, .font_size * vkorrektur)
                                    grau.DashStyle = .r_x
                                    e.Graphics.DrawEllipse(grau, xneu, yneu, xneu1, yneu1)
                                End Using
                            End If
                        ElseIf .art = "ellipse mit muster" Then
                            e.Graphics.FillEllipse(.pinsel, xneu, yneu, xneu1, yneu1)
                            If .font_size > 0 Then
                                Using grau As New Pen(.farbe, .font_size * vkorrektur)
                                    grau.DashStyle = .r_x
                                    e.Graphics.DrawEllipse(grau, xneu, yneu, xneu1, yneu1)
                                End Using
                            End If
                        ElseIf .art = "gefüllter kreis" Then
                            e.Graphics.FillEllipse(.farbe, xneu, yneu, xneu1, yneu1)
                            If .font_size > 0 Then
                                Using grau As New Pen(.farbe, .font_size * vkorrektur)
                                    grau.DashStyle = .r_x
                                    e.Graphics.DrawEllipse(grau, xneu, yneu, xneu1, yneu1)
                                End Using
                            End If
                        ElseIf .art = "kreis mit muster" Then
                            e.Graphics.FillEllipse(.pinsel, xneu, yneu, xneu1, yneu1)
                            If .font_size > 0 Then
                                Using grau As New Pen(.farbe, .font_size * vkorrektur)
                                    grau.DashStyle = .r_x
                                    e.Graphics.DrawEllipse(grau, xneu, yneu, xneu1, yneu1)
                                End Using
                            End If
                        End If
                    End With
                End If
            Next
            ' Unregistered use adds a bold black notice in Times New Roman, rotated 60 degrees
            ' around a point 30 layout units from the top-left corner.
            If Not registriert Then
                Dim path1 As New GraphicsPath(FillMode.Winding)
                Dim matrix1 As New Matrix()
                Dim emSize As Single = 45 * vkorrektur
                Dim drucklinie1 As New PointF
                drucklinie1.X = 30 * vkorrektur
                drucklinie1.Y = 0
                Dim fontfamily1 As New FontFamily("Times New Roman")
                Dim font1 As New Font(fontfamily1.Name, emSize, FontStyle.Bold, GraphicsUnit.Pixel)
                path1.AddString("Nicht registrierte Version von Cydanor 2!", fontfamily1, FontStyle.Bold, emSize, drucklinie1, StringFormat.GenericDefault)
                matrix1.RotateAt(60, drucklinie1)
                path1.Transform(matrix1)
                e.Graphics.FillPath(Brushes.Black, path1)
                path1.Dispose()
                fontfamily1.Dispose()
                font1.Dispose()
                matrix1.Dispose()
            End If

            ' Reached only on the element branch; the bitmap branch leaves PrintDocument1
            ' undisposed.
            PrintDocument1.Dispose()

        End If
        ' Runs in both branches and releases the shared path and matrix.
        path.Dispose()
        matrix.Dispose()
    End Sub
#End Region
End Class
