''' <summary>
''' Checks the catalog printer's Form1 end to end. mache_layout builds real layout files by letting
''' the layout editor save them. The tests then feed these files to Form1 through übernimm, the
''' list, the page-number setup, image export, printing and closing. Modal dialogs are answered by
''' the timer from beantworte, whose ticks run on the UI thread while the dialog's own message loop
''' pumps. The editor shares globals such as layout_feld and druckseite, so each layout is fully set
''' up before a layout1 is created.
''' </summary>
Public Class KatalogdruckTests
    ''' <summary>
    ''' Shared scratch folder; each run rewrites every layout, list and picture here.
    ''' </summary>
    Private ReadOnly ordner As String = IO.Path.Combine(IO.Path.GetTempPath(), "katalogtest")

    ''' <summary>Ein Layout (400 x 300) mit einem gefüllten Rechteck, gespeichert vom Layouteditor selbst.</summary>
    Private Function mache_layout(ByVal name As String, ByVal farbe As Color) As String
        IO.Directory.CreateDirectory(ordner)
        Dim pfad As String = IO.Path.Combine(ordner, name & ".pcv")
        ' The editor reads these globals; druckseite 400 × 300 becomes the page size that the
        ' export test later finds as the bitmap size.
        temp_grafikfarbe = New SolidBrush(Color.Black)
        momentane_auflösungx = 96 : momentane_auflösungy = 96
        druckseite = New SizeF(400, 300)
        Array.Clear(layout_feld, 0, layout_feld.Length)
        layout_feld(0).art = "gefülltes rechteck"
        ' The rectangle spans x 100 to 300 and y 100 to 200, so the centre (200, 150) gets its
        ' colour while (50, 50) does not.
        layout_feld(0).x = 100 : layout_feld(0).y = 100 : layout_feld(0).breite = 200 : layout_feld(0).höhe = 100
        layout_feld(0).farbe = New SolidBrush(farbe)
        IO.File.WriteAllText(pfad, "") 'KorrigiertesLayout speichert nur über eine vorhandene Datei
        letzter_layoutfile = pfad
        Dim editor As New layout1
        ' The editor is shown first because PerformClick raises no Click on a button whose form is
        ' not visible.
        editor.Show()
        editor.KorrigiertesLayout.PerformClick()
        editor.Close()
        Return pfad
    End Function

    ''' <summary>Beantwortet jeden modalen Dialog, der sich öffnet, bis der Timer entsorgt wird.</summary>
    Private Function beantworte(ByVal antwort As Action(Of Form)) As Timer
        Dim t As New Timer With {.Interval = 300}
        ' The last open form is the newest, and only a modal one is answered. Ticks keep answering
        ' until the Using block disposes the timer.
        AddHandler t.Tick, Sub()
                               Dim dialog As Form = Application.OpenForms.Cast(Of Form).Last
                               If dialog.Modal Then antwort(dialog)
                           End Sub
        t.Start()
        Return t
    End Function

    <Fact>
    Public Sub Liste_aus_Kommandozeile_Neu_und_Liste_gespeichert_und_gelesen()
        Dim a As String = mache_layout("a", Color.Blue), b As String = mache_layout("b", Color.Lime)
        Dim liste As String = IO.Path.Combine(ordner, "katalog.pcl")
        IO.File.Delete(liste)
        Dim f As New katalogdruck.Form1
        ' Preset so that the save dialog, accepted through its default button, returns exactly
        ' this path.
        f.SaveFileDialog1.FileName = liste
        Using beantworte(Sub(d) d.AcceptButton.PerformClick())
            f.übernimm({"katalogdruck.exe", "Neu", a})
        End Using
        Assert.Equal({a}, IO.File.ReadAllLines(liste))
        Dim g As New katalogdruck.Form1
        ' An existing list path instead of "Neu": the list is read, b is appended and the file is
        ' saved again.
        g.übernimm({"katalogdruck.exe", liste, b})
        Assert.Equal({a, b}, IO.File.ReadAllLines(liste))
        Assert.Equal({a, b}, g.Layoutliste.Items.Cast(Of String).ToArray)
    End Sub

    <Fact>
    Public Sub Gedruckte_Seite_mit_Seitenzahl_oben_links()
        ' This default instance is shared with the cancel test below, so the state of Seiten
        ' carries over between them.
        Dim f As katalogdruck.Form1 = katalogdruck.My.MyProject.Forms.Form1
        f.Layoutliste.Items.AddRange({mache_layout("a", Color.Blue), mache_layout("b", Color.Lime)})
        Using beantworte(Sub(d)
                             Dim einrichten As katalogdruck.Seite_einrichten = d
                             einrichten.Oben.Checked = True
                             einrichten.Links.Checked = True
                             einrichten.Textfarbe.BackColor = Color.Red
                             einrichten.Ok.PerformClick()
                         End Sub)
            ' The click checks Seiten before Seiten_Click runs, which is why the setup dialog
            ' opens at all.
            f.Seiten.PerformClick()
        End Using
        Assert.True(f.Seiten.Checked)
        Dim seite As New Rectangle(0, 0, 400, 300)
        Using bild As New Bitmap(400, 300), g As Graphics = Graphics.FromImage(bild)
            f.lade_seite(1)
            ' gedruckt stays False, so the page number is drawn in display units straight onto the
            ' bitmap.
            f.male_seite(1, New PrintPageEventArgs(g, seite, seite, New PageSettings))
            Assert.Equal(Color.Lime.ToArgb, bild.GetPixel(200, 150).ToArgb)
            ' Scans a 100 × 40 block from (x0, y0), with i Mod 100 as the column and i \ 100 as
            ' the row. R > 200 with G < 100 rules out lime, blue and white.
            Dim rot = Function(x0 As Integer, y0 As Integer) Enumerable.Range(0, 100 * 40).Any(Function(i) bild.GetPixel(x0 + i Mod 100, y0 + i \ 100).R > 200 AndAlso bild.GetPixel(x0 + i Mod 100, y0 + i \ 100).G < 100)
            Assert.True(rot(0, 0))
            ' No red in the block from (300, 260) to (399, 299) shows that the top-left choice
            ' took effect.
            Assert.False(rot(300, 260))
        End Using
    End Sub

    <Fact>
    Public Sub Abbruch_nimmt_den_Haken_bei_Seiten_weg()
        Dim f As katalogdruck.Form1 = katalogdruck.My.MyProject.Forms.Form1
        ' Unchecked first, so the click turns it on and opens the dialog. Seiten_Click does
        ' nothing after the dialog returns.
        f.Seiten.Checked = False
        Using beantworte(Sub(d) CType(d, katalogdruck.Seite_einrichten).Abbruch.PerformClick())
            f.Seiten.PerformClick()
        End Using
        Assert.False(f.Seiten.Checked)
    End Sub

    <Fact>
    Public Sub Seiten_als_Bilder_im_gewaehlten_Format()
        Dim f As New katalogdruck.Form1
        f.Layoutliste.Items.AddRange({mache_layout("a", Color.Blue), mache_layout("b", Color.Lime)})
        ' AlsBilderSpeichern strips the extension and appends _1, _2 and the chosen ending, giving
        ' seite_1.png and seite_2.png.
        f.SaveFileDialog1.FileName = IO.Path.Combine(ordner, "seite.png")
        Using beantworte(Sub(d)
                             ' Index 3 selects Png in formate and ".png" in endungen; the save
                             ' dialog that follows is accepted unchanged.
                             If TypeOf d Is katalogdruck.bildformate Then CType(d, katalogdruck.bildformate).ComboBox1.SelectedIndex = 3
                             d.AcceptButton.PerformClick()
                         End Sub)
            f.AlsBilderSpeichern.PerformClick()
        End Using
        Using erste As New Bitmap(IO.Path.Combine(ordner, "seite_1.png")), zweite As New Bitmap(IO.Path.Combine(ordner, "seite_2.png"))
            Assert.Equal(Imaging.ImageFormat.Png, erste.RawFormat)
            Assert.Equal(New Size(400, 300), erste.Size)
            Assert.Equal(Color.Blue.ToArgb, erste.GetPixel(200, 150).ToArgb)
            Assert.Equal(Color.Lime.ToArgb, zweite.GetPixel(200, 150).ToArgb)
            Assert.Equal(Color.White.ToArgb, zweite.GetPixel(50, 50).ToArgb)
        End Using
    End Sub

    <Fact>
    Public Sub Beenden_schreibt_die_Endedatei_fuer_Cydanor()
        Dim ende As String = FileIO.SpecialDirectories.MyDocuments & "\cydanor_ini\katalogdruck_beendet.txt"
        IO.File.Delete(ende)
        Dim f As New katalogdruck.Form1
        ' Shown first: closing a form whose handle was never created raises no FormClosed, so no
        ' marker file would be written.
        f.Show()
        f.Close()
        Assert.True(IO.File.Exists(ende))
    End Sub

    <Fact>
    Public Sub Getippte_Schriftgroesse_fuer_die_Seitenzahl()
        Dim f As New katalogdruck.Form1
        f.Layoutliste.Items.AddRange({mache_layout("a", Color.Blue), mache_layout("b", Color.Lime)})
        Using beantworte(Sub(d)
                             Dim einrichten As katalogdruck.Seite_einrichten = d
                             einrichten.Schriftgrößen.Text = "130"
                             einrichten.Textfarbe.BackColor = Color.Red
                             einrichten.Ok.PerformClick()
                         End Sub)
            f.Seiten.PerformClick()
        End Using
        Dim seite As New Rectangle(0, 0, 400, 300)
        Using bild As New Bitmap(400, 300), g As Graphics = Graphics.FromImage(bild)
            f.lade_seite(1)
            f.male_seite(1, New PrintPageEventArgs(g, seite, seite, New PageSettings))
            ' A size beyond the list (6 to 128): about 170 pixels high, the red digit at the bottom right reaches up past y 200.
            Assert.True(Enumerable.Range(0, 400).Any(Function(x) bild.GetPixel(x, 200).R > 200 AndAlso bild.GetPixel(x, 200).G < 100))
        End Using
    End Sub

    <Fact>
    Public Sub Gedruckte_Seitenzahl_unten_rechts_steht_auf_dem_Blatt()
        ' Nur echter Druck zeigt es (Mono setzt DrawString auf dem Drucker in Punkten): Druck in eine PostScript-Datei, gs macht ein Bild daraus.
        Dim f As New katalogdruck.Form1
        f.Layoutliste.Items.Add(mache_layout("a", Color.Blue))
        Using beantworte(Sub(d)
                             Dim einrichten As katalogdruck.Seite_einrichten = d
                             einrichten.Textfarbe.BackColor = Color.Red
                             einrichten.Ok.PerformClick()
                         End Sub)
            f.Seiten.PerformClick()
        End Using
        Dim ps As String = IO.Path.Combine(ordner, "druck.ps"), png As String = IO.Path.Combine(ordner, "druck.png")
        ' PrintToFile together with a file name sends the job into druck.ps instead of to a
        ' printer.
        f.PrintDocument1.PrinterSettings.PrintToFile = True
        f.PrintDocument1.PrinterSettings.PrintFileName = ps
        f.PrintDocument1.Print() 'wie Drucken nach OK im Druckdialog, der unter Mono "Print to file" wieder abschaltet
        ' Ghostscript renders the PostScript as a 24-bit PNG at 100 dpi. Waiting for exit ensures
        ' the PNG is complete before it is opened.
        Process.Start("gs", "-q -dNOPAUSE -dBATCH -sDEVICE=png16m -r100 -sOutputFile=""" & png & """ """ & ps & """").WaitForExit()
        ' Seitenrand 1 Zoll: die Zahl steht links oberhalb der Ecke (727, 1069) des Blattes (A4 bei 100 dpi).
        Using bild As New Bitmap(png)
            ' Searches x 607 to 726 and y 1019 to 1068 for the same red.
            Assert.True(Enumerable.Range(0, 120 * 50).Any(Function(i) bild.GetPixel(607 + i Mod 120, 1019 + i \ 120).R > 200 AndAlso bild.GetPixel(607 + i Mod 120, 1019 + i \ 120).G < 100))
        End Using
    End Sub
End Class
