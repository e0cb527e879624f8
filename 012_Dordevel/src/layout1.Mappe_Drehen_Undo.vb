' Handles a layout editor form's menu commands for passing saved layouts to the external
' katalogdruck.exe program, rotating and zooming images, filtering numeric key input, and keeping
' an undo history on disk. rette_layout writes each snapshot to a numbered file templayoutN.tmp
' under the layouts temp folder, and undo/redo reload the neighbouring number through
' layout_laden. layoutstand tracks the snapshot being shown and layoutrettung the newest one. The
' percent zoom calls rette_layout with layoutstand + 1, which discards every later snapshot.
' Launching the catalog program sets shared flags and starts the main window's file watcher on the
' directory of tempfile, which rette_layout also uses as scratch space for encoding images.
Imports System.IO
Imports System.Drawing.Drawing2D
Partial Public Class layout1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Starts the catalog program with no arguments. Only if the process starts does it point the
    ''' main window's watcher at the temp directory and set the flags. That leaves the menu item
    ''' disabled, so a second instance is not launched from here.
    ''' </summary>
    Private Sub MehrereLayoutseitenZuEinerMappeVerbindenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MehrereLayoutseitenZuEinerMappeVerbindenToolStripMenuItem.Click
        Dim h As New Process
        h.StartInfo.FileName = Application.StartupPath & "\katalogdruck.exe"
        If h.Start Then
            Hauptfenster.FileSystemWatcher1.Path = IO.Path.GetDirectoryName(tempfile)
            Hauptfenster.FileSystemWatcher1.EnableRaisingEvents = True
            MehrereLayoutseitenZuEinerMappeVerbindenToolStripMenuItem.Enabled = False
            layout_katalog = True
            katalogdruck_gestartet = True
        End If
    End Sub

    ''' <summary>
    ''' Saves the layout first if needed. If the save still leaves no saved file, nothing else
    ''' happens.
    ''' </summary>
    Private Sub LayoutSpeichernUndInEineMappeEinfügenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LayoutSpeichernUndInEineMappeEinfügenToolStripMenuItem.Click
        ' PerformClick runs the normal save handler, which is expected to set layout_gespeichert
        ' and letzter_layoutfile when it succeeds.
        If Not layout_gespeichert Then
            LayoutSpeichernToolStripMenuItem.PerformClick()
        End If
        If layout_gespeichert And letzter_layoutfile > "" Then
            OpenFileDialog1.Filter = "Layoutlisten|*.pcl"
            OpenFileDialog1.FileName = "*.pcl"
            OpenFileDialog1.Title = "Layoutliste auswählen"
            ' CheckFileExists is off, so the user may type a name that does not exist. Such a
            ' name, like a cancelled dialog, falls through to the Else branch below and offers to
            ' create a new list.
            OpenFileDialog1.CheckFileExists = False
            Dim erg As DialogResult = OpenFileDialog1.ShowDialog
            If erg = Windows.Forms.DialogResult.OK And IO.File.Exists(OpenFileDialog1.FileName) Then
                Dim liste As String = OpenFileDialog1.FileName
                Dim h As New Process
                h.StartInfo.FileName = Application.StartupPath & "\katalogdruck.exe"
                ' Both paths are wrapped in Chr(34) quotes so that paths containing spaces reach
                ' the catalog program as two separate arguments: the list first, then the layout
                ' file.
                h.StartInfo.Arguments = Chr(34) & liste & Chr(34) & " " & Chr(34) & letzter_layoutfile & Chr(34)
                If h.Start Then
                    LayoutSpeichernUndInEineMappeEinfügenToolStripMenuItem.Enabled = False
                    ' Both catalog menu items are disabled after a successful start, which blocks
                    ' further launches from this form.
                    MehrereLayoutseitenZuEinerMappeVerbindenToolStripMenuItem.Enabled = False
                    Hauptfenster.FileSystemWatcher1.Path = IO.Path.GetDirectoryName(tempfile)
                    Hauptfenster.FileSystemWatcher1.EnableRaisingEvents = True
                    katalogdruck_gestartet = True
                End If
            Else
                Dim erg1 As DialogResult = MsgBox("Möchten Sie eine neue Liste erstellen, in der als erstes Element dieses Layout geführt wird?", MsgBoxStyle.YesNo, "Keine Liste gewählt")
                If erg1 = Windows.Forms.DialogResult.Yes Then
                    Dim h As New Process
                    h.StartInfo.FileName = Application.StartupPath & "\katalogdruck.exe"
                    ' The literal "Neu" takes the place of the list path and asks the catalog
                    ' program to start a new list containing this layout.
                    h.StartInfo.Arguments = Chr(34) & "Neu" & Chr(34) & " " & Chr(34) & letzter_layoutfile & Chr(34)
                    If h.Start Then
                        LayoutSpeichernUndInEineMappeEinfügenToolStripMenuItem.Enabled = False
                        MehrereLayoutseitenZuEinerMappeVerbindenToolStripMenuItem.Enabled = False
                        Hauptfenster.FileSystemWatcher1.Path = IO.Path.GetDirectoryName(tempfile)
                        Hauptfenster.FileSystemWatcher1.EnableRaisingEvents = True
                        katalogdruck_gestartet = True
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub shortcut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles shortcut.Click
        ' Creates a desktop link to katalogdruck.exe with the application folder as its working
        ' directory. The button is hidden only when CreateShortcut reports success.
        If CreateShortcut(Environment.GetFolderPath(Environment.SpecialFolder.Desktop) & "\Katalogdruck.lnk", Application.StartupPath & "\katalogdruck.exe", "", "Kataloge aus Cydanorlayouts erstellen", Application.StartupPath) Then
            shortcut.Visible = False
        End If
    End Sub

    Private Sub DrehwinkelAuf0SetzenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DrehwinkelAuf0SetzenToolStripMenuItem.Click
        ' Only elements whose art is "bild" carry a rotation; for any other selected element, the
        ' command does nothing.
        If layout_feld(aktuelles_layoutelement).art = "bild" Then
            layout_feld(aktuelles_layoutelement).drehwinkel = 0
            element_winkel.Text = "Drehwinkel: 0°"
            male_vorschau()
            vorschau.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Normalises an angle into the range 0 to under 360 for display. For example, -90 Mod 360
    ''' gives -90, which becomes 270, and 450 gives 90. The result is a string, not a number.
    ''' </summary>
    Private Function dreh_winkel(ByVal zahl As Single) As String
        Dim zwischenwert As Single = zahl Mod 360
        If zwischenwert < 0 Then
            zwischenwert = 360 + zwischenwert
        End If
        Return zwischenwert.ToString
    End Function

    Private Sub BildNachGradangabeDrehenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BildNachGradangabeDrehenToolStripMenuItem.Click
        If layout_feld(aktuelles_layoutelement).art = "bild" Then
            zahleingabe.Text = "Bild nach Gradangabe drehen"
            zahleingabe.einheit.Image = My.Resources.winkel
            ' The dialog is pre-filled with the normalised angle, although the stored drehwinkel
            ' may lie outside 0 to 360.
            zahleingabe.wert.Text = dreh_winkel(layout_feld(aktuelles_layoutelement).drehwinkel)
            scan_aus(False)
            Dim erg As DialogResult = zahleingabe.ShowDialog
            scan_aus(True)
            If erg = Windows.Forms.DialogResult.OK Then
                ' The typed value is stored as entered, so 450 stays 450, while the label on the
                ' next line shows the normalised form "90".
                layout_feld(aktuelles_layoutelement).drehwinkel = CSng(zahleingabe.wert.Text)
                element_winkel.Text = dreh_winkel(layout_feld(aktuelles_layoutelement).drehwinkel)
                male_vorschau()
                Refresh()
            End If
        End If
    End Sub

    Private Sub Textdrehen_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Keys rejected by nursingle are swallowed before they reach the text box, which limits
        ' typing to characters that nursingle accepts.
        If Not nursingle(e.KeyValue) Then
            e.SuppressKeyPress = True
        End If
    End Sub

    Private Sub Textdrehen_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Every change re-applies the text settings through richte_text_ein and sets menü_aus.
        richte_text_ein()
        menü_aus = True

    End Sub

    Private Sub textgroesse_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If Not nursingle(e.KeyValue) Then
            e.SuppressKeyPress = True
        End If

    End Sub

    Private Sub textgroesse_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        richte_text_ein()
        ' The separate text editor is rebuilt only while it is visible, so that it reflects the
        ' new size.
        If Layout_Texteditor.Visible Then
            text_editor_einrichten()
        End If
        menü_aus = True

    End Sub


    ''' <summary>
    ''' A font change follows the same sequence as a size change: apply the settings, refresh a
    ''' visible editor, then set menü_aus.
    ''' </summary>
    Private Sub fontnamen_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        richte_text_ein()
        If Layout_Texteditor.Visible Then
            text_editor_einrichten()
        End If
        menü_aus = True

    End Sub

    Private Sub liniendicke_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles liniendicke.KeyDown
        ' nurinteger filters keys here, in contrast to the nursingle filter used on the text
        ' fields.
        If Not nurinteger(e.KeyValue) Then
            e.SuppressKeyPress = True
        End If
    End Sub

    Private Sub liniendicke_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles liniendicke.KeyUp
        ' For rectangle, ellipse and circle drawing, the thickness is forced to at least 1 after
        ' each key. An empty box gives Val = 0, which shows as "1", and "0" also becomes "1".
        If RechteckToolStripMenuItem.Checked Or EllipseToolStripMenuItem.Checked Or KreisToolStripMenuItem.Checked Then
            liniendicke.Text = Math.Max(1, Val(liniendicke.Text)).ToString
        End If
    End Sub

    Private Sub prozentzoom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles prozentzoom.Click
        zahleingabe.Text = "Alle Abbildungen gleichmäßig in Prozent zoomen."
        zahleingabe.überschrift.Text = "Nach dem Zoomen müssen die" & vbCrLf & "Abbildungen ev. neu angeordnet werden!"
        zahleingabe.wert.Text = "100"
        zahleingabe.einheit.Text = "%"
        scan_aus(False)
        Dim erg As DialogResult = zahleingabe.ShowDialog
        scan_aus(True)
        If erg = Windows.Forms.DialogResult.OK Then
            ' The percentage becomes a factor. For example, 50 gives 0.5, and zero or negative
            ' values are rejected in the Else branch.
            Dim prozentwert As Single = CSng(zahleingabe.wert.Text) / 100
            If prozentwert > 0 Then
                ' Every slot 0 to 5000 of layout_feld is visited, and only image elements are
                ' changed.
                For num As Integer = 0 To 5000
                    With layout_feld(num)
                        If .art = "bild" Then
                            ' The factor multiplies the current print scale rather than replacing
                            ' it. Zooming twice by 50% therefore turns 80 into 40 and then 20.
                            .druckmasstab *= prozentwert
                            ' The preview thumbnail is rebuilt at breite × druckmasstab / 100. For
                            ' example, breite 1000 at druckmasstab 40 gives a thumbnail 400 pixels
                            ' wide.
                            Dim kleinbild As New Bitmap(CInt(.breite * .druckmasstab / 100), CInt(.höhe * .druckmasstab / 100))
                            Using g As Graphics = Graphics.FromImage(kleinbild)
                                g.DrawImage(.bild, 0, 0, kleinbild.Width, kleinbild.Height)
                            End Using
                            If .kleines_bild IsNot Nothing Then
                                .kleines_bild.Dispose()
                            End If
                            ' The old thumbnail is disposed first. The element then keeps a clone,
                            ' so the working bitmap can be disposed straight away.
                            .kleines_bild = CType(kleinbild.Clone, Image)
                            kleinbild.Dispose()
                        End If
                    End With
                Next
                male_vorschau()
                vorschau.Refresh()
                layout_gespeichert = False
                KorrigiertesLayout.Enabled = letzter_layoutfile > ""
                ' The zoomed state is stored as the next undo snapshot, which also drops any redo
                ' snapshots beyond it.
                rette_layout(layoutstand + 1)
            Else
                MsgBox("bitte geben Sie eine Prozentangabe größer als Null ein!")
            End If


        End If
    End Sub

    ''' <summary>
    ''' Writes the whole layout as one binary snapshot into slot nummer of the undo history. It then
    ''' makes that slot both the current and the newest snapshot and deletes every higher slot.
    ''' </summary>
    Private Sub rette_layout(ByVal nummer As Integer)
        Dim kopfdaten As layout_header
        Dim tiefe As Integer
        Dim zählmerker As Integer
        Dim sortierindex As Integer
        Dim textrand As String
        Dim acht_bits(1) As Byte
        sortierindex = nummer
        ' When the requested slot is past the history limit, the history is shifted down. Slot 0
        ' is deleted and each file n+1 is renamed to n, so the snapshot goes into the last slot.
        ' With anzahl_undos = 10, a request for slot 10 renames 1..9 to 0..8 and writes slot 9.
        If sortierindex > prini.anzahl_undos - 1 Then
            If File.Exists(tempfolder & "\layouts\templayout0.tmp") Then
                File.Delete(tempfolder & "\layouts\templayout0.tmp")
            End If
            For num As Integer = 0 To prini.anzahl_undos - 2
                File.Move(tempfolder & "\layouts\templayout" & (num + 1).ToString & ".tmp", tempfolder & "\layouts\templayout" & num.ToString & ".tmp")
            Next
            sortierindex = prini.anzahl_undos - 1
        End If
        Dim quellpfad As String = tempfolder & "\layouts\templayout" & sortierindex.ToString & ".tmp"
        Dim fs As New FileStream(quellpfad, FileMode.Create)
        Dim r As New BinaryWriter(fs)
        zählmerker = 0

        'kopfdaten aufbauen und speichern
        tiefe = 5000
        ' Scans down from slot 5000 to the highest slot whose art is not empty.
        Do
            If layout_feld(tiefe).art > "" Then
                Exit Do
            Else
                tiefe -= 1
            End If
        Loop Until tiefe < 0
        ' The entry count is the highest used slot + 1. When only slot 0 is used the count is 1,
        ' and when no slot is used it keeps its default value.
        If tiefe > 0 Then
            kopfdaten.anzahl_einträge = tiefe + 1
        Else
            If layout_feld(0).art > "" Then
                kopfdaten.anzahl_einträge = 1
            End If
        End If
        ' The first header value identifies the file. It is followed by the entry count, which is
        ' overwritten at the end with the number of records actually written.
        kopfdaten.kennung = 1155682
        kopfdaten.hintergrundfarbe = druckfarbe
        kopfdaten.printer_orientierung = prini.layout_querformat
        ' The page size is stored in print units by dividing the preview image size by the window
        ' scale with integer division.
        kopfdaten.printer_fläche.Width = vorschau.Image.Width \ fenstermasstab
        kopfdaten.printer_fläche.Height = vorschau.Image.Height \ fenstermasstab
        kopfdaten.printer_rand = druckrand
        kopfdaten.dummy3 = 1
        With kopfdaten
            r.Write(.kennung)
            r.Write(.anzahl_einträge)
            r.Write(.hintergrundfarbe.ToArgb)
            r.Write(.printer_orientierung)
            r.Write(.printer_fläche.Width)
            r.Write(.printer_fläche.Height)
            r.Write(.printer_rand.Left)
            r.Write(.printer_rand.Right)
            r.Write(.printer_rand.Top)
            r.Write(.printer_rand.Bottom)
            ' The device resolution fields and dummy4 are never assigned here, so they are written
            ' with whatever values kopfdaten already holds.
            r.Write(.geräteauflösungx)
            r.Write(.geräteauflösungy)
            r.Write(.dummy3)
            r.Write(.dummy4)
        End With
        If kopfdaten.anzahl_einträge > 0 Then
            For i As Integer = 0 To kopfdaten.anzahl_einträge - 1

                ' Each record starts with its art string, and readers use it to decide which
                ' fields follow. Slots with an empty or unlisted art write nothing and are not
                ' counted.
                Select Case layout_feld(i).art

                    Case "linie"
                        With layout_feld(i)
                            r.Write(.art)
                            r.Write(.x)
                            r.Write(.y)
                            r.Write(.breite)
                            r.Write(.höhe)
                            ' The colour is converted to an ARGB integer through a temporary pen,
                            ' and the pen is disposed right after.
                            Dim farbstift As New Pen(.farbe)
                            Dim farbcode As Integer = farbstift.Color.ToArgb
                            r.Write(farbcode)
                            farbstift.Dispose()
                            r.Write(.font_size)
                            r.Write(.r_x)
                            zählmerker += 1
                        End With

                    Case "bild"
                        With layout_feld(i)
                            ' tempfile is cleared first, because the image is round-tripped
                            ' through it as a BMP file to obtain its bytes.
                            If File.Exists(tempfile) Then
                                File.Delete(tempfile)
                            End If

                            Dim zoombild As New Bitmap(.bild.Width, .bild.Height)
                            ' A missing or non-positive resolution is replaced by 360 in both
                            ' directions before encoding. That default is also written back into
                            ' the element.
                            If .horizontale_auflösung <= 0 Or .vertikale_auflösung <= 0 Then
                                .horizontale_auflösung = 360
                                .vertikale_auflösung = 360
                            End If
                            zoombild.SetResolution(.horizontale_auflösung, .vertikale_auflösung)
                            Using g As Graphics = Graphics.FromImage(zoombild)
                                g.DrawImage(.bild, 0, 0, zoombild.Width, zoombild.Height)
                            End Using
                            zoombild.Save(tempfile, Imaging.ImageFormat.Bmp)
                            zoombild.Dispose()
                            Dim fs2 As New FileStream(tempfile, FileMode.Open)
                            Dim bitreader As New BinaryReader(fs2)
                            ' The BMP file length becomes the byte count. acht_bits is resized to
                            ' exactly that size, filled, and the temp file is deleted.
                            Dim bildlaenge As Integer = CType(fs2.Length, Integer)
                            Array.Resize(Of Byte)(acht_bits, bildlaenge)
                            bitreader.Read(acht_bits, 0, bildlaenge)
                            bitreader.Close()
                            bitreader = Nothing
                            fs2.Close()
                            fs2.Dispose()
                            File.Delete(tempfile)

                            r.Write(.art)
                            ' The byte length is written right after the art, before the position
                            ' fields. A reader needs it to know how many raw image bytes follow
                            ' the header that schreibe_bildheader writes.
                            r.Write(bildlaenge)
                            r.Write(.x)
                            r.Write(.y)
                            r.Write(.breite)
                            r.Write(.höhe)
                            r.Write(.druckmasstab)
                            r.Write(.realmasstab)
                            r.Write(.drehwinkel)
                            r.Write(.horizontale_auflösung)
                            r.Write(.vertikale_auflösung)
                            r.Write(.transparenz)
                            r.Write(.transparente_farbe.ToArgb)
                            schreibe_bildheader(r, i)
                            r.Write(acht_bits, 0, acht_bits.Length)
                            zählmerker += 1
                            ' The buffer is shrunk back to zero so that a large image does not
                            ' keep its memory until the next image record.
                            Array.Resize(Of Byte)(acht_bits, 0)
                        End With


                    Case "rechteck", "gefülltes rechteck", "rechteck mit muster", "ellipse", "gefüllte ellipse", "ellipse mit muster", "gefüllter kreis", "kreis mit muster"

                        With layout_feld(i)
                            r.Write(.art)
                            r.Write(.x)
                            r.Write(.y)
                            r.Write(.breite)
                            r.Write(.höhe)
                            r.Write(.font_size)
                            r.Write(.r_x)
                            r.Write(.font_textrand)
                            ' Patterned shapes store the hatch style and the foreground and
                            ' background colours of pinsel, while the other listed shapes store a
                            ' single ARGB colour.
                            If (Not .art = "rechteck mit muster" And Not .art = "ellipse mit muster" And Not .art = "kreis mit muster") Then
                                Using stift As New Pen(.farbe)
                                    ' tiefe is reused here as a scratch variable. The entry count
                                    ' has already been written to the header, so this overwrite
                                    ' has no effect on it.
                                    tiefe = stift.Color.ToArgb
                                    r.Write(tiefe)
                                End Using
                            Else
                                r.Write(CInt(.pinsel.HatchStyle))
                                r.Write(.pinsel.ForegroundColor.ToArgb)
                                r.Write(.pinsel.BackgroundColor.ToArgb)
                            End If
                            zählmerker += 1
                        End With

                    Case "text"

                        With layout_feld(i)
                            r.Write(.art)
                            r.Write(.x)
                            r.Write(.y)
                            r.Write(.drehwinkel)
                            r.Write(.font_name)
                            r.Write(.font_size)
                            tiefe = CInt(.font_style)
                            r.Write(tiefe)
                            Using stift As New Pen(.farbe)
                                tiefe = stift.Color.ToArgb
                                r.Write(tiefe)
                            End Using
                            ' herkunft is stored with "|" and the outline width appended when the
                            ' text is outlined. A missing herkunft is replaced by "Pix mit
                            ' Unterlängen", both in the file and in the element.
                            If Not .herkunft Is Nothing Then
                                If .font_outlined Then
                                    textrand = .herkunft & "|" & .font_textrand.ToString
                                Else
                                    textrand = .herkunft
                                End If
                                r.Write(textrand)
                            Else
                                r.Write("Pix mit Unterlängen")
                                .herkunft = "Pix mit Unterlängen"
                            End If
                            r.Write(.font_anzeige)
                            r.Write(.breite)
                            r.Write(.höhe)
                            r.Write(.r_x)
                            r.Write(.r_y)
                            r.Write(.r_x1)
                            r.Write(.r_y1)
                            r.Write(.textinhalt)
                            ' An empty brush type is defaulted to a solid brush, which writes no
                            ' extra fields below. Hatch, gradient and texture brushes each append
                            ' their own fields in the order shown.
                            If .font_brushbezeichner.art = "" Then
                                .font_brushbezeichner.art = "System.Drawing.Solidbrush"
                            End If
                            r.Write(.font_brushbezeichner.art)
                            .font_brushbezeichner.outlined = .font_outlined
                            Select Case .font_brushbezeichner.art
                                Case "System.Drawing.Drawing2D.HatchBrush"
                                    r.Write(CInt(.font_brushbezeichner.unterart_hatch))
                                    r.Write(.font_brushbezeichner.startcolor.ToArgb)
                                    r.Write(.font_brushbezeichner.endcolor.ToArgb)
                                    r.Write(.font_brushbezeichner.outlined)
                                Case "System.Drawing.Drawing2D.LinearGradientBrush"
                                    r.Write(CInt(.font_brushbezeichner.unterart))
                                    r.Write(.font_brushbezeichner.startcolor.ToArgb)
                                    r.Write(.font_brushbezeichner.endcolor.ToArgb)
                                    r.Write(.font_brushbezeichner.outlined)
                                    r.Write(.font_brushbezeichner.ausschnitt.X)
                                    r.Write(.font_brushbezeichner.ausschnitt.Y)
                                    r.Write(.font_brushbezeichner.ausschnitt.Width)
                                    r.Write(.font_brushbezeichner.ausschnitt.Height)
                                Case "System.Drawing.TextureBrush"
                                    r.Write(.font_brushbezeichner.ausschnitt.X)
                                    r.Write(.font_brushbezeichner.ausschnitt.Y)
                                    r.Write(.font_brushbezeichner.ausschnitt.Width)
                                    r.Write(.font_brushbezeichner.ausschnitt.Height)
                                    r.Write(.font_brushbezeichner.outlined)
                                    Using speicher As New MemoryStream
                                        .font_brushbezeichner.Foto.Save(speicher, Imaging.ImageFormat.Bmp)
                                        Dim bytearray() As Byte = speicher.ToArray
                                        ' BinaryWriter.Write(Byte()) does not prefix a length, so
                                        ' the texture image's BMP byte count is written explicitly
                                        ' before the bytes.
                                        r.Write(bytearray.Length)
                                        r.Write(bytearray)
                                    End Using
                            End Select
                            zählmerker += 1
                        End With

                End Select
            Next
        End If

        ' Jumps back to the entry count in the header, right after the identifier, and replaces it
        ' with the number of records actually written. Skipped slots therefore do not make a
        ' reader expect more records than exist.
        r.Seek(4, SeekOrigin.Begin)
        r.Write(zählmerker)

        r.Close()
        r = Nothing
        fs.Close()
        fs.Dispose()

        ' The new snapshot becomes both the current and the newest one, so redo is always disabled
        ' right after saving.
        layoutrettung = sortierindex
        layoutstand = sortierindex
        undo.Enabled = layoutstand > 0
        redo.Enabled = layoutstand < layoutrettung

        ' Any snapshots above the new one belong to an undone branch and are deleted, so they
        ' cannot be redone.
        For n As Integer = sortierindex + 1 To prini.anzahl_undos - 1
            If File.Exists(tempfolder & "\layouts\templayout" & n.ToString & ".tmp") Then
                File.Delete(tempfolder & "\layouts\templayout" & n.ToString & ".tmp")
            End If
        Next
        FlushMemory()
    End Sub

    Private Sub undo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles undo.Click
        ' Loads the snapshot one below the current one. If that file does not exist, for example
        ' at slot 0, nothing changes.
        Dim undo_datei As String = tempfolder & "\layouts\templayout" & (layoutstand - 1).ToString & ".tmp"
        If File.Exists(undo_datei) Then
            layout_laden(undo_datei)
            layoutstand -= 1
            undo.Enabled = layoutstand > 0
            redo.Enabled = layoutstand < layoutrettung
            ' A layout with no used slots after undo counts as saved, so there are no unsaved
            ' changes to protect.
            If eintrag_zählen() = 0 Then
                layout_gespeichert = True
            End If
            ' The whole-layout image export and the show-all-images command depend on slot 0 being
            ' used.
            LayoutKomplettAlsBild.Enabled = layout_feld(0).art > ""
            AlleImLayoutEnthalteneBilderInFensternAnzeigenToolStripMenuItem.Enabled = layout_feld(0).art > ""

        End If
    End Sub

    ''' <summary>
    ''' Returns the index of the highest used slot when it is above 0, for example 3 when slot 3 is
    ''' the highest. It returns 1 when only slot 0 is used and 0 when none is used, so 0 means an
    ''' empty layout.
    ''' </summary>
    Private Function eintrag_zählen() As Integer
        Dim anzahl As Integer
        Dim index As Integer = 5000
        Do
            If layout_feld(index).art > "" Then
                Exit Do
            Else
                index -= 1
            End If
        Loop Until index < 0
        If index > 0 Then
            anzahl = index
        Else
            If layout_feld(0).art > "" Then
                anzahl = 1
            Else
                anzahl = 0
            End If
        End If
        Return anzahl
    End Function

    Private Sub redo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles redo.Click
        ' Loads the snapshot one above the current one. It exists only if nothing was saved since
        ' the last undo, because rette_layout deletes every higher slot.
        Dim redo_datei As String = tempfolder & "\layouts\templayout" & (layoutstand + 1).ToString & ".tmp"
        If File.Exists(redo_datei) Then
            layout_laden(redo_datei)
            layoutstand += 1
            undo.Enabled = layoutstand > 0
            redo.Enabled = layoutstand < layoutrettung
            If eintrag_zählen() = 0 Then
                layout_gespeichert = True
            End If
            LayoutKomplettAlsBild.Enabled = layout_feld(0).art > ""
            AlleImLayoutEnthalteneBilderInFensternAnzeigenToolStripMenuItem.Enabled = layout_feld(0).art > ""
        End If
    End Sub


End Class
