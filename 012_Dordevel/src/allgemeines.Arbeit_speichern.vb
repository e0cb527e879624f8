' Saves a drawing window's working state into a binary file, and provides polygon helpers for
' strings of coordinates. speichere_arbeit writes the fields of info(fenummer) in a fixed order.
' It then writes the main picture and each layer's pictures as length-prefixed TIFF blocks, which
' it builds through a temporary file, and after them the non-empty text items of ti_aktuell.
' string_zu_polygon parses "|"-separated coordinates and polygon_zu_rechteck measures their
' bounding box; spiegele_polygon uses both to mirror or turn a polygon string in place. im_polygon
' tests a point by drawing the polygon onto a small bitmap and reading one pixel.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Math
Imports System.Runtime.InteropServices
Partial Module allgemeines
    ''' <summary>
    ''' speichert den Arbeitszustand eines Fensters in eine Datei
    ''' </summary>
    ''' <param name="pfad">Speicherplatz-Filename+Pfad</param>
    Public Sub speichere_arbeit(ByVal fenummer As Integer, ByVal pfad As String)
        ' This flag blocks a second save from starting while one is running. It is cleared again
        ' at the end of the method, or when the file cannot be opened.
        If retten_verboten = True Then Exit Sub
        ' The flag is set before the file is opened. If the FileStream constructor throws, the
        ' flag is cleared and the exception goes to the caller; later errors are caught at the end
        ' and shown in a message box.
        retten_verboten = True
        Dim warnung As String
        Dim filename As String
        filename = pfad
        ' This keeps the text after the last backslash, or the whole path if there is none
        ' (LastIndexOf gives -1). A fixed suffix is then appended to it and the result is stored
        ' as fe_name.
        warnung = filename.Substring(filename.LastIndexOf("\") + 1)
        Dim binstream As FileStream
        Try
            ' FileMode.Create empties an existing file, so a failed save leaves only what was
            ' written before the error.
            binstream = New FileStream(filename, FileMode.Create)
        Catch
            retten_verboten = False
            Throw
        End Try
        Dim bw As New BinaryWriter(binstream)
        Dim tmpbild As String
        ' The same temporary TIFF path is reused for the main picture and for every layer picture,
        ' and each Save overwrites it.
        tmpbild = temporaire_malebenen & "\temp11.tif"
        ' finde_layer fills this with layer indices. The loop below stops only at the first
        ' negative entry, so the list must end with a negative value within the 5001 slots.
        Dim ebenenorte(5000) As Integer
        Dim fenster As Bildfenster
        fenster = fensterobjekt(fenummer)
        ' The window's timer is switched off before its state is read.
        fenster.maltimer.Enabled = False
        Dim i, j As Integer
        Try

            With info(fenummer)

                .fe_name = warnung & "1jj6neubildart"
                bw.Write(.fe_tag)
                bw.Write(.fe_name)
                ' Each picture block is a copy of the bitmap saved as TIFF, followed by its file
                ' length written as a Long (8 bytes) and then exactly that many raw bytes. A
                ' reader reads the Long first and then that byte count.
                Dim temp As New Bitmap(bilder(.fe_bild))
                temp.Save(tmpbild, ImageFormat.Tiff)
                Dim tstream As New FileStream(tmpbild, FileMode.Open)
                Dim tbreader As New BinaryReader(tstream)
                bw.Write(tstream.Length)
                Dim puffer(tstream.Length - 1) As Byte
                tbreader.Read(puffer, 0, tstream.Length)
                bw.Write(puffer, 0, tstream.Length)
                tstream.Close()
                tstream.Dispose()
                File.Delete(tmpbild)
                temp.Dispose()
                ' The order and types of the writes below define the file format. A loader must
                ' read them the same way, so inserting, removing or retyping a write shifts every
                ' later value.
                bw.Write(.fe_posx)
                bw.Write(.fe_posy)
                bw.Write(.fe_width)
                bw.Write(.fe_height)
                bw.Write(.fe_ansicht)
                bw.Write(.fe_xaufl)
                bw.Write(.fe_yaufl)
                bw.Write(.fe_farbtiefe)
                ' A fixed Integer 28 is written at this position, whatever the window's state.
                Dim zahl As Integer = 28
                bw.Write(zahl)
                bw.Write(.fe_gespeichert)
                bw.Write(.fe_geändert)
                bw.Write(.fe_auswahl.X)
                bw.Write(.fe_auswahl.Y)
                bw.Write(.fe_auswahl.Width)
                bw.Write(.fe_auswahl.Height)
                bw.Write(.fe_linie_start.X)
                bw.Write(.fe_linie_start.Y)
                bw.Write(.fe_linie_end.X)
                bw.Write(.fe_linie_end.Y)
                bw.Write(.fe_druckmass)
                bw.Write(.fe_linie)
                ' Colors are stored as 32-bit ARGB integers.
                Dim rgba As Integer = .fe_transparente_farbe.ToArgb
                bw.Write(rgba)
                bw.Write(.fe_pczinfo.ansicht)
                bw.Write(.fe_pczinfo.auflösungx)
                bw.Write(.fe_pczinfo.auflösungy)
                bw.Write(.fe_pczinfo.breite)
                bw.Write(.fe_pczinfo.druckmasstab)
                bw.Write(.fe_pczinfo.transparente_farbe)
                bw.Write(.fe_pczinfo.transparent)
                bw.Write(.fe_pczinfo.halbtransparenz)
                ' An empty or Nothing string compares as not greater than "", so a placeholder
                ' text is written instead. BinaryWriter stores strings with a length prefix.
                If .fe_bemassung > "" Then bw.Write(.fe_bemassung) Else bw.Write("keine Bemassung")
                bw.Write(.fe_hintergrundfarbe.ToArgb)
                bw.Write(.fe_undozaehler)
                bw.Write(.fe_lassodatenzaehler)
                bw.Write(.fe_lassodaten)
                bw.Write(.fe_lassoneubeginn)
                bw.Write(.fe_ausschnittstart.X)
                bw.Write(.fe_ausschnittstart.Y)
                Dim gesamtebenen As Integer
                ' The count is written before the layer records, but the loop is driven by the
                ' negative terminator in ebenenorte, not by this number.
                gesamtebenen = finde_layer(ebenenorte, fenummer)
                bw.Write(gesamtebenen)
                If gesamtebenen >= 0 Then
                    ' For each layer.
                    'in jede Ebene
                    i = 0
                    Do Until ebenenorte(i) < 0
                        With ebenen(ebenenorte(i))
                            bw.Write(.fensternummer)
                            bw.Write(.ebene)
                            bw.Write(.breite)
                            bw.Write(.hoehe)
                            ' Per layer: four header fields, the layer picture block, an optional
                            ' second picture block, then the selection, transform and lasso data.
                            Dim Rebene As New Bitmap(.bild)
                            Rebene.Save(tmpbild, ImageFormat.Tiff)
                            Dim ebenestream As New FileStream(tmpbild, FileMode.Open)
                            Dim eberead As New BinaryReader(ebenestream)
                            bw.Write(ebenestream.Length)
                            Dim puffer2(ebenestream.Length - 1) As Byte
                            eberead.Read(puffer2, 0, ebenestream.Length)
                            bw.Write(puffer2, 0, ebenestream.Length)
                            ebenestream.Close()
                            ebenestream.Dispose()
                            Rebene.Dispose()
                            ' A layer without a second picture still gets a length field, so every
                            ' layer record has the same shape.
                            If .veränderungsbild IsNot Nothing Then
                                Dim Rebene2 As New Bitmap(.veränderungsbild)
                                Rebene2.Save(tmpbild, ImageFormat.Tiff)
                                Dim ebene2stream As New FileStream(tmpbild, FileMode.Open)
                                Dim eberead2 As New BinaryReader(ebene2stream)
                                bw.Write(ebene2stream.Length)
                                Dim puffer3(ebene2stream.Length - 1) As Byte
                                eberead2.Read(puffer3, 0, ebene2stream.Length)
                                bw.Write(puffer3, 0, ebene2stream.Length)
                                ebene2stream.Close()
                                ebene2stream.Dispose()
                                Rebene2.Dispose()
                            Else
                                ' Nullzahl is a Long with the default 0, so it takes the same
                                ' eight bytes as a real length and reads as an empty block.
                                Dim Nullzahl As Long
                                bw.Write(Nullzahl)
                            End If

                            bw.Write(.check)
                            bw.Write(.sel)
                            bw.Write(.auswahl.X)
                            bw.Write(.auswahl.Y)
                            bw.Write(.auswahl.Width)
                            bw.Write(.auswahl.Height)
                            bw.Write(.veränderung.X)
                            bw.Write(.veränderung.Y)
                            bw.Write(.veränderung.Width)
                            bw.Write(.veränderung.Height)
                            bw.Write(.lasso_auswahl.X)
                            bw.Write(.lasso_auswahl.Y)
                            bw.Write(.lasso_auswahl.Width)
                            bw.Write(.lasso_auswahl.Height)
                            bw.Write(.lassodatenzähler)
                            bw.Write(.drehwinkel)
                            bw.Write(.lassodaten)
                            bw.Write(.lassodatenneubeginn_ebene)

                        End With
                        i = i + 1
                    Loop


                End If
                ' The number of non-empty texts among the 1001 entries (0 to 1000) must be written
                ' before the records. The second pass uses the same test, so the count matches the
                ' records that follow.
                j = 0
                For i = 0 To 1000
                    If ti_aktuell(i).inhalt > "" Then
                        j = j + 1
                    End If
                Next
                bw.Write(j)
                If j > 0 Then
                    For i = 0 To 1000
                        With ti_aktuell(i)
                            If .inhalt > "" Then
                                bw.Write(.cursor_pos)
                                bw.Write(CInt(.fontdarstellung))
                                ' Only a SolidBrush keeps its own color. For any other brush the
                                ' back color of Hauptfenster.textart_farbe is stored instead.
                                If TypeOf .fontfarbe Is SolidBrush Then
                                    Dim tempfarbe As SolidBrush = CType(.fontfarbe, System.Drawing.SolidBrush)
                                    bw.Write(tempfarbe.Color.ToArgb)
                                Else
                                    bw.Write(Hauptfenster.textart_farbe.BackColor.ToArgb)   'falls TextureBrush bzw. pur nichts
                                End If


                                If .brushbezeichner.art > "" Then bw.Write(.brushbezeichner.art) Else bw.Write("Nothing")
                                ' When there is no cutout width, four Integer zeros are written,
                                ' so this part is always 16 bytes.
                                If .brushbezeichner.ausschnitt.Width > 0 Then
                                    Dim ausschnitt As Rectangle = .brushbezeichner.ausschnitt
                                    bw.Write(ausschnitt.X)
                                    bw.Write(ausschnitt.Y)
                                    bw.Write(ausschnitt.Width)
                                    bw.Write(ausschnitt.Height)
                                Else
                                    For k As Integer = 1 To 4
                                        bw.Write(0)
                                    Next
                                End If

                                bw.Write(.brushbezeichner.startcolor.ToArgb)
                                bw.Write(.brushbezeichner.endcolor.ToArgb)
                                Dim uartsprach As String
                                ' The sub-kind is stored as its ToString text.
                                If (.brushbezeichner.unterart).GetType.ToString > "" Then
                                    uartsprach = .brushbezeichner.unterart.ToString
                                    bw.Write(uartsprach)
                                Else
                                    bw.Write("Nothing")
                                End If

                                If (.brushbezeichner.unterart_hatch).GetType.ToString > "" Then
                                    uartsprach = .brushbezeichner.unterart_hatch.ToString
                                    bw.Write(uartsprach)
                                Else
                                    bw.Write("Nothing")
                                End If

                                ' Only texture brushes carry an embedded picture, written through
                                ' tempfile in the same length-plus-bytes layout. A reader must
                                ' check the stored art string to know whether this block follows.
                                If .brushbezeichner.art = "System.Drawing.TextureBrush" Then
                                    .brushbezeichner.Foto.Save(tempfile, ImageFormat.Tiff)
                                    Dim te2stream As New FileStream(tempfile, FileMode.Open)
                                    Dim tereader2 As New BinaryReader(te2stream)
                                    bw.Write(te2stream.Length)
                                    Dim puffer6(te2stream.Length - 1) As Byte
                                    tereader2.Read(puffer6, 0, te2stream.Length)
                                    bw.Write(puffer6, 0, te2stream.Length)
                                    tereader2.Close()
                                    te2stream.Close()
                                    File.Delete(tempfile)

                                End If

                                bw.Write(.fontgrösse)
                                bw.Write(.fontname)
                                bw.Write(.inhalt)
                                bw.Write(.winkel)
                                bw.Write(.x)
                                bw.Write(.y)
                                bw.Write(.einheit)
                                bw.Write(.höhe_in_einheit)

                            End If
                        End With
                    Next
                End If
                ' The layer loop does not delete the temporary file after each use, so it is
                ' removed here once at the end.
                If File.Exists(tmpbild) Then File.Delete(tmpbild)
                binstream.Close()
                binstream.Dispose()
            End With
        Catch ex As System.Exception
            ' The partly written file stays on disk, and the full exception text is shown to the
            ' user.
            binstream.Close()
            binstream.Dispose()
            MsgBox("Konnte Zustand nicht speichern:" & vbCrLf & ex.ToString, , "Fehlspeicherung")
        End Try
        ' The guard flag is cleared after both a finished and a caught failed save, so later saves
        ' can run.
        retten_verboten = False
    End Sub
    ''' <summary>
    ''' ermittelt das umschriebene Rechteck eines Polygons
    ''' </summary>
    ''' <param name="gre">Punkte des Polygons</param>
    Public Function polygon_zu_rechteck(ByVal gre() As PointF) As RectangleF
        Dim i As Integer
        ' The extremes start at ±1e8, so points outside that range are not bounded correctly. An
        ' empty array gives X=1e8 and Width=-2e8.
        Dim maxx As Single = -100000000.0!
        Dim maxy As Single = -100000000.0!
        ' The minimum starts high and the maximum starts low. Example: points (2,3) and (5,1)
        ' give X=2, Y=1, Width=3, Height=2.
        Dim minx As Single = 100000000.0!
        Dim miny As Single = 100000000.0!
        For i = 0 To gre.Length - 1
            minx = Min(minx, gre(i).X)
            miny = Min(miny, gre(i).Y)
            maxx = Max(maxx, gre(i).X)
            maxy = Max(maxy, gre(i).Y)
        Next
        Dim rect As RectangleF
        rect.X = minx
        rect.Y = miny
        rect.Width = maxx - minx
        rect.Height = maxy - miny
        Return rect
    End Function
    ''' <summary>
    ''' wandelt eine durch | getrennte Koordinatenfolge in ein Feld von PointF um
    ''' </summary>
    ''' <param name="daten">Koordinatenfolge als String</param>
    ''' <param name="feld">Feld von PointF</param>
    Public Sub string_zu_polygon(ByVal daten As String, ByRef feld() As PointF)
        Dim teile() As String
        ' Chr(124) is "|". Example: "1|2|3|4" splits into four parts and gives the points (1,2)
        ' and (3,4).
        teile = daten.Split(Chr(124))
        ' teile.Length / 2 is a floating division, and ReDim converts it to an integer bound. For
        ' an even part count N this gives N/2 points.
        ReDim feld(teile.Length / 2 - 1)
        Dim i As Integer
        For i = 0 To feld.Length - 1
            ' CSng parses with the current culture's decimal separator. spiegele_polygon writes
            ' with ToString under the same culture, so the two match.
            feld(i).X = CSng(teile(i * 2))
            feld(i).Y = CSng(teile(i * 2 + 1))
        Next
    End Sub
    ''' <summary>
    ''' spiegelt Polygon im umschriebenen Rechteck
    ''' </summary>
    ''' <param name="daten">Polygonpunkte als durch | getrennte Koordinatenfolge</param>
    ''' <param name="vert">"horizontal"/"vertikal"/sonst um 90 drehen</param>
    Public Sub spiegele_polygon(ByRef daten As String, ByVal vert As String)
        Dim gre(0) As PointF
        ' Strings of three characters or fewer, such as "1|2", are left unchanged.
        If daten.Length > 3 Then
            string_zu_polygon(daten, gre)
            Dim gros As RectangleF = polygon_zu_rechteck(gre)
            Dim i As Integer
            ' These are half the box size, measured after the points are moved so the box starts
            ' at 0,0.
            Dim mittelx As Single = CSng(gros.Width / 2)
            Dim mittely As Single = CSng(gros.Height / 2)
            For i = 0 To gre.Length - 1
                ' Moving the box's top-left corner to the origin makes the mirror and turn
                ' formulas independent of the polygon's position.
                gre(i).X = gre(i).X - gros.Left
                gre(i).Y = gre(i).Y - gros.Top
            Next
            If vert = "horizontal" Then
                For i = 0 To gre.Length - 1
                    ' x' = 2·mittelx − x = Width − x. Example: with Width 10, x=2 becomes 8.
                    gre(i).X += 2 * (mittelx - gre(i).X)
                Next
            ElseIf vert = "vertikal" Then
                For i = 0 To gre.Length - 1
                    ' y' = Height − y, the same mirror along the vertical direction.
                    gre(i).Y += 2 * (mittely - gre(i).Y)
                Next
            Else
                ' Any other value of vert turns each point 90°: (x,y) becomes (Width − y, x).
                ' Example: with Width 10, (2,3) becomes (7,2). New X lies between Width − Height
                ' and Width, and new Y between 0 and Width.
                Dim temp As Single
                For i = 0 To gre.Length - 1
                    temp = gre(i).X
                    gre(i).X = -gre(i).Y + gros.Width
                    gre(i).Y = temp
                Next
            End If
            Dim trennzt As String
            ' The string is rebuilt as "x|y|x|y…" in the old box position by adding Left and Top
            ' back, with no separator before the first value.
            daten = ""
            trennzt = "|"
            For i = 0 To gre.Length - 1
                Dim trennz As String
                If i = 0 Then trennz = "" Else trennz = "|"
                daten += trennz & (gre(i).X + gros.Left).ToString
                daten += trennzt & (gre(i).Y + gros.Top).ToString
            Next

        End If
    End Sub
    ''' <summary>
    ''' erfasst, ob Punkt in Polygon
    ''' </summary>
    ''' <param name="x">x-Koordinate des Punktes</param>
    ''' <param name="y">y-Koordinate des Punktes</param>
    ''' <param name="grenzen">Punkte des Polygons</param>
    Public Function im_polygon(ByVal bild As Bitmap, ByVal x As Single, ByVal y As Single, ByVal grenzen() As PointF) As Boolean
        ' Fewer than three points cannot enclose an area, so the result is False.
        If grenzen.Length > 2 Then
            Dim i As Integer
            Dim minx = 9999999
            Dim miny = 9999999
            Dim maxx As Single
            Dim maxy As Single
            For i = 0 To grenzen.Length - 1
                minx = Min(minx, grenzen(i).X)
                miny = Min(miny, grenzen(i).Y)
                maxx = Max(maxx, grenzen(i).X)
                maxy = Max(maxy, grenzen(i).Y)
            Next
            Dim startx As Single
            Dim starty As Single
            ' The box is clipped to the bitmap: it starts at least at 0 and ends at most at the
            ' bitmap's width and height. The bitmap is used only for its size.
            startx = Max(0, minx)
            starty = Max(0, miny)
            Dim endx As Single
            Dim endy As Single
            endx = Min(CSng(bild.Width), maxx)
            endy = Min(CSng(bild.Height), maxy)
            ' benötigten Rechteck finden
            Dim grenzenreserv(grenzen.Length - 1) As PointF
            ' The polygon and the test point are both moved by the clipped start, so they match
            ' the small bitmap's coordinates.
            For i = 0 To grenzen.Length - 1
                grenzenreserv(i).X = grenzen(i).X - startx
                grenzenreserv(i).Y = grenzen(i).Y - starty
            Next
            Dim coorx, coory As Single
            coorx = x - startx
            coory = y - starty
            Dim labynx, labyny As Integer
            labynx = CInt(endx - startx)
            labyny = CInt(endy - starty)
            ' A polygon that lies entirely outside the bitmap gives an empty box, and the result
            ' is False.
            If labynx <= 0 Or labyny <= 0 Then Return (False)
            ' The small bitmap is cleared to white and the polygon is filled black, so a black
            ' pixel means inside. FillPolygon uses the Alternate fill mode, so areas where a
            ' self-crossing polygon overlaps itself count as outside.
            Using newimage As New Bitmap(labynx, labyny)
                Dim g As Graphics
                g = Graphics.FromImage(newimage)

                Using g
                    g.Clear(Color.White)
                    g.FillPolygon(Brushes.Black, grenzenreserv)
                End Using

                ' A point outside the clipped box cannot be inside the drawn polygon.
                If coorx >= 0 And coorx < newimage.Width And coory >= 0 And coory < newimage.Height Then
                    ' The fraction is cut off, so the pixel index stays inside the bitmap.
                    Return (newimage.GetPixel(CInt(Floor(coorx)), CInt(Floor(coory))).ToArgb = Color.Black.ToArgb)
                Else
                    Return (False)
                End If
            End Using
        Else
            Return (False)
        End If
    End Function


End Module
