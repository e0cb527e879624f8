' Handles three jobs for an image window: taking focus, flood-filling a bitmap, and loading a new
' image. When the window gets focus, it repaints the previously active window and empties its
' point buffer. It then makes itself the active window through its Tag and brings the main
' window's menus, labels, preview and undo/redo buttons in line with its own entry in info.
' hole_bild puts an image from a file or the clipboard into a free slot of bilder and records its
' size, resolution and print scale in info for this window. It then enables the editing tools and
' adds a Window menu entry. FloodFill works on a raw pixel copy with an explicit stack rather than
' recursion.
Imports System.Drawing.Imaging
Imports System.Math
Imports System.Runtime.InteropServices
Partial Public Class Bildfenster
    Inherits System.Windows.Forms.Form

    Private Sub Bildfenster_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        ' The whole refresh is skipped while alle is True.
        If Not alle = True Then
            ' f is looked up with the old aktuelles_fenster, so this block must run before that
            ' index is switched to this window.
            Dim f As Bildfenster = fensterobjekt(aktuelles_fenster)
            If Not f Is Nothing And neubild_geholt = False Then
                ' Refresh paints synchronously, so the other window's paint handler sees frisch as
                ' True only during this one repaint.
                frisch = True
                f.inhalt.Refresh()
                frisch = False
                ' ak uses (-1,-1) as its empty marker, so a non-negative first X means points were
                ' collected in the previous window. They are saved for the selected layer, then
                ' every used entry up to ak_index is reset.
                If ak(0).X >= 0 Then
                    Dim listindizes As ListView.SelectedIndexCollection = Hauptfenster.ebenenmanager.SelectedIndices
                    If listindizes.Count > 0 Then
                        Dim listindex As Integer = listindizes.Item(0)
                        speichere_ak(aktuelles_fenster, listindex)
                    End If
                    Dim myp As New PointF
                    myp.X = -1
                    myp.Y = -1
                    For i As Integer = 0 To ak_index
                        ak(i) = myp
                    Next i
                    ak_index = 0
                End If
            End If
            ' Only from here on does aktuelles_fenster refer to this window; Val turns the numeric
            ' Tag text into the index.
            aktuelles_fenster = Val(Tag)
            ' Die Eigenschaften des eingestellten Bildes:
            lade_text_um(True)
            Dim fi As Integer = Val(Tag)
            ' Saving is offered only when the image has changed and has a file name; a string
            ' compares greater than "" only when it is non-empty.
            Hauptfenster.speichernToolStripMenuItem.Enabled = info(aktuelles_fenster).fe_geändert And (info(aktuelles_fenster).fe_file > "")
            Hauptfenster.speichern.Enabled = info(aktuelles_fenster).fe_geändert And (info(aktuelles_fenster).fe_file > "")
            ' A selection counts as present when either the rectangle has a positive width and
            ' height or lasso points exist.
            If (info(aktuelles_fenster).fe_auswahl.Width > 0 And info(aktuelles_fenster).fe_auswahl.Height > 0) Or _
                info(aktuelles_fenster).fe_lassodatenzaehler > 0 Then
                Hauptfenster.Auswahl.Enabled = True
                Hauptfenster.ZuschneidenToolStripMenuItem.Enabled = True
                übertrage_lassodaten(lassodaten1, ausschnittgrenzen, info(fi).fe_lassodatenzaehler)
            Else
                Hauptfenster.Auswahl.Enabled = False
                Hauptfenster.ZuschneidenToolStripMenuItem.Enabled = False
            End If
            'Prüfen, ob mehr als eine Ebene mit diesem Bild existiert:
            Dim g As Integer
            With Hauptfenster
                g = 0
                ' Counts how many entries of ebenen refer to this window, scanning a fixed 0 to
                ' 5000. The operations below are allowed only when at most one layer uses the
                ' image.
                For i As Integer = 0 To 5000
                    If ebenen(i).fensternummer = fi Then
                        g += 1
                    End If
                Next i
                .TransparenteFarbeFestlegenToolStripMenuItem.Enabled = g < 2
                .InSchwarzWeißBildWandeln.Enabled = g < 2
                .FarbenErsetzen.Enabled = g < 2
                .HKG.Enabled = g < 2
                .DatenformatÄndern.Enabled = g < 2
                ' Informationen oben sammeln:
                .bilddaten1.Text = info(fi).fe_width.ToString & " x " & info(fi).fe_height.ToString & " Pixel "
                .bilddaten2.Text = info(fi).fe_xaufl.ToString & " dpi"
                .fensternummer.Text = "Fensternummer: " & fi.ToString
                .Ansichtsgröße.Text = "Ansicht: " & info(fi).fe_ansicht.ToString & "%"
                ' The print scale is shown rounded to two decimals, for example 31.9999 gives
                ' "Druck: 32%".
                .druckausgabe.Text = "Druck: " & Round(info(fi).fe_druckmass, 2).ToString & "%"
                .hilfe.Text = ""
                If .druckausgabe.Text > "" Then .druckausgabecopy.Enabled = True
                If .malgruppe.Visible Then ' Cydanor Plus
                    If Hauptfenster.parallelenbreite.Visible Then
                        prini.grafik_parallelenbreite = .parallelenbreite.Value
                        ' A view of 0% is treated as 100% so that the division below cannot fail.
                        Dim fz As Single = info(aktuelles_fenster).fe_ansicht / 100
                        If fz = 0 Then fz = 1
                        ' The preview is drawn at image scale and then squeezed or stretched to
                        ' the label width. At 50% view and a 40-pixel label, bm is 80 wide and the
                        ' line appears half as thick.
                        Dim bm As New Bitmap(CInt(.Label5.Width / fz), .Label5.Height)
                        Dim bm_temp As New Bitmap(.Label5.Width, .Label5.Height)
                        Using gr As Graphics = Graphics.FromImage(bm)
                            gr.Clear(Color.White)
                            ' A black line of the full parallel width is drawn first. A white line
                            ' narrower by twice the line thickness, but at least 1, is drawn over
                            ' it, leaving two black edges. Width 10 and thickness 2 give a white
                            ' core of 6 and edges of 2.
                            Using pp As New Pen(Brushes.Black, .parallelenbreite.Value)
                                gr.DrawLine(pp, CSng(bm.Width / 2), 0, CSng(bm.Width / 2), .Label5.Height)
                                pp.Color = Color.White
                                pp.Width = Max(1, .parallelenbreite.Value - 2 * .liniendicke.Value)
                                gr.DrawLine(pp, CSng(bm.Width / 2), 0, CSng(bm.Width / 2), .Label5.Height)
                            End Using
                        End Using
                        Using gr As Graphics = Graphics.FromImage(bm_temp)
                            gr.DrawImage(bm, 0, 0, bm_temp.Width, bm.Height)
                        End Using
                        ' The old label image is disposed only after the new one is assigned, and
                        ' the label gets a clone so that bm_temp can be disposed here.
                        Dim altbild As Image = .Label5.Image
                        .Label5.Image = bm_temp.Clone
                        If altbild IsNot Nothing Then altbild.Dispose()
                        bm.Dispose()
                        bm_temp.Dispose()
                    End If
                    ' Überprüfen, ob Lasso-Daten vorhanden sind und diese übertragen:
                    suche_layer(fi)
                    If .ebenenmanager.SelectedIndices.Count > 0 Then
                        Dim listindizes As ListView.SelectedIndexCollection = .ebenenmanager.SelectedIndices
                        If .ebenenmanager.Items.Item(listindizes.Item(0)).Checked Then
                            ' The second column of the layer list holds the index into ebenen, not
                            ' the list position.
                            Dim listindex As Integer = CInt(.ebenenmanager.Items.Item(listindizes.Item(0)).SubItems(1).Text)
                            If ebenen(listindex).lassodatenzähler > 0 Then
                                ' Called with the view scale as a factor, for example 150% gives
                                ' 1.5, before the layer's lasso data is passed on.
                                passe_lassodaten_an(info(fi).fe_ansicht / 100, lassodaten_ebene, ebenen(listindex).lassodaten)
                                übertrage_lassodaten(lassodaten_ebene, ausschnittgrenzen_ebene, ebenen(listindex).lassodatenzähler)
                            End If
                        End If
                    End If
                    ' Changing colours is enabled only when the layer list has more than one
                    ' entry.
                    .farbaendern.Enabled = .ebenenmanager.Items.Count > 1
                End If
                ' suche_undoes result 0 disables both, 1 enables undo only, 2 enables redo only, 3
                ' enables both. The toolbar buttons are set only when the paint group is visible;
                ' the menu items are always set.
                Select Case suche_undoes(fi)
                    Case 0
                        If .malgruppe.Visible Then
                            .undo.Enabled = False
                            .redo.Enabled = False
                        End If
                        .RückgängigToolStripMenuItem.Enabled = False
                        .WiederholenToolStripMenuItem.Enabled = False
                    Case 1
                        If .malgruppe.Visible Then
                            .undo.Enabled = True
                            .redo.Enabled = False
                        End If
                        .RückgängigToolStripMenuItem.Enabled = True
                        .WiederholenToolStripMenuItem.Enabled = False
                    Case 2
                        If .malgruppe.Visible Then
                            .redo.Enabled = True
                            .undo.Enabled = False
                        End If
                        .WiederholenToolStripMenuItem.Enabled = True
                        .RückgängigToolStripMenuItem.Enabled = False
                    Case 3
                        If .malgruppe.Visible Then
                            .undo.Enabled = True
                            .redo.Enabled = True
                        End If
                        .RückgängigToolStripMenuItem.Enabled = True
                        .WiederholenToolStripMenuItem.Enabled = True
                End Select
            End With
            If bildtexteditor.Visible Then
                bildtexteditor.TextBox1.Text = temptext.inhalt
            End If
            ' erneuert is set before the repaint of this window's content so that the paint
            ' handler can see it.
            erneuert = True
            inhalt.Refresh()
        End If
    End Sub
    Private Sub Bildfenster_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Only the last pressed key code is stored, for other handlers to read from kcode.
        kcode = e.KeyCode
    End Sub
    ''' <summary>
    ''' Fills the 4-connected area around (x, y) that has exactly the ARGB value of that pixel.
    ''' There is no colour tolerance, and (x, y) must lie inside the bitmap.
    ''' </summary>
    Private Sub FloodFill(ByVal bmp As Bitmap, ByVal x As Integer, ByVal y As Integer, ByVal col As Color)
        ' The start colour is read with GetPixel before LockBits, because the bitmap is locked
        ' from then on.
        Dim clr As Integer = bmp.GetPixel(x, y).ToArgb
        Dim replacementClr As Integer = col.ToArgb
        ' Needed when the fill colour equals the area colour: every recoloured pixel would still
        ' match and be pushed again, so the loop would never end.
        If clr = replacementClr Then Exit Sub
        Dim width As Integer = bmp.Width
        Dim height As Integer = bmp.Height
        Dim pixels As Integer = width * height
        ' With 32 bits per pixel every row is exactly width*4 bytes. The pixel array can therefore
        ' be indexed as x + y*width with no stride padding.
        Dim bmData As BitmapData = bmp.LockBits(New Rectangle(0, 0, width, height), ImageLockMode.ReadWrite, PixelFormat.Format32bppArgb)
        Dim Stack As New Stack(Of Integer)()
        Dim Pixel(pixels - 1) As Integer
        'Copy pixel data from the Image into the Pixel array
        Marshal.Copy(bmData.Scan0, Pixel, 0, pixels)
        'Get the stack started by adding the first point
        Dim n As Integer = x + (y * width)
        ' Each pixel is recoloured when it is pushed, not when it is popped. It can therefore
        ' enter the stack only once, and the stack never holds more than width*height entries.
        Pixel(n) = replacementClr
        Stack.Push(n)
        'Perform the Flood Fill
        Dim p As Integer
        Do
            p = Stack.Pop
            ' The bounds checks keep the neighbours inside the image. In a 3x3 image, index 4
            ' (centre) checks 1, 7, 3 and 5; index 3 (left edge) skips its west neighbour because
            ' 3 Mod 3 is 0.
            If p >= width AndAlso Pixel(p - width) = clr Then 'N
                Pixel(p - width) = replacementClr
                Stack.Push(p - width)
            End If
            If p + width < pixels AndAlso Pixel(p + width) = clr Then 'S
                Pixel(p + width) = replacementClr
                Stack.Push(p + width)
            End If
            If p Mod width > 0 AndAlso Pixel(p - 1) = clr Then 'W
                Pixel(p - 1) = replacementClr
                Stack.Push(p - 1)
            End If
            If p Mod width < width - 1 AndAlso Pixel(p + 1) = clr Then 'E
                Pixel(p + 1) = replacementClr
                Stack.Push(p + 1)
            End If
        Loop While Stack.Count > 0
        'Copy the pixel data back to the bitmap, and unlock the image
        Marshal.Copy(Pixel, 0, bmData.Scan0, Pixel.Length)
        ' Unlocking writes the changed buffer back; until then the bitmap cannot be used
        ' elsewhere.
        bmp.UnlockBits(bmData)
    End Sub
    ''' <summary>
    ''' Loads the image for this window from pfad. If that file does not exist, it takes the image
    ''' from the clipboard. On success it enables the image tools and adds a Window menu entry.
    ''' </summary>
    Private Sub hole_bild(ByVal pfad As String)
        Dim bildindex As Integer = freier_bildindex()
        Dim zw As bildinfo
        Dim bmtemp As Bitmap = Nothing
        Dim i As Integer = Val(Tag)
        Dim fenster As Integer = i
        ' Only slot indices below 100 are accepted; otherwise the limit message below is shown and
        ' nothing is loaded.
        If bildindex < 100 Then
            If IO.File.Exists(pfad) Then
                zw = GetInfoFromFile(pfad)
                Hauptfenster.Cursor = Cursors.WaitCursor
                Try
                    With info(i)
                        FlushMemory()
                        bmtemp = Image.FromFile(pfad)

                        ' Images above 33 million pixels, for example 6000 x 6000 = 36 million,
                        ' trigger the offer to load a reduced copy.
                        If bmtemp.Width * bmtemp.Height > 33000000 Then
                            Dim k As MsgBoxResult = MsgBox("Für dieses Bild reicht der Arbeitsspeicher nicht aus, wollen Sie es in einer kleineren Größe laden?", MsgBoxStyle.YesNo, "Kein ausreichender Arbeitsspeicher")
                            If k = MsgBoxResult.Yes Then
                                Using p As New Process
                                    ' Starts the helper in the program folder with the quoted path
                                    ' and blocks until it exits. The reduced result is then read
                                    ' from tempbmp.
                                    p.StartInfo.FileName = Application.StartupPath & "\Kleiner_machen.exe"
                                    p.StartInfo.Arguments = """" & pfad & """"
                                    p.Start()
                                    p.WaitForExit()
                                    bmtemp.Dispose()
                                    bmtemp = Image.FromFile(tempbmp)
                                End Using
                            Else
                                bmtemp.Dispose()
                                Hauptfenster.Cursor = Cursors.Default
                                Exit Sub
                            End If
                        End If
                        ' The resolution is read from the loaded image here, because the new
                        ' Bitmap created next does not carry it over.
                        Dim aufl_x As Single = bmtemp.HorizontalResolution
                        Dim aufl_y As Single = bmtemp.VerticalResolution
                        ' Drawing into a fresh bitmap leaves the image in bilder independent of
                        ' the file. This lets bmtemp be disposed and both the temporary file and
                        ' pfad be deleted.
                        bilder(bildindex) = New Bitmap(bmtemp.Width, bmtemp.Height)
                        Using g As Graphics = Graphics.FromImage(bilder(bildindex))
                            g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic

                            g.DrawImage(bmtemp, 0, 0, bmtemp.Width, bmtemp.Height)
                        End Using
                        ' tempbmp exists only after the reduce step, or from an earlier run, and
                        ' is removed once copied.
                        If IO.File.Exists(tempbmp) Then
                            bmtemp.Dispose()
                            IO.File.Delete(tempbmp)
                        End If
                        If gifgeladen Then
                            ' For GIFs the current transparent colour is made transparent in the
                            ' copy and recorded in info.
                            bilder(bildindex).MakeTransparent(momentane_transparente_farbe)
                            .fe_gif = True
                            .fe_transparente_farbe = momentane_transparente_farbe
                        End If
                        .fe_bild = bildindex
                        .fe_posx = 0
                        .fe_posy = 0
                        .fe_width = bilder(bildindex).Width
                        .fe_height = bilder(bildindex).Height
                        .fe_ansicht = 100
                        ' Speicherinfo auf dem Bild holen:
                        If zw.xaufl <= 0 Then zw.xaufl = momentane_auflösungx
                        If zw.yaufl <= 0 Then zw.yaufl = momentane_auflösungy
                        ' A file without a stored resolution (libgdiplus reports 0 dpi) takes the one
                        ' found above, else 96.
                        If aufl_x <= 0 Then aufl_x = If(zw.xaufl > 0, zw.xaufl, 96)
                        If aufl_y <= 0 Then aufl_y = If(zw.yaufl > 0, zw.yaufl, 96)
                        .fe_xaufl = aufl_x
                        .fe_yaufl = aufl_y
                        .fe_pczinfo.auflösungx = aufl_x
                        .fe_pczinfo.auflösungy = aufl_y
                        .fe_pczinfo.breite = bilder(bildindex).Width
                        .fe_pczinfo.höhe = bilder(bildindex).Height
                        .fe_farbtiefe = zw.farbtiefe
                        .fe_geändert = False
                        ' The print scale is the current resolution divided by the image
                        ' resolution; 96 against a 300 dpi image gives 32%.
                        .fe_druckmass = momentane_auflösungx / aufl_x * 100
                        If .fe_druckmass <= 0 Then .fe_druckmass = 100
                        .fe_auswahl.Height = 0
                        .fe_auswahl.Width = 0
                        .fe_hintergrundfarbe = Color.White
                        bildda = True
                        bild_geladen = True
                        bmtemp.Dispose()
                    End With

                Catch ex As Exception
                    'Falls zuwenig Platz im Arbeitsspeicher ist (z.B. bei großen GIF-Images).
                    bildda = False
                    ' On any load failure both image flags are cleared and the error text is
                    ' shown. bmtemp is disposed if it was already created.
                    bild_geladen = False
                    speichervoll = False
                    scan_aus(False)
                    MsgBox("Konnte das Bild nicht laden. " & ex.Message & vbCrLf & "Das Laden wird abgebrochen")
                    scan_aus(True)
                    If Not bmtemp Is Nothing Then bmtemp.Dispose()
                End Try
                ' The source file is deleted after the load attempt whether or not it succeeded.
                IO.File.Delete(pfad)
                Hauptfenster.Cursor = Cursors.Default
            Else
                ' When pfad does not exist, the clipboard image is used. It gets the current
                ' resolution, 24-bit depth, BMP format, 100% print scale and an untitled name with
                ' the window number.
                If Clipboard.ContainsImage() Then
                    Try
                        bilder(bildindex) = Clipboard.GetImage()
                        info(i).fe_bild = bildindex
                        info(i).fe_posx = 0
                        info(i).fe_posy = 0
                        info(i).fe_width = bilder(bildindex).Width
                        info(i).fe_height = bilder(bildindex).Height
                        info(i).fe_ansicht = 100
                        info(i).fe_xaufl = momentane_auflösungx
                        info(i).fe_yaufl = momentane_auflösungy
                        info(i).fe_farbtiefe = 24
                        info(i).fe_gespeichert = False
                        info(i).fe_geändert = False
                        info(i).fe_name = "Ohne Titel [" & fenster.ToString & "]"
                        info(i).fe_format = FreeImage.FIF.FIF_BMP
                        info(i).fe_druckmass = 100
                        info(i).fe_auswahl.Height = 0
                        info(i).fe_auswahl.Width = 0
                        info(i).fe_hintergrundfarbe = Color.White
                        bildda = True
                        bild_geladen = True
                    Catch
                        bildda = False
                        bild_geladen = False
                        scan_aus(False)
                        MsgBox("Leider ist das Bild aus der Zwischenablage" & vbCr & "aus technischen Gründen nicht einfügbar." & vbCr & "Sie müssen es auf die Harddisk speichern" & vbCr & "und von dort laden.", MsgBoxStyle.OkOnly, "Fehler beim Import!")
                        scan_aus(True)
                    End Try
                End If
            End If
        Else
            ' Every message box in this method is placed between scan_aus(False) and
            ' scan_aus(True).
            scan_aus(False)
            MsgBox("Sie können nur maximal 100 Bilder laden." & vbCr & "Schließen Sie bitte ein Fenster für das neue Bild!")
            scan_aus(True)

        End If
        ' The tools are enabled according to bildda, which is set True only by a successful load
        ' from file or clipboard.
        If bildda = True Then
            With Hauptfenster
                .KopierenToolStripMenuItem.Enabled = True
                .kopieren_button.Enabled = True
                .ausschneiden_button.Enabled = True
                .UnterDemZeiger.Enabled = True
                .LöschenToolStripMenuItem.Enabled = True
                .zoomen.Enabled = True
                .normal.Enabled = True

                .ellipsenauswahl.Enabled = True
                .auswahltool.Enabled = True
                .lasso1.Enabled = True
                .feste_auswahl_ok.Enabled = True
                .masstabbutton.Enabled = True
                .Zickzack.Enabled = True
                .bemassung.Enabled = True
                .heften.Enabled = True
                .Vignette_R.Enabled = True
                .Vignette_E.Enabled = True
                .BildEntzerrenToolStripMenuItem.Enabled = True
                .BildDruckenToolStripMenuItem.Enabled = True
                .bild_drucken.Enabled = True
                .bild_drucken.Enabled = True
                .BildDrehenToolStripMenuItem.Enabled = True
                .BildSpiegelnToolStripMenuItem.Enabled = True

                .InSchwarzWeißBildWandeln.Enabled = True
                .FarbenErsetzen.Enabled = True
                .SchließenToolStripMenuItem.Enabled = True
                .HKG.Enabled = True
                .AusdruckgrößeFestlegen.Enabled = True
                .DatenformatÄndern.Enabled = True

                .texteingabe.Enabled = True
                .klonpinsel.Enabled = True
                .farbtest.Enabled = True
                .UntermZeigerToolStripMenuItem.Enabled = True
                .TransparenteFarbeFestlegenToolStripMenuItem.Enabled = True
                .AusdruckgrößeFürAlleBilderFestlegenToolStripMenuItem.Enabled = True
                .LinienVerdickenToolStripMenuItem.Enabled = True
                .GrafikZurFlächenbestimmungÜbergebenToolStripMenuItem.Enabled = True

                ' Sending by e-mail and Save As are enabled only when registriert is True.
                If registriert Then
                    .AktuellesBildPerEmailSendenToolStripMenuItem.Enabled = True
                    .SpeichernUnterToolStripMenuItem.Enabled = True
                End If
                .Ansichtsgröße.Text = "Ansicht: " & info(i).fe_ansicht.ToString & "%"
                .pinsel.Enabled = True
                Dim anz As Integer = .FensterToolStripMenuItem.DropDownItems.Count
                Dim c As Integer
                Dim ähnlichezahl As Integer = 0
                ' Counts existing Window menu entries with the same title so that duplicates get a
                ' suffix. Two existing "foto.jpg" entries make the new one "foto.jpg[2]".
                For c = 0 To anz - 1
                    If .FensterToolStripMenuItem.DropDownItems.Item(c).Text = Me.Text Then
                        ähnlichezahl += 1
                    End If
                Next
                Dim hinzu As String = ""
                If ähnlichezahl > 0 Then
                    hinzu = "[" & ähnlichezahl.ToString & "]"
                End If
                .FensterToolStripMenuItem.DropDownItems.Add(Me.Text & hinzu, My.Resources.bild)
                anz = .FensterToolStripMenuItem.DropDownItems.Count
                ' The new menu entry is named after the window number, not the title, because
                ' titles can repeat.
                .FensterToolStripMenuItem.DropDownItems.Item(anz - 1).Name = "fenster-" & Me.Tag.ToString
            End With

            ' The insert command of the layout window is enabled only when that window exists.
            If Not layout1 Is Nothing Then
                layout1.einfügen.Enabled = True
            End If
        End If
    End Sub
End Class
