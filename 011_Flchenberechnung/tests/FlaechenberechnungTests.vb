Public Class FlaechenberechnungTests
    Private ReadOnly ordner As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "flaeche_test")).FullName

    ''' <summary>
    ''' Starts Form1 the way Cydanor does, with a picture as first argument. Under the test host that
    ''' argument is "--port", so the picture is saved under that name in the current folder.
    ''' </summary>
    Private Function Starte() As Flächenberechnung.Form1
        Environment.CurrentDirectory = ordner
        Using b As New Bitmap(300, 300)
            Using g As Graphics = Graphics.FromImage(b)
                g.Clear(Color.White)
                g.FillRectangle(Brushes.Blue, 280, 280, 20, 20)
            End Using
            Dim m As New IO.MemoryStream
            b.Save(m, Imaging.ImageFormat.Jpeg)
            Dim bytes As Byte() = m.ToArray
            ' JFIF density: units dots per inch, 254 on both axes.
            bytes(13) = 1 : bytes(15) = 254 : bytes(17) = 254
            IO.File.WriteAllBytes(Environment.GetCommandLineArgs()(1), bytes)
        End Using
        Dim f As New Flächenberechnung.Form1()
        f.Show()
        Return f
    End Function

    Private Sub Maus(f As Flächenberechnung.Form1, name As String, knopf As MouseButtons, x As Integer, y As Integer)
        GetType(Control).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.PictureBox1, {New MouseEventArgs(knopf, 1, x, y, 0)})
    End Sub

    Private Sub Rechteck(f As Flächenberechnung.Form1)
        For Each p As Point In {New Point(50, 50), New Point(150, 50), New Point(150, 250), New Point(50, 250)}
            Maus(f, "OnMouseDown", MouseButtons.Left, p.X, p.Y)
            Maus(f, "OnMouseUp", MouseButtons.Left, p.X, p.Y)
        Next
        f.Mstb_wert.Text = "100"
        f.Berechnen.PerformClick()
    End Sub

    Private Function Wert(f As Flächenberechnung.Form1) As Double
        Return Double.Parse(f.Ausgabe.Text.Split(" "c)(0))
    End Function

    <Fact>
    Public Sub Berechnen_misst_Rechteck_bei_254_dpi_und_Masstab_1_zu_100()
        Dim f = Starte()
        Rechteck(f)
        ' 100 x 200 px at 254 dpi are 1 x 2 cm on paper, at 1:100 they are 2 m² and 6 m around.
        Assert.InRange(Wert(f), 1.96, 2.04)
        Assert.Equal("Der Flächenumfang: 6 m", f.Umf.Text)
        f.Close()
    End Sub
End Class
