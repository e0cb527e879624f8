''' <summary>
''' Lets the user adjust the brightness, contrast and gamma of the image in the current window, and
''' preview the result before applying it. On load the image is copied to tempfile as a BMP
''' baseline. Each recompute reloads that baseline through FreeImage, applies all three values,
''' writes tempfile1 and shows it. OK copies tempfile1 into the shared Bilder array, restores GIF
''' transparency, marks the window changed and saves an undo step. Closing the form deletes both
''' temp files.
''' </summary>
Public Class hkg_form
    ''' <summary>
    ''' Position of one pixel in the baseline copy that holds the GIF's transparent colour, or -1
    ''' when none was found; ok_Click reads the adjusted colour at this spot.
    ''' </summary>
    Private x1 As Int32
    Private y1 As Int32

    ''' <summary>
    ''' Recomputing only on release avoids a FreeImage run for every scroll step; Scroll merely
    ''' mirrors the value into the text box.
    ''' </summary>
    Private Sub helligkeit_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles helligkeit.MouseUp
        hkg_werte()
    End Sub

    Private Sub helligkeit_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles helligkeit.Scroll
        helligkeit_wert.Text = helligkeit.Value.ToString
    End Sub

    Private Sub kontrast_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles kontrast.MouseUp
        hkg_werte()
    End Sub

    Private Sub kontrast_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles kontrast.Scroll
        kontrast_wert.Text = kontrast.Value.ToString
    End Sub

    Private Sub gamma_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gamma.MouseUp
        hkg_werte()
    End Sub

    Private Sub gamma_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gamma.Scroll
        ' The gamma slider holds ten times the gamma value, so Value 15 is shown as 1.5 in the
        ' current culture's decimal format.
        gamma_wert.Text = (gamma.Value / 10).ToString
    End Sub

    Private Sub hkg_form_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Image.FromFile keeps its file open until the image is disposed, so FormClosing disposes
        ' the preview first and the files can then be deleted here.
        If IO.File.Exists(tempfile) Then
            IO.File.Delete(tempfile)
        End If
        If IO.File.Exists(tempfile1) Then
            IO.File.Delete(tempfile1)
        End If
    End Sub

    Private Sub hkg_form_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        PictureBox1.Image.Dispose()
    End Sub

    Private Sub hkg_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' -------------------------------------------------------------------------------------------
        ' Form "HGK" laden, Bild darstellen
        ' -------------------------------------------------------------------------------------------
        Dim i As Int32
        Dim zähler As Int32
        Dim a As Bitmap
        Dim c As Color

        ' Prüfen, ob mehrere Ebenen vorhanden sind
        zähler = 0
        ' Counts the layer entries (indices 0 to 5000) that belong to the current window; more
        ' than one means the base image must not be edited.
        For i = 0 To 5000
            If ebenen(i).fensternummer = aktuelles_fenster Then
                zähler = zähler + 1
            End If
        Next i

        If zähler > 1 Then
            MsgBox("Dieses Bild enthält mehrere Bearbeitungsebenen. Sie können das Basisbild nur ändern, wenn Sie die Ebenen vorher einbinden.", MsgBoxStyle.OkOnly, "Mehrere Ebenen")
            Me.Close()
        End If

        ' transparente Bilder behandeln. Transparente Bilder sollen beim Ändern der Einstellungen
        ' transparent bleiben.

        If info(aktuelles_fenster).fe_gif Then
            ' Gibt es die transparente Farbe im Bild ?
            x1 = -1
            y1 = -1
            ' The bitmap is cleared with the transparent colour before drawing, so areas the GIF
            ' leaves transparent carry that colour in the saved copy.
            a = New Bitmap(Bilder(info(aktuelles_fenster).fe_bild).Width, Bilder(info(aktuelles_fenster).fe_bild).Height)
            Using g As Graphics = Graphics.FromImage(a)
                g.Clear(info(aktuelles_fenster).fe_transparente_farbe)
                g.DrawImage(Bilder(info(aktuelles_fenster).fe_bild), 0, 0, a.Width, a.Height)
            End Using

            ' Exit For leaves only the x loop, so scanning goes on over later rows and the
            ' leftmost match in the lowest matching row is kept.
            For y = 0 To a.Height - 1
                For x = 0 To a.Width - 1
                    c = a.GetPixel(x, y)
                    If c = info(aktuelles_fenster).fe_transparente_farbe Then
                        x1 = x
                        y1 = y
                        Exit For
                    End If
                Next
            Next
        Else
            a = New Bitmap(Bilder(info(aktuelles_fenster).fe_bild))
        End If

        ' Istzustand sichern
        a.Save(tempfile, Imaging.ImageFormat.Bmp)
        a.Dispose()

        PictureBox1.Image = Image.FromFile(tempfile)

        ' Neutral start values: no brightness or contrast change and gamma 1 (slider 10).
        helligkeit_wert.Text = "0"
        helligkeit.Value = 0
        kontrast_wert.Text = "0"
        kontrast.Value = 0
        gamma_wert.Text = "1"
        gamma.Value = 10

    End Sub

    Private Sub abbruch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles abbruch.Click
        Me.Close()
    End Sub
    Private Sub reset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles reset.Click
        ' Once tempfile1 is deleted, a following OK finds no result and keeps the stored image
        ' unchanged.
        PictureBox1.Image.Dispose()
        PictureBox1.Image = Image.FromFile(tempfile)

        helligkeit.Value = 0
        gamma.Value = 10
        kontrast.Value = 0
        helligkeit_wert.Text = "0"
        kontrast_wert.Text = "0"
        gamma_wert.Text = "1"

        If IO.File.Exists(tempfile1) Then
            IO.File.Delete(tempfile1)
        End If

    End Sub
    Private Sub helligkeit_wert_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles helligkeit_wert.KeyDown
        e.SuppressKeyPress = Not nurinteger(e.KeyData)
    End Sub
    Private Sub helligkeit_wert_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles helligkeit_wert.KeyUp
        ' Eine starke Vereinfachung. Einen Wert eingeben - Dann Zeit vergehen lassen, bis Gleit berechnet wird.
        If helligkeit_wert.Text = "" Then
            helligkeit_wert.Text = "0"
        End If
        ' Val reads the leading number and the value is clamped to -100..100, so "250" becomes 100
        ' and is written back. "-" and "-0" stay as typed so a negative number can still be
        ' entered, while the slider gets 0.
        Dim w As Int32 = Math.Max(-100, Val(helligkeit_wert.Text))
        w = Math.Min(w, 100)

        If helligkeit_wert.Text <> "-0" And
           helligkeit_wert.Text <> "-" Then
            helligkeit_wert.Text = w.ToString
        End If
        helligkeit.Value = w

        ' Gleit neu aufbauen
        helligkeit_timer.Enabled = True
    End Sub

    Private Sub kontrast_wert_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles kontrast_wert.KeyDown
        e.SuppressKeyPress = Not nurinteger(e.KeyData)
    End Sub
    Private Sub kontrast_wert_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles kontrast_wert.KeyUp

        ' Eine starke Vereinfachung. Einen Wert eingeben - Dann Zeit vergehen lassen, bis Gleit berechnet wird.
        If kontrast_wert.Text = "" Then
            kontrast_wert.Text = "0"
        End If
        Dim w As Int32 = Math.Max(-100, Val(kontrast_wert.Text))
        w = Math.Min(w, 100)

        If kontrast_wert.Text <> "-0" And
           kontrast_wert.Text <> "-" Then
            kontrast_wert.Text = w.ToString
        End If
        kontrast.Value = w

        ' Gleit neu aufbauen
        kontrast_timer.Enabled = True
    End Sub

    Private Sub gamma_wert_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles gamma_wert.KeyDown
        e.SuppressKeyPress = Not nursingle(e.KeyData)
    End Sub
    Private Sub gamma_wert_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles gamma_wert.KeyUp
        Dim s As String = gamma_wert.Text
        ' Leaving on empty text or a trailing comma lets the user type "1," and then its decimals
        ' without the text being rewritten in between.
        If s.Length > 0 Then
            If s.Substring(s.Length - 1, 1) = "," Then
                Exit Sub
            End If
        Else
            Exit Sub
        End If
        ' Eine starke Vereinfachung. Einen Wert eingeben - Dann Zeit vergehen lassen, bis Gleit berechnet wird.
        If gamma_wert.Text = "" Then
            gamma_wert.Text = "0"
        End If
        ' Scaled to slider units and clamped to 0..30. For example, "4" gives 40, which becomes
        ' 30, so the text shows 3. "1,25" gives 12.5, so the text shows 1,25 but CInt sets the
        ' slider to 12.
        Dim w As Single = Math.Max(0, CSng(gamma_wert.Text) * 10)
        w = Math.Min(w, 30)

        gamma_wert.Text = (w / 10).ToString
        gamma.Value = CInt(w)

        ' Gleit neu aufbauen
        gamma_timer.Enabled = True
    End Sub

    ''' <summary>
    ''' Applies the values from the text boxes, not the sliders, in the fixed order brightness,
    ''' contrast, gamma. Each run starts from a fresh load of the baseline, and gamma falls back to
    ''' slider/10 when its box is empty.
    ''' </summary>
    Private Sub hkg_werte()
        Dim funktionsrückgabe As Int32
        Dim f As FreeImage.FIBITMAP
        Dim iwert As Double
        Dim cwert As Double
        Dim gwert As Double

        Me.Cursor = Cursors.WaitCursor

        iwert = Val(helligkeit_wert.Text)
        cwert = Val(kontrast_wert.Text)
        gwert = If(gamma_wert.Text = "", gamma.Value / 10, CDbl(gamma_wert.Text))

        f = FreeImage.FreeImage_Load(FreeImage.FIF.Fif_BMP, tempfile, 0)
        funktionsrückgabe = FreeImage.FreeImage_AdjustBrightness(f, iwert)
        funktionsrückgabe = FreeImage.FreeImage_AdjustContrast(f, cwert)
        funktionsrückgabe = FreeImage.FreeImage_AdjustGamma(f, gwert)
        ' The preview may still hold tempfile1 from the previous run; disposing it releases the
        ' file so it can be overwritten.
        PictureBox1.Image.Dispose()
        funktionsrückgabe = FreeImage.FreeImage_Save(FreeImage.FIF.Fif_BMP, f, tempfile1, 0)
        FreeImage.FreeImage_Unload(f)

        PictureBox1.Image = Image.FromFile(tempfile1)
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub helligkeit_timer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles helligkeit_timer.Tick
        hkg_werte()
        helligkeit_timer.Enabled = False
    End Sub
    Private Sub kontrast_timer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles kontrast_timer.Tick
        hkg_werte()
        kontrast_timer.Enabled = False
    End Sub
    Private Sub gamma_timer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gamma_timer.Tick
        hkg_werte()
        gamma_timer.Enabled = False
    End Sub

    Private Sub ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ok.Click
        ' -------------------------------------------------------------------------------------------
        ' Filter anwenden, Transparenz wiederherstellen, Bild darstellen
        ' -------------------------------------------------------------------------------------------
        Dim stream As IO.FileStream
        Dim dieses As Form

        If IO.File.Exists(tempfile1) Then
            PictureBox1.Image.Dispose()
            ' Copying into a MemoryStream and closing the file stream keeps the new image
            ' independent of tempfile1, which FormClosed deletes.
            stream = New IO.FileStream(tempfile1, IO.FileMode.Open)

            Dim speicher As New IO.MemoryStream()
            stream.CopyTo(speicher)
            speicher.Position = 0
            Bilder(info(aktuelles_fenster).fe_bild) = Image.FromStream(speicher)
            stream.Close()
            If info(aktuelles_fenster).fe_gif Then
                If x1 >= 0 And y1 >= 0 Then
                    ' The colour is taken from the adjusted image, because the adjustment changed
                    ' the value of the former transparent colour at that pixel.
                    Bilder(info(aktuelles_fenster).fe_bild).MakeTransparent(Bilder(info(aktuelles_fenster).fe_bild).GetPixel(x1, y1))
                End If
            End If
            erneuert = True
            dieses = fensterobjekt(aktuelles_fenster)
            dieses.Refresh()
            info(aktuelles_fenster).fe_geändert = True
        End If
        ' Close does not end this method, so the undo save below still runs, and it runs even when
        ' no adjustment was made.
        Me.Close()
        ' Undo-Sicherung speichern
        rette_fenster(aktuelles_fenster, info(aktuelles_fenster).fe_undozaehler + 1)
    End Sub

End Class
