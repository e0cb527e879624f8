Imports System.Reflection

' Mouse and key events on a picture window, raised the way Windows Forms raises them.
Module Mausereignisse
    ''' <summary>
    ''' Looks up Control's protected On&lt;name&gt; method by reflection, for example "MouseDown"
    ''' finds OnMouseDown, and invokes it, so the control's handlers run as they would for a real
    ''' event. The call is virtual, so an override in a subclass still runs. An unknown name makes
    ''' GetMethod return Nothing, and Invoke then fails.
    ''' </summary>
    Public Sub ereignis(ByVal ziel As Control, ByVal name As String, ByVal args As EventArgs)
        GetType(Control).GetMethod("On" & name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ziel, New Object() {args})
    End Sub

    ''' <summary>
    ''' Events go to f.inhalt, the picture control, and not to the window. Each event is a single
    ''' click with no wheel delta, and the left button is the default.
    ''' </summary>
    Public Sub maus(ByVal f As Bildfenster, ByVal name As String, ByVal x As Integer, ByVal y As Integer, Optional ByVal taste As MouseButtons = MouseButtons.Left)
        ereignis(f.inhalt, name, New MouseEventArgs(taste, 1, x, y, 0))
    End Sub

    ''' <summary>
    ''' Presses at the first point, moves through the others and lets go at the last.
    ''' </summary>
    Public Sub ziehen(ByVal f As Bildfenster, ByVal ParamArray p() As Point)
        ' The press is at the first point, and the loop below moves through that same point again.
        ' With one point the sequence is press, move and release on the same spot. An empty array
        ' fails here.
        maus(f, "MouseDown", p(0).X, p(0).Y)
        For Each q As Point In p
            maus(f, "MouseMove", q.X, q.Y)
        Next
        maus(f, "MouseUp", p(p.Length - 1).X, p(p.Length - 1).Y)
    End Sub

    ''' <summary>
    ''' Key presses go to the window f itself, one KeyPress per character, and not to f.inhalt.
    ''' </summary>
    Public Sub tippen(ByVal f As Bildfenster, ByVal text As String)
        For Each c As Char In text
            ereignis(f, "KeyPress", New KeyPressEventArgs(c))
        Next
    End Sub

    ''' <summary>
    ''' A fresh picture window with no tool checked, in normal or painting mode.
    ''' </summary>
    Public Function fenster(ByVal w As Integer, ByVal h As Integer, ByVal malmodus As Boolean) As Bildfenster
        ' Clicking noaction before the window is built leaves no drawing tool active from an
        ' earlier test.
        hauptfenster_offen()
        Dim hf As Hauptfenster = Dordevel.My.MyProject.Forms.Hauptfenster
        hf.malgruppe.Visible = malmodus
        hf.noaction.PerformClick()
        ' A fixed resolution of 96 keeps pixel-to-millimetre results predictable, which the
        ' measuring test below depends on.
        momentane_auflösungx = 96
        momentane_auflösungy = 96
        Return neues_bildfenster(w, h)
    End Function
End Module

''' <summary>
''' Tests in the same xUnit collection run one after another, so they never share aktuelles_fenster
''' and bilder concurrently.
''' </summary>
<Collection("Cydanor")>
Public Class BildfensterTests
    Private hf As Hauptfenster = hauptfenster_offen()

    <Fact>
    Public Sub Auswahl_aufziehen_und_zuschneiden()
        Dim f As Bildfenster = fenster(40, 30, False)
        hf.auswahltool.Checked = True
        ziehen(f, New Point(2, 3), New Point(8, 9), New Point(12, 13))
        ' Only the first and last points count. Dragging from (2,3) to (12,13) gives a 10 by 10
        ' selection, and the middle point changes nothing.
        Assert.Equal(New Rectangle(2, 3, 10, 10), info(aktuelles_fenster).fe_auswahl)
        ' Dragging from the selection's corner at (12,13) to (16,13) widens it by 4, to 14, and
        ' the height stays 10.
        ziehen(f, New Point(12, 13), New Point(16, 13))
        Assert.Equal(New Rectangle(2, 3, 14, 10), info(aktuelles_fenster).fe_auswahl)
        hf.ZuschneidenToolStripMenuItem.PerformClick()
        Assert.Equal(New Size(14, 10), bilder(info(aktuelles_fenster).fe_bild).Size)
    End Sub

    <Fact>
    Public Sub Alles_auswaehlen()
        Dim f As Bildfenster = fenster(40, 30, False)
        f.allesauswählen.PerformClick()
        Assert.Equal(New Rectangle(0, 0, 40, 30), info(aktuelles_fenster).fe_auswahl)
        Assert.True(hf.ZuschneidenToolStripMenuItem.Enabled)
    End Sub

    <Fact>
    Public Sub Lasso_als_neues_Bild_kopieren()
        Dim f As Bildfenster = fenster(40, 30, False)
        hf.lasso1.Checked = True
        Dim weg As New List(Of Point)
        ' The path runs clockwise round the rectangle from (0,0) to (20,15) and ends back at its
        ' start.
        For k As Integer = 0 To 20 : weg.Add(New Point(k, 0)) : Next
        For k As Integer = 0 To 15 : weg.Add(New Point(20, k)) : Next
        For k As Integer = 20 To 0 Step -1 : weg.Add(New Point(k, 15)) : Next
        For k As Integer = 15 To 0 Step -1 : weg.Add(New Point(0, k)) : Next
        ziehen(f, weg.ToArray)
        Assert.True(info(aktuelles_fenster).fe_lassodatenzaehler > 2)
        Dim alt As Integer = aktuelles_fenster
        f.AlsNeuesBildToolStripMenuItem.PerformClick()
        Assert.NotEqual(alt, aktuelles_fenster)
        Dim b As Bitmap = bilder(info(aktuelles_fenster).fe_bild)
        ' The ranges accept a little less than the 21 by 16 points that the path spans.
        Assert.InRange(b.Width, 17, 21)
        Assert.InRange(b.Height, 12, 16)
        Assert.Equal(Color.Black.ToArgb, b.GetPixel(8, 7).ToArgb)
    End Sub

    <Fact>
    Public Sub Text_tippen_und_als_Wasserzeichen_einbinden()
        Dim f As Bildfenster = fenster(120, 60, False)
        hf.textgroessen.Text = ""
        hf.textart_farbe.BackColor = Color.Blue
        hf.texteingabe.Checked = True
        maus(f, "MouseDown", 60, 20)
        tippen(f, "WW")
        maus(f, "MouseDown", 5, 50)
        ' The second click at (5,50) ends the entry. The typed text then sits in slot 1.
        Assert.Equal("WW", ti_aktuell(1).inhalt)
        maus(f, "MouseDown", 66, 26, MouseButtons.Right)
        Assert.True(f.TextInWasserzeichenWandelnToolStripMenuItem.Enabled)
        Dim vorher As Bitmap = New Bitmap(bilder(info(aktuelles_fenster).fe_bild))
        ' The dialog handler is registered before the click that opens the dialog.
        bei_dialog(Of wasserzeichen)(Sub(w) w.ok.PerformClick())
        f.TextInWasserzeichenWandelnToolStripMenuItem.PerformClick()
        Assert.Null(ti_aktuell(1).inhalt)
        Dim b As Bitmap = bilder(info(aktuelles_fenster).fe_bild)
        Dim anders As Integer = 0
        For x As Integer = 60 To 90
            For y As Integer = 20 To 40
                If b.GetPixel(x, y) <> vorher.GetPixel(x, y) Then anders += 1
            Next
        Next
        Assert.True(anders > 10)
        Assert.True(info(aktuelles_fenster).fe_geändert)
    End Sub

    <Fact>
    Public Sub Strecke_messen_setzt_die_Druckgroesse()
        Dim f As Bildfenster = fenster(40, 30, False)
        hf.masstabbutton.Checked = True
        bei_dialog(Of druckgröße)(Sub(d)
                                      d.mm_masstab.Text = "10"
                                      d.ok.PerformClick()
                                  End Sub)
        ziehen(f, New Point(0, 5), New Point(30, 5))
        Assert.Equal(New Point(30, 5), info(aktuelles_fenster).fe_linie_end)
        ' 30 pixels at 96 dpi measure 30 / 96 * 25.4 = 7.9375 mm. With a target of 10 mm this
        ' gives 10 / 7.9375 * 100 ≈ 125.98, compared to 2 decimal places.
        Assert.Equal(10 / (30 / 96 * 25.4) * 100, info(aktuelles_fenster).fe_druckmass, 2)
    End Sub

    <Fact>
    Public Sub Zickzack_per_Doppelklick_an_die_Druckgroesse()
        Dim f As Bildfenster = fenster(40, 30, False)
        hf.Zickzack.Checked = True
        For Each p As Point In New Point() {New Point(0, 0), New Point(30, 0), New Point(30, 40)}
            maus(f, "MouseClick", p.X, p.Y)
        Next
        Dim satz As String = ""
        bei_dialog(Of druckgröße)(Sub(d)
                                      satz = d.Label1.Text
                                      d.abbruch.PerformClick()
                                  End Sub)
        ' The double click opens the dialog, which is cancelled. The three clicked points stay in
        ' the list.
        ereignis(f.inhalt, "DoubleClick", EventArgs.Empty)
        Assert.Equal(3, Momentane_zickzackliste.Count)
        Assert.Equal("Der angegebene Streckenzug soll auf dem Papier", satz)
    End Sub

    <Fact>
    Public Sub Kurvenpunkte_setzen_einfuegen_und_loeschen()
        Dim f As Bildfenster = fenster(40, 30, True)
        hf.neueebene.PerformClick()
        hf.kurve.Checked = True
        For Each x As Integer In New Integer() {5, 15, 25}
            maus(f, "MouseDown", x, 5)
            maus(f, "MouseUp", x, 5)
        Next
        Assert.Equal(3, ak_index)
        maus(f, "MouseDown", 15, 5, MouseButtons.Right)
        f.KurvenpunktNachDemGewähltenEinfügenToolStripMenuItem.PerformClick()
        ' The point inserted after the chosen one at x 15 is the midpoint toward x 25, so (20,5)
        ' lands at index 2.
        Assert.Equal(New PointF(20, 5), ak(2))
        maus(f, "MouseDown", 15, 5, MouseButtons.Right)
        f.GewähltenKurvenpunktLöschenToolStripMenuItem.PerformClick()
        Assert.Equal(3, ak_index)
        ' Deleting the chosen point at x 15 shifts (20,5) down to index 1, and the count returns
        ' to 3.
        Assert.Equal(New PointF(20, 5), ak(1))
        f.AlleKurvenpunkteLöschenToolStripMenuItem.PerformClick()
        Assert.Equal(0, ak_index)
        Assert.False(f.KurveAusFührenToolStripMenuItem.Enabled)
    End Sub
End Class
