''' <summary>
''' A Windows form that turns a folder of pictures into web-ready JPEG files, each with a small HTML
''' page that shows it centred. The source button fills the list with every file in the folder whose
''' extension is an image type the form handles, all checked. The size fields, unit box and lock
''' button set the target size. The start button walks the checked entries: each picture (PCZ/PPZ
''' files first have their header read and the embedded image written to a temporary file) goes
''' through zoom, gets a free name from neuer_name, is saved as JPEG and gets its HTML page.
''' </summary>
Public Class webmaker
    ''' <summary>
    ''' Full paths from the last source-folder scan; the list view holds the same paths as item
    ''' text, and start_Click reads them from there.
    ''' </summary>
    Dim quelliste() As String

    ''' <summary>
    ''' The dialog result is not checked, so whatever SelectedPath holds is used. Only files
    ''' directly in the folder are listed. The list is cleared and the message shown only depending
    ''' on whether the folder has any files at all, so a folder holding only other file types leaves
    ''' an empty list and no message.
    ''' </summary>
    Private Sub quellsuche_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles quellsuche.Click
        FolderBrowserDialog1.ShowDialog()
        quellordner.Text = FolderBrowserDialog1.SelectedPath
        If IO.Directory.Exists(quellordner.Text) Then
            quelliste = IO.Directory.GetFiles(quellordner.Text)
            If quelliste.Length > 0 Then
                Dim ext As String
                ListView1.Items.Clear()
                For i = 0 To quelliste.Length - 1
                    ext = Me.ext(quelliste(i))
                    ' Case-insensitive match against the supported extensions, including the
                    ' PCZ/PPZ containers that start_Click unpacks itself.
                    If ext.ToUpper() = ".JPG" Or ext.ToUpper() = ".BMP" Or ext.ToUpper = ".JPEG" Or ext.ToUpper = ".TIF" Or ext.ToUpper = ".GIF" Or ext.ToUpper = ".PNG" Or ext.ToUpper = ".TIFF" Or ext.ToUpper = ".PCZ" Or ext.ToUpper = ".PPZ" Then
                        ListView1.Items.Add(quelliste(i))
                        ' The new item is always the last one, so its index is Count - 1.
                        Dim pos As Integer = ListView1.Items.Count - 1
                        ListView1.Items.Item(pos).Checked = True
                    End If
                Next
            Else
                MsgBox("Es wurden leider keine Bilder gefunden, die Cydanor bearbeiten kann.", Title:="Keine Bilder")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns everything from the last dot to the end, dot included, e.g. "C:\a\bild.Jpg" gives
    ''' ".Jpg". With no dot at all, pos becomes the length and the result is "". The dot is searched
    ''' in the whole path, so a dotted folder name above a file without extension gives the text
    ''' after that dot.
    ''' </summary>
    Private Function ext(file As String) As String
        Dim pos As Integer
        pos = file.LastIndexOf(".")
        If pos < 0 Then pos = file.Length
        ext = file.Substring(pos, Math.Max(0, file.Length - pos))
    End Function


    Private Sub zielordnersuche_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles zielordnersuche.Click
        FolderBrowserDialog1.ShowDialog()
        zielordner.Text = FolderBrowserDialog1.SelectedPath
    End Sub

    Private Sub abbruch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles abbruch.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Clicking the first column header toggles all checkmarks: if at least one item is checked,
    ''' all are cleared; otherwise all are checked.
    ''' </summary>
    Private Sub ListView1_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListView1.ColumnClick
        If e.Column = 0 Then
            If ListView1.CheckedItems.Count > 0 Then
                For n = 0 To ListView1.Items.Count - 1
                    ListView1.Items.Item(n).Checked = False
                Next
            Else
                For n = 0 To ListView1.Items.Count - 1
                    ListView1.Items.Item(n).Checked = True
                Next
            End If
        End If
    End Sub

    Private Sub webmaker_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Index 0 is the pixel unit; the handlers below treat index 1 as "Prozent".
        einheiten.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Computes a target size from the form fields and redraws the picture into a new 96-dpi bitmap
    ''' with bicubic interpolation. The caller still owns and must dispose both the input and the
    ''' result.
    ''' </summary>
    Private Function zoom(bild As Bitmap) As Bitmap
        Dim breit, hoch As Integer
        Dim newbildgr As Bitmap
        Dim orgbild As Bitmap
        Dim bildverhältnis As Single

        orgbild = bild

        ' Width divided by height, used to fill in the "auto" side, e.g. 800x600 gives 1.333.
        bildverhältnis = orgbild.Width / orgbild.Height

        If einheiten.Text = "Prozent" Then
            ' Percent mode scales each side by its own field, e.g. 800x600 at 50/50 gives 400x300.
            breit = orgbild.Width * Val(breite.Text) / 100
            hoch = orgbild.Height * Val(höhe.Text) / 100
        Else
            If höhe.Text = "auto" Then
                breit = Val(breite.Text)
                ' Pixel mode with height "auto": width 500 on an 800x600 picture gives 500 / 1.333
                ' = 375 for the height.
                hoch = breit / bildverhältnis
            ElseIf breite.Text = "auto" Then
                hoch = Val(höhe.Text)
                breit = hoch * bildverhältnis
            Else
                hoch = Val(höhe.Text)
                breit = Val(breite.Text)
            End If
        End If

        ' Shrinks to the computed size when the original is larger on either side. Otherwise it
        ' only copies at the original size, so pictures are never enlarged, e.g. 400x300 against a
        ' 500x375 target stays 400x300.
        If orgbild.Width > breit Or orgbild.Height > hoch Then
            newbildgr = New Bitmap(breit, hoch)
            newbildgr.SetResolution(96, 96)

            Using graphic = Graphics.FromImage(newbildgr)
                graphic.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                graphic.DrawImage(orgbild, New Rectangle(0, 0, newbildgr.Width, newbildgr.Height))
            End Using

            zoom = newbildgr

        Else

            Dim newbildkl As Bitmap = New Bitmap(orgbild.Width, orgbild.Height)
            newbildkl.SetResolution(96, 96)

            Using graphic = Graphics.FromImage(newbildkl)
                graphic.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                graphic.DrawImage(orgbild, New Rectangle(0, 0, newbildkl.Width, newbildkl.Height))
            End Using

            zoom = newbildkl

        End If

    End Function

    ''' <summary>
    ''' Runs only when items are checked, the target folder exists and both size fields are
    ''' non-empty; each failed check shows a message and focuses the field to correct. Each source
    ''' that still exists produces one JPEG and one HTML page with the same base name in the target
    ''' folder.
    ''' </summary>
    Private Sub start_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles start.Click
        Me.Cursor = Cursors.WaitCursor
        abbruch.Text = "Abbruch"
        Dim orgbild, newbild As Bitmap
        Dim r As IO.BinaryReader
        Dim quelle, ziel, htmpfad, sdame, dateiname As String
        Dim b() As Byte

        Dim checkeditems As ListView.CheckedListViewItemCollection = ListView1.CheckedItems()
        If checkeditems.Count > 0 Then 'bilder ausgewählt?
            If zielordner.Text > "" AndAlso IO.Directory.Exists(zielordner.Text) Then 'zielverzeichnis angegeben und vorhanden?
                If breite.Text > "" And höhe.Text > "" Then 'grösse eingegeben?
                    'progressbar einstellen
                    ProgressBar1.Maximum = checkeditems.Count - 1
                    ProgressBar1.Value = 0
                    ProgressBar1.Step = Math.Max(1, checkeditems.Count / 20)
                    For i = 0 To checkeditems.Count - 1 'schleife aller markierten dateien
                        ' The item text is the full source path put there by quellsuche_Click.
                        quelle = ListView1.CheckedItems.Item(i).Text
                        If IO.File.Exists(quelle) Then
                            dateiname = quelle.Substring(quelle.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1)
                            ' Every listed file passed the extension filter, so it contains a dot
                            ' to cut at.
                            dateiname = dateiname.Substring(0, dateiname.LastIndexOf("."))
                            Select Case ext(quelle).ToUpper
                                Case ".PCZ", ".PPZ"
                                    Me.Cursor = Cursors.WaitCursor
                                    Dim pchef As pczheader = New pczheader
                                    Using e_in = New IO.FileStream(quelle, IO.FileMode.Open, IO.FileAccess.Read)
                                        Using reader = New IO.BinaryReader(e_in)
                                            r = reader
                                            With r
                                                ' The header fields are read in their fixed file
                                                ' order and types; a zero print scale falls back to
                                                ' 100 and a zero background falls back to opaque
                                                ' white.
                                                pchef.druckmasstab = Math.Abs(.ReadSingle)
                                                If pchef.druckmasstab = 0 Then pchef.druckmasstab = 100
                                                pchef.ansicht = .ReadSingle
                                                pchef.auflösungx = .ReadInt32
                                                pchef.auflösungy = .ReadInt32
                                                pchef.realmass = .ReadSingle
                                                pchef.nully = .ReadSingle
                                                pchef.breite = .ReadSingle
                                                pchef.höhe = .ReadSingle
                                                pchef.startx = .ReadSingle
                                                pchef.starty = .ReadSingle
                                                pchef.zuordnung = .ReadInt32
                                                pchef.schirm = .ReadInt32
                                                pchef.hintergrund = .ReadInt32
                                                If pchef.hintergrund = 0 Then pchef.hintergrund = Drawing.Color.White.ToArgb
                                                pchef.transparente_farbe = .ReadInt32
                                                pchef.transparent = .ReadSingle
                                                pchef.halbtransparenz = .ReadSingle
                                                ' Everything after the header is read as the
                                                ' embedded image data; the count comes from the
                                                ' stream length and Len of the header structure.
                                                Dim dateilaenge As Integer = CType(e_in.Length - Len(pchef) + 4, Integer)
                                                b = .ReadBytes(dateilaenge)
                                                .Close()
                                                r = Nothing
                                            End With
                                        End Using
                                        e_in.Close()
                                    End Using

                                    sdame = tempfolder & "\ubiubi.jpg"
                                    ' The temporary file gets .bmp for PCZ and .jpg for PPZ so
                                    ' that Bitmap.FromFile can load the embedded data.
                                    If ext(quelle).ToUpper = ".PCZ" Then sdame = tempfolder & "\ubiubi.bmp"
                                    'structure abgearbeitet, jetzt bild
                                    Using e_out = New IO.FileStream(sdame, IO.FileMode.Create)
                                        Using w = New IO.BinaryWriter(e_out)
                                            w.Write(b)
                                        End Using
                                        e_out.Close()
                                    End Using

                                    orgbild = Bitmap.FromFile(sdame)

                                    newbild = zoom(orgbild)
                                    ' neuer_name always returns a free ".jpg" path, so no existing
                                    ' output is overwritten.
                                    ziel = neuer_name(zielordner.Text, dateiname, ext(quelle))
                                    htmpfad = ziel.Substring(ziel.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1)
                                    ' The base name is taken again from the final file name, so
                                    ' the HTML page gets the same numbered name as its JPEG.
                                    dateiname = htmpfad.Substring(0, htmpfad.LastIndexOf("."))
                                    newbild.Save(ziel, Imaging.ImageFormat.Jpeg)
                                    newbild.Dispose()
                                    ' The bitmap from FromFile keeps its file open until disposed,
                                    ' so the temporary file can be deleted only after this.
                                    orgbild.Dispose()
                                    IO.File.Delete(sdame)

                                    Dim lb = vbCrLf

                                    Dim html As String = "<!DOCTYPE html PUBLIC '-//W3C//DTD HTML 4.01 Transitional//EN'>" & lb
                                    html &= "<html>" & lb
                                    html &= "<head>" & lb
                                    html &= "<meta http-equiv='content-type' content='text/html;charset=utf-8'>" & lb
                                    html &= "<style type='text/css'>" & lb & ".auto-style1 {text-align: center;}" & lb & "</style>" & lb
                                    html &= "<title>" & htmpfad & "</title>" & lb
                                    html &= "</head>" & lb
                                    html &= "<body bgcolor='#ffffff'>" & lb
                                    ' The file name is escaped so that "%", "#" and "'" in it are
                                    ' not read as URL escapes, a fragment or the end of the
                                    ' single-quoted attribute.
                                    html &= "<p class='auto-style1'><img src='" & htmpfad.Replace("%", "%25").Replace("#", "%23").Replace("'", "%27") & "'></p>" & lb
                                    html &= "</body>" & lb
                                    html &= "</html>"

                                    ' The page lies next to the JPEG and refers to it by bare file
                                    ' name.
                                    Using e_out = New IO.StreamWriter(zielordner.Text & IO.Path.DirectorySeparatorChar & dateiname & ".html")
                                        e_out.Write(html)
                                    End Using

                                ' Common formats are loaded directly by GDI+ and go through the
                                ' same scale, save and page steps.
                                Case Else
                                    orgbild = Bitmap.FromFile(quelle)
                                    newbild = zoom(orgbild)
                                    ziel = neuer_name(zielordner.Text, dateiname, ext(quelle))
                                    htmpfad = ziel.Substring(ziel.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1)
                                    dateiname = htmpfad.Substring(0, htmpfad.LastIndexOf("."))
                                    newbild.Save(ziel, Imaging.ImageFormat.Jpeg)
                                    newbild.Dispose()
                                    orgbild.Dispose()

                                    Dim lb = vbCrLf

                                    Dim html As String = "<!DOCTYPE html PUBLIC '-//W3C//DTD HTML 4.01 Transitional//EN'>" & lb
                                    html &= "<html>" & lb
                                    html &= "<head>" & lb
                                    html &= "<meta http-equiv='content-type' content='text/html;charset=utf-8'>" & lb
                                    html &= "<style type='text/css'>" & lb & ".auto-style1 {text-align: center;}" & lb & "</style>" & lb
                                    html &= "<title>" & htmpfad & "</title>" & lb
                                    html &= "</head>" & lb
                                    html &= "<body bgcolor='#ffffff'>" & lb
                                    html &= "<p class='auto-style1'><img src='" & htmpfad.Replace("%", "%25").Replace("#", "%23").Replace("'", "%27") & "'></p>" & lb
                                    html &= "</body>" & lb
                                    html &= "</html>"

                                    Using e_out = New IO.StreamWriter(zielordner.Text & IO.Path.DirectorySeparatorChar & dateiname & ".html")
                                        e_out.Write(html)
                                    End Using

                                    orgbild.Dispose()

                            End Select
                        End If
                        ' Updated after every checked entry, including ones whose file no longer
                        ' exists.
                        ProgressBar1.Value = i
                    Next

                    ' The cancel button now reads as done; clicking it still just closes the form.
                    abbruch.Text = "Fertig"

                Else
                    MsgBox("Sie müssen Breite und Höhe der Bilder festlegen!")
                    breite.Focus()
                End If
            Else
                MsgBox("Bitte geben Sie unbedingt ein Zielverzeichnis an!")
                ' The red mark stays until the text changes, when zielordner_TextChanged resets
                ' it.
                zielordner.BackColor = Color.Red
                zielordner.Focus()
            End If
        End If
        Me.Cursor = Cursors.Default
        checkeditems = Nothing
    End Sub


    ''' <summary>
    ''' Tries "name.jpg" first, then "name0.jpg", "name1.jpg" and so on until a path does not exist.
    ''' With "bild.jpg" and "bild0.jpg" present, it returns "bild1.jpg".
    ''' </summary>
    Private Function neuer_name(ordner As String, namen As String, ext As String) As String
        Dim anh As Integer = 0
        Dim pfad As String
        pfad = ordner & IO.Path.DirectorySeparatorChar & namen & ".jpg"
        If IO.File.Exists(pfad) Then
            pfad = ordner & IO.Path.DirectorySeparatorChar & namen & anh.ToString & ".jpg"
            While IO.File.Exists(pfad) : anh += 1 : pfad = ordner & IO.Path.DirectorySeparatorChar & namen & anh.ToString & ".jpg" : End While
        End If
        neuer_name = pfad
    End Function


    ''' <summary>
    ''' With the lock at image 0, focusing the width makes the height follow: height becomes "auto"
    ''' in pixel mode with width 500, or both become 100 in percent mode.
    ''' </summary>
    Private Sub breite_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles breite.GotFocus
        If schloss.ImageIndex = 0 Then
            höhe.Text = "auto"
            If einheiten.SelectedIndex = 1 Then 'prozent
                breite.Text = "100"
                höhe.Text = "100"
            Else
                breite.Text = "500"
            End If
        End If

    End Sub

    Private Sub breite_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles breite.KeyDown
        ' Keys that nursingle rejects never reach the text box.
        If nursingle(e.KeyCode) = False Then e.SuppressKeyPress = True
    End Sub

    ''' <summary>
    ''' Mirror of breite_GotFocus: focusing the height makes the width "auto", or sets both to 100
    ''' in percent mode.
    ''' </summary>
    Private Sub höhe_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles höhe.GotFocus
        If schloss.ImageIndex = 0 Then
            breite.Text = "auto"
            If einheiten.SelectedIndex = 1 Then 'prozent
                höhe.Text = "100"
                breite.Text = "100"
            Else
                höhe.Text = "500"
            End If
        End If

    End Sub

    Private Sub höhe_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles höhe.KeyDown
        If nursingle(e.KeyCode) = False Then e.SuppressKeyPress = True
    End Sub

    Private Sub schloss_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles schloss.Click
        ' Xor 1 switches the image index between 0 (sides linked) and 1 (sides set separately).
        schloss.ImageIndex = schloss.ImageIndex Xor 1
        If schloss.ImageIndex = 0 Then
            ' Linked in pixel mode means width 500 and height "auto"; separate sides start at 500
            ' by 500 in pixels or 100 by 100 in percent.
            If einheiten.SelectedIndex = 0 Then
                breite.Text = "500"
                höhe.Text = "auto"
            Else
                breite.Text = "100"
                höhe.Text = "100"
            End If
        Else
            If einheiten.SelectedIndex = 1 Then 'prozent
                breite.Text = "100"
                höhe.Text = "100"
            Else
                breite.Text = "500"
                höhe.Text = "500"
            End If


        End If
    End Sub

    Private Sub einheiten_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles einheiten.SelectedValueChanged
        ' On switching to percent, the width is copied to the height, or the height to the width
        ' when the width is empty, so both start equal.
        If einheiten.Text = "Prozent" Then
            If breite.Text > "" Then
                höhe.Text = breite.Text
            Else
                If höhe.Text > "" Then breite.Text = höhe.Text
            End If
        End If
    End Sub

    Private Sub höhe_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles höhe.TextChanged
        ' When linked in percent mode, each size field copies its text into the other, keeping
        ' width and height percentages equal.
        If schloss.ImageIndex = 0 Then
            If einheiten.SelectedIndex = 1 Then 'prozent
                breite.Text = höhe.Text
            End If
        End If
    End Sub

    Private Sub breite_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles breite.TextChanged
        If schloss.ImageIndex = 0 Then
            If einheiten.SelectedIndex = 1 Then 'prozent
                höhe.Text = breite.Text
            End If
        End If
    End Sub

    Private Sub zielordner_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles zielordner.TextChanged
        ' Clears the red warning that start_Click sets for a missing target folder.
        zielordner.BackColor = Color.White

    End Sub

End Class
