' Builds black-and-white previews of the current window's picture and can write the chosen result
' back into it. Load copies the picture once to tempfile as a BMP. Threshold, dither and the line
' rendering in k_linien each read that file and write their result to tempfile1, so effects never
' stack on one another. The preview shows tempfile1, and ok_Click replaces the picture from that
' file. Text boxes mirror the sliders, and their timers rerun an effect once after typing. Closing
' releases the preview before both temporary files are deleted.
Imports System.Drawing.Imaging
Imports FreeImage
Imports System.IO
Public Class Schwarz_weiss
    ''' <summary>
    ''' Position of a pixel showing fe_transparente_farbe, or -1 when none was found; ok_Click reads
    ''' the colour at this position to make the new picture transparent again.
    ''' </summary>
    Dim x1 As Integer
    Dim y1 As Integer


    ''' <summary>
    ''' Both temporary paths are removed whichever button closed the form, so a later session starts
    ''' without a stale result in tempfile1.
    ''' </summary>
    Private Sub schwarz_weiss_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Temporäre Datei löschen
        If File.Exists(tempfile) Then File.Delete(tempfile)
        If File.Exists(tempfile1) Then File.Delete(tempfile1)
    End Sub
    Private Sub schwarz_weiss_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Image.FromFile keeps its file open until the image is disposed, so this must run before
        ' FormClosed deletes the temporary files. A picture with several layers closes in Load,
        ' before any preview.
        If Not vorschau.Image Is Nothing Then vorschau.Image.Dispose()
    End Sub
    Private Sub schwarz_weiss_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ebenenzaehler, i As Integer

        Dim bild As Bitmap
        Dim farbe As Color

        ' Laufen Ebenen im aktuellen Fenster?
        ebenenzaehler = 0
        ' Slots 0 to 5000 of ebenen are counted; more than one entry for this window means there
        ' are layers.
        For i = 0 To 5000
            If ebenen(i).fensternummer = aktuelles_fenster Then
                ebenenzaehler = ebenenzaehler + 1
            End If
        Next i

        If ebenenzaehler > 1 Then
            MsgBox("Dieses Bild enthält mehrere Bearbeitungsebenen. Sie können das Basisbild nur ändern, wenn Sie die Ebenen vorher einbinden.", , "Mehrere Ebenen")
            Me.Close()
            Exit Sub
        End If

        If info(aktuelles_fenster).fe_gif = True Then
            x1 = -1
            y1 = -1

            ' Drawing onto a bitmap cleared with the transparent colour turns transparent areas
            ' into that exact colour, so the pixel search below can find one.
            bild = New Bitmap(bilder(info(aktuelles_fenster).fe_bild).Width, bilder(info(aktuelles_fenster).fe_bild).Height)
            Using g As Graphics = Graphics.FromImage(bild)
                g.Clear(info(aktuelles_fenster).fe_transparente_farbe)
                g.DrawImage(bilder(info(aktuelles_fenster).fe_bild), 0, 0, bild.Width, bild.Height)
            End Using

            ' Exit For leaves only the inner loop, so the search continues through later rows.
            ' x1/y1 end as the first matching pixel of the last row that contains one.
            For i = 0 To bild.Height - 1
                For k = 0 To bild.Width - 1
                    farbe = bild.GetPixel(k, i)
                    If farbe = info(aktuelles_fenster).fe_transparente_farbe Then
                        x1 = k
                        y1 = i
                        Exit For
                    End If
                Next k
            Next i

        Else
            bild = New Bitmap(bilder(info(aktuelles_fenster).fe_bild))
        End If
        ' tempfile stays the unchanged base for every effect and for reset_Click.
        bild.Save(tempfile, ImageFormat.Bmp)
        bild.Dispose()
        vorschau.Image = Image.FromFile(tempfile)
    End Sub
    Private Sub abbruch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles abbruch.Click
        Close()
    End Sub
    Private Sub dither_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dither.MouseUp
        Dim hdib As FIBITMAP
        Dim hdib1 As FIBITMAP
        ' FreeImage_Dither takes the algorithm number from methode, which KeyUp keeps between 0
        ' and 5; Val of empty text gives 0.
        hdib = FreeImage_Load(FIF.Fif_BMP, tempfile, 0)
        hdib1 = FreeImage_Dither(hdib, Val(methode.Text))
        ' The preview holds tempfile1 open from an earlier run, so it must be disposed before
        ' FreeImage overwrites that file.
        vorschau.Image.Dispose()
        Dim success As Boolean = FreeImage_Save(FIF.Fif_BMP, hdib1, tempfile1, 0)
        vorschau.Image = Image.FromFile(tempfile1)
        FreeImage_Unload(hdib)
        FreeImage_Unload(hdib1)
        speichern.Visible = True
    End Sub
    Private Sub dither_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dither.Scroll
        methode.Text = dither.Value.ToString
    End Sub
    Private Sub kontrast_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles kontrast.MouseUp
        k_linien()
        speichern.Visible = False
    End Sub
    Private Sub kontrast_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles kontrast.Scroll
        kontrasttext.Text = kontrast.Value.ToString
    End Sub
    Private Sub schwellwert_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles schwellwert.MouseUp
        Dim hdib As FIBITMAP
        Dim hdib1 As FIBITMAP
        hdib = FreeImage_Load(FIF.Fif_BMP, tempfile, 0)
        ' The threshold comes from trash, which KeyUp keeps at 255 or below.
        hdib1 = FreeImage_Threshold(hdib, Val(trash.Text))
        vorschau.Image.Dispose()
        Dim success As Boolean = FreeImage_Save(FIF.Fif_BMP, hdib1, tempfile1, 0)
        vorschau.Image = Image.FromFile(tempfile1)
        FreeImage_Unload(hdib)
        FreeImage_Unload(hdib1)
        speichern.Visible = True
    End Sub
    Private Sub schwellwert_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles schwellwert.Scroll
        trash.Text = schwellwert.Value.ToString
    End Sub

    Private Sub methode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles methode.KeyDown
        ' Keys for which nurinteger returns False never reach the text box.
        e.SuppressKeyPress = Not nurinteger(e.KeyData)
    End Sub
    Private Sub methode_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles methode.KeyUp
        If methode.TextLength > 0 Then
            ' Typing 9 yields 5. SelectAll lets the next key replace the digit, and the timer
            ' shows the result without a slider drag.
            methode.Text = Math.Min(5, Val(methode.Text)).ToString
            dither.Value = Val(methode.Text)
            methode.SelectAll()
            dither_timer.Enabled = True
        End If
    End Sub
    Private Sub trash_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles trash.KeyDown
        e.SuppressKeyPress = Not nurinteger(e.KeyData)
    End Sub
    Private Sub trash_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles trash.KeyUp
        If trash.TextLength > 0 Then
            ' A typed 300 becomes 255 before it moves the slider.
            trash.Text = Math.Min(255, Val(trash.Text))
            schwellwert.Value = Val(trash.Text)
            schwell_timer.Enabled = True
        End If
    End Sub

    Private Sub dither_timer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dither_timer.Tick
        Dim hdib As FIBITMAP
        Dim hdib1 As FIBITMAP
        hdib = FreeImage_Load(FIF.Fif_BMP, tempfile, 0)
        hdib1 = FreeImage_Dither(hdib, Val(methode.Text))
        vorschau.Image.Dispose()
        Dim success As Boolean = FreeImage_Save(FIF.Fif_BMP, hdib1, tempfile1, 0)
        vorschau.Image = Image.FromFile(tempfile1)
        FreeImage_Unload(hdib)
        FreeImage_Unload(hdib1)
        ' The timer switches itself off, so each edit produces one render.
        dither_timer.Enabled = False
        speichern.Visible = True
    End Sub
    Private Sub reset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles reset.Click
        ' Default values: threshold 100, dither 0, line spacing 10.
        schwellwert.Value = 100
        dither.Value = 0
        kontrast.Value = 10
        kontrasttext.Text = "10"
        methode.Text = "0"
        trash.Text = "100"
        vorschau.Image.Dispose()
        vorschau.Image = Image.FromFile(tempfile)
        ' Evtl. noch vorhandene temporäre Datei löschen
        If File.Exists(tempfile1) Then File.Delete(tempfile1)
    End Sub

    ''' <summary>
    ''' Draws each pixel white when its colour is close to both neighbours and black otherwise,
    ''' giving outlines at colour edges. kontrasttext sets how far a channel may differ. The result
    ''' goes to tempfile1 and the preview.
    ''' </summary>
    Private Sub k_linien()
        Me.Cursor = Cursors.WaitCursor
        Dim i, k As Integer
        Dim sourceColor As RGBQUAD
        Dim destColors As RGBQUAD
        Dim ergebnis As RGBQUAD
        Dim success As Boolean

        Dim hdib, hdib1, geladen As FIBITMAP
        Dim px As Boolean
        Dim py As Boolean
        Dim pz As Boolean
        Dim sum As Integer
        Dim summe1 As Integer
        Dim summe2 As Integer

        ' Datei öffnen
        geladen = FreeImage_Load(FIF.Fif_BMP, tempfile, 0)
        ' GetPixelColor only reads 16, 24 and 32 bit images, so palette images are converted
        ' first. The conversion is a new bitmap, so the loaded one is released.
        hdib = FreeImage_ConvertTo24Bits(geladen)
        FreeImage_Unload(geladen)

        ' Variablen definieren
        Dim abstand As Integer = Val(kontrasttext.Text)
        Dim w, h As Integer
        w = FreeImage_GetWidth(hdib)
        h = FreeImage_GetHeight(hdib)

        ' Neues Bild erzeugen
        hdib1 = FreeImage_Allocate(w, h, 24, 0, 0, 0)

        ' Pixelweise durchlaufen des Bildes
        For k = 0 To h - 1
            For i = 0 To w - 1
                success = FreeImage_GetPixelColor(hdib, i, k, sourceColor)
                ' Compares with the pixel one column on.
                success = FreeImage_GetPixelColor(hdib, i + 1, k, destColors)
                ' rgbRed is a Byte, and Byte subtraction overflows when the result would be
                ' negative, so CInt widens before subtracting.
                px = Math.Abs(CInt(sourceColor.rgbRed) - destColors.rgbRed) > abstand
                py = Math.Abs(CInt(sourceColor.rgbGreen) - destColors.rgbGreen) > abstand
                pz = Math.Abs(CInt(sourceColor.rgbBlue) - destColors.rgbBlue) > abstand
                ' A Boolean converts to -1 for True and 0 for False, so summe1 is -1 when any
                ' channel differs by more than abstand.
                summe1 = (px Or py Or pz)

                ' Compares with the pixel one scanline on.
                success = FreeImage_GetPixelColor(hdib, i, k + 1, destColors)
                px = Math.Abs(CInt(sourceColor.rgbRed) - destColors.rgbRed) > abstand
                py = Math.Abs(CInt(sourceColor.rgbGreen) - destColors.rgbGreen) > abstand
                pz = Math.Abs(CInt(sourceColor.rgbBlue) - destColors.rgbBlue) > abstand
                summe2 = (px Or py Or pz)
                ' Example with abstand 10: red 100 against 115 differs by 15, so summe1 is -1.
                ' Not(-1 Or 0) is 0, so sum is 0 and the pixel turns black. With no difference
                ' over 10, Not 0 gives -1 and Abs gives 1, so the pixel is white.
                sum = Math.Abs(Not (summe1 Or summe2))

                ' Ergebnis in neuem Bild speichern
                With ergebnis
                    ' 255 times 0 or 1 gives pure black or pure white in all three channels.
                    .rgbRed = 255 * sum
                    .rgbGreen = 255 * sum
                    .rgbBlue = 255 * sum
                    .rgbReserved = 0
                End With
                success = FreeImage_SetPixelColor(hdib1, i, k, ergebnis)

            Next i
        Next k

        ' The preview is released before tempfile1 is overwritten.
        vorschau.Image.Dispose()


        ' Datei wieder schreiben
        success = FreeImage_Save(FIF.Fif_BMP, hdib1, tempfile1, 0)
        vorschau.Image = Image.FromFile(tempfile1)
        FreeImage_Unload(hdib)
        FreeImage_Unload(hdib1)
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub schwell_timer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles schwell_timer.Tick
        Dim hdib As FIBITMAP
        Dim hdib1 As FIBITMAP
        hdib = FreeImage_Load(FIF.Fif_BMP, tempfile, 0)
        hdib1 = FreeImage_Threshold(hdib, Val(trash.Text))
        vorschau.Image.Dispose()
        Dim success As Boolean = FreeImage_Save(FIF.Fif_BMP, hdib1, tempfile1, 0)
        vorschau.Image = Image.FromFile(tempfile1)
        FreeImage_Unload(hdib)
        FreeImage_Unload(hdib1)
        schwell_timer.Enabled = False
        speichern.Visible = True
    End Sub
    Private Sub kontrast_timer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles kontrast_timer.Tick
        k_linien()
        ' Like the other timers, it runs the effect once per edit.
        kontrast_timer.Enabled = False
        ' After the line rendering the save button is hidden, while threshold and dither show it.
        speichern.Visible = False
    End Sub
    Private Sub kontrasttext_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles kontrasttext.KeyDown
        e.SuppressKeyPress = Not nurinteger(e.KeyData)
    End Sub
    Private Sub kontrasttext_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles kontrasttext.KeyUp
        ' There is no length check here, so clearing the box gives Val of empty text, and the box
        ' shows 0.
        kontrasttext.Text = Math.Min(255, Val(kontrasttext.Text)).ToString
        kontrast.Value = Val(kontrasttext.Text)
        kontrast_timer.Enabled = True
    End Sub

    Private Sub ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ok.Click
        Dim bildinfo1 As bildinfo
        Dim filestreamer As FileStream
        ' tempfile1 exists only after an effect has run since Load or the last reset.
        If File.Exists(tempfile1) Then
            vorschau.Image.Dispose()

            ' The colour depth read here from the result file is stored in fe_farbtiefe.
            bildinfo1 = GetInfoFromFile(tempfile1)
            filestreamer = New FileStream(tempfile1, FileMode.Open, FileAccess.Read, FileShare.Read)
            ' The picture is read from a copy in memory, which it needs for as long as it lives;
            ' the file is closed and deleted below.
            Dim speicher As New MemoryStream()
            filestreamer.CopyTo(speicher)
            speicher.Position = 0
            bilder(info(aktuelles_fenster).fe_bild) = Image.FromStream(speicher)
            If info(aktuelles_fenster).fe_gif = True Then
                ' Only when a transparent pixel was found in Load; its colour at the same spot in
                ' the new picture becomes transparent.
                If x1 >= 0 And y1 >= 0 Then
                    bilder(info(aktuelles_fenster).fe_bild).MakeTransparent(bilder(info(aktuelles_fenster).fe_bild).GetPixel(x1, y1))
                End If
            End If
            ' erneuert is set before the window repaints with the new picture.
            erneuert = True
            With fensterobjekt(aktuelles_fenster)
                .Refresh()
            End With
            filestreamer.Close()
            filestreamer.Dispose()
            info(aktuelles_fenster).fe_geändert = True
            info(aktuelles_fenster).fe_farbtiefe = bildinfo1.farbtiefe
        End If
        Close()
        ' Runs even when nothing was applied, storing the window under the next undo number.
        rette_fenster(aktuelles_fenster, info(aktuelles_fenster).fe_undozaehler + 1)
    End Sub
    Private Sub speichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles speichern.Click
        If File.Exists(tempfile1) Then
            ' tempfile1 is always written as BMP, so copying it unchanged only fits a .bmp target.
            SaveFileDialog1.Filter = "Windows Bitmap|*.bmp" ' mit bmp kann man alles
            Dim result As DialogResult = SaveFileDialog1.ShowDialog()
            If result = Windows.Forms.DialogResult.OK Then
                ' Comparing with an empty string rejects an empty file name.
                If SaveFileDialog1.FileName > "" Then
                    ' True lets an existing file be overwritten.
                    File.Copy(tempfile1, SaveFileDialog1.FileName, True)
                End If
            End If
        End If
    End Sub
End Class
