''' <summary>
''' Loads a bitmap into an editable copy, lets the user whiten the area around pure black pixels,
''' and saves the result back over its source. Load takes the fixed temp file under My Documents if
''' it exists, otherwise a file chosen in a dialog, and sets both bild and file; every button
''' handler relies on those two fields. Start scans bild for opaque black pixels and calls putze for
''' each one. putze grows a rectangle around the pixel up to the trackbar sizes and paints it white
''' at each size whose outline holds no black. Reset reloads from file, and OK writes bild back to
''' it.
''' </summary>
Public Class Form1
    Dim bild As Bitmap
    Dim file As String
    ''' <summary>
    ''' When this folder holds the temp file, Load opens that file without showing the dialog.
    ''' </summary>
    Dim tempfolder As String = FileIO.SpecialDirectories.MyDocuments + "\cydanor_ini"
    Dim tempfile As String = tempfolder + "\ubiubi.tmp"

    Private Sub Form1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Panel2.Left = 0
        Panel2.Top = 0
        Panel2.Width = ClientSize.Width
        ' Panel2 starts at the top-left corner and fills the client area except for a strip of
        ' Panel1's height.
        Panel2.Height = ClientSize.Height - Panel1.Height

    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim res As DialogResult
        Dim temp As Bitmap

        If IO.File.Exists(tempfile) = True Then

            file = tempfile

            ' Image.FromFile keeps the file locked until the image is disposed. Drawing it into a
            ' fresh bitmap and disposing temp releases the file, so OK can later save over it.
            temp = CType(Image.FromFile(file), Bitmap)
            bild = New Bitmap(temp.Width, temp.Height)

            Using g As Graphics = Graphics.FromImage(bild)
                g.DrawImage(temp, 0, 0)
            End Using
            PictureBox1.Image = bild

            temp.Dispose()

        Else
            ' Cancelling the dialog, or choosing a path that does not exist, closes the form.
            res = OpenFileDialog1.ShowDialog()
            If res = DialogResult.OK Then
                file = OpenFileDialog1.FileName
                If IO.File.Exists(file) = True Then

                    temp = CType(Image.FromFile(file), Bitmap)
                    bild = New Bitmap(temp.Width, temp.Height)

                    Using g As Graphics = Graphics.FromImage(bild)
                        g.DrawImage(temp, 0, 0, temp.Width, temp.Height)
                    End Using
                    PictureBox1.Image = bild

                    temp.Dispose()
                Else
                    Close()
                End If

            Else
                Close()
            End If
        End If

    End Sub

    Private Sub putze(ByVal po As Point, ByVal gradx As Integer, ByVal grady As Integer)
        Dim g As Graphics
        Dim pix1, pix2 As Color
        Dim x1, x2, y1, y2 As Integer
        Dim x, y As Integer
        Dim slope As Single
        Dim randschwarz As Boolean
        Dim max As Integer
        Dim a1 As Integer
        Dim b1 As Integer

        ' For example, gradx 10 and grady 5 give slope 0.5. At i = 4, a1 = 4 and b1 = 2, so the
        ' rectangle spans ±4 by ±2. Once i passes gradx, a1 stays at gradx and the rectangle stops
        ' growing.
        slope = grady / gradx

        g = Graphics.FromImage(bild)

        pix2 = Color.FromArgb(255, 255, 255, 255)
        Dim b2 As New SolidBrush(pix2)

        max = Math.Max(gradx, grady)
        For i As Integer = 1 To max Step 1
            randschwarz = False
            a1 = Math.Min(i, gradx)
            b1 = CInt(a1 * slope)

            ' The bounds are clamped to the image, so rectangles near an edge are cut off.
            x1 = Math.Max(0, po.X - a1)
            x2 = Math.Min(bild.Width - 1, po.X + a1)

            y1 = Math.Max(0, po.Y - b1)
            y2 = Math.Min(bild.Height - 1, po.Y + b1)

            ' X-Loop
            For x = x1 To x2 Step 1
                ' The four loops read the top and bottom rows and the left and right columns of
                ' the current rectangle.
                pix1 = bild.GetPixel(x, y1)
                ' Color equality compares ARGB values, so only fully opaque black counts.
                If pix1 = Color.FromArgb(255, 0, 0, 0) Then randschwarz = True
            Next
            For x = x1 To x2 Step 1
                pix1 = bild.GetPixel(x, y2)
                If pix1 = Color.FromArgb(255, 0, 0, 0) Then randschwarz = True
            Next
            'Y-Loop
            For y = y1 To y2 Step 1
                pix1 = bild.GetPixel(x1, y)
                If pix1 = Color.FromArgb(255, 0, 0, 0) Then randschwarz = True
            Next
            For y = y1 To y2 Step 1
                pix1 = bild.GetPixel(x2, y)
                If pix1 = Color.FromArgb(255, 0, 0, 0) Then randschwarz = True
            Next

            If randschwarz = False Then
                ' GDI+ fills columns x1 to x2-1 and rows y1 to y2-1, which includes the seed
                ' pixel.
                g.FillRectangle(b2, x1, y1, (x2 - x1), (y2 - y1))
            End If
        Next
        b2.Dispose()
        g.Dispose()
    End Sub

    Private Sub Abbruch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Abbruch.Click
        Close()
    End Sub

    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        ' The image is written as BMP to the loaded path, whatever that file's extension is.
        bild.Save(file, System.Drawing.Imaging.ImageFormat.Bmp)
        Close()
    End Sub


    Private Sub Reset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Reset.Click
        Dim temp As Bitmap
        ' Reset discards all edits by rebuilding bild from the file on disk.
        bild.Dispose()

        temp = CType(Image.FromFile(file), Bitmap)
        bild = New Bitmap(temp.Width, temp.Height)
        Using g As Graphics = Graphics.FromImage(bild)
            g.DrawImage(temp, 0, 0)
        End Using
        PictureBox1.Image = bild
        temp.Dispose()

    End Sub

    Private Sub Trackx_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Trackx.Scroll
        Label1.Text = CStr(Trackx.Value)
        ' Refresh raises Bereichbox_Paint, which redraws the size preview.
        Bereichbox.Refresh()
    End Sub

    Private Sub Start_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Start.Click
        Dim x, y As Integer
        Dim punkt As Point
        Dim pix1 As Color = Color.FromArgb(255, 0, 0, 0)

        Cursor = Cursors.WaitCursor

        ProgressBar1.Value = 0
        ' The maximum is height - 1, so setting Value = y for each row stays in range.
        ProgressBar1.Maximum = bild.Height - 1
        ProgressBar1.Step = 10

        For y = 0 To bild.Height - 1 Step 1
            For x = 0 To bild.Width - 1 Step 1
                punkt.X = x
                punkt.Y = y
                ' The scan reads bild while it is being changed, so black pixels already whitened
                ' by an earlier putze call are skipped.
                If bild.GetPixel(x, y) = pix1 Then
                    putze(punkt, Trackx.Value, Tracky.Value)
                End If
            Next
            ProgressBar1.Value = y
        Next

        Cursor = Cursors.Default

        ' bild was changed in place, so the PictureBox must be repainted to show the result.
        PictureBox1.Refresh()
    End Sub

    Private Sub Tracky_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tracky.Scroll
        Label2.Text = CStr(Tracky.Value)
        Bereichbox.Refresh()
    End Sub

    Private Sub Bereichbox_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Bereichbox.Paint
        Dim g As Graphics = e.Graphics
        Dim b1 As New SolidBrush(Color.White)
        g.FillRectangle(b1, New Rectangle(0, 0, Bereichbox.Width, Bereichbox.Height))
        Dim p As New Pen(Color.Black, 1.0F)
        ' The outline is drawn at offset 2,2 and takes its size from the trackbar values.
        g.DrawRectangle(p, 2, 2, Trackx.Value + 1, Tracky.Value + 1)
        b1.Dispose()
        p.Dispose()
    End Sub

End Class
