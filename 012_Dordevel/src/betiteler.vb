' Stamps a caption onto every image in a source folder and writes each result, under the same file
' name, into a target folder. When the form is shown, it fills the font, size and colour lists and
' sets defaults, and the OK button stays disabled until the caption box has text. The OK handler
' builds one brush and one font from the current choices. For each supported image it copies the
' picture into a bitmap, places the measured caption by the alignment options, draws it and saves
' it in the format of its extension. A progress bar follows the file loop, and the form closes
' when the loop ends.
Imports System.IO
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Public Class betiteler

    Private Sub betiteler_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        ' Every installed font family name goes into the font list, so the selected item later is
        ' a plain family name string.
        Dim fontset As New System.Drawing.Text.InstalledFontCollection
        ' fonts werden zur Combobox hinzugefügt
        For Each ff As FontFamily In fontset.Families
            fonts.Items.Add(ff.Name)
        Next

        fontset.Dispose()

        ' Standardschriftart Arial
        fonts.SelectedItem = "Arial"

        ' Fontgrößen von 6-200 zufügen
        For x As Integer = 6 To 200
            ' Sizes are stored as strings, so the default below is chosen with the string "11",
            ' and ok_Click turns the choice back into a number with Int.
            groesse.Items.Add(x.ToString)
        Next

        Dim farbe As Color

        ' The colour converter's standard values are the named colours, and each is stored as its
        ' KnownColor value, which ok_Click turns back into a Color with FromKnownColor.
        For Each farbe In System.ComponentModel.TypeDescriptor.GetConverter(GetType(Color)).GetStandardValues()
            farbbox.Items.Add(farbe.ToKnownColor)
        Next

        ' Defaultschriftgröße 11
        groesse.SelectedItem = "11"

        ' Defaultschriftstil normal
        normal.Checked = True

        ' Schrift weiß
        Dim i As Integer
        i = 0
        ' KnownColor items print as their names, so this walks the list up to the entry named
        ' White and selects it.
        Do Until farbbox.Items.Item(i).ToString = "White"
            i += 1
        Loop
        farbbox.SelectedIndex = i

        ' OK stays disabled until titel_TextChanged sees a caption.
        ok.Enabled = False

    End Sub

    Private Sub abbruch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles abbruch.Click
        Me.Close()
    End Sub

    Private Sub ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ok.Click

        ' Comparing a string with > "" is true only for non-empty text, so both folders and the
        ' caption must be filled in.
        If quellordner.Text > "" And zielordner.Text > "" And titel.Text > "" Then
            Dim files As String() = IO.Directory.GetFiles(quellordner.Text)

            Dim datei As String
            Dim datentyp As String
            Dim aa As Graphics
            Dim bitma As Bitmap
            Dim x As New SizeF

            Dim dateimitpfad As String
            Dim dateiohnepfad As String


            ' Farbe ermitteln
            Dim ff As SolidBrush
            ' SelectedItem holds a KnownColor value from the Shown handler, so it converts
            ' straight back to the chosen colour.
            ff = New SolidBrush(Color.FromKnownColor(farbbox.SelectedItem))

            ' Stil ermitteln
            Dim fs As System.Drawing.FontStyle
            Dim i As Integer = 0

            fs = New FontStyle
            ' Regular is the empty style, so each checked box ORs in its flag: bold plus italic
            ' gives Bold Or Italic.
            fs = FontStyle.Regular
            If fett.Checked Then
                fs = fs Or FontStyle.Bold
            End If
            If unterstrichen.Checked Then
                fs = fs Or FontStyle.Underline
            End If
            If italic.Checked Then
                fs = fs Or FontStyle.Italic
            End If

            ' Schriftart ermitteln
            Dim schrift As System.Drawing.Font
            ' The size is given in pixels, so size 11 draws 11-pixel-high text whatever the
            ' resolution of the image.
            schrift = New Font(fonts.SelectedItem.ToString, Int(groesse.SelectedItem), fs, GraphicsUnit.Pixel)

            With ProgressBar1
                .Minimum = 0
                ' Max covers an empty folder, where Length - 1 would be -1; with 5 files the bar
                ' runs from 0 to 4, and i reaches 4 on the last file.
                .Maximum = Math.Max(0, files.Length - 1)
                .Step = 1
                .Value = 0
            End With

            For Each datei In files
                datentyp = Path.GetExtension(datei).ToUpper
                ' Only these extensions, compared in upper case, are processed; other files are
                ' skipped but still advance the progress bar.
                If datentyp = ".JPG" Or datentyp = ".JPEG" Or datentyp = ".BMP" Or datentyp = ".PNG" Or datentyp = ".TIF" Or datentyp = ".TIFF" Or datentyp = ".GIF" Then
                    ' A copy in a drawable format is made, so palette images such as GIF can be
                    ' drawn on and the source file is closed before saving.
                    Using src As Image = Image.FromFile(datei)
                        bitma = New Bitmap(src)
                    End Using
                    aa = Graphics.FromImage(bitma)
                    Try

                        x = aa.MeasureString(titel.Text, schrift)

                        Dim pos As System.Drawing.Point

                        ' If no horizontal option is checked, X stays 0, and Y likewise stays 0
                        ' without a vertical one; for an 800-pixel-wide image and a 200-pixel
                        ' caption, Mitte gives X = 300 and Rechts gives X = 600.
                        If Links.Checked = True Then
                            pos.X = 0
                        End If
                        If Mitte.Checked = True Then
                            pos.X = (bitma.Width - x.Width) / 2
                        End If
                        If Rechts.Checked = True Then
                            pos.X = bitma.Width - x.Width
                        End If

                        If Unten.Checked = True Then
                            pos.Y = bitma.Height - x.Height
                        End If
                        If Oben.Checked = True Then
                            pos.Y = 0
                        End If


                        aa.DrawString(titel.Text, schrift, ff, pos)

                        ' Dateinamen ohne Pfad extrahieren:
                        dateiohnepfad = datei.Substring(datei.LastIndexOf(IO.Path.DirectorySeparatorChar))


                        ' The name keeps its leading separator from LastIndexOf, so it joins the
                        ' target folder with it: "C:\a\b.jpg" becomes "\b.jpg".
                        dateimitpfad = zielordner.Text & dateiohnepfad

                        ' save file
                        Select Case datentyp
                            ' Each image is written in the format its extension names, so the
                            ' output keeps the type and file name of the source.
                            Case ".JPG", ".JPEG"
                                bitma.Save(dateimitpfad, Imaging.ImageFormat.Jpeg)
                            Case ".BMP"
                                bitma.Save(dateimitpfad, Imaging.ImageFormat.Bmp)
                            Case ".PNG"
                                bitma.Save(dateimitpfad, Imaging.ImageFormat.Png)
                            Case ".TIF", ".TIFF"
                                bitma.Save(dateimitpfad, Imaging.ImageFormat.Tiff)
                            Case ".GIF"
                                bitma.Save(dateimitpfad, ImageFormat.Gif)
                        End Select
                    Finally
                        ' Graphics and bitmap are released even when drawing or saving fails.
                        aa.Dispose()
                        bitma.Dispose()
                    End Try
                End If
                ' i counts every file, image or not, so the bar tracks the position in the full
                ' listing.
                ProgressBar1.Value = i
                i += 1
            Next
            Me.Close()

        Else
            ' betitelungsordner oder Quell/Zielverzeichnis fehlen:
            MsgBox("Bitte wählen Sie einen Quell- und einen Zielordner für die Bilder!")
        End If
    End Sub

    Private Sub quellordnerbutton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles quellordnerbutton.Click
        ' The dialog's SelectedPath is copied into the box without checking the dialog result.
        FolderBrowserDialog1.ShowDialog()
        quellordner.Text = FolderBrowserDialog1.SelectedPath
    End Sub

    Private Sub zielordnerbutton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles zielordnerbutton.Click
        FolderBrowserDialog1.ShowDialog()
        zielordner.Text = FolderBrowserDialog1.SelectedPath
    End Sub

    Private Sub titel_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles titel.TextChanged
        ' Only the caption controls the button; the folders are checked later, in ok_Click.
        If titel.Text > "" Then
            ok.Enabled = True
        Else
            ok.Enabled = False
        End If
    End Sub

   
End Class
