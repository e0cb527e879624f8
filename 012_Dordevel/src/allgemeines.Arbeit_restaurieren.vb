' Rebuilds an image window from a saved work file. One BinaryReader reads the file strictly in
' sequence, so every field must be read in the order and type it was written, even values that are
' discarded right after. restauriere_arbeit stages the main image in tempfile, opens a new window,
' fills info(nr) with the window settings, places the stored layers into free ebenen slots and
' loads the text entries into ti_aktuell. Each embedded byte block is preceded by an Int64 length
' that lies_laenge checks against the rest of the stream. The shared flag retten_verboten stays
' True while the load runs, and on success rette_fenster is called once for the restored window.
Imports System.Drawing.Text
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Drawing.Drawing2D
Imports Dordevel.my.Resources
Imports Dordevel.Ribbon
Imports System.Media

Partial Module allgemeines

    ''' <summary>
    ''' Restores from the file at pfad. A missing file only shows a message box. Read failures are
    ''' caught and reported, but whatever neues_fenster already set up is not undone in the Catch.
    ''' </summary>
    Sub restauriere_arbeit(ByVal pfad As String)
        ' If retten_verboten is already True the call returns at once and leaves the flag alone.
        ' Otherwise the flag stays True until the end of the method.
        If retten_verboten = True Then Exit Sub
        retten_verboten = True
        Dim name As String = pfad
        If System.IO.File.Exists(name) = True Then
            Dim fstream As FileStream = Nothing
            Try
                fstream = New FileStream(name, FileMode.Open, FileAccess.Read)
                Dim breader As New BinaryReader(fstream)
                ' The leading Int32 is read only to advance the stream and is not used afterwards.
                Dim nummer As Integer = breader.ReadInt32
                ' The window name may end in one of two 14-character marker suffixes that tell
                ' which optional fields follow. The suffix is stripped before the name is used: a
                ' 20-character name ending in the first marker becomes its first 6 characters,
                ' with neue_version = True.
                Dim bname As String = breader.ReadString
                Dim neue_version As Boolean = False
                Dim vorhanden_update As Boolean = False     'neue Version hat Transparenz etc
                ' A name of 14 characters or fewer, or a longer one without either marker, leaves
                ' both flags False. In that case neither the transparent colour nor the per-layer
                ' rotation angle is read.
                If bname.Length > 14 Then
                    If bname.Substring(bname.Length - 14, 14) = "1jj5neubildart" Then
                        neue_version = True
                        bname = bname.Substring(0, bname.Length - 14)
                        vorhanden_update = True
                    ElseIf bname.Substring(bname.Length - 14, 14) = "1jj6neubildart" Then
                        neue_version = False
                        bname = bname.Substring(0, bname.Length - 14)
                        vorhanden_update = True
                    End If
                Else
                    vorhanden_update = False
                End If

                ' lies_laenge has already rejected a length larger than the rest of the stream, so
                ' this buffer cannot be sized past the file.
                Dim laenge As Int64 = lies_laenge(breader)
                Dim byteData() As Byte
                ReDim byteData(laenge - 1)
                breader.Read(byteData, 0, laenge)
                ' The main image bytes are written to tempfile before neues_fenster is called. The
                ' window number is then taken from aktuelles_fenster.
                Dim sw_bild As New FileStream(tempfile, FileMode.Create)
                Dim binary_Writer_bild As New BinaryWriter(sw_bild)
                binary_Writer_bild.Write(byteData, 0, laenge)
                sw_bild.Close()
                sw_bild.Dispose()
                neues_fenster("")
                ' nr indexes info, fensterobjekt and the layer ownership in ebenen for the rest of
                ' the method.
                Dim nr As Integer = aktuelles_fenster
                With info(nr)
                    .fe_tag = nr
                    .fe_name = bname
                    Dim bf As Bildfenster = fensterobjekt(nr)
                    bf.Text = bname
                    ' Window geometry, view, resolution, colour depth and format follow in a fixed
                    ' order. Each Read must match the writer's type, because one wrong width
                    ' shifts every later field.
                    .fe_posx = breader.ReadSingle
                    .fe_posy = breader.ReadSingle
                    .fe_width = breader.ReadSingle
                    .fe_height = breader.ReadSingle
                    .fe_ansicht = breader.ReadSingle
                    .fe_xaufl = breader.ReadInt32
                    .fe_yaufl = breader.ReadInt32
                    .fe_farbtiefe = breader.ReadInt32
                    .fe_format = breader.ReadInt32
                    ' The saved and modified flags are read to keep the stream aligned, then
                    ' overridden, so a restored window counts as saved and unchanged.
                    .fe_gespeichert = breader.ReadBoolean
                    .fe_gespeichert = True
                    .fe_geändert = breader.ReadBoolean
                    .fe_geändert = False
                    .fe_auswahl.X = breader.ReadInt32
                    .fe_auswahl.Y = breader.ReadInt32
                    .fe_auswahl.Width = breader.ReadInt32
                    .fe_auswahl.Height = breader.ReadInt32
                    .fe_linie_start.X = breader.ReadInt32
                    .fe_linie_start.Y = breader.ReadInt32
                    .fe_linie_end.X = breader.ReadInt32
                    .fe_linie_end.Y = breader.ReadInt32
                    .fe_druckmass = breader.ReadSingle
                    .fe_linie = breader.ReadSingle
                    ' Present only in files carrying the second marker, as an ARGB Int32 converted
                    ' with Color.FromArgb.
                    If neue_version = False And vorhanden_update = True Then
                        Dim c1 As Integer = breader.ReadInt32
                        .fe_transparente_farbe = Color.FromArgb(c1)
                    End If
                    .fe_pczinfo.ansicht = breader.ReadSingle
                    .fe_pczinfo.auflösungx = breader.ReadInt32
                    .fe_pczinfo.auflösungy = breader.ReadInt32
                    .fe_pczinfo.breite = breader.ReadSingle
                    .fe_pczinfo.druckmasstab = breader.ReadSingle
                    .fe_pczinfo.transparente_farbe = breader.ReadInt32
                    .fe_pczinfo.transparent = breader.ReadSingle
                    .fe_pczinfo.halbtransparenz = breader.ReadSingle
                    ' The literal "keine Bemassung" is stored for a window without dimensioning
                    ' and is mapped to an empty string.
                    Dim be As String = breader.ReadString
                    If be = "keine Bemassung" Then
                        .fe_bemassung = ""
                    Else
                        .fe_bemassung = be
                    End If
                    Dim c As Integer = breader.ReadInt32
                    .fe_hintergrundfarbe = Color.FromArgb(c)
                    ' The stored undo counter is discarded and reset to 0, so the rette_fenster
                    ' call at the end receives 1.
                    .fe_undozaehler = breader.ReadInt32
                    .fe_undozaehler = 0
                    .fe_lassodatenzaehler = breader.ReadInt32
                    .fe_lassodaten = breader.ReadString
                    .fe_lassoneubeginn = breader.ReadBoolean
                    .fe_ausschnittstart.X = breader.ReadSingle
                    .fe_ausschnittstart.Y = breader.ReadSingle
                    ' anz is the highest layer index, not a count: anz = 2 reads three layers, and
                    ' a negative value reads none.
                    Dim anz As Integer = breader.ReadInt32
                    If anz >= 0 Then
                        ' In painting mode the new window made a base layer on loading; the stored
                        ' layers take its place.
                        For i As Integer = 0 To 5000
                            If ebenen(i).fensternummer = nr Then ebenen(i).fensternummer = -1
                        Next
                        Dim wo As Integer
                        For n = 0 To anz 'Layerbilder
                            ' wo = Nothing sets the Integer to 0, so each layer takes the first
                            ' slot whose fensternummer is negative. With slots 0 and 1 taken and
                            ' slot 2 free, the layer lands in slot 2.
                            wo = Nothing
                            While ebenen(wo).fensternummer >= 0
                                wo = wo + 1
                            End While

                            With ebenen(wo)
                                ' The stored window number is consumed and replaced with nr, so
                                ' the layers belong to the newly opened window.
                                .fensternummer = breader.ReadInt32
                                .fensternummer = nr      'aktuelle Fensternummer
                                .ebene = breader.ReadInt32
                                .breite = breader.ReadSingle
                                .hoehe = breader.ReadSingle

                                ' Each layer carries two length-prefixed images, the layer picture
                                ' and the change picture. A length of 0 means that image is
                                ' absent, and the slot's field keeps whatever it held before.
                                Dim groesse As Int64 = lies_laenge(breader)           'länge    
                                If groesse > 0 Then
                                    Dim bild() As Byte
                                    ReDim bild(groesse - 1)
                                    breader.Read(bild, 0, groesse)
                                    ' The bytes are staged in a temporary TIFF file because the
                                    ' Bitmap is loaded from a file path here.
                                    Using sw As New FileStream(temporaire_malebenen & "\ebenenbild_temp11.tif", FileMode.Create)
                                        Dim binary_Writer As New BinaryWriter(sw)
                                        binary_Writer.Write(bild, 0, groesse)
                                        sw.Close()
                                        bild = Nothing
                                    End Using
                                    ' Copying into a new Bitmap and disposing the file-based one
                                    ' releases the file lock GDI+ holds, which lets the temp file
                                    ' be deleted right after.
                                    Dim bild_neu As New Bitmap(temporaire_malebenen & "\ebenenbild_temp11.tif")
                                    .bild = New Bitmap(bild_neu)
                                    bild_neu.Dispose()
                                    IO.File.Delete(temporaire_malebenen & "\ebenenbild_temp11.tif")
                                End If
                                groesse = lies_laenge(breader)           'länge    
                                If groesse > 0 Then
                                    Dim bild() As Byte
                                    ReDim bild(groesse - 1)
                                    breader.Read(bild, 0, groesse)
                                    Using sw As New FileStream(temporaire_malebenen & "\ebenenbild_temp11.tif", FileMode.Create)
                                        Dim binary_Writer As New BinaryWriter(sw)
                                        binary_Writer.Write(bild, 0, groesse)
                                        sw.Close()
                                        bild = Nothing
                                    End Using
                                    Dim bild_neu As New Bitmap(temporaire_malebenen & "\ebenenbild_temp11.tif")
                                    .veränderungsbild = New Bitmap(bild_neu)
                                    bild_neu.Dispose()
                                    IO.File.Delete(temporaire_malebenen & "\ebenenbild_temp11.tif")
                                End If
                                ' Next come check and sel, then the selection, change and lasso
                                ' rectangles as four Singles each, in the writer's order.
                                .check = breader.ReadBoolean
                                .sel = breader.ReadBoolean
                                .auswahl.X = breader.ReadSingle
                                .auswahl.Y = breader.ReadSingle
                                .auswahl.Width = breader.ReadSingle
                                .auswahl.Height = breader.ReadSingle
                                .veränderung.X = breader.ReadSingle
                                .veränderung.Y = breader.ReadSingle
                                .veränderung.Width = breader.ReadSingle
                                .veränderung.Height = breader.ReadSingle
                                .lasso_auswahl.X = breader.ReadSingle
                                .lasso_auswahl.Y = breader.ReadSingle
                                .lasso_auswahl.Width = breader.ReadSingle
                                .lasso_auswahl.Height = breader.ReadSingle
                                .lassodatenzähler = breader.ReadSingle
                                ' The rotation angle is present only when one of the two markers
                                ' was found on the name.
                                If vorhanden_update = True Then .drehwinkel = breader.ReadSingle

                                .lassodaten = breader.ReadString
                                .lassodatenneubeginn_ebene = breader.ReadBoolean
                                ' These two menu items are set on every layer pass, so the last
                                ' layer read decides whether they end up enabled.
                                Hauptfenster.auswahl_aufheben.Enabled = ebenen(wo).veränderung.Width > 0
                                Hauptfenster.ebene_verschieben.Enabled = ebenen(wo).veränderung.Width > 0

                            End With
                        Next
                    End If

                    'Textinfos
                    Try
                        ' Text entries are read in their own Try. A failure here shows the
                        ' exception but lets the window finish restoring with whatever was read so
                        ' far.
                        Dim anz1 As Integer = breader.ReadInt32
                        If anz1 > 0 Then
                            ' A count above the capacity of ti_aktuell throws
                            ' InvalidDataException, which the inner Catch reports. Entries are
                            ' filled from index 0 and overwrite the current ones.
                            If anz1 > ti_aktuell.Length Then Throw New InvalidDataException()
                            For n = 0 To anz1 - 1
                                Dim c_text As Integer
                                Dim brush As SolidBrush
                                With ti_aktuell(n)
                                    .cursor_pos = breader.ReadInt32
                                    .fontdarstellung = breader.ReadInt32
                                    c_text = breader.ReadInt32
                                    ' The temporary brush is cloned into fontfarbe and then
                                    ' disposed. fontfarbe may later be replaced by make_brush.
                                    brush = New SolidBrush(Color.FromArgb(c_text))
                                    .fontfarbe = brush.Clone
                                    brush.Dispose()
                                    .brushbezeichner.art = breader.ReadString
                                    Dim ausschnitt As New Rectangle
                                    ausschnitt.X = breader.ReadInt32
                                    ausschnitt.Y = breader.ReadInt32
                                    ausschnitt.Width = breader.ReadInt32
                                    ausschnitt.Height = breader.ReadInt32
                                    ' A clipping rectangle with zero or negative width or height
                                    ' is ignored, and the previous ausschnitt stays.
                                    If ausschnitt.Width > 0 And ausschnitt.Height > 0 Then
                                        .brushbezeichner.ausschnitt = ausschnitt
                                    End If
                                    c_text = breader.ReadInt32
                                    .brushbezeichner.startcolor = Color.FromArgb(c_text)
                                    c_text = breader.ReadInt32
                                    .brushbezeichner.endcolor = Color.FromArgb(c_text)
                                    .brushbezeichner.outlined = breader.ReadBoolean
                                    .brushbezeichner.textrand = breader.ReadInt32
                                    .outlined = breader.ReadBoolean
                                    .textrand = breader.ReadInt32
                                    Dim art As String = breader.ReadString
                                    ' A gradient mode name outside these four leaves unterart
                                    ' unchanged. The hatch name read next works the same way for
                                    ' its fifteen listed styles.
                                    Select Case art
                                        Case "Horizontal"
                                            .brushbezeichner.unterart = LinearGradientMode.Horizontal
                                        Case "BackwardDiagonal"
                                            .brushbezeichner.unterart = LinearGradientMode.BackwardDiagonal
                                        Case "ForwardDiagonal"
                                            .brushbezeichner.unterart = LinearGradientMode.ForwardDiagonal
                                        Case "Vertical"
                                            .brushbezeichner.unterart = LinearGradientMode.Vertical
                                    End Select

                                    art = breader.ReadString
                                    Select Case art
                                        Case "Horizontal"
                                            .brushbezeichner.unterart_hatch = HatchStyle.Horizontal
                                        Case "BackwardDiagonal"
                                            .brushbezeichner.unterart_hatch = HatchStyle.BackwardDiagonal
                                        Case "ForwardDiagonal"
                                            .brushbezeichner.unterart_hatch = HatchStyle.ForwardDiagonal
                                        Case "Vertical"
                                            .brushbezeichner.unterart_hatch = HatchStyle.Vertical
                                        Case "Cross"
                                            .brushbezeichner.unterart_hatch = HatchStyle.Cross
                                        Case "Sphere"
                                            .brushbezeichner.unterart_hatch = HatchStyle.Sphere
                                        Case "Wave"
                                            .brushbezeichner.unterart_hatch = HatchStyle.Wave
                                        Case "HorizontalBrick"
                                            .brushbezeichner.unterart_hatch = HatchStyle.HorizontalBrick
                                        Case "LargeConfetti"
                                            .brushbezeichner.unterart_hatch = HatchStyle.LargeConfetti
                                        Case "Trellis"
                                            .brushbezeichner.unterart_hatch = HatchStyle.Trellis
                                        Case "Percent50"
                                            .brushbezeichner.unterart_hatch = HatchStyle.Percent50
                                        Case "Percent25"
                                            .brushbezeichner.unterart_hatch = HatchStyle.Percent25
                                        Case "Shingle"
                                            .brushbezeichner.unterart_hatch = HatchStyle.Shingle
                                        Case "LargeCheckerBoard"
                                            .brushbezeichner.unterart_hatch = HatchStyle.LargeCheckerBoard
                                        Case "Divot"
                                            .brushbezeichner.unterart_hatch = HatchStyle.Divot
                                    End Select


                                    ' Only texture brushes carry an embedded image, again
                                    ' length-prefixed and staged through tempfile1. laenge and
                                    ' byteData are reused from the main image.
                                    If .brushbezeichner.art = "System.Drawing.TextureBrush" Then
                                        laenge = lies_laenge(breader)
                                        ReDim byteData(laenge - 1)
                                        breader.Read(byteData, 0, laenge)
                                        Dim sw1 As New FileStream(tempfile1, FileMode.Create)
                                        Dim binary_Writer1 As New BinaryWriter(sw1)
                                        binary_Writer1.Write(byteData, 0, laenge)
                                        binary_Writer1.Close()

                                        sw1.Close()
                                        sw1.Dispose()
                                        Dim bild As New Bitmap(tempfile1)
                                        .brushbezeichner.Foto = New Bitmap(bild)
                                        bild.Dispose()
                                        System.IO.File.Delete(tempfile1)
                                    End If
                                    ' Unless the brush type is the string "Nothing", the brush is
                                    ' rebuilt from brushbezeichner. The plain colour brush set
                                    ' earlier survives only in that case.
                                    If .brushbezeichner.art <> "Nothing" Then
                                        .fontfarbe = allgemeines.make_brush(.brushbezeichner)
                                    End If
                                    ' Font, text and placement fields close each entry, and the
                                    ' next entry begins right after höhe_in_einheit.
                                    .fontgrösse = breader.ReadSingle
                                    .fontname = breader.ReadString

                                    .inhalt = breader.ReadString
                                    .winkel = breader.ReadSingle
                                    .x = breader.ReadSingle
                                    .y = breader.ReadSingle
                                    .einheit = breader.ReadString
                                    .höhe_in_einheit = breader.ReadSingle

                                End With
                            Next
                        End If
                    Catch ex As Exception
                        MsgBox(ex.ToString)
                    End Try

                    ' On the success path the stream is closed here. When reading fails, the outer
                    ' Catch closes it instead.
                    fstream.Close()
                    fstream.Dispose()
                    Dim bid As Bildfenster = fensterobjekt(nr)
                    ' PerformClick raises Click only on a button that can be selected, so Button1
                    ' is shown just for the click and hidden again.
                    bid.Button1.Visible = True
                    bid.Button1.PerformClick()
                    bid.Button1.Visible = False
                    With info(nr)
                        ' Transparency is applied only to windows flagged as GIF. A transparent
                        ' value of -1 makes the stored colour transparent, 1 calls
                        ' mache_eine_farbe_nicht_transparent, and any other value leaves the image
                        ' as loaded.
                        If .fe_gif = True Then
                            If .fe_pczinfo.transparent = -1 Then
                                bilder(.fe_bild).MakeTransparent(.fe_transparente_farbe)
                            ElseIf .fe_pczinfo.transparent = 1 Then
                                mache_eine_farbe_nicht_transparent(bilder(.fe_bild), .fe_transparente_farbe, False)
                            End If
                        End If
                        ' A positive halbtransparenz is applied regardless of the GIF flag.
                        If .fe_pczinfo.halbtransparenz > 0 Then mache_alle_farben_transparent(bilder(.fe_bild), .fe_pczinfo.halbtransparenz)
                        ' The preview is scaled by the view percentage: a 1200 x 800 image at
                        ' fe_ansicht 50 gives a 600 x 400 bitmap, with CInt rounding fractional
                        ' sizes.
                        Dim temp As New Bitmap(CInt(bilder(info(nr).fe_bild).Width * info(nr).fe_ansicht / 100), CInt(bilder(info(nr).fe_bild).Height * info(nr).fe_ansicht / 100))
                        Using g As Graphics = Graphics.FromImage(temp)
                            g.DrawImage(bilder(info(nr).fe_bild), 0, 0, temp.Width, temp.Height)
                        End Using
                        ' A copy is assigned so that temp can be disposed without affecting the
                        ' displayed image.
                        bid.inhalt.Image = New Bitmap(temp)
                        temp.Dispose()
                    End With

                    richtige_reihenfolge(nr)

                    If Hauptfenster.malgruppe.Visible = True Then
                        suche_layer(nr)
                    End If
                    restauriert = True
                    ' retten_verboten is cleared before rette_fenster is called. Because the undo
                    ' counter was reset earlier, its second argument is 1.
                    retten_verboten = False

                    rette_fenster(nr, info(nr).fe_undozaehler + 1)

                    bid.inhalt.Refresh()

                    With Hauptfenster
                        ' Status bar texts come from the restored settings. For example, a
                        ' fe_druckmass of 33.333 is rounded to 33.33 before it is shown.
                        .bilddaten1.Text = info(nr).fe_width.ToString & " x " & info(nr).fe_height.ToString & " Pixel "
                        .bilddaten2.Text = info(nr).fe_xaufl.ToString & " dpi"
                        .fensternummer.Text = "Fensternummer: " & nr.ToString
                        .Ansichtsgröße.Text = "Ansicht: " & info(nr).fe_ansicht.ToString & "%"
                        .druckausgabe.Text = "Druck: " & Math.Round(info(nr).fe_druckmass, 2).ToString & "%"
                        .hilfe.Text = ""
                    End With

                End With

            Catch ex As Exception
                ' fstream is still Nothing if opening the file failed, hence the check before
                ' closing.
                If fstream IsNot Nothing Then fstream.Close()
                MsgBox("Konnte Bild nicht wiederherstellen:" & vbNewLine & ex.ToString, MsgBoxStyle.OkOnly, "Wiederherstellungsfehler")

            End Try
        Else
            ' Reached only when the file at pfad no longer exists.
            MsgBox("Eine Restauration der vorherigen Zustandes ist leider nicht mehr möglich!", MsgBoxStyle.OkOnly, "Wiederherstellung")
        End If
        ' Clears the flag on the failure and missing-file paths as well. On success it was already
        ' cleared before rette_fenster.
        retten_verboten = False
    End Sub

    ''' <summary>
    ''' Reads an Int64 block length and throws InvalidDataException when it exceeds the bytes left
    ''' in the stream. Example: a stream of length 1000 at position 100 leaves 900, so a stored 950
    ''' throws while 900 is accepted. The byte buffers above are sized from this value.
    ''' </summary>
    Private Function lies_laenge(ByVal breader As BinaryReader) As Int64
        Dim wert As Int64 = breader.ReadInt64
        If wert > breader.BaseStream.Length - breader.BaseStream.Position Then Throw New InvalidDataException()
        Return wert
    End Function

End Module
