' Writes a snapshot of one image window to a numbered temporary file in temporaire_malebenen so it
' can serve as an undo step, then prunes the undo and redo files and updates the undo and redo
' controls. The snapshot is one BinaryWriter stream holding the window's info record, its base
' image, each layer listed by finde_layer and each non-empty text entry of ti_aktuell, in a fixed
' order that any reader must follow field for field. Each image is stored as TIFF bytes: it is
' saved to a shared scratch file, read back, and written after its Int64 length. The shared flag
' retten_verboten blocks nested saves while one is running, and the window's paint timer is
' switched off first.
Partial Module allgemeines

    Public Sub rette_fenster(ByVal fenummer As Integer, ByRef zaehler As Integer)
        ' Acts as a re-entrancy guard: while a save is running, or while other code has set the
        ' flag, the call returns at once and writes nothing.
        If retten_verboten = True Then Exit Sub
        If System.IO.Directory.Exists(temporaire_malebenen) = False Then IO.Directory.CreateDirectory(temporaire_malebenen)
        ' The file name encodes window and undo step, e.g. window 3 at step 7 gives "sa3-7.tmp";
        ' FileMode.Create below overwrites an older snapshot of the same step.
        Dim filename As String = temporaire_malebenen & "\sa" & fenummer.ToString & "-" & zaehler.ToString & ".tmp"
        Dim fsn As New System.IO.FileStream(filename, IO.FileMode.Create)
        Dim output As New IO.BinaryWriter(fsn)
        Dim tiffname As String = temporaire_malebenen & "\temp.tif"
        ' Receives the layer indices from finde_layer; the loop further down stops at the first
        ' negative entry, so that list must end with a negative value.
        Dim os_array(5000) As Integer

        Dim f As Bildfenster = fensterobjekt(fenummer)
        ' The paint timer is stopped so that no timed redraw runs while the window's bitmaps are
        ' copied.
        f.maltimer.Enabled = False
        retten_verboten = True
        Try
            With info(fenummer)
                output.Write(.fe_tag)   ' 0 Bildfenstertag
                output.Write(.fe_name)
                'Ein Bitmap erstellen, um die Bilddaten zu übertragen.
                Dim bm As New System.Drawing.Bitmap(bilder(.fe_bild))
                bm.Save(tiffname, System.Drawing.Imaging.ImageFormat.Tiff)
                Dim fs As New System.IO.FileStream(tiffname, IO.FileMode.Open)
                Dim br As New IO.BinaryReader(fs)
                ' fs.Length is a Long, so the prefix is an 8-byte Int64 and the TIFF bytes follow
                ' it directly.
                output.Write(fs.Length)
                Dim byteliste(fs.Length - 1) As Byte
                br.Read(byteliste, 0, fs.Length)
                output.Write(byteliste, 0, fs.Length)
                fs.Close()
                fs.Dispose()
                bm.Dispose()
                If IO.File.Exists(tiffname) = True Then IO.File.Delete(tiffname)

                output.Write(.fe_posx)
                output.Write(.fe_posy)
                output.Write(.fe_width)
                output.Write(.fe_height)
                output.Write(.fe_ansicht)
                output.Write(.fe_xaufl)
                output.Write(.fe_yaufl)
                output.Write(.fe_farbtiefe)
                ' Copying the value into an Integer first makes the writer store exactly four
                ' bytes for the format.
                Dim i_wert As Integer = .fe_format
                output.Write(i_wert)
                output.Write(.fe_gespeichert)
                output.Write(.fe_geändert)
                output.Write(.fe_auswahl.X)
                output.Write(.fe_auswahl.Y)
                output.Write(.fe_auswahl.Width)
                output.Write(.fe_auswahl.Height)
                output.Write(.fe_linie_start.X)
                output.Write(.fe_linie_start.Y)
                output.Write(.fe_linie_end.X)
                output.Write(.fe_linie_end.Y)
                output.Write(.fe_druckmass)
                output.Write(.fe_linie)
                ' Colors are stored as 32-bit ARGB integers so that a reader can rebuild them with
                ' Color.FromArgb.
                Dim farbeig As Integer = .fe_transparente_farbe.ToArgb
                output.Write(farbeig)
                output.Write(.fe_pczinfo.ansicht)
                output.Write(.fe_pczinfo.auflösungx)
                output.Write(.fe_pczinfo.auflösungy)
                output.Write(.fe_pczinfo.breite)
                output.Write(.fe_pczinfo.druckmasstab)
                output.Write(.fe_pczinfo.transparente_farbe)
                output.Write(.fe_pczinfo.transparent)
                output.Write(.fe_pczinfo.halbtransparenz)
                ' An empty or missing dimension text is replaced by a fixed marker string, so a
                ' string is always present at this position.
                If .fe_bemassung > "" Then
                    output.Write(.fe_bemassung)
                Else
                    output.Write("keine Bemassung")
                End If
                output.Write(.fe_hintergrundfarbe.ToArgb)
                ' The record keeps the step number of its own snapshot, which is written next.
                .fe_undozaehler = zaehler
                output.Write(.fe_undozaehler)
                output.Write(.fe_lassodatenzaehler)
                output.Write(.fe_lassodaten)
                output.Write(.fe_lassoneubeginn)

                output.Write(.fe_ausschnittstart.X)
                output.Write(.fe_ausschnittstart.Y)

                ' The count returned here is written first; layer records are still read out of
                ' os_array until the negative terminator.
                Dim ebenen_anz As Integer = finde_layer(os_array, fenummer)
                output.Write(ebenen_anz)
                If ebenen_anz >= 0 Then
                    Dim h As Integer = 0
                    Do
                        If os_array(h) < 0 Then Exit Do
                        With ebenen(os_array(h))
                            output.Write(.fensternummer)
                            output.Write(.ebene)
                            output.Write(.breite)
                            output.Write(.hoehe)
                            Dim bmt As New System.Drawing.Bitmap(.bild)
                            bmt.Save(tiffname, System.Drawing.Imaging.ImageFormat.Tiff)
                            Dim fst As New System.IO.FileStream(tiffname, IO.FileMode.Open)
                            Dim brt As New IO.BinaryReader(fst)
                            output.Write(fst.Length)
                            Dim bytelistet(fst.Length - 1) As Byte
                            brt.Read(bytelistet, 0, fst.Length)
                            output.Write(bytelistet, 0, fst.Length)
                            fst.Close()
                            fst.Dispose()
                            bmt.Dispose()

                            ' A missing change image is written as a length of zero with no bytes,
                            ' so a reader can take 0 to mean no image.
                            If .veränderungsbild Is Nothing = False Then
                                Dim bx As New System.Drawing.Bitmap(.veränderungsbild)
                                bx.Save(tiffname, System.Drawing.Imaging.ImageFormat.Tiff)
                                Dim fsx As New System.IO.FileStream(tiffname, IO.FileMode.Open)
                                Dim brx As New IO.BinaryReader(fsx)
                                output.Write(fsx.Length)
                                Dim byteliste2(fsx.Length - 1) As Byte
                                brx.Read(byteliste2, 0, fsx.Length)
                                output.Write(byteliste2, 0, fsx.Length)
                                fsx.Close()
                                fsx.Dispose()
                                bx.Dispose()
                            Else
                                output.Write(CLng(0))
                            End If
                            output.Write(.check)
                            output.Write(.sel)
                            output.Write(.auswahl.X)
                            output.Write(.auswahl.Y)
                            output.Write(.auswahl.Width)
                            output.Write(.auswahl.Height)

                            output.Write(.veränderung.X)
                            output.Write(.veränderung.Y)
                            output.Write(.veränderung.Width)
                            output.Write(.veränderung.Height)

                            output.Write(.lasso_auswahl.X)
                            output.Write(.lasso_auswahl.Y)
                            output.Write(.lasso_auswahl.Width)
                            output.Write(.lasso_auswahl.Height)

                            output.Write(.lassodatenzähler)
                            output.Write(.drehwinkel)
                            ' BinaryWriter cannot write a Nothing string, so an empty string is
                            ' stored in the layer and written instead.
                            If .lassodaten Is Nothing Then .lassodaten = ""
                            output.Write(.lassodaten)
                            output.Write(.lassodatenneubeginn_ebene)
                        End With
                        h += 1
                    Loop
                End If
                ' The first pass over all 1001 slots only counts non-empty texts, so the count can
                ' come before the records; the second pass writes them in the same slot order.
                Dim textcount As Integer = 0
                For i As Integer = 0 To 1000
                    If ti_aktuell(i).inhalt > "" Then
                        textcount += 1
                    End If
                Next
                output.Write(textcount)
                If textcount > 0 Then
                    For i As Integer = 0 To 1000
                        With ti_aktuell(i)
                            If .inhalt > "" Then
                                output.Write(.cursor_pos)
                                output.Write(.fontdarstellung)
                                Dim pinsel As System.Drawing.Brush = .fontfarbe
                                ' Only a SolidBrush has one color to store; for other brushes the
                                ' background color of the main window's textart_farbe control is
                                ' written in its place.
                                If TypeOf .fontfarbe Is System.Drawing.SolidBrush Then
                                    Dim sb As Drawing.SolidBrush = .fontfarbe
                                    output.Write(sb.Color.ToArgb)
                                Else
                                    output.Write(hauptfenster.textart_farbe.BackColor.ToArgb)
                                End If
                                output.Write(.farbe.ToArgb)
                                If .brushbezeichner.art > "" Then
                                    output.Write(.brushbezeichner.art)
                                Else
                                    output.Write("Nothing")
                                End If
                                ' The clipping rectangle is always written as four integers; a
                                ' width of zero or less is written as four zeros.
                                If .brushbezeichner.ausschnitt.Width > 0 Then
                                    Dim rect As Rectangle = .brushbezeichner.ausschnitt
                                    output.Write(rect.X)
                                    output.Write(rect.Y)
                                    output.Write(rect.Width)
                                    output.Write(rect.Height)
                                Else
                                    For z As Integer = 1 To 4
                                        output.Write(CInt(0))
                                    Next
                                End If
                                output.Write(.brushbezeichner.startcolor.ToArgb)
                                output.Write(.brushbezeichner.endcolor.ToArgb)
                                output.Write(.brushbezeichner.outlined)
                                output.Write(.brushbezeichner.textrand)
                                output.Write(If(.brushbezeichner.art, ""))
                                output.Write(.outlined)
                                output.Write(.textrand)
                                If .brushbezeichner.unterart.GetType.ToString > "" Then
                                    Dim s As String = .brushbezeichner.unterart.ToString
                                    output.Write(s)
                                Else
                                    output.Write("Nothing")
                                End If
                                If .brushbezeichner.unterart_hatch.GetType.ToString > "" Then
                                    Dim s As String = .brushbezeichner.unterart_hatch.ToString
                                    output.Write(s)
                                Else
                                    output.Write("Nothing")
                                End If
                                ' Texture brushes also carry their image, stored like the other
                                ' images as an Int64 length followed by TIFF bytes, using tempfile
                                ' as scratch.
                                If .brushbezeichner.art = "System.Drawing.TextureBrush" Then
                                    .brushbezeichner.Foto.Save(tempfile, System.Drawing.Imaging.ImageFormat.Tiff)
                                    Dim fsb As New System.IO.FileStream(tempfile, IO.FileMode.Open)
                                    Dim brb As New IO.BinaryReader(fsb)
                                    output.Write(fsb.Length)
                                    Dim bytelisteb(fsb.Length - 1) As Byte
                                    brb.Read(bytelisteb, 0, fsb.Length)
                                    output.Write(bytelisteb, 0, fsb.Length)
                                    brb.Close()
                                    fsb.Close()
                                    System.IO.File.Delete(tempfile)
                                End If
                                output.Write(.fontgrösse)
                                output.Write(.fontname)
                                output.Write(.inhalt)
                                output.Write(.winkel)
                                output.Write(.x)
                                output.Write(.y)
                                output.Write(.einheit)
                                output.Write(.höhe_in_einheit)
                            End If
                        End With
                    Next
                End If

                ' Removes the shared scratch TIFF once every image has been copied into the
                ' snapshot.
                If IO.File.Exists(tiffname) = True Then IO.File.Delete(tiffname)
            End With
            ' The stream is closed before the cleanup below, so the new snapshot is complete on
            ' disk before the other files are checked.
            fsn.Close()
            fsn.Dispose()
            'erst jetzt räumen, weil sich das Redo - bzw Undo-Register geändert haben kann
            Dim z1 As Integer = zaehler + 1
            ' Every file after the current step is a redo state that this new snapshot replaces;
            ' with zaehler 7 and anzahl_undos 10, files 8 to 16 are deleted.
            Dim z_end As Integer = zaehler + prini.anzahl_undos - 1
            For i As Integer = z1 To z_end
                If IO.File.Exists(temporaire_malebenen & "\sa" & fenummer.ToString & "-" & i.ToString & ".tmp") = True Then IO.File.Delete(temporaire_malebenen & "\sa" & fenummer.ToString & "-" & i.ToString & ".tmp")
            Next
            hauptfenster.redo.Enabled = False
            hauptfenster.WiederholenToolStripMenuItem.Enabled = False
            ' Drops the snapshot that falls out of the undo window: with zaehler 12 and
            ' anzahl_undos 10, file 2 is deleted; with zaehler 7 the index would be -3, so nothing
            ' is deleted.
            If zaehler - prini.anzahl_undos >= 0 Then
                If IO.File.Exists(temporaire_malebenen & "\sa" & fenummer.ToString & "-" & (zaehler - prini.anzahl_undos).ToString & ".tmp") = True Then
                    IO.File.Delete(temporaire_malebenen & "\sa" & fenummer.ToString & "-" & (zaehler - prini.anzahl_undos).ToString & ".tmp")
                End If
            End If
            ' Undo is enabled only when the previous step's snapshot exists, e.g. "sa3-6.tmp"
            ' after saving step 7.
            If IO.File.Exists(temporaire_malebenen & "\sa" & fenummer.ToString & "-" & (zaehler - 1).ToString & ".tmp") = True Then
                hauptfenster.undo.Enabled = True
                hauptfenster.RückgängigToolStripMenuItem.Enabled = True
            Else
                hauptfenster.undo.Enabled = False
                hauptfenster.RückgängigToolStripMenuItem.Enabled = False
            End If
        Catch ex As Exception
            ' On failure the partial snapshot is closed but left on disk, and the exception text
            ' is shown to the user.
            fsn.Close()
            fsn.Dispose()
            MsgBox("Konnte Zustand nicht speichern:" & vbNewLine & ex.ToString, , "Fehlspeicherung")
        End Try
        ' The guard is cleared on both the success and the error path, so later saves are not
        ' blocked.
        retten_verboten = False
    End Sub

End Module
