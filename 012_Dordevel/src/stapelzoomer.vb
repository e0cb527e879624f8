''' <summary>
''' Resizes images in bulk: every matching picture in a source folder is written at a new size into
''' a target folder, or, when the shared momentaner_rettungspfad is set, that single file is written
''' beside itself under a "_klein" name. The schloss toggle and the einheiten list decide two
''' things: whether one dimension reads "auto" and follows the aspect ratio, and whether numbers
''' mean pixels or percent. The focus, toggle and list handlers rewrite both size boxes whenever
''' that choice changes. Load switches the form into single-file mode before Shown adjusts the
''' width, and start_Click does all reading, scaling and saving in one pass. Cancel, a finished run
''' and a failed run each reset momentaner_rettungspfad to leer, so the next opening falls back to
''' folder mode.
''' </summary>
Public Class stapelzoomer
    ''' <summary>
    ''' Compared against the shared path and the size boxes to test whether they hold text, and
    ''' assigned to clear them.
    ''' </summary>
    Private leer As String = ""

    Private Sub abbruch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles abbruch.Click
        ' Clearing the shared path here keeps the next opening of the form from reusing this
        ' single file.
        momentaner_rettungspfad = leer
        Me.Close()
    End Sub

    Private Sub höhe_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles höhe.GotFocus
        ' With schloss on image 0, entering the height box makes height the driving dimension:
        ' width becomes "auto" and height gets the default of 100 for percent or 500 for pixels,
        ' overwriting what was typed before.
        If schloss.ImageIndex = 0 Then
            breite.Text = "auto"
            If einheiten.SelectedIndex = 1 Then
                höhe.Text = "100"
            Else
                höhe.Text = "500"
            End If
        End If
    End Sub

    Private Sub höhe_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles höhe.KeyDown
        ' Keys for which allgemeines.nursingle returns False are swallowed before they reach the
        ' box; breite uses the same filter.
        If Not allgemeines.nursingle(e.KeyCode) Then
            e.SuppressKeyPress = True
        End If
    End Sub

    Private Sub breite_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles breite.GotFocus
        ' Mirror of höhe_GotFocus: focusing width makes height "auto" and loads the width default
        ' for the current unit.
        If schloss.ImageIndex = 0 Then
            höhe.Text = "auto"
            If einheiten.SelectedIndex = 1 Then
                breite.Text = "100"
            Else
                breite.Text = "500"
            End If
        End If
    End Sub

    Private Sub breite_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles breite.KeyDown
        If Not allgemeines.nursingle(e.KeyCode) Then
            e.SuppressKeyPress = True
        End If
    End Sub

    Private Sub schloss_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles schloss.Click
        ' Xor 1 flips the image between 0 and 1; the branches below then reset both boxes to the
        ' defaults of the new state, discarding any typed values.
        schloss.ImageIndex = schloss.ImageIndex Xor 1
        If schloss.ImageIndex = 0 Then
            ' On image 0 in pixel mode, height is "auto"; in percent mode both get 100, which
            ' still keeps the ratio because both sides scale by the same factor.
            If einheiten.SelectedIndex = 0 Then
                breite.Text = "500"
                höhe.Text = "auto"
            Else
                breite.Text = "100"
                höhe.Text = "100"
            End If
        Else
            ' On image 1 both boxes get explicit values, so each dimension is scaled on its own.
            If einheiten.SelectedIndex = 1 Then
                breite.Text = "100"
                höhe.Text = "100"
            Else
                breite.Text = "500"
                höhe.Text = "500"
            End If
        End If
    End Sub

    Private Sub stapelzoomer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Folder mode is set up first and overridden below only when a single file was handed
        ' over; changing SelectedIndex can raise einheiten_SelectedIndexChanged, which rewrites
        ' the size boxes.
        einheiten.SelectedIndex = 0
        Label1.Text = "Quellordner"
        Label2.Text = "Zielordner"
        quellordner.Text = leer
        zielordner.Text = leer
        quellsuche.Enabled = True
        zielordnersuche.Enabled = True
        quellordner.Enabled = True
        zielordner.Enabled = True
        ' Without registriert the start button stays disabled, so the form opens but cannot run.
        If Not registriert Then start.Enabled = False
        If momentaner_rettungspfad > leer Then
            Label1.Text = "Quellpfad"
            Label2.Text = "Zielpfad"
            Dim quell As String
            Dim ziel As String
            With momentaner_rettungspfad
                Dim lage As Integer = .LastIndexOf(".")
                quell = momentaner_rettungspfad
                ' The suffix goes before the last dot, so "bild.png" becomes "bild_klein.png".
                ziel = .Substring(0, lage) + "_klein" + .Substring(lage)
                ' Deleting an older result lets the run write to the plain "_klein" name instead
                ' of stepping to a numbered variant.
                If IO.File.Exists(ziel) Then
                    Call System.IO.File.Delete(ziel)
                End If
            End With
            quellordner.Text = quell
            zielordner.Text = ziel
            quellsuche.Enabled = False
            zielordnersuche.Enabled = False
            quellordner.Enabled = False
            zielordner.Enabled = False
            ' Switching to percent raises einheiten_SelectedIndexChanged, which sets both boxes to
            ' 100 before Shown changes the width.
            einheiten.SelectedIndex = 1
        End If
    End Sub
    Private Sub quellsuche_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles quellsuche.Click
        ' The dialog result is not checked, so SelectedPath is copied into the box even after
        ' Cancel.
        FolderBrowserDialog1.ShowDialog()
        quellordner.Text = FolderBrowserDialog1.SelectedPath
    End Sub
    Private Sub zielordnersuche_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles zielordnersuche.Click
        FolderBrowserDialog1.ShowDialog()
        zielordner.Text = FolderBrowserDialog1.SelectedPath
    End Sub
    ''' <summary>
    ''' Checks source, target and sizes in nested order, each failure showing a message and focusing
    ''' the offending box; then each file is loaded, resized, redrawn and saved under a free name.
    ''' </summary>
    Private Sub start_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles start.Click
        Dim allfiles() As String
        Dim Rechteck As RectangleF
        Dim header As pczheader
        Dim lage As Integer = 0
        Dim ziel As String = ""
        If IO.Directory.Exists(quellordner.Text) _
            Or IO.File.Exists(momentaner_rettungspfad) Then
            ' Label2 reads "Zielpfad" only after Load entered single-file mode, where the target
            ' is a file path rather than an existing directory.
            If IO.Directory.Exists(zielordner.Text) Or Label2.Text = "Zielpfad" Then
                ' Both boxes must hold text; "auto" counts as filled.
                If breite.Text > leer And höhe.Text > leer Then
                    ReDim allfiles(0)
                    ' Single-file mode processes just the handed-over path; otherwise sammle_files
                    ' fills the list from the extension patterns.
                    If momentaner_rettungspfad > leer Then
                        allfiles(0) = quellordner.Text
                    Else
                        sammle_files(allfiles, quellordner.Text, _
                            "*.bmp;*.pcz;*.ppz;*.jpg;*.jpeg;*.gif;*.png;*.tif;*.wmf;*.ico")
                    End If
                    Dim i As Integer
                    Try
                        ' The bar runs from 0 to count minus 1 and is set to i after each file.
                        ProgressBar1.Maximum = allfiles.Length - 1
                        Dim origbild As Bitmap = New Bitmap(1, 1)
                        ' Cancel stays disabled for the whole run and is re-enabled on success or
                        ' failure.
                        abbruch.Enabled = False
                        For i = 0 To allfiles.Length - 1
                            Dim zählt As Integer = 0
                            Dim barray() As Byte
                            ' Text after the last separator; with no separator LastIndexOf gives
                            ' -1 and the whole string is used.
                            Dim einzelname As String = allfiles(i).Substring( _
                                    allfiles(i).LastIndexOf(IO.Path.DirectorySeparatorChar) + 1, _
                                    allfiles(i).Length - allfiles(i).LastIndexOf(IO.Path.DirectorySeparatorChar) - 1)
                            ' Uppercased so the Select Case branches match any spelling, e.g.
                            ' "Foto.Jpeg" gives "JPEG"; a name without a dot yields the whole
                            ' name.
                            Dim endung As String = einzelname.Substring( _
                                    einzelname.LastIndexOf(".") + 1, _
                                    einzelname.Length - einzelname.LastIndexOf(".") - 1).ToUpper()
                            If momentaner_rettungspfad = leer Then
                                ' Collisions are numbered from 0 per file: if "a.jpg" and
                                ' "0_a.jpg" exist, the target becomes "1_a.jpg".
                                ziel = zielordner.Text + IO.Path.DirectorySeparatorChar + einzelname
                                If IO.File.Exists(ziel) Then
                                    While IO.File.Exists(ziel)
                                        ziel = zielordner.Text + IO.Path.DirectorySeparatorChar + CStr(zählt) + "_" + einzelname
                                        zählt += 1
                                    End While
                                End If
                            Else
                                ' On collision the character before the dot is replaced by the
                                ' counter: "bild_klein.png" becomes "bild_klei0.png", then
                                ' "bild_klei1.png".
                                ziel = zielordner.Text
                                If IO.File.Exists(ziel) Then
                                    While IO.File.Exists(ziel)
                                        lage = ziel.LastIndexOf(".")
                                        ziel = ziel.Substring(0, lage - 1) + CStr(zählt) + _
                                          ziel.Substring(lage)
                                        zählt += 1
                                    End While
                                End If
                            End If
                            Select Case endung
                                ' The header is sixteen 4-byte values in a fixed order; the save
                                ' branch writes them back in the same order, so the two lists must
                                ' change together.
                                Case "PCZ", "PPZ"
                                    Using pcz As IO.FileStream = New IO.FileStream(allfiles(i), IO.FileMode.Open, IO.FileAccess.Read)
                                        Using br As IO.BinaryReader = New IO.BinaryReader(pcz)
                                            With br
                                                header.druckmasstab = Math.Abs(.ReadSingle())
                                                ' A zero scale is replaced by 100; a negative one
                                                ' was already made positive by Math.Abs.
                                                If header.druckmasstab = 0 Then header.druckmasstab = 100
                                                header.ansicht = .ReadSingle()
                                                header.auflösungx = .ReadInt32()
                                                header.auflösungy = .ReadInt32()
                                                header.realmass = .ReadSingle()
                                                header.nully = .ReadSingle()
                                                header.breite = .ReadSingle()
                                                header.höhe = .ReadSingle()
                                                header.startx = .ReadSingle()
                                                header.starty = .ReadSingle()
                                                header.zuordnung = .ReadInt32()
                                                header.schirm = .ReadInt32()
                                                header.hintergrund = .ReadInt32()
                                                header.transparente_farbe = .ReadInt32()
                                                header.transparent = .ReadSingle()
                                                header.halbtransparenz = .ReadSingle()

                                                ' The rest of the file holds the embedded picture;
                                                ' the count comes from the file length and
                                                ' Len(header), and ReadBytes stops early if the
                                                ' stream ends first.
                                                Dim endelen As Integer = CInt(pcz.Length - Len(header) + 4)
                                                barray = .ReadBytes(endelen)
                                            End With
                                        End Using
                                    End Using
                                    ' The picture reads its stream for as long as it lives,
                                    ' so the stream stays open with it.
                                    origbild = Image.FromStream(New IO.MemoryStream(barray))
                                Case "BMP", "PNG", "TIF", "TIFF", "JPG", "JPEG", "WMF", "ICO", "GIF"
                                    ' A Bitmap loaded from a path keeps that file open until
                                    ' origbild is disposed at the end of the iteration.
                                    origbild = New Bitmap(allfiles(i))
                            End Select
                            Dim origbreite As Single = origbild.Width
                            Dim orighöhe As Single = origbild.Height
                            Dim bildverhältnis As Single = origbreite / orighöhe
                            Dim neueBildbreite As Single
                            Dim neueBildhöhe As Single
                            ' Pixel mode: with 1600×1200 input (ratio 1.333) and width 500, height
                            ' becomes 500 / 1.333 = 375.
                            If einheiten.SelectedIndex = 0 Then
                                If höhe.Text = "auto" Then
                                    neueBildbreite = CSng(breite.Text)
                                    neueBildhöhe = neueBildbreite / bildverhältnis
                                ElseIf breite.Text = "auto" Then
                                    neueBildhöhe = CSng(höhe.Text)
                                    neueBildbreite = neueBildhöhe * bildverhältnis
                                Else
                                    ' With neither box on "auto" both values are used as given, so
                                    ' the aspect ratio can change.
                                    neueBildbreite = CSng(breite.Text)
                                    neueBildhöhe = CSng(höhe.Text)
                                End If
                            Else
                                ' Percent mode: 1600×1200 at 50 gives width 800 and height 800 /
                                ' 1.333 = 600.
                                If höhe.Text = "auto" Then
                                    neueBildbreite = origbreite * CSng(breite.Text) / 100
                                    neueBildhöhe = neueBildbreite / bildverhältnis
                                ElseIf breite.Text = "auto" Then
                                    neueBildhöhe = orighöhe * CSng(höhe.Text) / 100
                                    neueBildbreite = neueBildhöhe * bildverhältnis
                                Else
                                    neueBildbreite = origbreite * CSng(breite.Text) / 100
                                    neueBildhöhe = orighöhe * CSng(höhe.Text) / 100
                                End If
                            End If
                            ' CInt rounds to whole pixels, e.g. 374.6 to 375, while Rechteck keeps
                            ' the unrounded size for drawing.
                            Dim neuebild = New Bitmap(CInt(neueBildbreite), CInt(neueBildhöhe))
                            Rechteck.X = 0
                            Rechteck.Y = 0
                            Rechteck.Width = neueBildbreite
                            Rechteck.Height = neueBildhöhe
                            Using grafik As Graphics = Graphics.FromImage(neuebild)
                                ' Bicubic filtering keeps edges smooth when shrinking strongly.
                                grafik.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic
                                grafik.DrawImage(origbild, Rechteck)
                            End Using
                            'Datei speichern
                            Select Case endung
                                ' The output always keeps the format of the input extension.
                                Case "BMP"
                                    neuebild.Save(ziel, System.Drawing.Imaging.ImageFormat.Bmp)

                                Case "PCZ", "PPZ"
                                    ' The print scale is adjusted by the width change: stored
                                    ' width 1000, new width 500 and scale 50 give 50 × 2 = 100; a
                                    ' scale of exactly 100 is left as is.
                                    If header.druckmasstab <> 100 Then
                                        bildverhältnis = header.breite / neuebild.Width
                                        header.druckmasstab *= bildverhältnis
                                    End If
                                    ' The header then records the new pixel size.
                                    header.breite = neuebild.Width
                                    header.höhe = neuebild.Height
                                    Using mem As IO.MemoryStream = New IO.MemoryStream()
                                        ' PPZ embeds JPEG data, PCZ embeds BMP data.
                                        If endung = "PPZ" Then
                                            neuebild.Save(mem, System.Drawing.Imaging.ImageFormat.Jpeg)
                                        Else
                                            neuebild.Save(mem, System.Drawing.Imaging.ImageFormat.Bmp)
                                        End If
                                        'Content
                                        barray = mem.ToArray
                                    End Using
                                    ' FileMode.Create would overwrite, but ziel was already
                                    ' stepped to a name that did not exist.
                                    Using pcz_neu As IO.FileStream = New IO.FileStream(ziel, IO.FileMode.Create)
                                        Using bw As IO.BinaryWriter = New IO.BinaryWriter(pcz_neu)
                                            'header
                                            With bw
                                                ' Fields are written in exactly the order the
                                                ' reading branch expects, followed directly by the
                                                ' picture bytes.
                                                .Write(header.druckmasstab)
                                                .Write(header.ansicht)
                                                .Write(header.auflösungx)
                                                .Write(header.auflösungy)
                                                .Write(header.realmass)
                                                .Write(header.nully)
                                                .Write(header.breite)
                                                .Write(header.höhe)
                                                .Write(header.startx)
                                                .Write(header.starty)
                                                .Write(header.zuordnung)
                                                .Write(header.schirm)
                                                .Write(header.hintergrund)
                                                .Write(header.transparente_farbe)
                                                .Write(header.transparent)
                                                .Write(header.halbtransparenz)
                                                'Datenbytes
                                                .Write(barray)
                                            End With
                                        End Using
                                    End Using
                                Case "JPG", "JPEG"
                                    neuebild.Save(ziel, System.Drawing.Imaging.ImageFormat.Jpeg)
                                Case "GIF"
                                    neuebild.Save(ziel, System.Drawing.Imaging.ImageFormat.Gif)
                                Case "TIF", "TIFF"
                                    neuebild.Save(ziel, System.Drawing.Imaging.ImageFormat.Tiff)
                                Case "WMF"
                                    neuebild.Save(ziel, System.Drawing.Imaging.ImageFormat.Wmf)
                                Case "ICO"
                                    neuebild.Save(ziel, System.Drawing.Imaging.ImageFormat.Icon)
                                Case "PNG"
                                    neuebild.Save(ziel, System.Drawing.Imaging.ImageFormat.Png)
                            End Select
                            ' Disposing both images frees their memory and releases the source
                            ' file before the next one is opened.
                            origbild.Dispose()
                            neuebild.Dispose()
                            ProgressBar1.Value = i
                        Next
                        ' After a full run the shared path is cleared and the cancel button, now
                        ' labelled "FERTIG", closes the form.
                        momentaner_rettungspfad = leer
                        abbruch.Enabled = True
                        abbruch.Text = "FERTIG"
                    Catch ex As Exception
                        ' The loop stops at the first failing file, which allfiles(i) names; files
                        ' written before it remain and later ones are not processed.
                        MsgBox(ex.ToString() & vbCr & "Die Datei: " & _
                            allfiles(i) & " ist beschädigt.", MsgBoxStyle.OkOnly, _
                            "Übertragungsfehler")
                        abbruch.Enabled = True
                        momentaner_rettungspfad = leer
                    End Try
                Else
                    MsgBox("Bitte geben Sie Höhe und Breite für das neue Bildmass an!", _
                        MsgBoxStyle.OkOnly, "Breite u. Höhe angeben")
                    ' Focus goes to the first empty box, checking height before width.
                    If höhe.Text = leer Then
                        höhe.Focus()
                    Else
                        breite.Focus()
                    End If
                End If
            Else
                MsgBox("Geben Sie bitte einen existierenden Zielordner an!", _
                    MsgBoxStyle.OkOnly, "Verzeichnisfehler")
                zielordner.Focus()
            End If
        Else
            MsgBox("Geben Sie bitte ein existierendes Quellverzeichnis an!", _
                MsgBoxStyle.OkOnly, "Verzeichnisfehler")
            quellordner.Focus()
        End If
    End Sub

    Private Sub einheiten_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles einheiten.SelectedIndexChanged
        ' Any unit change resets both boxes: pixel mode gives 500 wide with height "auto" or 500
        ' depending on schloss, percent mode gives 100 for both.
        If einheiten.SelectedIndex = 0 Then
            If schloss.ImageIndex = 0 Then
                breite.Text = "500"
                höhe.Text = "auto"
            Else
                breite.Text = "500"
                höhe.Text = "500"
            End If
        Else
            breite.Text = "100"
            höhe.Text = "100"
        End If
    End Sub

    Private Sub stapelzoomer_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' Shown runs after Load, so in single-file mode this 50 replaces the width of 100 set when
        ' Load switched to percent, while height stays 100.
        If momentaner_rettungspfad > leer Then
            breite.Text = "50"
        End If
    End Sub
End Class
