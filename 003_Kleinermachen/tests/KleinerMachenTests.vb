''' <summary>
''' Tests Kleiner_machen's crop window Zuschnitt and its whole-image reduction. The crop tests raise
''' mouse events on PictureBox1 by reflection to draw and move the frame. They then check the
''' cropped image or tempbild, where results are saved. The reduction test runs the program under
''' mono and clicks its window with xdotool.
''' </summary>
Public Class KleinerMachenTests
    Private ReadOnly tempbild As String = FileIO.SpecialDirectories.MyDocuments + "\cydanor_ini\temp_bmp.bmp"

    Private Shared Sub Maus(z As Kleiner_machen.Zuschnitt, was As String, x As Integer, y As Integer)
        ' OnMouseDown, OnMouseMove and OnMouseUp are protected members of Control, so reflection
        ' raises them as a left-button action at picture coordinates.
        GetType(Control).GetMethod("OnMouse" & was, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
            .Invoke(z.PictureBox1, {New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)})
    End Sub

    Private Shared Function Zuschnitt(br As Integer, hö As Integer) As Kleiner_machen.Zuschnitt
        Dim z As New Kleiner_machen.Zuschnitt()
        Dim b As New Bitmap(br, hö)
        Graphics.FromImage(b).Clear(Color.White)
        z.PictureBox1.Image = b
        z.Show()
        Return z
    End Function

    ' Klickt in den folgenden Meldungen den Knopf mit einem dieser Texte.
    Private Shared Function Antworte(ParamArray knöpfe As String()) As Timer
        ' Each tick clicks at most one matching button across all open forms, then returns;
        ' several texts answer a sequence of boxes.
        Dim t As New Timer With {.Interval = 300, .Enabled = True}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms
                                   For Each k In f.Controls.OfType(Of Button)()
                                       If knöpfe.Contains(k.Text) Then k.PerformClick() : Return
                                   Next
                               Next
                           End Sub
        Return t
    End Function

    <Fact>
    Public Sub Verkleinert_ein_uebergebenes_Bild_auf_30_Megapixel()
        Dim bild As String = IO.Path.Combine(IO.Path.GetTempPath(), "kleiner_machen_test.jpg")
        ' 7000 × 5000 is 35 million pixels, above the 30 million the result must reach.
        Using b As New Bitmap(7000, 5000)
            b.Save(bild, Imaging.ImageFormat.Jpeg)
        End Using
        IO.File.Delete(tempbild)
        Dim exe As String = GetType(Kleiner_machen.Form1).Assembly.Location
        Dim p As Process = Process.Start(New ProcessStartInfo("mono", """" & exe & """ """ & bild & """") With {.UseShellExecute = False})
        ' "Ganzes Bild verkleinern" in der Abfrage anklicken
        Dim i As Integer
        ' Clicks every two seconds, at most about 31 times, until the program exits.
        Do Until p.WaitForExit(2000) Or i > 30
            Process.Start("xdotool", "search --onlyvisible --name ""^Kleiner machen$"" mousemove --window %1 280 75 click 1").WaitForExit()
            i += 1
        Loop
        Assert.True(p.HasExited)
        Using b As New Bitmap(tempbild)
            ' 30 million pixels within ±30,000, leaving room for rounding of width and height.
            Assert.InRange(b.Width * b.Height, 29970000, 30030000)
            Assert.True(b.Width < 7000)
        End Using
        IO.File.Delete(bild)
    End Sub

    <Fact>
    Public Sub Zuschneiden_und_Speichern_uebergibt_den_Rahmen()
        Dim z = Zuschnitt(400, 300)
        ' Dragging from (60, 70) to (160, 150) makes a 100 × 80 frame, the size expected in the
        ' saved file.
        Maus(z, "Down", 60, 70)
        Maus(z, "Move", 160, 150)
        Maus(z, "Up", 160, 150)
        z.Zuschneiden.PerformClick()
        Using Antworte("OK")
            z.Speichern.PerformClick()
        End Using
        Using b As New Bitmap(tempbild)
            Assert.Equal(New Size(100, 80), b.Size)
        End Using
        z.Dispose()
    End Sub

    <Fact>
    Public Sub Schliessen_ohne_Speichern_fragt_und_speichert_bei_Ja()
        IO.File.Delete(tempbild)
        Dim z = Zuschnitt(120, 90)
        ' "Yes" answers the save question on closing; "OK" answers the message that follows.
        Using Antworte("Yes", "OK")
            z.Close()
        End Using
        Using b As New Bitmap(tempbild)
            Assert.Equal(New Size(120, 90), b.Size)
        End Using
    End Sub

    <Fact>
    Public Sub Verschobener_Rahmen_bleibt_im_Bild()
        Dim z = Zuschnitt(300, 200)
        Maus(z, "Down", 60, 60)
        Maus(z, "Move", 160, 120)
        Maus(z, "Up", 160, 120)
        ' von innen weit über den rechten unteren Rand ziehen
        Maus(z, "Down", 100, 90)
        ' Dragging from inside moves the frame, which must stop at the image edge. The cropped
        ' image still holds pixel (99, 59), the last pixel of a 100 × 60 frame, and that pixel is
        ' white.
        Maus(z, "Move", 900, 900)
        Maus(z, "Up", 900, 900)
        z.Zuschneiden.PerformClick()
        Assert.Equal(Color.White.ToArgb(), CType(z.PictureBox1.Image, Bitmap).GetPixel(99, 59).ToArgb())
        z.Dispose()
    End Sub

    <Fact>
    Public Sub Rahmen_am_Bildrand_unter_21_Pixeln_laesst_Zuschneiden_aus()
        Dim z = Zuschnitt(300, 200)
        ' The frame reaches only from x 290 to 295, 5 pixels wide against the right edge at 300.
        Maus(z, "Down", 290, 60)
        Maus(z, "Move", 295, 100)
        Maus(z, "Up", 295, 100)
        Assert.False(z.Zuschneiden.Enabled)
        z.Dispose()
    End Sub

    <Fact>
    Public Sub Rechte_untere_Ecke_bleibt_im_Bild()
        Dim z = Zuschnitt(300, 200)
        Maus(z, "Down", 60, 60)
        Maus(z, "Move", 160, 120)
        Maus(z, "Up", 160, 120)
        ' die rechte untere Ecke weit unter den unteren Rand ziehen
        Maus(z, "Down", 160, 120)
        ' The corner is held at the bottom edge y 200, so the frame becomes 200 − 60 = 140 high,
        ' and 200 − 60 = 140 wide.
        Maus(z, "Move", 200, 900)
        Maus(z, "Up", 200, 900)
        z.Zuschneiden.PerformClick()
        Assert.Equal(New Size(140, 140), z.PictureBox1.Image.Size)
        z.Dispose()
    End Sub
End Class
