''' <summary>
''' Drives Form1 without user input: each test first calls Starte, which writes a 300 x 300 white
''' JPEG with a blue corner square and a 254 dpi header, then opens the form. Corners are placed on
''' PictureBox1 by invoking its protected mouse methods through reflection. The area is read back
''' from Ausgabe and the perimeter from Umf. Rechteck clicks a 100 x 200 px rectangle at scale
''' 1:100, which the checks expect as 2 m² and 6 m. One test starts the built program as a separate
''' process and clicks its tool strip from outside.
''' </summary>
Public Class FlaechenberechnungTests
    ''' <summary>
    ''' The field initializer runs for each test instance. CreateDirectory returns the existing
    ''' folder if it is already there, so all tests share one temp folder.
    ''' </summary>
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
                ' The 20 x 20 blue square covers pixels 280 to 299 on both axes. The print test
                ' and the command-line test later look for this blue.
                g.FillRectangle(Brushes.Blue, 280, 280, 20, 20)
            End Using
            Dim m As New IO.MemoryStream
            b.Save(m, Imaging.ImageFormat.Jpeg)
            Dim bytes As Byte() = m.ToArray
            ' JFIF density: units dots per inch, 254 on both axes.
            bytes(13) = 1 : bytes(15) = 254 : bytes(17) = 254
            ' Index 0 of GetCommandLineArgs is the program itself, so index 1 is the first
            ' argument. It is a relative name, so it resolves against the folder set above.
            IO.File.WriteAllBytes(Environment.GetCommandLineArgs()(1), bytes)
        End Using
        Dim f As New Flächenberechnung.Form1()
        f.Show()
        Return f
    End Function

    Private Sub Maus(f As Flächenberechnung.Form1, name As String, knopf As MouseButtons, x As Integer, y As Integer)
        ' OnMouseDown, OnMouseUp and OnMouseMove are protected on Control, so they are called by
        ' name through reflection. This raises the PictureBox's mouse events as a single click at
        ' x, y with no wheel delta.
        GetType(Control).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.PictureBox1, {New MouseEventArgs(knopf, 1, x, y, 0)})
    End Sub

    Private Sub Rechteck(f As Flächenberechnung.Form1)
        ' The corners go clockwise from top left and make a 100 x 200 px rectangle. Each corner
        ' gets a press and a release, as a real click would.
        For Each p As Point In {New Point(50, 50), New Point(150, 50), New Point(150, 250), New Point(50, 250)}
            Maus(f, "OnMouseDown", MouseButtons.Left, p.X, p.Y)
            Maus(f, "OnMouseUp", MouseButtons.Left, p.X, p.Y)
        Next
        f.Mstb_wert.Text = "100"
        f.Berechnen.PerformClick()
    End Sub

    Private Function Wert(f As Flächenberechnung.Form1) As Double
        ' Only the number before the first space is parsed, so any unit after it is ignored.
        ' Double.Parse uses the current culture.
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

    <Fact>
    Public Sub Korrekturfaktor_aus_bekannter_Flaeche_und_Korrektur_loeschen()
        Dim f = Starte()
        Rechteck(f)
        Dim gemessen As Double = Wert(f)
        ' A known area of 4 entered as the correction makes the shown area exactly 4. With a
        ' measured value of 2, the factor on lengths is √2, so 6 m becomes about 8.48. Only the
        ' first four characters are compared, so rounding further out does not matter.
        f.Korr.Text = "4"
        f.Berechnen.PerformClick()
        Assert.InRange(Wert(f), 3.999, 4.001)
        ' Lengths grow with the square root of the factor.
        Assert.StartsWith("Der Flächenumfang: " & (6 * Math.Sqrt(4 / gemessen)).ToString.Substring(0, 4), f.Umf.Text)
        f.Korr_ändern.PerformClick()
        ' Clearing the correction must bring back the exact earlier value, so this is an exact
        ' equality rather than a range.
        Assert.Equal(gemessen, Wert(f))
        f.HilfeFürDenKorrekturfaktorZeigenToolStripMenuItem.PerformClick()
        Assert.Contains("bekannte Größe", Application.OpenForms("Anleitung").Controls(0).Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub Eckpunkt_loeschen_einfuegen_und_Angaben()
        Dim f = Starte()
        Rechteck(f)
        ' The move lands one pixel off the corner at 150,250, so the right-click has to pick the
        ' nearby corner, not require an exact hit. Deleting it leaves the triangle 50,50 / 150,50
        ' / 50,250, which is half the rectangle, about 1 m².
        Maus(f, "OnMouseMove", MouseButtons.None, 151, 251)
        Maus(f, "OnMouseDown", MouseButtons.Right, 151, 251)
        f.GewähltenEckpunktLöschenToolStripMenuItem.PerformClick()
        f.Berechnen.PerformClick()
        Assert.InRange(Wert(f), 0.98, 1.04)
        Maus(f, "OnMouseMove", MouseButtons.None, 150, 50)
        Maus(f, "OnMouseDown", MouseButtons.Right, 150, 50)
        ' A point is inserted after the corner at 150,50 and placed by the next left click at
        ' 150,250. This rebuilds the original four-corner order, so the area is 2 m² again.
        f.EckpunktNachDemGewähltenPunktEinfügenToolStripMenuItem.PerformClick()
        Maus(f, "OnMouseDown", MouseButtons.Left, 150, 250)
        f.Berechnen.PerformClick()
        Assert.InRange(Wert(f), 1.96, 2.04)
        f.FlächeneigenschaftenAnzeigenToolStripMenuItem.PerformClick()
        Assert.Equal("Fläche: " & f.Ausgabe.Text & vbNewLine & "Der Flächenumfang: 6 m", Application.OpenForms("Angaben").Controls(0).Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub Zoom_200_misst_dieselbe_Flaeche_und_Druck_zeichnet_das_Bild()
        Dim f = Starte()
        ' The zoom list must be enabled once a picture is loaded. Choosing 200 doubles the 300 px
        ' image to 600 px.
        Assert.True(f.Ansichtsgröße.Enabled)
        f.Ansichtsgröße.SelectedItem = "200"
        Assert.Equal(600, f.PictureBox1.Image.Width)
        ' These are the rectangle's corners doubled for the 200 % view. Getting the same 2 m²
        ' shows that view clicks are divided by the zoom before measuring.
        For Each p As Point In {New Point(100, 100), New Point(300, 100), New Point(300, 500), New Point(100, 500)}
            Maus(f, "OnMouseDown", MouseButtons.Left, p.X, p.Y)
        Next
        f.Mstb_wert.Text = "100"
        f.Berechnen.PerformClick()
        Assert.InRange(Wert(f), 1.96, 2.04)
        Using seite As New Bitmap(700, 700)
            Using g As Graphics = Graphics.FromImage(seite)
                ' OnPrintPage is protected, so it is invoked through reflection. It draws onto a
                ' 700 x 700 bitmap instead of a printer page.
                GetType(Printing.PrintDocument).GetMethod("OnPrintPage", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.PrintDocument1, {New Printing.PrintPageEventArgs(g, New Rectangle(0, 0, 700, 700), New Rectangle(0, 0, 700, 700), Nothing)})
            End Using
            ' The pixel must be strongly blue and weakly red, which is the picture's corner square
            ' on the printed page. And evaluates both sides.
            Assert.True(seite.GetPixel(590, 590).B > 200 And seite.GetPixel(590, 590).R < 60)
        End Using
        f.Close()
    End Sub

    <Fact>
    Public Sub Bfl_gespeichert_und_per_Befehlszeile_geladen_gibt_Bild_an_Cydanor_zurueck()
        Dim f = Starte()
        Rechteck(f)
        Dim bfl As String = IO.Path.Combine(ordner, "plan.bfl")
        ' Bild_speichern is private, so it is called through reflection with the target path and
        ' 5.
        GetType(Flächenberechnung.Form1).GetMethod("Bild_speichern", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {bfl, 5})
        f.Close()
        Dim übergabe As String = FileIO.SpecialDirectories.MyDocuments & "\cydanor_ini\temp_bmp.bmp"
        Dim rückgabe As String = FileIO.SpecialDirectories.MyDocuments & "\cydanor_ini\temp_bmp_a.bmp"
        ' An empty handoff file is created, and any old return file is deleted, so only a fresh
        ' write by the started program counts.
        IO.File.WriteAllText(übergabe, "")
        IO.File.Delete(rückgabe)
        Dim exe As String = GetType(Flächenberechnung.Form1).Assembly.Location
        Using p As Process = Process.Start(New ProcessStartInfo("mono", """" & exe & """ """ & bfl & """") With {.UseShellExecute = False})
            ' The "Cydanor" button is the fourth on the tool strip, 27 px wide.
            Process.Start("xdotool", "search --sync --name chenberechnung$ sleep 3 mousemove --window %1 94 14 click 1").WaitForExit()
            ' The test polls for up to 100 × 100 ms, which is about 10 s, and then kills the
            ' process whether or not the file came.
            For n As Integer = 1 To 100
                If IO.File.Exists(rückgabe) Then Exit For
                Threading.Thread.Sleep(100)
            Next
            p.Kill()
        End Using
        Assert.False(IO.File.Exists(übergabe))
        ' The bytes are read into memory first, so the Bitmap holds no lock on the file.
        Using b As New Bitmap(New IO.MemoryStream(IO.File.ReadAllBytes(rückgabe)))
            Assert.Equal(300, b.Width)
            ' Inside the loaded corners the area is tinted red, the picture's blue corner is shown.
            Assert.True(b.GetPixel(100, 150).G < 250 And b.GetPixel(100, 150).R > 250)
            Assert.True(b.GetPixel(290, 290).B > 200 And b.GetPixel(290, 290).R < 60)
        End Using
    End Sub

    <Fact>
    Public Sub Ecken_bei_200_gesetzt_messen_bei_100_dieselbe_Flaeche()
        Dim f = Starte()
        ' The corners are set at 200 % but measured at 100 %. The same 2 m² shows that the corners
        ' are kept in picture coordinates, not view coordinates.
        f.Ansichtsgröße.SelectedItem = "200"
        For Each p As Point In {New Point(100, 100), New Point(300, 100), New Point(300, 500), New Point(100, 500)}
            Maus(f, "OnMouseDown", MouseButtons.Left, p.X, p.Y)
        Next
        f.Ansichtsgröße.SelectedItem = "100"
        f.Mstb_wert.Text = "100"
        f.Berechnen.PerformClick()
        Assert.InRange(Wert(f), 1.96, 2.04)
        f.Close()
    End Sub
End Class
