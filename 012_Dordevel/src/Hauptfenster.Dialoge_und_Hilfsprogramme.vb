Partial Class Hauptfenster

#Region "Bilddialoge"
    ''' <summary>
    ''' Puts a new picture in place of the current one: the layers follow it (the old picture now
    ''' lies at versatz), an undo step is saved and the window shows the new picture.
    ''' </summary>
    Private Sub übernimm_bild(ByVal neu As Bitmap, ByVal versatz As Point)
        With info(aktuelles_fenster)
            Dim alt As New Rectangle(versatz.X, versatz.Y, .fe_width, .fe_height)
            bilder(.fe_bild).Dispose()
            bilder(.fe_bild) = neu
            .fe_width = neu.Width
            .fe_height = neu.Height
            .fe_geändert = True
            erneuere_layer(aktuelles_fenster, alt, "anheften")
            malfenster().bild_geändert()
        End With
        restauriere_fenster(aktuelles_fenster, info(aktuelles_fenster).fe_undozaehler)
    End Sub

    ''' <summary>
    ''' Shows a dialog that reworks the current picture. Mono raises no Load for a dialog shown a
    ''' second time (its preview was disposed on closing) and no GotFocus in the picture window
    ''' afterwards: each time a new dialog, and a changed picture makes Speichern usable.
    ''' </summary>
    Private Sub bilddialog(ByVal dialog As Form)
        dialog.ShowDialog()
        dialog.Dispose()
        If info(aktuelles_fenster).fe_geändert Then malfenster().bild_geändert(False)
    End Sub

    Private Sub BildEinramenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BildEinramenToolStripMenuItem.Click
        bilddialog(einramen)
    End Sub

    Private Sub InSchwarzWeißBildWandeln_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InSchwarzWeißBildWandeln.Click
        bilddialog(Schwarz_weiss)
    End Sub

    Private Sub FarbenErsetzen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FarbenErsetzen.Click
        bilddialog(farben_ersetzen)
    End Sub

    Private Sub farbaendern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles farbaendern.Click
        bilddialog(farbaenderung)
    End Sub

    Private Sub HKG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HKG.Click
        bilddialog(hkg_form)
    End Sub

    Private Sub DatenformatÄndern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DatenformatÄndern.Click
        bilddialog(datenformate)
    End Sub

    Private Sub BildEntzerrenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BildEntzerrenToolStripMenuItem.Click
        bilddialog(entzerren_breite_höhe)
    End Sub

    Private Sub BildSpiegelnToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BildSpiegelnToolStripMenuItem.Click
        spiegeln.ShowDialog()
    End Sub

    ''' <summary>
    ''' Print size: the line measured last in the picture, or its whole width, shall be so many mm
    ''' on paper. For all pictures the scale found is then given to every open picture.
    ''' </summary>
    Private Sub AusdruckgrößeFestlegen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AusdruckgrößeFestlegen.Click, AusdruckgrößeFürAlleBilderFestlegenToolStripMenuItem.Click
        With info(aktuelles_fenster)
            If .fe_linie_start = .fe_linie_end Then
                .fe_linie_start = Point.Empty
                .fe_linie_end = New Point(.fe_width, 0)
            End If
        End With
        druckgröße.Label1.Text = "Die angegebene Strecke soll auf dem Papier"
        druckgröße.ShowDialog()
        If sender Is AusdruckgrößeFürAlleBilderFestlegenToolStripMenuItem Then
            For Each f As Form In MdiChildren
                info(CInt(f.Tag)).fe_druckmass = info(aktuelles_fenster).fe_druckmass
                info(CInt(f.Tag)).fe_realmass = info(aktuelles_fenster).fe_realmass
            Next
        End If
    End Sub

    ' The colour under the pointer: the colour test tool shows it for the next click on the picture.
    Private Sub UntermZeigerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UntermZeigerToolStripMenuItem.Click, UnterDemZeiger.Click
        noaction.PerformClick()
        farbtest.Checked = True
    End Sub

    Private Sub BildDrehenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BildDrehenToolStripMenuItem.Click
        zahleingabe.Text = "Bild nach Gradangabe drehen"
        zahleingabe.wert.Text = "90"
        If zahleingabe.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
        übernimm_bild(bild_drehen_layout(bilder(info(aktuelles_fenster).fe_bild), CSng(Val(zahleingabe.wert.Text)), info(aktuelles_fenster).fe_hintergrundfarbe), Point.Empty)
    End Sub

    ''' <summary>
    ''' Enlarges the canvas by the border arbeitsunterlage asks for, in the background colour.
    ''' </summary>
    Private Sub ArbeitsunterlageToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ArbeitsunterlageToolStripMenuItem.Click
        If MdiChildren.Length = 0 Then Exit Sub
        If arbeitsunterlage.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
        Dim links As Integer = CInt(Val(arbeitsunterlage.links.Text))
        Dim oben As Integer = CInt(Val(arbeitsunterlage.oben.Text))
        With info(aktuelles_fenster)
            Dim neu As New Bitmap(CInt(.fe_width + links + Val(arbeitsunterlage.rechts.Text)), CInt(.fe_height + oben + Val(arbeitsunterlage.unten.Text)))
            Using g As Graphics = Graphics.FromImage(neu)
                g.Clear(.fe_hintergrundfarbe)
                g.DrawImage(bilder(.fe_bild), links, oben, .fe_width, .fe_height)
            End Using
            übernimm_bild(neu, New Point(links, oben))
        End With
    End Sub

    ''' <summary>
    ''' A vignette over the whole picture, in the width, colour and shape the dialog sets.
    ''' </summary>
    Private Sub VignetteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VignetteToolStripMenuItem.Click
        If MdiChildren.Length = 0 Then Exit Sub
        info(aktuelles_fenster).fe_vignettenart = ""
        Vignette.ShowDialog()
        With info(aktuelles_fenster)
            If .fe_vignettenart = "" Then Exit Sub
            Dim neu As New Bitmap(bilder(.fe_bild))
            Using g As Graphics = Graphics.FromImage(neu)
                Vignette_a(0, 0, .fe_width, .fe_height, .fe_vignettenbreite, g, .fe_vignettenart = "Rechteck", .fe_vignettenfarbe)
            End Using
            übernimm_bild(neu, Point.Empty)
        End With
    End Sub

    Private Sub ProzentschieberToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProzentschieberToolStripMenuItem.Click
        ' The slider zooms the floating piece of the selected layer, or tells that no layer is selected.
        Dim eb As Integer = If(MdiChildren.Length > 0, malfenster().malebene(), -1)
        If ebenenmanager.SelectedIndices.Count = 0 OrElse (eb >= 0 AndAlso ebenen(eb).veränderungsbild IsNot Nothing) Then prozentschieber.Show()
    End Sub

    Private Sub HerzToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HerzToolStripMenuItem.Click
        If MdiChildren.Length = 0 Then Exit Sub
        Herz.ShowDialog()
    End Sub

    Private Sub SternToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SternToolStripMenuItem.Click
        If MdiChildren.Length = 0 Then Exit Sub
        stern.ShowDialog()
    End Sub

    Private Sub RadToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadToolStripMenuItem.Click
        If MdiChildren.Length = 0 Then Exit Sub
        rad.ShowDialog()
    End Sub

    Private Sub PfeilToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PfeilToolStripMenuItem.Click
        If MdiChildren.Length = 0 Then Exit Sub
        pfeil.ShowDialog()
    End Sub

    ''' <summary>
    ''' A rectangle of the size in cm the dialog asks for becomes the fixed selection, to be put on
    ''' the picture with the selection tool.
    ''' </summary>
    Private Sub RechteckToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RechteckToolStripMenuItem.Click
        druckseite_temp = SizeF.Empty
        My.Forms.rechteck.ShowDialog()
        If druckseite_temp.Width <= 0 Then Exit Sub
        prini.feste_breite = druckseite_temp.Width / 2.54 * info(aktuelles_fenster).fe_xaufl
        prini.feste_hoehe = druckseite_temp.Height / 2.54 * info(aktuelles_fenster).fe_yaufl
        noaction.PerformClick()
        feste_auswahl_ok.Checked = True
    End Sub

    Private Sub BildtextToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BildtextToolStripMenuItem.Click
        bildtext.Show()
    End Sub

    Private Sub TexteditorToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TexteditorToolStripMenuItem.Click
        bildtexteditor.Show()
    End Sub

    ' The text brush for the picture's texts; Brushmaker writes the outline back to this window.
    Private Sub ZierschriftToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZierschriftToolStripMenuItem.Click
        Text_Aus_Layout_Gewählt = False
        Brushmaker.ShowDialog()
    End Sub

    Private Sub LinienVerdickenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinienVerdickenToolStripMenuItem.Click
        Verdicker.Show()
    End Sub

    ''' <summary>
    ''' The line colour becomes the picture's transparent colour.
    ''' </summary>
    Private Sub TransparenteFarbeFestlegenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TransparenteFarbeFestlegenToolStripMenuItem.Click
        With info(aktuelles_fenster)
            Dim neu As New Bitmap(bilder(.fe_bild))
            neu.MakeTransparent(linienfarbe.BackColor)
            .fe_transparente_farbe = linienfarbe.BackColor
            .fe_pczinfo.transparent = -1
            .fe_pczinfo.transparente_farbe = linienfarbe.BackColor.ToArgb
            übernimm_bild(neu, Point.Empty)
        End With
    End Sub

    ''' <summary>
    ''' Copies the selection of the layers: the base picture alone (OK) or with the checked layers
    ''' (Yes), as bildauswahl shows them. Cutting then clears it on those layers: the base picture
    ''' takes its background colour, a layer above turns transparent there.
    ''' </summary>
    Private Sub ausschnitt_kopieren_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ausschnitt_kopieren.Click, ausschnitt_ausschneiden.Click
        Dim wahl As DialogResult = bildauswahl.ShowDialog()
        If wahl <> Windows.Forms.DialogResult.OK And wahl <> Windows.Forms.DialogResult.Yes Then Exit Sub
        Dim r As Rectangle = info(aktuelles_fenster).fe_auswahl
        zwischenausschnitt = New Bitmap(r.Width, r.Height)
        Using g As Graphics = Graphics.FromImage(zwischenausschnitt)
            For Each nr As Integer In bildauswahl.eb
                If nr < 0 Then Exit For
                If nr = bildauswahl.eb(0) Or (wahl = Windows.Forms.DialogResult.Yes And ebenen(nr).check) Then
                    g.DrawImage(ebenen(nr).bild, New Rectangle(0, 0, r.Width, r.Height), r, GraphicsUnit.Pixel)
                    If sender Is ausschnitt_ausschneiden Then
                        Using gl As Graphics = Graphics.FromImage(ebenen(nr).bild), leer As New SolidBrush(If(nr = bildauswahl.eb(0), info(aktuelles_fenster).fe_hintergrundfarbe, Color.Transparent))
                            gl.CompositingMode = Drawing2D.CompositingMode.SourceCopy
                            gl.FillRectangle(leer, r)
                        End Using
                    End If
                End If
            Next
        End Using
        Clipboard.SetImage(zwischenausschnitt)
        If sender Is ausschnitt_ausschneiden Then
            bilder(info(aktuelles_fenster).fe_bild) = New Bitmap(ebenen(bildauswahl.eb(0)).bild)
            ebenen_geändert()
        End If
    End Sub
#End Region

#Region "Hilfsprogramme"
    ''' <summary>
    ''' Hands the current picture to a helper program through a file, waits for its end and takes
    ''' back what it wrote there. A helper that cancelled leaves the file untouched or deletes it.
    ''' The menu holds the mouse until its click returns (under Mono the helper's window could then
    ''' not be clicked), so the menu items start this afterwards.
    ''' </summary>
    Private Sub über_hilfsprogramm(ByVal exe As String, ByVal datei As String, ByVal argumente As String)
        bilder(info(aktuelles_fenster).fe_bild).Save(datei, If(datei.EndsWith(".png"), Imaging.ImageFormat.Png, Imaging.ImageFormat.Bmp))
        ' An old time stamp tells a written result from the untouched hand-over.
        Dim stempel As New Date(2000, 1, 1)
        IO.File.SetLastWriteTimeUtc(datei, stempel)
        Using p As Process = Process.Start(Application.StartupPath & "\" & exe, argumente)
            p.WaitForExit()
        End Using
        If Not IO.File.Exists(datei) OrElse IO.File.GetLastWriteTimeUtc(datei) = stempel Then Exit Sub
        Dim neu As Bitmap
        Using fs As New IO.FileStream(datei, IO.FileMode.Open, IO.FileAccess.Read)
            neu = New Bitmap(Image.FromStream(fs))
        End Using
        IO.File.Delete(datei)
        übernimm_bild(neu, Point.Empty)
    End Sub

    Private Sub SchwarzweißBildSäubernToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SchwarzweißBildSäubernToolStripMenuItem.Click
        BeginInvoke(Sub() über_hilfsprogramm("Putzer.exe", tempfile, ""))
    End Sub

    Private Sub BildVerzerren_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BildVerzerren.Click
        BeginInvoke(Sub() über_hilfsprogramm("Verzerre.exe", tempfile, ""))
    End Sub

    ' Freisteller reads and writes back by extension; a PNG keeps the cut-out's transparency.
    Private Sub ObjekteImBildFreistellen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ObjekteImBildFreistellen.Click
        BeginInvoke(Sub() über_hilfsprogramm("Freisteller.exe", temppng, Chr(34) & temppng & Chr(34)))
    End Sub

    ''' <summary>
    ''' Flächenberechnung stays open; its picture comes back as Rückgabe_bmp through FileSystemWatcher1.
    ''' </summary>
    Private Sub GrafikZurFlächenbestimmungÜbergebenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GrafikZurFlächenbestimmungÜbergebenToolStripMenuItem.Click
        bilder(info(aktuelles_fenster).fe_bild).Save(tempbmp, Imaging.ImageFormat.Bmp)
        Process.Start(Application.StartupPath & "\Flächenberechnung.exe", Chr(34) & tempbmp & Chr(34))
    End Sub

    ''' <summary>
    ''' Sends the current picture as a JPEG under the name namenseingabe asks for; the picture is
    ''' also the preview.
    ''' </summary>
    Private Sub AktuellesBildPerEmailSendenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AktuellesBildPerEmailSendenToolStripMenuItem.Click
        If Not registriert Then Exit Sub
        nameing = False
        If namenseingabe.ShowDialog() <> Windows.Forms.DialogResult.OK Or namenseingabe.eingabe.Text = "" Then Exit Sub
        Dim mailpfad As String = tempfolder & "\" & namenseingabe.eingabe.Text & ".jpg"
        bilder(info(aktuelles_fenster).fe_bild).Save(mailpfad, Imaging.ImageFormat.Jpeg)
        Process.Start(Application.StartupPath & "\email.exe", Chr(34) & mailpfad & Chr(34) & " " & Chr(34) & mailpfad & Chr(34))
    End Sub

    Private Sub DiashowToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DiashowToolStripMenuItem.Click
        Process.Start(Application.StartupPath & "\Diashow.exe")
    End Sub
#End Region

#Region "Stapelwerkzeuge und Layout"
    Private Sub UmwandelnToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UmwandelnToolStripMenuItem.Click
        umwandeln.ShowDialog()
    End Sub

    Private Sub StapelzoomerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StapelzoomerToolStripMenuItem.Click
        stapelzoomer.ShowDialog()
    End Sub

    Private Sub StapeldruckToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StapeldruckToolStripMenuItem.Click
        stapeldruck.ShowDialog()
    End Sub

    Private Sub WebmakerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WebmakerToolStripMenuItem.Click
        webmaker.ShowDialog()
    End Sub

    Private Sub BetitelerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BetitelerToolStripMenuItem.Click
        betiteler.ShowDialog()
    End Sub

    Private Sub LayoutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LayoutToolStripMenuItem.Click
        layout1.Show()
    End Sub
#End Region
End Class
