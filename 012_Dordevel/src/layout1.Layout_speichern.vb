' Saves the current layout either as a binary layout file or as an exported picture of the
' preview, depending on the file type chosen. The menu handler asks for a file name, or takes
' mailpfad and email_filter when email is set. It then finds how many layout_feld entries are in
' use and either writes a header followed by one record per element, or renders the preview
' through FreeImage. schreibe_bildheader writes the extra header of a picture element.
' lese_pczheader reads those same sixteen fields back in the same order, so any change to one must
' be mirrored in the other and in the record layout written here.
Partial Public Class layout1
    Inherits System.Windows.Forms.Form

    Private Sub LayoutSpeichernToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LayoutSpeichernToolStripMenuItem.Click
        Dim layout_header As allgemeines.layout_header
        Dim dateiendung As Integer
        Dim erg As DialogResult
        Dim bmp As FreeImage.FIBITMAP
        Dim dateiname, momentane_benutzung As String
        Dim i, i_layout, l, m, anz As Integer
        Dim offset As Integer = 2500
        ' m counts the element records actually written; it is patched into the header at the end,
        ' because entries with an unrecognised art write nothing and the count can be lower than
        ' anzahl_einträge.
        m = 0
        If email = False Then
            ' scan_aus is called with False before the modal dialog and with True after it is
            ' accepted.
            scan_aus(False)
            SaveFileDialog1.Filter = "Cydanor-Layout|*.pcv|Gepacktes Cydanor Layout|*.ppv|Bitmap|*.bmp|JPEG|*.jpg|Gif|*.gif|Tiff|*.tif"

            ' Preselects the last used file and its filter, so the dialog opens on the same format
            ' as the previous save.
            If letzter_layoutfile > "" Then
                SaveFileDialog1.FileName = letzter_layoutfile
                i = letzter_layoutfile.LastIndexOf(".")
                momentane_benutzung = letzter_layoutfile.Substring(i, letzter_layoutfile.Length - i).ToUpper

                ' Maps the extension to the filter's 1-based position in the filter string. For
                ' example "plan.ppv" gives ".PPV", which is index 2. Any extension not listed
                ' leaves dateiendung at 0.
                Select Case momentane_benutzung
                    Case ".PCV"
                        dateiendung = 1
                    Case ".PPV"
                        dateiendung = 2
                    Case ".BMP"
                        dateiendung = 3
                    Case ".JPG"
                        dateiendung = 4
                    Case ".GIF"
                        dateiendung = 5
                    Case ".TIF", ".TIFF"
                        dateiendung = 6
                End Select
                SaveFileDialog1.FilterIndex = dateiendung
            End If

            erg = SaveFileDialog1.ShowDialog()
            If erg <> Windows.Forms.DialogResult.OK Or SaveFileDialog1.FileName = "" Then Exit Sub
            scan_aus(True)
        Else
            ' In e-mail mode no dialog is shown; the result is forced to OK so the save below runs
            ' unattended.
            erg = Windows.Forms.DialogResult.OK
        End If
        If email = False Then
            dateiname = SaveFileDialog1.FileName
            ' The format is taken from the chosen filter index, not from the typed extension.
            ' extension_bestimmen later adjusts the name to match that index.
            dateiendung = SaveFileDialog1.FilterIndex
            Dim iv As Integer = dateiname.LastIndexOf(".")
            Dim momentane_benutzungv As String = dateiname.Substring(iv, dateiname.Length - iv).ToUpper
            ' Only names typed with a layout extension enter the recent-files list. An image
            ' export, or a layout whose name carries another extension, is not added.
            If momentane_benutzungv = ".PCV" Or momentane_benutzungv = ".PPV" Then
                insert_array_element(last_layouts, 0, dateiname)
                mache_lastfiles_sichtbar()
            End If
            letzter_layoutfile = SaveFileDialog1.FileName
        Else
            ' The e-mail path supplies its own target path and filter index, which must use the
            ' same 1 to 6 numbering as the dialog filter.
            dateiname = mailpfad
            dateiendung = email_filter
        End If
        If erg = Windows.Forms.DialogResult.OK And dateiname > "" Then
            ' Scans down from index 5000 for the highest entry with a non-empty art. Nothing and
            ' "" both fail the > "" test, so both count as unused.
            i = 5000
            Do
                If layout_feld(i).art > "" Then Exit Do
                i = i - 1
            Loop Until i < 0
            ' If the highest used entry is at index 12, the count is 13. The loop exits with i = 0
            ' when only entry 0 is used and ends at -1 when none is, so index 0 is checked
            ' separately.
            If i > 0 Then
                layout_header.anzahl_einträge = i + 1
            ElseIf layout_feld(0).art > "" Then
                layout_header.anzahl_einträge = 1
            End If

            ' When no entry is in use, anzahl_einträge keeps its default 0 and nothing is written
            ' or exported.
            If layout_header.anzahl_einträge > 0 Then
                Select Case dateiendung
                    Case 1, 2
                        If dateiendung = 1 Then
                            dateiname = extension_bestimmen(dateiname, "pcv")
                        Else
                            dateiname = extension_bestimmen(dateiname, "ppv")
                        End If

                        ' FileMode.Create replaces an existing file of the same name, so the
                        ' layout is written beside it first and copied over it once complete.
                        Dim speicherdatei As String = dateiname & ".tmp"
                        Dim fs As New System.IO.FileStream(speicherdatei, IO.FileMode.Create)
                        Dim bw As New System.IO.BinaryWriter(fs)
                        layout_header.kennung = &H11A261
                        layout_header.hintergrundfarbe = druckfarbe
                        layout_header.printer_orientierung = prini.layout_querformat
                        ' The preview image is divided by fenstermasstab to store the printable
                        ' area in layout units rather than screen pixels.
                        layout_header.printer_fläche.Width = vorschau.Image.Width / fenstermasstab
                        layout_header.printer_fläche.Height = vorschau.Image.Height / fenstermasstab
                        layout_header.printer_rand = druckrand
                        layout_header.dummy3 = 1
                        ' Header field order is the file format. Every field written here must be
                        ' read back in exactly this order.
                        bw.Write(layout_header.kennung)
                        ' This value is provisional and is overwritten with m once all records are
                        ' written.
                        bw.Write(layout_header.anzahl_einträge)
                        bw.Write(layout_header.hintergrundfarbe.ToArgb)
                        bw.Write(layout_header.printer_orientierung)
                        bw.Write(layout_header.printer_fläche.Width)
                        bw.Write(layout_header.printer_fläche.Height)
                        bw.Write(layout_header.printer_rand.Left)
                        bw.Write(layout_header.printer_rand.Right)
                        bw.Write(layout_header.printer_rand.Top)
                        bw.Write(layout_header.printer_rand.Bottom)
                        bw.Write(layout_header.geräteauflösungx)
                        bw.Write(layout_header.geräteauflösungy)
                        bw.Write(layout_header.dummy3)
                        bw.Write(layout_header.dummy4)
                        ' Entries whose art matches no case are skipped silently and are not
                        ' counted in m.
                        For i = 0 To layout_header.anzahl_einträge - 1
                            Select Case layout_feld(i).art
                                Case "linie"
                                    With layout_feld(i)
                                        ' A line record is art, position, size, colour as ARGB,
                                        ' then font_size and r_x, with no length prefix.
                                        bw.Write(.art)
                                        bw.Write(.x)
                                        bw.Write(.y)
                                        bw.Write(.breite)
                                        bw.Write(.höhe)
                                        ' The colour is stored as the ARGB integer of a pen built
                                        ' from .farbe.
                                        Dim p As New Pen(.farbe)
                                        Dim hintergrund_argb As Integer = p.Color.ToArgb
                                        bw.Write(hintergrund_argb)
                                        p.Dispose()
                                        bw.Write(.font_size)
                                        bw.Write(.r_x)
                                        m = m + 1
                                    End With

                                Case "bild"
                                    With layout_feld(i)
                                        Dim size As Integer
                                        Dim bw1 As System.IO.BinaryReader
                                        Dim fs1 As System.IO.FileStream
                                        Dim yy, hh As Integer

                                        ' The picture is passed through tempfile so FreeImage can
                                        ' reencode it. Any file left there from earlier is removed
                                        ' first.
                                        If IO.File.Exists(tempfile) Then IO.File.Delete(tempfile)
                                        .bild.Save(tempfile, System.Drawing.Imaging.ImageFormat.Bmp)
                                        bmp = FreeImage.FreeImage_Load(FreeImage.FIF.Fif_BMP, tempfile, 0)
                                        ' Images not at 24 bits per pixel are converted, and the
                                        ' original handle is unloaded so only the converted one is
                                        ' kept.
                                        If FreeImage.FreeImage_GetBPP(bmp) <> 24 Then
                                            Dim bmp24 As FreeImage.FIBITMAP = FreeImage.FreeImage_ConvertTo24Bits(bmp)
                                            FreeImage.FreeImage_Unload(bmp)
                                            bmp = bmp24
                                        End If
                                        ' Resolution is stored in dots per metre, so dpi is
                                        ' divided by 0.0254. For example, 300 dpi becomes about
                                        ' 11811, the same figure the image exports below use.
                                        FreeImage.FreeImage_SetDotsPerMeterX(bmp, .horizontale_auflösung / 0.0254)
                                        FreeImage.FreeImage_SetDotsPerMeterY(bmp, .vertikale_auflösung / 0.0254)
                                        ' A .pcv file embeds the picture as BMP, while a .ppv file
                                        ' embeds it as JPEG at quality 75 to keep it small.
                                        If dateiendung = 1 Then
                                            yy = FreeImage.FreeImage_Save(FreeImage.FIF.Fif_BMP, bmp, tempfile, 0)
                                        Else
                                            yy = FreeImage.FreeImage_Save(FreeImage.FIF.Fif_JPEG, bmp, tempfile, 75)
                                        End If
                                        FreeImage.FreeImage_Unload(bmp)
                                        ' FreeImage_Save returns nonzero on success. Only then are
                                        ' the encoded bytes read back and embedded.
                                        If yy Then
                                            fs1 = New IO.FileStream(tempfile, System.IO.FileMode.Open)
                                            bw1 = New System.IO.BinaryReader(fs1)
                                            size = fs1.Length
                                            Dim a(size - 1) As Byte
                                            bw1.Read(a, 0, size)
                                            bw1.Close()
                                            fs1.Close()
                                            IO.File.Delete(tempfile)
                                            bw.Write(.art)
                                            ' The byte count precedes the metadata so a reader
                                            ' knows how many image bytes follow the picture
                                            ' header.
                                            bw.Write(size)
                                            bw.Write(.x)
                                            bw.Write(.y)
                                            bw.Write(.breite)
                                            bw.Write(.höhe)
                                            bw.Write(.druckmasstab)
                                            bw.Write(.realmasstab)
                                            bw.Write(.drehwinkel)
                                            bw.Write(.horizontale_auflösung)
                                            bw.Write(.vertikale_auflösung)
                                            bw.Write(.transparenz)
                                            bw.Write(.transparente_farbe.ToArgb)
                                            ' The picture header sits between the metadata and the
                                            ' raw image bytes; lese_pczheader must read it at that
                                            ' same point.
                                            schreibe_bildheader(bw, i)
                                            bw.Write(a, 0, a.Length)
                                            m = m + 1
                                        Else
                                            ' If a picture cannot be encoded, the partial .tmp
                                            ' file and the temp image are deleted and the save is
                                            ' abandoned. An existing layout file of the same name
                                            ' is left as it was.
                                            bw.Close()
                                            fs.Close()
                                            fs.Dispose()
                                            IO.File.Delete(speicherdatei)
                                            IO.File.Delete(tempfile)
                                            MsgBox("Eines oder mehrere Bilder des Layouts" & vbNewLine & "konnten nicht gespeichert werden." & vbNewLine & "Das Speichern wurde abgebrochen!", MsgBoxStyle.OkOnly)
                                            Exit Sub
                                        End If
                                    End With

                                ' All outline and filled shapes share one record. The three
                                ' patterned variants replace the single colour with hatch style,
                                ' foreground and background colours.
                                Case "rechteck", "gefülltes rechteck", "rechteck mit muster", "ellipse", "gefüllte ellipse", "ellipse mit muster", "gefüllter kreis", "kreis mit muster"
                                    With layout_feld(i)
                                        bw.Write(.art)
                                        bw.Write(.x)
                                        bw.Write(.y)
                                        bw.Write(.breite)
                                        bw.Write(.höhe)
                                        bw.Write(.font_size)
                                        bw.Write(.r_x)
                                        ' The pattern test compares art strings literally, so a
                                        ' new patterned shape name must be added both here and to
                                        ' the case list above.
                                        If (.art <> "rechteck mit muster") And (.art <> "ellipse mit muster") And (.art <> "kreis mit muster") Then
                                            Using p As New Pen(.farbe)
                                                anz = p.Color.ToArgb
                                                bw.Write(anz)
                                            End Using
                                        Else
                                            bw.Write(CInt(.pinsel.HatchStyle))
                                            bw.Write(.pinsel.ForegroundColor.ToArgb)
                                            bw.Write(.pinsel.BackgroundColor.ToArgb)
                                        End If
                                        m = m + 1
                                    End With

                                Case "text"
                                    Dim textrand As String
                                    With layout_feld(i)
                                        bw.Write(.art)
                                        bw.Write(.x)
                                        bw.Write(.y)
                                        bw.Write(.drehwinkel)
                                        bw.Write(.font_name)
                                        bw.Write(.font_size)
                                        ' font_style is written through an Integer variable so
                                        ' that it is stored as a four-byte value.
                                        anz = .font_style
                                        bw.Write(anz)
                                        Using p As New Pen(.farbe)
                                            anz = p.Color.ToArgb
                                            bw.Write(anz)
                                        End Using
                                        ' Outlined text stores herkunft and the outline width
                                        ' joined by "|" in one string. A reader must split on "|"
                                        ' to recover both.
                                        If .font_outlined = True Then
                                            textrand = .herkunft & "|" & .font_textrand.ToString
                                        Else
                                            textrand = .herkunft
                                        End If
                                        bw.Write(textrand)
                                        bw.Write(.font_anzeige)
                                        bw.Write(.breite)
                                        bw.Write(.höhe)
                                        bw.Write(.r_x)
                                        bw.Write(.r_y)
                                        bw.Write(.r_x1)
                                        bw.Write(.r_y1)
                                        bw.Write(.textinhalt)
                                        ' An empty brush type is replaced by the solid brush name,
                                        ' and that change is stored back into layout_feld. A solid
                                        ' brush then writes no further brush fields.
                                        If .font_brushbezeichner.art = "" Then .font_brushbezeichner.art = "System.Drawing.Solidbrush"
                                        bw.Write(.font_brushbezeichner.art)
                                        ' The outline flag is copied into the brush descriptor so
                                        ' each brush case can write it alongside its colours.
                                        .font_brushbezeichner.outlined = .font_outlined
                                        ' The fields that follow depend on the brush type string.
                                        ' A reader must branch on the same three names to stay
                                        ' aligned.
                                        Select Case .font_brushbezeichner.art
                                            Case "System.Drawing.Drawing2D.HatchBrush"
                                                bw.Write(.font_brushbezeichner.unterart_hatch)
                                                bw.Write(.font_brushbezeichner.startcolor.ToArgb)
                                                bw.Write(.font_brushbezeichner.endcolor.ToArgb)
                                                bw.Write(.font_brushbezeichner.outlined)
                                            Case "System.Drawing.Drawing2D.LinearGradientBrush"
                                                bw.Write(.font_brushbezeichner.unterart)
                                                bw.Write(.font_brushbezeichner.startcolor.ToArgb)
                                                bw.Write(.font_brushbezeichner.endcolor.ToArgb)
                                                bw.Write(.font_brushbezeichner.outlined)
                                                bw.Write(.font_brushbezeichner.ausschnitt.X)
                                                bw.Write(.font_brushbezeichner.ausschnitt.Y)
                                                bw.Write(.font_brushbezeichner.ausschnitt.Width)
                                                bw.Write(.font_brushbezeichner.ausschnitt.Height)
                                            Case "System.Drawing.TextureBrush"
                                                bw.Write(.font_brushbezeichner.ausschnitt.X)
                                                bw.Write(.font_brushbezeichner.ausschnitt.Y)
                                                bw.Write(.font_brushbezeichner.ausschnitt.Width)
                                                bw.Write(.font_brushbezeichner.ausschnitt.Height)
                                                bw.Write(.font_brushbezeichner.outlined)
                                                ' The texture image is written as BMP bytes with a
                                                ' length prefix, so its size is known when reading.
                                                Using ms As New System.IO.MemoryStream
                                                    .font_brushbezeichner.Foto.Save(ms, Imaging.ImageFormat.Bmp)
                                                    Dim bild() As Byte = ms.ToArray()
                                                    bw.Write(bild.Length)
                                                    bw.Write(bild)
                                                End Using
                                        End Select
                                        m = m + 1
                                    End With
                            End Select
                        Next
                        ' Seeks back to byte 4, directly after kennung, to replace the provisional
                        ' count with m. This assumes kennung is written as four bytes.
                        bw.Seek(4, IO.SeekOrigin.Begin)
                        bw.Write(m)
                        bw.Close()
                        fs.Close()
                        fs.Dispose()
                        ' Only after the temp file is complete is it copied over the target and
                        ' removed. A failure earlier leaves any previous file intact.
                        IO.File.Copy(speicherdatei, dateiname, True)
                        IO.File.Delete(speicherdatei)
                        ' Only the layout formats mark the layout as saved; the image exports
                        ' below leave layout_gespeichert unchanged.
                        layout_gespeichert = True
                    Case 3
                        dateiname = extension_bestimmen(dateiname, "bmp")
                        ' Each export loads the bitmap from tempfile after speicher_vorschau and
                        ' fixes its resolution at 11811 dots per metre before saving to the chosen
                        ' name.
                        speicher_vorschau()
                        bmp = FreeImage.FreeImage_Load(FreeImage.FIF.Fif_BMP, tempfile, 0)
                        FreeImage.FreeImage_SetDotsPerMeterX(bmp, 11811)
                        FreeImage.FreeImage_SetDotsPerMeterY(bmp, 11811)
                        i = FreeImage.FreeImage_Save(FreeImage.FIF.Fif_BMP, bmp, dateiname, 0)
                        FreeImage.FreeImage_Unload(bmp)
                    Case 4
                        dateiname = extension_bestimmen(dateiname, "jpg")
                        speicher_vorschau()
                        bmp = FreeImage.FreeImage_Load(FreeImage.FIF.Fif_BMP, tempfile, 0)
                        ' JPEG output needs 24 bits per pixel, so the preview is converted first.
                        ' The BMP and TIFF exports save the bitmap without conversion.
                        If FreeImage.FreeImage_GetBPP(bmp) <> 24 Then
                            Dim bmp24 As FreeImage.FIBITMAP = FreeImage.FreeImage_ConvertTo24Bits(bmp)
                            FreeImage.FreeImage_Unload(bmp)
                            bmp = bmp24
                        End If
                        FreeImage.FreeImage_SetDotsPerMeterX(bmp, 11811)
                        FreeImage.FreeImage_SetDotsPerMeterY(bmp, 11811)
                        i = FreeImage.FreeImage_Save(FreeImage.FIF.Fif_JPEG, bmp, dateiname, 75)
                        FreeImage.FreeImage_Unload(bmp)

                    Case 5
                        dateiname = extension_bestimmen(dateiname, "gif")
                        ' GIF export does not save here. It sets momentane_art and aktfilename and
                        ' hands the work to the transparenz dialog, with scan_aus switched off
                        ' while that dialog is open.
                        momentane_art = "GIF"
                        aktfilename = dateiname
                        speicher_vorschau()
                        aktuelles_Fenster_nach_Dialog = aktuelles_fenster
                        scan_aus(False)
                        transparenz.ShowDialog()
                        scan_aus(True)
                    Case 6
                        dateiname = extension_bestimmen(dateiname, "tif")
                        speicher_vorschau()
                        bmp = FreeImage.FreeImage_Load(FreeImage.FIF.Fif_BMP, tempfile, 0)
                        FreeImage.FreeImage_SetDotsPerMeterX(bmp, 11811)
                        FreeImage.FreeImage_SetDotsPerMeterY(bmp, 11811)
                        i = FreeImage.FreeImage_Save(FreeImage.FIF.Fif_TIFF, bmp, dateiname, 0)
                        FreeImage.FreeImage_Unload(bmp)

                End Select
                ' Clears the temp image for every format. For layout files each picture already
                ' deleted it, and File.Delete does not fail on a missing file.
                System.IO.File.Delete(tempfile)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Writes the sixteen picture header fields of entry platz, in the order lese_pczheader
    ''' expects.
    ''' </summary>
    Private Sub schreibe_bildheader(ByVal bw As IO.BinaryWriter, ByVal platz As Integer)
        With layout_feld(platz).bildheader
            bw.Write(.ansicht)
            bw.Write(.auflösungx)
            bw.Write(.auflösungy)
            bw.Write(.breite)
            bw.Write(.druckmasstab)
            bw.Write(.halbtransparenz)
            bw.Write(.hintergrund)
            bw.Write(.höhe)
            bw.Write(.nully)
            bw.Write(.realmass)
            bw.Write(.schirm)
            bw.Write(.startx)
            bw.Write(.starty)
            bw.Write(.transparent)
            bw.Write(.transparente_farbe)
            bw.Write(.zuordnung)
        End With
    End Sub
    ''' <summary>
    ''' Fills the picture header of entry platz from the reader. The sequence of Single and Int32
    ''' reads fixes the byte width of each field, so the reader must be positioned exactly at the
    ''' header.
    ''' </summary>
    Private Sub lese_pczheader(ByVal br As IO.BinaryReader, ByVal platz As Integer)
        With layout_feld(platz).bildheader
            .ansicht = br.ReadSingle
            .auflösungx = br.ReadInt32
            .auflösungy = br.ReadInt32
            .breite = br.ReadSingle
            .druckmasstab = br.ReadSingle
            .halbtransparenz = br.ReadSingle
            .hintergrund = br.ReadInt32
            .höhe = br.ReadSingle
            .nully = br.ReadSingle
            .realmass = br.ReadSingle
            .schirm = br.ReadInt32
            .startx = br.ReadSingle
            .starty = br.ReadSingle
            .transparent = br.ReadSingle
            .transparente_farbe = br.ReadInt32
            .zuordnung = br.ReadInt32
        End With
    End Sub

End Class
