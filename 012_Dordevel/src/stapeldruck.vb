''' <summary>
''' Prints the pictures of a chosen folder as a batch, one picture per page. When the form is shown
''' the user picks a folder and every file path in it is collected; the OK button sorts these, keeps
''' those with a picture extension in dateien1, counts them in k and starts the print job once the
''' print dialog is confirmed. Each PrintPage event draws dateien1(i), scaled from the picture's own
''' resolution to the printer's and optionally shrunk to the printable area, then advances i and the
''' progress bar. PCZ and PPZ files carry a header before an embedded image, which is copied to a
''' temporary file and loaded from there. The fields i, k and dateien1 link the handlers, so Shown
''' must run before the button and the button before printing.
''' </summary>
Public Class stapeldruck
    Dim verzeichnis As String
    Dim ext As String
    ''' <summary>
    ''' Every file path of the chosen folder, filled in Shown and sorted in place by ok_Click.
    ''' </summary>
    Dim dateien() As String
    ''' <summary>
    ''' Paths kept for printing; indices 0 to k-1 are valid after ok_Click.
    ''' </summary>
    Dim dateien1() As String
    ''' <summary>
    ''' Index of the next file to print, reset in Shown and advanced once per printed page.
    ''' </summary>
    Dim i As Integer
    Dim p As Integer
    ''' <summary>
    ''' Number of kept pictures, used as the page count and the progress bar maximum.
    ''' </summary>
    Dim k As Integer

    Private Sub ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ok.Click

        ' Array.Sort orders the paths in place, so pages come out in path order.
        Array.Sort(dateien)
        k = 0
        ' These locals shadow the fields ext and p, which only PrintPage uses.
        Dim ext As String
        Dim p As Integer

        For h As Integer = 0 To dateien.Count - 1
            ' LastIndexOf gives -1 when there is no dot, so Substring(0) takes the whole path,
            ' which matches no case and is skipped; for "bild.Jpg" ext is "Jpg" and ToUpper makes
            ' it match "JPG".
            p = dateien(h).LastIndexOf(".")
            If p < dateien(h).Length Then
                ext = dateien(h).Substring(p + 1)
                Select Case ext.ToUpper
                    Case "JPG", "GIF", "TIF", "JPEG", _
                    "BMP", "TIFF", "PNG", "PCZ", "PPZ"
                        dateien1(k) = dateien(h)
                        k += 1
                End Select
            End If
        Next
        ' Upper bound k keeps the k found paths plus one empty slot at index k, which PrintPage
        ' never reads because it stops below k.
        ReDim Preserve dateien1(k)

        Dim Ergebnis2 As DialogResult
        Ergebnis2 = PrintDialog1.ShowDialog()
        If Ergebnis2 = Windows.Forms.DialogResult.OK Then
            'Fortschrittsbalken vorbereiten
            ProgressBar1.Minimum = 0
            ' After the last page i equals k, so the bar ends full.
            ProgressBar1.Maximum = k
            ProgressBar1.Step = 1
            ProgressBar1.Value = 0
            ' Print raises PrintPage once per page until HasMorePages stays False, and only then
            ' returns, so the form closes after the whole job.
            PrintDocument1.Print()
            Me.Close()
        Else
            Me.Close()
        End If

    End Sub

    Private Sub abbruch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles abbruch.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Draws one file per call and sets HasMorePages while later files remain.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim g As Graphics = e.Graphics
        Dim hauflösung As Single
        Dim vauflösung As Single
        Dim faktorx As Single
        Dim faktory As Single
        Dim hintergrund() As Byte
        Dim dateiname As String
        'dpi Drucker
        Dim hdpi As Single = g.DpiX
        Dim vdpi As Single = g.DpiY

        ' Pixel units make DrawImage sizes printer dots, matching DpiX and DpiY.
        g.PageUnit = GraphicsUnit.Pixel

        'Abmessungen bedruckbarer Bereich
        Dim x As System.Drawing.RectangleF = PrintDocument1.DefaultPageSettings.PrintableArea
        ' PrintableArea is in hundredths of an inch, so width 800 at 600 dpi gives 8 * 600 = 4800
        ' pixels.
        Dim bereichx As Single = x.Width / 100 * hdpi
        Dim bereichy As Single = x.Height / 100 * vdpi

        ' Guards against further calls once every kept file has been printed.
        If i < k Then

            p = dateien1(i).LastIndexOf(".")
            If p < dateien1(i).Length Then
                ext = dateien1(i).Substring(p + 1)
                Select Case ext.ToUpper
                    Case "JPG", "GIF", "TIF", "JPEG", _
                    "BMP", "TIFF", "PNG"
                        Dim bildobj As System.Drawing.Bitmap
                        'Vorbereitung Druck
                        bildobj = System.Drawing.Bitmap.FromFile(dateien1(i))
                        Dim endbreitex As Integer
                        Dim endhoehex As Integer


                        'dpi Bild
                        ' libgdiplus gives 0 dpi for a BMP or a JPEG without density (Windows 96):
                        ' such a picture prints at screen resolution.
                        hauflösung = If(bildobj.HorizontalResolution > 0, bildobj.HorizontalResolution, 96)
                        vauflösung = If(bildobj.VerticalResolution > 0, bildobj.VerticalResolution, 96)

                        'Faktor Auflösung berechnen
                        faktorx = hdpi / hauflösung
                        faktory = vdpi / vauflösung

                        'Größe Bild am Schirm in Bilddateikoordinaten
                        endbreitex = bildobj.Width * faktorx
                        endhoehex = bildobj.Height * faktory

                        If anpassen.Checked Then
                            ' Only pictures larger than the printable area are shrunk; smaller
                            ' ones keep their natural size even when anpassen is checked.
                            If endbreitex > bereichx Or endhoehex > bereichy Then
                                Dim fx As Single
                                Dim fy As Single
                                fx = bereichx / endbreitex
                                fy = bereichy / endhoehex
                                ' Applying the smaller factor to both sides keeps the aspect
                                ' ratio; 6000 x 3000 into 4800 x 6600 gives fx 0.8 and fy 2.2, so
                                ' 4800 x 2400 is drawn.
                                If fx < fy Then
                                    g.DrawImage(bildobj, 0, 0, _
                                                CInt(endbreitex * fx), CInt(endhoehex * fx))
                                Else
                                    g.DrawImage(bildobj, 0, 0, _
                                                CInt(endbreitex * fy), CInt(endhoehex * fy))
                                End If
                            Else
                                g.DrawImage(bildobj, 0, 0, _
                                            endbreitex, endhoehex)
                            End If
                        Else
                            g.DrawImage(bildobj, 0, 0, _
                                        endbreitex, endhoehex)
                        End If
                        ' Disposing releases the image file that Bitmap.FromFile holds open.
                        bildobj.Dispose()
                        ' i is still the current index here; with k = 3 pages 0 and 1 request
                        ' another page and page 2 ends the job.
                        If i < k - 1 Then
                            e.HasMorePages = True
                        End If

                    Case "PPZ", "PCZ"

                        'PCZ-Header auslesen
                        Dim fileinfo As New pczheader
                        ' The header fields are read in fixed order, which leaves the reader at
                        ' the embedded image bytes.
                        Using fs As New IO.FileStream(dateien1(i), IO.FileMode.Open, IO.FileAccess.Read)
                            Using br As IO.BinaryReader = New IO.BinaryReader(fs)
                                With br
                                    'Druckmaßstab
                                    fileinfo.druckmasstab = Math.Abs(.ReadSingle)
                                    If fileinfo.druckmasstab = 0 Then
                                        fileinfo.druckmasstab = 100.0
                                    End If
                                    fileinfo.ansicht = .ReadSingle
                                    'Originalauflösung
                                    fileinfo.auflösungx = .ReadInt32
                                    fileinfo.auflösungy = .ReadInt32
                                    'Größe Bild in mm
                                    fileinfo.realmass = .ReadSingle()
                                    fileinfo.nully = .ReadSingle
                                    fileinfo.breite = .ReadSingle
                                    fileinfo.höhe = .ReadSingle
                                    'Druckbereich 1:1
                                    fileinfo.startx = .ReadSingle
                                    fileinfo.starty = .ReadSingle
                                    fileinfo.zuordnung = .ReadInt32
                                    fileinfo.schirm = .ReadInt32
                                    fileinfo.hintergrund = .ReadInt32
                                    ' A stored background of 0 becomes opaque white.
                                    If fileinfo.hintergrund = 0 Then fileinfo.hintergrund = Color.White.ToArgb
                                    fileinfo.transparente_farbe = .ReadInt32


                                    fileinfo.transparent = .ReadSingle
                                    fileinfo.halbtransparenz = .ReadSingle
                                    ' ReadBytes returns at most the bytes left in the stream, so
                                    ' hintergrund holds the image data after the header.
                                    Dim anz As Integer = fs.Length - Len(fileinfo) + 4
                                    hintergrund = .ReadBytes(anz)
                                    .Close()
                                End With
                            End Using
                            fs.Close()
                        End Using

                        ' The embedded image goes to a fixed name in the temp folder, BMP for PCZ
                        ' and JPEG for PPZ, and FileMode.Create overwrites the previous page's
                        ' copy.
                        If ext.ToUpper = "PCZ" Then  'PCZ regenerieren
                            Using file As New IO.FileStream(allgemeines.tempfolder & "\ubiubi.bmp", IO.FileMode.Create)
                                Using writer As New IO.BinaryWriter(file)
                                    writer.Write(hintergrund)
                                End Using
                                file.Close()
                            End Using
                            dateiname = allgemeines.tempfolder & "\ubiubi.bmp"
                        Else    'PPZ regenerieren
                            Using file As New IO.FileStream(allgemeines.tempfolder & "\ubiubi.jpg", IO.FileMode.Create)
                                Using writer As New IO.BinaryWriter(file)
                                    writer.Write(hintergrund)
                                End Using
                                file.Close()
                            End Using
                            dateiname = allgemeines.tempfolder & "\ubiubi.jpg"
                        End If

                        Dim bildobj As System.Drawing.Bitmap
                        'Vorbereitung Druck
                        bildobj = System.Drawing.Bitmap.FromFile(dateiname)
                        Dim endbreitex As Integer
                        Dim endhoehex As Integer


                        'dpi Bild
                        ' libgdiplus gives 0 dpi for a BMP or a JPEG without density (Windows 96):
                        ' such a picture prints at screen resolution.
                        hauflösung = If(bildobj.HorizontalResolution > 0, bildobj.HorizontalResolution, 96)
                        vauflösung = If(bildobj.VerticalResolution > 0, bildobj.VerticalResolution, 96)

                        'Faktor Auflösung berechnen
                        faktorx = hdpi / hauflösung
                        faktory = vdpi / vauflösung

                        'Größe Bild am Schirm in Bilddateikoordinaten
                        endbreitex = bildobj.Width * faktorx
                        endhoehex = bildobj.Height * faktory

                        If anpassen.Checked Then
                            If endbreitex > bereichx Or endhoehex > bereichy Then
                                Dim fx As Single
                                Dim fy As Single
                                fx = bereichx / endbreitex
                                fy = bereichy / endhoehex
                                If fx < fy Then
                                    g.DrawImage(bildobj, 0, 0, _
                                                CInt(endbreitex * fx), CInt(endhoehex * fx))
                                Else
                                    g.DrawImage(bildobj, 0, 0, _
                                                CInt(endbreitex * fy), CInt(endhoehex * fy))
                                End If
                            Else
                                g.DrawImage(bildobj, 0, 0, _
                                            endbreitex, endhoehex)
                            End If
                        Else
                            g.DrawImage(bildobj, 0, 0, _
                                        endbreitex, endhoehex)
                        End If
                        bildobj.Dispose()
                        If i < k - 1 Then
                            e.HasMorePages = True
                        End If
                        ' The delete must follow Dispose, since the loaded bitmap keeps the
                        ' temporary file locked until then.
                        IO.File.Delete(dateiname)
                End Select

                ' The index and progress bar advance once per page, whichever branch drew it.
                i += 1
                ProgressBar1.Value = i
            End If
        End If

    End Sub

    ''' <summary>
    ''' Runs once the form is visible, so the folder dialog opens over it.
    ''' </summary>
    Private Sub stapeldruck_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim ergebnis As DialogResult
        ergebnis = FolderBrowserDialog1.ShowDialog()
        If ergebnis = Windows.Forms.DialogResult.OK Then
            verzeichnis = FolderBrowserDialog1.SelectedPath

            dateien = System.IO.Directory.GetFiles(verzeichnis)
            ' Upper bound Count gives Count + 1 slots, room for every file even if all of them are
            ' pictures.
            ReDim dateien1(dateien.Count)
        Else
            ' Cancelling the folder choice closes the form without printing.
            Me.Close()
        End If
        ' Restarts printing at the first kept file.
        i = 0
    End Sub

End Class
