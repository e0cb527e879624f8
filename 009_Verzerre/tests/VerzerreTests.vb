''' <summary>
''' Drives the distortion form the way a caller hands it a picture. Starte writes a 100x60 red BMP
''' with black marks to the exchange file and opens the form. Maus raises the picture box's mouse
''' events by reflection, and Ziehe combines them into a drag whose release question MitJa answers
''' with Yes. Ergebnis checks the size of the shown image, and Weiss tells empty background from
''' picture content. Tests close their forms through Fertig.
''' </summary>
Public Class VerzerreTests
    Private ReadOnly tempfile As String = FileIO.SpecialDirectories.MyDocuments + "\cydanor_ini\ubiubi.tmp"

    ' Hands a 100x60 red picture with a black 10x10 top-left corner and black bottom ten rows over,
    ' as Cydanor does.
    Private Function Starte() As Verzerre.Form1
        Using b As New Bitmap(100, 60)
            Using g As Graphics = Graphics.FromImage(b)
                g.Clear(Color.Red)
                g.FillRectangle(Brushes.Black, 0, 0, 10, 10)
                g.FillRectangle(Brushes.Black, 0, 50, 100, 10)
            End Using
            ' The file must exist before Form1 is created, since the form takes its picture from
            ' it.
            b.Save(tempfile, Imaging.ImageFormat.Bmp)
        End Using
        Dim f As New Verzerre.Form1()
        f.Show()
        ' Lets the form finish showing before the test acts on it.
        Application.DoEvents()
        Return f
    End Function

    ' Runs the action and answers its MsgBox with Yes.
    Private Sub MitJa(aktion As Action)
        ' The timer ticks inside the MsgBox's modal loop; setting DialogResult on that form closes
        ' it as if Yes had been clicked.
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               Dim m = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) Not TypeOf x Is Verzerre.Form1)
                               If m IsNot Nothing Then t.Stop() : m.DialogResult = DialogResult.Yes
                           End Sub
        t.Start()
        ' Runs synchronously; if it shows no box, the timer is disposed without having answered.
        aktion()
        t.Dispose()
    End Sub

    Private Sub Maus(f As Verzerre.Form1, art As String, x As Integer, y As Integer)
        ' Calls the protected OnMouseDown, OnMouseMove or OnMouseUp of the picture box by
        ' reflection, so its handlers run without real mouse input.
        GetType(Control).GetMethod("OnMouse" & art, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.PictureBox1, {New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)})
    End Sub

    ' Drags with the left button from (x1, y1) to (x2, y2) and answers Yes on release.
    Private Sub Ziehe(f As Verzerre.Form1, x1 As Integer, y1 As Integer, x2 As Integer, y2 As Integer)
        Maus(f, "Down", x1, y1)
        Maus(f, "Move", x2, y2)
        MitJa(Sub() Maus(f, "Up", x2, y2))
    End Sub

    Private Function Ergebnis(f As Verzerre.Form1, w As Integer, h As Integer) As Bitmap
        Dim b As Bitmap = f.PictureBox1.Image
        Assert.Equal(New Size(w, h), b.Size)
        Return b
    End Function

    Private Function Weiss(b As Bitmap, x As Integer, y As Integer) As Boolean
        ' The background is white while the picture is red or black, both with green 0, so green
        ' above 200 marks empty area.
        Return b.GetPixel(x, y).G > 200
    End Function

    Private Sub Fertig(f As Verzerre.Form1)
        f.Close()
        f.Dispose()
    End Sub

    <Fact>
    Public Sub Uebernehmen_schreibt_BMP_zurueck_und_Abbruch_loescht()
        Dim f = Starte()
        Assert.False(f.Öffne.Visible Or f.Speichern.Visible)
        f.Dreh90.PerformClick()
        f.Ende.PerformClick()
        ' "BM" is the signature at the start of a BMP file.
        Assert.Equal("BM", Text.Encoding.ASCII.GetString(IO.File.ReadAllBytes(tempfile), 0, 2))
        Using b As New Bitmap(tempfile)
            Assert.Equal(New Size(60, 100), b.Size)
        End Using
        ' Opening and closing again without Ende removes the exchange file.
        Fertig(Starte())
        Assert.False(IO.File.Exists(tempfile))
    End Sub

    <Fact>
    Public Sub Trapez_links_streckt_die_linke_Seite()
        Dim f = Starte()
        f.Verzerrelinks.PerformClick()
        Ziehe(f, 0, 20, 100, 40)
        ' The drag makes the picture 20 rows taller, 60 to 80.
        Dim b = Ergebnis(f, 100, 80)
        Assert.False(Weiss(b, 1, 78))
        ' At the bottom only the left side reaches down; the right corner stays empty.
        Assert.True(Weiss(b, 98, 78))
        Fertig(f)
    End Sub

    <Fact>
    Public Sub Trapez_nach_unten_verbreitert_die_unteren_Zeilen()
        Dim f = Starte()
        f.TrapezförmigNachUnten.PerformClick()
        Ziehe(f, 50, 0, 60, 20)
        Dim b = Ergebnis(f, 159, 60)
        Assert.True(Weiss(b, 5, 1))
        ' Both bottom corners hold picture while the top-left corner is empty, so the lower rows
        ' are widest.
        Assert.False(Weiss(b, 5, 58) Or Weiss(b, 150, 58))
        Assert.False(Weiss(b, 79, 1))
        Fertig(f)
    End Sub

    <Fact>
    Public Sub Ellipse_nach_unten_senkt_die_Mitte()
        Dim f = Starte()
        f.EllipsenförmigNachUnten.PerformClick()
        Ziehe(f, 50, 200, 50, 20)
        Dim b = Ergebnis(f, 100, 80)
        Assert.True(Weiss(b, 50, 5))
        Assert.False(Weiss(b, 50, 78))
        Assert.True(Weiss(b, 1, 78))
        Fertig(f)
    End Sub

    <Fact>
    Public Sub Kreis_nach_oben_hebt_die_Mitte_um_die_halbe_Breite()
        Dim f = Starte()
        ' This distortion asks its question right on the menu click.
        MitJa(Sub() f.KreisförmigNachObenToolStripMenuItem.PerformClick())
        ' The height grows by half the width: 60 + 100 / 2 = 110.
        Dim b = Ergebnis(f, 100, 110)
        Assert.False(Weiss(b, 50, 2))
        Assert.True(Weiss(b, 2, 2))
        Fertig(f)
    End Sub

    <Fact>
    Public Sub Sinus_liegt_auf_Hoehe_plus_doppelter_Amplitude()
        Dim f = Starte()
        f.Sinusförmig.PerformClick()
        f.Amplitude.SelectedIndex = 1
        f.Frequenz.SelectedIndex = 2
        f.sinus_ausführen.PerformClick()
        ' 80 rows are the picture's 60 plus twice an amplitude of 10.
        Dim b = Ergebnis(f, 100, 80)
        Assert.False(Weiss(b, 90, 0))
        ' Near x = 90 the content sits at the top, and near x = 30 at the bottom.
        Assert.True(Weiss(b, 90, 70))
        Assert.True(Weiss(b, 30, 10))
        Assert.False(Weiss(b, 30, 79))
        Fertig(f)
    End Sub

    <Fact>
    Public Sub Ellipse_nach_unten_strecken_laesst_die_Mitte_unten_frei()
        Dim f = Starte()
        f.EllipsenförmigNachUntenStrecken.PerformClick()
        Ziehe(f, 50, 200, 50, 380)
        Dim b = Ergebnis(f, 100, 80)
        Assert.True(Weiss(b, 50, 70))
        Assert.False(Weiss(b, 2, 70))
        Fertig(f)
    End Sub

    <Fact>
    Public Sub Verdickung_legt_die_Spalten_mittig()
        Dim f = Starte()
        f.EllipsenförmigeVerdickung.PerformClick()
        Ziehe(f, 50, 200, 50, 380)
        Dim b = Ergebnis(f, 100, 100)
        Assert.False(Weiss(b, 50, 31))
        Assert.True(Weiss(b, 50, 25))
        Assert.True(Weiss(b, 2, 40))
        ' Only black has red below 100 here, so (50, 67) lies in the black bottom rows.
        Assert.True(b.GetPixel(50, 67).R < 100)
        Fertig(f)
    End Sub

    <Fact>
    Public Sub Verengung_staucht_die_Mitte()
        Dim f = Starte()
        f.EllipsenförmigeVerengung.PerformClick()
        Ziehe(f, 50, 200, 50, 20)
        Dim b = Ergebnis(f, 100, 100)
        Assert.True(Weiss(b, 50, 10))
        Assert.False(Weiss(b, 2, 10))
        Assert.True(Weiss(b, 50, 60))
        Assert.True(b.GetPixel(50, 47).R < 100)
        Fertig(f)
    End Sub

    <Fact>
    Public Sub Zweite_Verzerrung_erbt_keinen_weissen_Rand()
        Dim f = Starte()
        f.EllipsenförmigVerzerren.PerformClick()
        Ziehe(f, 50, 200, 50, 360)
        Ergebnis(f, 100, 100)
        f.EllipsenförmigVerzerren.PerformClick()
        Ziehe(f, 50, 60, 50, 90)
        Assert.False(Weiss(Ergebnis(f, 100, 110), 50, 1))
        Fertig(f)
    End Sub

    <Fact>
    Public Sub Drehen_und_Rueckgaengig_und_Wiederholen()
        Dim f = Starte()
        f.Dreh90.PerformClick()
        ' Turning right maps (x, y) to (59 − y, x), so the black 10x10 corner lands in columns 50
        ' to 59 of the top rows, for example at (55, 2).
        Assert.True(Ergebnis(f, 60, 100).GetPixel(55, 2).R < 100)
        f.Retour.PerformClick()
        ' Retour restores 100x60 with the corner back at the top left.
        Assert.True(Ergebnis(f, 100, 60).GetPixel(2, 2).R < 100)
        f.Vorwärts.PerformClick()
        Ergebnis(f, 60, 100)
        Fertig(f)
    End Sub

    <Fact>
    Public Sub Zuschneiden_schneidet_den_Rahmen_aus()
        Dim f = Starte()
        f.Zuschneiden.PerformClick()
        Maus(f, "Down", 5, 5)
        Maus(f, "Move", 45, 35)
        Maus(f, "Move", 45, 35)
        Maus(f, "Up", 45, 35)
        f.Schneiden.PerformClick()
        ' The crop from (5, 5) to (45, 35) is 40x30; its (2, 2) is the original (7, 7) in the
        ' black corner, and its (10, 10) is the red original (15, 15).
        Dim b = Ergebnis(f, 40, 30)
        Assert.True(b.GetPixel(2, 2).R < 100)
        Assert.True(b.GetPixel(10, 10).R > 200)
        Fertig(f)
    End Sub

    <Fact>
    Public Sub Schrittweite_unter_eins_wird_eins()
        Dim f = Starte()
        f.Schrittweite.Text = "0"
        ' Setting the text alone already corrects 0 to 1.
        Assert.Equal("1", f.Schrittweite.Text)
        Fertig(f)
    End Sub
End Class
