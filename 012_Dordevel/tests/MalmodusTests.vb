Imports System.Drawing.Drawing2D

<Collection("Cydanor")>
Public Class MalmodusTests
    ''' <summary>
    ''' xUnit makes a fresh instance of the test class for each test, so hauptfenster_offen runs
    ''' once per test. The Cydanor collection keeps these tests from running in parallel with the
    ''' other classes in that collection.
    ''' </summary>
    Private hf As Hauptfenster = hauptfenster_offen()
    ''' <summary>
    ''' Set by ebene(), which every test here calls before it touches this field.
    ''' </summary>
    Private f As Bildfenster

    ''' <summary>
    ''' A 60 x 40 picture in painting mode with one new layer, painting in lime.
    ''' </summary>
    Private Function ebene() As Bitmap
        f = fenster(60, 40, True)
        ' The colour and width are set only after the new layer exists. The returned bitmap is
        ' looked up through f.malebene(), the layer now painted on.
        hf.neueebene.PerformClick()
        hf.linienfarbe.BackColor = Color.Lime
        hf.liniendicke.Value = 3
        Return ebenen(f.malebene()).bild
    End Function

    Private Function werkzeug(ByVal name As String) As ToolStripButton
        ' Looks in malwerkzeug first and falls back to wkzg. If neither holds the name, knopf
        ' stays Nothing and setting Checked throws, failing the test. Tools are chosen by checking
        ' their button, so tests uncheck the previous tool before picking the next.
        Dim knopf As ToolStripButton = CType(hf.malwerkzeug.Items(name), ToolStripButton)
        If knopf Is Nothing Then knopf = CType(hf.wkzg.Items(name), ToolStripButton)
        knopf.Checked = True
        Return knopf
    End Function

    Private Shared Function grün(ByVal b As Bitmap, ByVal x As Integer, ByVal y As Integer) As Boolean
        ' Compares whole ARGB values, so a blended or half-transparent lime pixel does not count
        ' as green.
        Return b.GetPixel(x, y).ToArgb = Color.Lime.ToArgb
    End Function

    <Fact>
    Public Sub Freihand_malt_auf_die_Ebene_und_nicht_ins_Bild()
        ebene()
        werkzeug("freihand")
        ziehen(f, New Point(10, 10), New Point(30, 10))
        ' The stroke from (10,10) to (30,10) passes through (20,10). It must appear on the layer
        ' bitmap but not in the window's base picture.
        Assert.True(grün(ebenen(f.malebene()).bild, 20, 10))
        Assert.False(grün(bilder(info(aktuelles_fenster).fe_bild), 20, 10))
        Assert.True(f.maltimer.Enabled)
    End Sub

    <Fact>
    Public Sub Radiergummi_macht_die_Ebene_durchsichtig()
        ebene()
        werkzeug("freihand")
        ziehen(f, New Point(10, 10), New Point(30, 10))
        ' Freihand is unchecked first, since werkzeug only checks the new button.
        hf.freihand.Checked = False
        werkzeug("radiergummi")
        ' The eraser drag from x 5 to 40 covers the whole stroke, so (20,10) is expected to end
        ' with alpha 0.
        ziehen(f, New Point(5, 10), New Point(40, 10))
        Assert.Equal(0, ebenen(f.malebene()).bild.GetPixel(20, 10).A)
    End Sub

    <Fact>
    Public Sub Spruehdose_streut_Punkte_um_den_Zeiger()
        Dim b As Bitmap = ebene()
        werkzeug("Sprühdoose")
        ' Spray dots fall at random. The test therefore counts green pixels in the 21 x 21 box
        ' around (30,20) and accepts any count from 5 to 100.
        ziehen(f, New Point(30, 20), New Point(30, 20), New Point(31, 20))
        Dim punkte As Integer = 0
        For x As Integer = 20 To 40
            For y As Integer = 10 To 30
                If grün(ebenen(f.malebene()).bild, x, y) Then punkte += 1
            Next
        Next
        Assert.InRange(punkte, 5, 100)
    End Sub

    <Theory>
    <InlineData("linienzug", 30, 5, False)>
    <InlineData("Poli", 30, 15, False)>
    <InlineData("Polygon_s", 30, 15, False)>
    <InlineData("linienzug", 30, 1, True)>
    Public Sub Linienzug_und_Polygon_enden_mit_Doppelklick(ByVal name As String, ByVal x As Integer, ByVal y As Integer, ByVal parallel As Boolean)
        ebene()
        werkzeug(name)
        Muster.Polifüll = New HatchBrush(HatchStyle.Cross, Color.Lime, Color.Lime)
        hf.parallele.Checked = parallel
        hf.parallelenbreite.Value = 10
        ' Three clicks give the triangle (5,5), (55,5), (30,35), and the double click ends it. For
        ' linienzug, (30,5) is the middle of the first segment. For the polygon tools, (30,15)
        ' lies inside and is coloured only by the lime fill brush.
        For Each p As Point In New Point() {New Point(5, 5), New Point(55, 5), New Point(30, 35)}
            maus(f, "MouseDown", p.X, p.Y)
            maus(f, "MouseUp", p.X, p.Y)
        Next
        ereignis(f.inhalt, "DoubleClick", EventArgs.Empty)
        Dim b As Bitmap = ebenen(f.malebene()).bild
        Assert.True(grün(b, x, y))
        ' With parallel lines of width 10, the line's own position at y 5 is expected to stay
        ' transparent, with colour at (30,1) instead.
        If parallel Then Assert.Equal(0, b.GetPixel(30, 5).A)
        hf.parallele.Checked = False
    End Sub

    <Theory>
    <InlineData("kreis", 30, 10, 30, 20)>
    <InlineData("gefüllte_ellipse", 30, 20, 60, 0)>
    <InlineData("Ellipse_s", 30, 20, 60, 0)>
    <InlineData("rechteck", 10, 20, 30, 20)>
    <InlineData("gefülltes_rechteck", 30, 20, 60, 0)>
    <InlineData("Rechteck_s", 30, 20, 60, 0)>
    Public Sub Ellipsen_und_Rechtecke(ByVal name As String, ByVal x As Integer, ByVal y As Integer, ByVal leerx As Integer, ByVal leery As Integer)
        ebene()
        werkzeug(name)
        ' HatchStyle.Cross with lime as both fore and back colour paints a solid lime fill.
        Muster.Ellipsfüll = New HatchBrush(HatchStyle.Cross, Color.Lime, Color.Lime)
        Muster.Rectfüll = Muster.Ellipsfüll
        ' The drag box (10,10)-(50,30) has its centre at (30,20). Outline tools are checked on an
        ' edge, (30,10) for the circle and (10,20) for the rectangle, with the centre expected
        ' empty. Filled tools are checked at the centre and pass leerx 60, which skips the
        ' emptiness check because the picture is only 60 wide.
        ziehen(f, New Point(10, 10), New Point(50, 30))
        Dim b As Bitmap = ebenen(f.malebene()).bild
        Assert.True(grün(b, x, y))
        If leerx < 60 Then Assert.Equal(0, b.GetPixel(leerx, leery).A)
    End Sub

    <Fact>
    Public Sub Kurve_per_Doppelklick_auf_die_Ebene()
        ebene()
        werkzeug("kurve")
        For Each p As Point In New Point() {New Point(5, 30), New Point(30, 10), New Point(55, 30), New Point(58, 35)}
            maus(f, "MouseDown", p.X, p.Y)
            maus(f, "MouseUp", p.X, p.Y)
        Next
        ereignis(f.inhalt, "DoubleClick", EventArgs.Empty)
        Dim b As Bitmap = ebenen(f.malebene()).bild
        Assert.True(grün(b, 30, 10))
        ' The curve must not reach the fourth click at (58,35), and ak_index is expected to be 0
        ' again after the double click.
        Assert.Equal(0, b.GetPixel(58, 35).A)
        Assert.Equal(0, ak_index)
    End Sub

    <Fact>
    Public Sub Text_auf_die_Ebene()
        ebene()
        hf.textgroessen.Text = ""
        hf.textart_farbe.BackColor = Color.Lime
        werkzeug("textangabe")
        maus(f, "MouseDown", 5, 5)
        tippen(f, "WW")
        ' A second MouseDown away from the text ends the typing. Afterwards ti_aktuell(1).inhalt
        ' must be Nothing.
        maus(f, "MouseDown", 50, 35)
        Dim b As Bitmap = ebenen(f.malebene()).bild
        Dim farbig As Integer = 0
        For x As Integer = 5 To 30
            For y As Integer = 5 To 20
                ' Any non-transparent pixel counts, not just lime, so blended glyph edges are
                ' included.
                If b.GetPixel(x, y).A > 0 Then farbig += 1
            Next
        Next
        Assert.True(farbig > 10)
        Assert.Null(ti_aktuell(1).inhalt)
    End Sub

    <Fact>
    Public Sub Eimer_fuellt_durch_Eimerfuellung_exe()
        ebene()
        werkzeug("rechteck")
        ziehen(f, New Point(10, 10), New Point(50, 30))
        hf.rechteck.Checked = False
        hf.linienfarbe.BackColor = Color.Blue
        werkzeug("eimer")
        ' The program starts Eimerfüllung.exe from its own folder, in a test the test host's.
        Dim exe As String = IO.Path.Combine(Application.StartupPath, "Eimerfüllung.exe")
        ' The relative path climbs five folders from the working directory to the program's bin
        ' folder.
        IO.File.Copy(IO.Path.Combine(Environment.CurrentDirectory, "../../../../../bin/Eimerfüllung.exe"), exe, True)
        ' The Finally removes the copied exe even when the fill throws.
        Try
            maus(f, "MouseDown", 30, 20)
        Finally
            IO.File.Delete(exe)
        End Try
        Dim b As Bitmap = ebenen(f.malebene()).bild
        ' The click at (30,20) is inside the lime rectangle outline, so blue fills it. (5,5) lies
        ' outside and must stay transparent.
        Assert.Equal(Color.Blue.ToArgb, b.GetPixel(30, 20).ToArgb)
        Assert.Equal(0, b.GetPixel(5, 5).A)
    End Sub

    <Fact>
    Public Sub Farbprobe_nimmt_die_Linienfarbe()
        ebene()
        werkzeug("farbprobe")
        maus(f, "MouseDown", 40, 30)
        ' ebene() set the line colour to lime, so red here shows the probe replaced it.
        Assert.Equal(Color.Red.ToArgb, hf.linienfarbe.BackColor.ToArgb)
    End Sub

    <Fact>
    Public Sub Neue_Ebene_verschieben_und_einbinden()
        ebene()
        werkzeug("gefülltes_rechteck")
        ziehen(f, New Point(40, 30), New Point(50, 38))
        hf.gefülltes_rechteck.Checked = False
        werkzeug("auswählen")
        ziehen(f, New Point(38, 28), New Point(52, 39))
        hf.auswählen.Checked = False
        werkzeug("ebene_verschieben")
        ' The drag from (45,33) through (35,23) to (25,23) shifts the selection by -20 in x and
        ' -10 in y. The rectangle (40,30)-(50,38) therefore lands around (20,20)-(30,28), so
        ' (25,23) turns green and (48,36) is cleared.
        ziehen(f, New Point(45, 33), New Point(35, 23), New Point(25, 23))
        hf.auswahl_aufheben.PerformClick()
        Assert.True(grün(ebenen(f.malebene()).bild, 25, 23))
        Assert.Equal(0, ebenen(f.malebene()).bild.GetPixel(48, 36).A)
        ' Merging leaves one entry in ebenenmanager and the moved rectangle in the base bitmap.
        hf.einbinden.PerformClick()
        Assert.Equal(1, hf.ebenenmanager.Items.Count)
        Assert.True(grün(bilder(info(aktuelles_fenster).fe_bild), 25, 23))
    End Sub

    <Fact>
    Public Sub Ebenen_hoch_runter_ausblenden_spiegeln_loeschen()
        ebene()
        hf.neueebene.PerformClick()
        Dim zweite As Integer = f.malebene()
        Assert.Equal(2, ebenen(zweite).ebene)
        ' ebene_runter lowers the second layer's ebene number from 2 to 1.
        hf.ebene_runter.PerformClick()
        Assert.Equal(1, ebenen(zweite).ebene)
        werkzeug("freihand")
        ziehen(f, New Point(2, 5), New Point(10, 5))
        hf.freihand.Checked = False
        werkzeug("auswählen")
        ziehen(f, New Point(0, 0), New Point(59, 39))
        ' The whole 60-pixel width is selected, so mirroring moves the stroke from x 2 to 10 to
        ' about x 49 to 57. That makes (53,5) green and clears (5,5).
        hf.spiegeln_horizontal.PerformClick()
        hf.auswahl_aufheben.PerformClick()
        Assert.True(grün(ebenen(zweite).bild, 53, 5))
        Assert.False(grün(ebenen(zweite).bild, 5, 5))
        ' After the move down, item 1 is expected to be the second layer's entry. Unchecking it
        ' clears that layer's check flag.
        hf.ebenenmanager.Items(1).Checked = False
        Assert.False(ebenen(zweite).check)
        hf.ebenenmanager.Items(1).Selected = True
        hf.ebenelöschen.PerformClick()
        ' Deleting drops the list from three entries to two and sets the layer's fensternummer to
        ' -1.
        Assert.Equal(2, hf.ebenenmanager.Items.Count)
        Assert.Equal(-1, ebenen(zweite).fensternummer)
    End Sub

    <Fact>
    Public Sub Pcz_mit_zwei_Ebenen_speichern_und_wieder_oeffnen()
        ebene()
        hf.neueebene.PerformClick()
        werkzeug("freihand")
        ziehen(f, New Point(10, 10), New Point(30, 10))
        Dim pfad As String = IO.Path.Combine(IO.Path.GetTempPath, "cydanor_ebenen.pcz")
        speichere_arbeit(aktuelles_fenster, pfad)
        restauriere_arbeit(pfad)
        Dim plätze(5000) As Integer
        ' finde_layer fills plätze and returns how many layers it found. plätze(2) is expected to
        ' hold the layer drawn on before saving.
        Assert.Equal(2, finde_layer(plätze, aktuelles_fenster))
        Assert.True(grün(ebenen(plätze(2)).bild, 20, 10))
        IO.File.Delete(pfad)
    End Sub
End Class
