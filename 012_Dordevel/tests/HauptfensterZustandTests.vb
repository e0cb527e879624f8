' The main window's state as a user meets it: settings across a restart, the first new picture,
' a file that is no picture, the picture commands without a picture, and Speichern after changes.
<Collection("Cydanor")>
Public Class HauptfensterZustandTests
    Private ReadOnly hf As Hauptfenster = hauptfenster_offen()
    Private ReadOnly ordner As String = IO.Path.GetDirectoryName(tempfile)
    ''' <summary>
    ''' The settings file the tests delete, both to imitate a first start and to clean up.
    ''' </summary>
    Private ReadOnly einstellungen As String = tempfolder & "\cydanor2_einstellungen.txt"

    ''' <summary>
    ''' A main window as the program starts it (its Load reads the settings).
    ''' </summary>
    Private Shared Function neustart() As Hauptfenster
        ' Show raises Load, which reads the settings; the caller owns the window and disposes it,
        ' as the tests do with Using.
        Dim neu As New Hauptfenster()
        neu.Show()
        Return neu
    End Function

    ''' <summary>
    ''' Clicks the item and tells whether a window came up; one that did is closed again.
    ''' </summary>
    Private Shared Function öffnet_fenster(ByVal punkt As ToolStripItem) As Boolean
        ' The forms visible before the click; any other visible form afterwards counts as a window
        ' the item brought up.
        Dim sichtbar As List(Of Form) = Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Visible).ToList()
        Dim neu As Boolean = False
        ' Ticks inside a modal loop: closing the new form ends its ShowDialog, so PerformClick can
        ' return.
        Dim uhr As New Timer With {.Interval = 50}
        AddHandler uhr.Tick, Sub()
                                 ' ToList takes a copy, because closing a form changes
                                 ' Application.OpenForms while it is being walked.
                                 For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                     If f.Visible AndAlso Not sichtbar.Contains(f) Then neu = True : f.Close()
                                 Next
                             End Sub
        uhr.Start()
        punkt.PerformClick()
        uhr.Dispose()
        ' A window shown without ShowDialog lets PerformClick return at once, possibly before any
        ' tick, so a second sweep catches it.
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If f.Visible AndAlso Not sichtbar.Contains(f) Then neu = True : f.Close()
        Next
        Return neu
    End Function

    <Fact>
    Public Sub Einstellungen_gelten_nach_einem_Neustart()
        bei_dialog(Of Einstellungen)(Sub(d)
                                         d.undoes.Text = "25"
                                         d.anpassen.Checked = True
                                         d.ok.PerformClick()
                                     End Sub)
        hf.EinstellungenToolStripMenuItem.PerformClick()
        ' A second main window runs Load again; prini is then expected to hold 25 and the fit
        ' option as they were read back.
        Using zweites As Hauptfenster = neustart()
            Assert.Equal(25, prini.anzahl_undos)
            Assert.True(prini.an_fenster_anpassen)
        End Using
        ' The file is deleted and prini is set back to 10 undos and no fitting, so that other
        ' tests do not start from these values.
        IO.File.Delete(einstellungen)
        prini.anzahl_undos = 10
        prini.an_fenster_anpassen = False
    End Sub

    <Fact>
    Public Sub Neu_bietet_beim_ersten_Start_800_x_600_in_Weiss_und_danach_die_letzten_Werte()
        ' The first start: nothing in memory, no settings file.
        prini = New programm_ini()
        ' With a new prini and no settings file, the restarted window's Load meets what a first
        ' start meets; the window is needed only for that and is disposed at once.
        IO.File.Delete(einstellungen)
        neustart().Dispose()
        Dim angeboten As String = ""
        bei_dialog(Of neuesbild)(Sub(d)
                                     ' What the dialog offers is read before anything is changed,
                                     ' as one string: width, height, resolution and the name of
                                     ' the background colour.
                                     angeboten = d.breite.Text & " " & d.hoehe.Text & " " & d.auflösung.Text & " " & d.bildfarbe.BackColor.Name
                                     d.breite.Text = "300"
                                     d.OK.PerformClick()
                                 End Sub)
        hf.NeuToolStripMenuItem.PerformClick()
        ' Only the width was changed, so the picture is 300 by the offered 600.
        Assert.Equal("800 600 250 White", angeboten)
        Assert.Equal(New Size(300, 600), bilder(info(aktuelles_fenster).fe_bild).Size)
        bei_dialog(Of neuesbild)(Sub(d)
                                     angeboten = d.breite.Text
                                     ' The second opening is cancelled; it only shows that the
                                     ' last width, 300, is offered again.
                                     d.Abbruch.PerformClick()
                                 End Sub)
        hf.NeuToolStripMenuItem.PerformClick()
        Assert.Equal("300", angeboten)
    End Sub

    <Fact>
    Public Sub Eine_Datei_die_kein_Bild_ist_meldet_sich_und_sonst_geschieht_nichts()
        neues_bildfenster(20, 20)
        Dim fenster As Integer = hf.MdiChildren.Length
        ' The window count and freies_fenster are taken before the attempt, so the test can show
        ' that a failed open leaves both as they were.
        Dim frei As Integer = freies_fenster()
        Dim kein_bild As String = IO.Path.Combine(ordner, "kein_bild.png")
        ' Text under a .png name: the extension says picture, the content does not.
        IO.File.WriteAllText(kein_bild, "kein Bild")
        Dim meldungen As Timer = meldungen_beantworten()
        hf.oeffne_bild(kein_bild)
        meldungen.Dispose()
        ' Exactly one message is expected, with no new window, the same freies_fenster value and
        ' the path kept out of lastfiles.
        Assert.Equal(1, meldungen.Tag)
        Assert.Equal(fenster, hf.MdiChildren.Length)
        Assert.Equal(frei, freies_fenster())
        Assert.DoesNotContain(kein_bild, lastfiles)
    End Sub

    <Fact>
    Public Sub Bildbefehle_gehen_nur_wo_ein_Bild_und_was_sie_brauchen_da_ist()
        ' Painting mode with the base layer selected: nothing floats, so there is nothing to zoom.
        Dim f As Bildfenster = fenster(60, 40, True)
        hf.ebenenmanager.Items(0).Selected = True
        ' öffnet_fenster is false when the click brought up no new visible window.
        Assert.False(öffnet_fenster(hf.ProzentschieberToolStripMenuItem))
        ' A piece of a new layer, selected and mirrored, floats and can be zoomed.
        hf.neueebene.PerformClick()
        hf.auswählen.Checked = True
        ziehen(f, New Point(5, 5), New Point(20, 20))
        hf.spiegeln_horizontal.PerformClick()
        Assert.True(öffnet_fenster(hf.ProzentschieberToolStripMenuItem))
        ' It opens again after it was closed.
        Assert.True(öffnet_fenster(hf.ProzentschieberToolStripMenuItem))

        ' A main window created afresh has no picture windows. The items in the first list must be
        ' disabled, and those in the second must bring up no window when clicked; the name
        ' argument names the item on a failure.
        Using leer As Hauptfenster = neustart()
            For Each punkt As ToolStripItem In New ToolStripItem() {leer.KopierenToolStripMenuItem, leer.BildDruckenToolStripMenuItem, leer.bild_drucken, leer.speichern, leer.AnsichtToolStripMenuItem, leer.BildVerzerren, leer.farbaendern}
                Assert.False(punkt.Enabled, punkt.Name)
            Next
            For Each punkt As ToolStripItem In New ToolStripItem() {leer.ArbeitsunterlageToolStripMenuItem, leer.VignetteToolStripMenuItem, leer.HerzToolStripMenuItem, leer.SternToolStripMenuItem, leer.RadToolStripMenuItem, leer.PfeilToolStripMenuItem}
                Assert.False(öffnet_fenster(punkt), punkt.Name)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub Aenderungen_aus_Menue_und_Dialog_machen_Speichern_moeglich()
        hf.malgruppe.Visible = False
        hf.noaction.PerformClick()
        Dim quelle As String = IO.Path.Combine(ordner, "aendern.bmp")
        schreibe_bild(quelle, 40, 30, Color.Green)
        hf.oeffne_bild(quelle)
        Dim f As Bildfenster = fensterobjekt(aktuelles_fenster)
        ' Each step starts saved, with Speichern off as the picture window's GotFocus sets it, and
        ' tells whether Speichern then saves.
        Dim speicherbar_nach = Function(schritt As Action) As Boolean
                                   ereignis(f, "GotFocus", EventArgs.Empty)
                                   Assert.False(hf.speichern.Enabled)
                                   schritt()
                                   Dim an As Boolean = hf.speichern.Enabled
                                   hf.speichern.PerformClick()
                                   Return an
                               End Function
        Assert.True(speicherbar_nach(Sub()
                                         bei_dialog(Of zahleingabe)(Sub(d) d.ok.PerformClick())
                                         hf.BildDrehenToolStripMenuItem.PerformClick()
                                     End Sub))
        ' Speichern wrote the turned picture back to the source file: 40x30 became 30x40. The
        ' Using releases the file before the next save.
        Using b As New Bitmap(quelle)
            Assert.Equal(New Size(30, 40), b.Size)
        End Using
        Assert.True(speicherbar_nach(Sub()
                                         hf.auswahltool.Checked = True
                                         ' A drag with the selection tool sets the area that the
                                         ' crop then uses.
                                         ziehen(f, New Point(2, 2), New Point(20, 10))
                                         hf.ZuschneidenToolStripMenuItem.PerformClick()
                                     End Sub))
        ' Undo counts as a change too and must turn Speichern on.
        Assert.True(speicherbar_nach(Sub() hf.undo.PerformClick()))
        Assert.True(speicherbar_nach(Sub()
                                         hf.noaction.PerformClick()
                                         hf.normal.Checked = True
                                         maus(f, "MouseDown", 5, 5)
                                         maus(f, "MouseUp", 5, 5)
                                         hf.normal.Checked = False
                                         hf.heften.Checked = True
                                         ' Armed before the MouseDown that follows with the heften
                                         ' tool on; the dialog is answered with rechts.
                                         bei_dialog(Of anheften)(Sub(d) d.rechts.PerformClick())
                                         maus(f, "MouseDown", 5, 5)
                                     End Sub))
    End Sub
End Class
