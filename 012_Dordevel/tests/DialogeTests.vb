' The picture dialogs, each opened through its item on the main window.
<Collection("Cydanor")>
Public Class DialogeTests
    ''' <summary>
    ''' The default main window instance, shown by hauptfenster_offen if it is hidden. xUnit makes a
    ''' new class instance for each test, but every instance gets this same window, so state one
    ''' test leaves behind is met by the next.
    ''' </summary>
    Private ReadOnly hf As Hauptfenster = hauptfenster_offen()

    ''' <summary>
    ''' The buttons of a form, also those in its panels (Mono's colour dialog).
    ''' </summary>
    Private Shared Function knöpfe(ByVal k As Control) As IEnumerable(Of Button)
        ' Depth first: the control's own buttons come first, then those of each child and of its
        ' children in turn. The sequence is lazy, so a First over it stops at the first match
        ' without walking the rest.
        Return k.Controls.OfType(Of Button)().Concat(k.Controls.Cast(Of Control)().SelectMany(Function(u) knöpfe(u)))
    End Function

    Private Function bild() As Bitmap
        ' Looked up on every call through the current window's fe_bild index, so if a command
        ' stores a new bitmap, the assertions read that one and not the one from before.
        Return bilder(info(aktuelles_fenster).fe_bild)
    End Function

    <Fact>
    Public Sub Einrahmen_malt_den_Rahmen()
        ' A 40x30 red picture whose top left 20x15 quarter is black.
        neues_bildfenster(40, 30)
        ' Armed before the menu click, because the click shows the dialog modally and returns only
        ' once it is closed; the timer ticks inside that modal loop.
        bei_dialog(Of einramen)(Sub(d)
                                    d.TextBox1.Text = "4"
                                    d.farbe.BackColor = Color.Blue
                                    d.ok.PerformClick()
                                End Sub)
        hf.BildEinramenToolStripMenuItem.PerformClick()
        ' With a width of 4, the corner (39,29) lies in the frame, while (30,20), 9 px from the
        ' right and the bottom edge, stays red.
        Assert.Equal(Color.Blue.ToArgb(), bild().GetPixel(39, 29).ToArgb())
        Assert.Equal(Color.Red.ToArgb(), bild().GetPixel(30, 20).ToArgb())
    End Sub

    <Fact>
    Public Sub Arbeitsflaeche_wird_um_den_Rand_groesser()
        neues_bildfenster(40, 30)
        bei_dialog(Of arbeitsunterlage)(Sub(d)
                                            ' Margins 5, 3, 0 and 2 give 40+5+0 = 45 by 30+3+2 =
                                            ' 35.
                                            d.links.Text = "5" : d.oben.Text = "3" : d.rechts.Text = "0" : d.unten.Text = "2"
                                            d.ok.PerformClick()
                                        End Sub)
        hf.ArbeitsunterlageToolStripMenuItem.PerformClick()
        Assert.Equal(New Size(45, 35), bild().Size)
        ' (2,1) lies in the new left and top margin; (6,4) is the old (1,1), moved by (5,3), in
        ' the black quarter.
        Assert.Equal(Color.White.ToArgb(), bild().GetPixel(2, 1).ToArgb())
        Assert.Equal(Color.Black.ToArgb(), bild().GetPixel(6, 4).ToArgb())
    End Sub

    <Fact>
    Public Sub Drehen_um_90_Grad_tauscht_Breite_und_Hoehe()
        neues_bildfenster(40, 30)
        ' The dialog is accepted with what it offers, and the swapped 30x40 is what the test
        ' expects from that.
        bei_dialog(Of zahleingabe)(Sub(d) d.ok.PerformClick())
        hf.BildDrehenToolStripMenuItem.PerformClick()
        Assert.Equal(New Size(30, 40), bild().Size)
    End Sub

    <Fact>
    Public Sub Vignette_faerbt_den_Rand()
        neues_bildfenster(40, 40)
        ' Set before each opening of the dialog and cleared at the end, so later tests find it
        ' off.
        hf.Vignette_R.Checked = True
        ' A colour picked and then cancelled is not kept for the next opening.
        bei_dialog(Of Vignette)(Sub(d)
                                    d.ColorDialog1.Color = Color.Lime
                                    ' Armed before the Click on Farbe, which brings up the
                                    ' platform colour dialog modally; its OK accepts Lime there,
                                    ' and only then is the Vignette dialog cancelled.
                                    LayoutTests.bei_fenster("DialogForm", Sub(c) knöpfe(c).First(Function(b) b.Text = "OK").PerformClick())
                                    ereignis(d.Farbe, "Click", EventArgs.Empty)
                                    d.Abbruch.PerformClick()
                                End Sub)
        hf.VignetteToolStripMenuItem.PerformClick()
        Assert.NotEqual(Color.Lime.ToArgb(), info(aktuelles_fenster).fe_vignettenfarbe.ToArgb())
        hf.Vignette_R.Checked = True
        bei_dialog(Of Vignette)(Sub(d)
                                    d.Breite.Text = "8"
                                    d.Farbe.BackColor = Color.Blue
                                    d.OK.PerformClick()
                                End Sub)
        hf.VignetteToolStripMenuItem.PerformClick()
        hf.Vignette_R.Checked = False
        ' With a border of 8, the corner (39,39) is blue, while (25,25), 14 px from the right and
        ' bottom edges and outside the black quarter, stays red.
        Assert.Equal(Color.Blue.ToArgb(), bild().GetPixel(39, 39).ToArgb())
        Assert.Equal(Color.Red.ToArgb(), bild().GetPixel(25, 25).ToArgb())
    End Sub

    <Fact>
    Public Sub Transparente_Farbe_ist_die_Linienfarbe()
        neues_bildfenster(20, 20)
        ' Red is the colour made transparent; the line colour goes back to black afterwards for
        ' the other tests.
        hf.linienfarbe.BackColor = Color.Red
        hf.TransparenteFarbeFestlegenToolStripMenuItem.PerformClick()
        hf.linienfarbe.BackColor = Color.Black
        ' (15,15) is in the red part and loses all alpha; (2,2) in the black quarter stays fully
        ' opaque.
        Assert.Equal(0, bild().GetPixel(15, 15).A)
        Assert.Equal(255, bild().GetPixel(2, 2).A)
    End Sub

    <Fact>
    Public Sub Schwarz_weiss_bei_mehreren_Ebenen_meldet_sich_und_schliesst()
        fenster(20, 20, True)
        hf.neueebene.PerformClick()
        hf.neueebene.PerformClick()
        ' Armed before the click, so the modal message is answered from inside it; the Tag counts
        ' the boxes.
        Dim meldungen As Timer = meldungen_beantworten()
        hf.InSchwarzWeißBildWandeln.PerformClick()
        meldungen.Dispose()
        ' Exactly one message is expected; the timer was disposed first, so nothing more is
        ' counted.
        Assert.Equal(1, meldungen.Tag)
        hf.malgruppe.Visible = False
    End Sub

    <Fact>
    Public Sub Datenformat_8_Bit_macht_Grau()
        neues_bildfenster(20, 20)
        bei_dialog(Of datenformate)(Sub(d)
                                        d.bit8.PerformClick()
                                        d.ok.PerformClick()
                                    End Sub)
        hf.DatenformatÄndern.PerformClick()
        ' (15,15) lies in the red part; grey means equal red, green and blue.
        Dim c As Color = bild().GetPixel(15, 15)
        Assert.True(c.R = c.G And c.G = c.B)
    End Sub

    <Fact>
    Public Sub Ausdruckgroesse_fuer_alle_Bilder()
        neues_bildfenster(96, 10)
        ' Kept so the first window can be checked after the dialog ran on the second.
        Dim erstes As Integer = aktuelles_fenster
        neues_bildfenster(96, 10)
        ' The whole width of 96 px at 96 dpi is 25.4 mm; 50.8 mm on paper is 200 %.
        bei_dialog(Of druckgröße)(Sub(d)
                                      d.mm_masstab.Text = "50.8"
                                      d.ok.PerformClick()
                                  End Sub)
        hf.AusdruckgrößeFürAlleBilderFestlegenToolStripMenuItem.PerformClick()
        Assert.Equal(200, info(aktuelles_fenster).fe_druckmass, 1)
        ' The first window gets 200 too, to one decimal place, although the dialog was used on the
        ' second.
        Assert.Equal(200, info(erstes).fe_druckmass, 1)
    End Sub

    <Fact>
    Public Sub Rechteck_in_cm_wird_feste_Auswahl()
        neues_bildfenster(20, 20)
        ' An empty height is refused with a message, and the dialog stays open for it.
        Dim meldungen As Timer = meldungen_beantworten()
        ' The inner bei_dialog is armed only after the refused OK returns, that is, after its
        ' message was answered. It finds the same dialog still open and completes it with a height
        ' of 5.08.
        bei_dialog(Of rechteck)(Sub(d)
                                    d.breite.Text = "2.54" : d.höhe.Text = ""
                                    d.ok.PerformClick()
                                    bei_dialog(Of rechteck)(Sub(d2)
                                                                d2.höhe.Text = "5.08"
                                                                d2.ok.PerformClick()
                                                            End Sub)
                                End Sub)
        hf.RechteckToolStripMenuItem.PerformClick()
        meldungen.Dispose()
        Assert.Equal(1, meldungen.Tag)
        ' 2.54 cm is one inch, and the fixed width is expected to equal fe_xaufl, compared to one
        ' decimal place.
        Assert.Equal(info(aktuelles_fenster).fe_xaufl, prini.feste_breite, 1)
        Assert.True(hf.feste_auswahl_ok.Checked)
        hf.noaction.PerformClick()
    End Sub

    <Fact>
    Public Sub Farbe_unterm_Zeiger_waehlt_den_Farbtest()
        neues_bildfenster(20, 20)
        ' The command is judged only by the farbtest item it checks.
        hf.UntermZeigerToolStripMenuItem.PerformClick()
        Assert.True(hf.farbtest.Checked)
        hf.noaction.PerformClick()
    End Sub
End Class
