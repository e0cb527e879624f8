' Handles the closing of an image window in two steps: FormClosing asks whether to save a changed
' or never-saved image and may cancel the close, and FormClosed then frees the window's image,
' layers and undo data and resets its info slot. The window's Tag text is its index into the
' shared info array. The image in bilder and the Fenster menu entry named "fenster-" plus the Tag
' are found through that index. When no info slot from 0 to 100 still has a name after the reset,
' the main window's image tools are disabled and the clipboard image is released.
Partial Public Class Bildfenster
    Inherits System.Windows.Forms.Form

    Private Sub Bildfenster_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Dim fensterindex As Integer
        ' Val turns the Tag text into a number, and a non-numeric Tag gives 0, so slot 0 would be
        ' used.
        fensterindex = Val(Tag)
        Dim bildnummer As Integer
        bildnummer = info(fensterindex).fe_bild
        Dim bildtag As Integer
        Dim layerzähler As Integer
        Dim menüpunkt As ToolStripMenuItem
        Dim hauptfensterform As Hauptfenster
        ' alle starts True and is set False by the scan over info further down if any slot still
        ' has a name.
        alle = True
        If bildda = True Then
            ' Layout fields whose herkunft equals this window's Tag lose that link. The loop reads
            ' indices 0 to 5000, so layout_feld needs at least 5001 entries.
            For layerzähler = 0 To 5000
                If layout_feld(layerzähler).herkunft = Tag Then layout_feld(layerzähler).herkunft = ""
            Next
            ' The slot goes back to its defaults so a window that reuses this index starts clean.
            ' Clearing fe_name is what marks the slot as free for the scan below; fe_bild is not
            ' reset and was read beforehand.
            With info(fensterindex)
                .fe_name = ""
                .fe_gespeichert = False
                .fe_file = ""
                .fe_druckmass = 100
                .fe_format = FreeImage.FIF.Fif_BMP
                .fe_geändert = False
                .fe_linie = 0
                .fe_linie_end.X = 0
                .fe_linie_end.Y = 0
                .fe_linie_start.Y = 0
                .fe_linie_start.X = 0
                .fe_ansicht = 100
                .fe_auswahl.X = 0
                .fe_auswahl.Y = 0
                .fe_auswahl.Width = 0
                .fe_auswahl.Height = 0
                .fe_bemassung = ""
                .fe_lassodatenzaehler = 0
                .fe_pczinfo = Nothing
            End With

            ' The bitmap is disposed before its reference is dropped, so its resources are
            ' released at once rather than at garbage collection.
            bilder(bildnummer).Dispose()
            bilder(bildnummer) = Nothing
            lösche_alle_layer(fensterindex)
            lösche_retouren(fensterindex)
            hauptfensterform = Hauptfenster
            menüpunkt = Nothing
            ' For example, Tag "3" matches the item named "fenster-3". The item is removed after
            ' the loop, so the collection is not changed while it is being enumerated.
            For Each item As ToolStripMenuItem In hauptfensterform.FensterToolStripMenuItem.DropDownItems
                If item.Name = "fenster-" & Tag.ToString Then menüpunkt = item
            Next
            If menüpunkt Is Nothing = False Then hauptfensterform.FensterToolStripMenuItem.DropDownItems.Remove(menüpunkt)
            ' Only slots 0 to 100 are checked. The comparison with "" is true for any non-empty
            ' name, so one open window keeps alle False.
            For bildtag = 0 To 100
                If info(bildtag).fe_name > "" Then alle = False
            Next
            ' The branch runs only when this was the last named window. It re-enables the strecke
            ' toolbar items and turns off the commands that need an image.
            If alle = True Then
                For Each menüeintrag As ToolStripItem In Hauptfenster.strecke.Items
                    menüeintrag.Enabled = True
                Next
                If zwischenablage Is Nothing = False Then
                    zwischenablage.Dispose()
                    zwischenablage = Nothing
                End If
                hauptfensterform.AllesAuswählenToolStripMenuItem.Enabled = False
                hauptfensterform.speichernToolStripMenuItem.Enabled = False
                hauptfensterform.speichern.Enabled = False
                hauptfensterform.SpeichernUnterToolStripMenuItem.Enabled = False
                hauptfensterform.KopierenToolStripMenuItem.Enabled = False
                hauptfensterform.ausschneiden_button.Enabled = False
                hauptfensterform.kopieren_button.Enabled = False
                hauptfensterform.UnterDemZeiger.Enabled = False
                hauptfensterform.LöschenToolStripMenuItem.Enabled = False
                hauptfensterform.AnsichtToolStripMenuItem.Enabled = False
                hauptfensterform.Auswahl.Enabled = False

                hauptfensterform.zoomen.Enabled = False

                hauptfensterform.BildEntzerrenToolStripMenuItem.Enabled = False
                hauptfensterform.BildDruckenToolStripMenuItem.Enabled = False
                hauptfensterform.bild_drucken.Enabled = False

                hauptfensterform.BildDrehenToolStripMenuItem.Enabled = False
                hauptfensterform.BildSpiegelnToolStripMenuItem.Enabled = False
                hauptfensterform.InSchwarzWeißBildWandeln.Enabled = False
                hauptfensterform.FarbenErsetzen.Enabled = False
                hauptfensterform.HKG.Enabled = False
                hauptfensterform.DatenformatÄndern.Enabled = False

                hauptfensterform.AusdruckgrößeFestlegen.Enabled = False
                hauptfensterform.SchließenToolStripMenuItem.Enabled = False

                ' PerformClick raises the Click handler of noaction as if the user had chosen it;
                ' after that the brush is unchecked and disabled.
                hauptfensterform.noaction.PerformClick()
                hauptfensterform.pinsel.CheckState = CheckState.Unchecked
                hauptfensterform.pinsel.Enabled = False
                hauptfensterform.klonpinsel.Checked = False
                hauptfensterform.bilddaten1.Text = ""
                hauptfensterform.bilddaten2.Text = ""
                hauptfensterform.Ansichtsgröße.Text = ""
                hauptfensterform.fensternummer.Text = ""
                hauptfensterform.druckausgabe.Text = ""
                hauptfensterform.redo.Enabled = False
                hauptfensterform.undo.Enabled = False
                hauptfensterform.RückgängigToolStripMenuItem.Enabled = False
                hauptfensterform.WiederholenToolStripMenuItem.Enabled = False
                hauptfensterform.BearbeitenToolStripMenuItem.Enabled = True
                hauptfensterform.texteingabe.Enabled = False
                hauptfensterform.klonpinsel.Enabled = False
                hauptfensterform.druckausgabecopy.Enabled = False
                hauptfensterform.AktuellesBildPerEmailSendenToolStripMenuItem.Enabled = False
                hauptfensterform.UntermZeigerToolStripMenuItem.Enabled = False
                hauptfensterform.UnterDemZeiger.Enabled = False
                hauptfensterform.TransparenteFarbeFestlegenToolStripMenuItem.Enabled = False
                hauptfensterform.AusdruckgrößeFürAlleBilderFestlegenToolStripMenuItem.Enabled = False
                hauptfensterform.farbtest.Enabled = False
                hauptfensterform.farbtest.Checked = False
                hauptfensterform.normal.Enabled = False
                hauptfensterform.ellipsenauswahl.Enabled = False
                hauptfensterform.auswahltool.Enabled = False
                hauptfensterform.lasso1.Enabled = False
                hauptfensterform.feste_auswahl_ok.Enabled = False
                hauptfensterform.masstabbutton.Enabled = False
                hauptfensterform.Zickzack.Enabled = False
                hauptfensterform.bemassung.Enabled = False
                hauptfensterform.heften.Enabled = False
                hauptfensterform.LinienVerdickenToolStripMenuItem.Enabled = False
                hauptfensterform.BildVerzerren.Enabled = False
                hauptfensterform.SchwarzweißBildSäubernToolStripMenuItem.Enabled = False
                hauptfensterform.ObjekteImBildFreistellen.Enabled = False
                hauptfensterform.GrafikZurFlächenbestimmungÜbergebenToolStripMenuItem.Enabled = False
                hauptfensterform.Vignette_E.Enabled = False
                hauptfensterform.Vignette_R.Enabled = False
                ' m_layout1 is checked because reading layout1 through the default instance would
                ' create the form if it did not exist yet.
                If My.Forms.m_layout1 Is Nothing = False Then layout1.einfügen.Enabled = False
                If Verdicker.Visible = True Then Verdicker.Close()
            End If
            hauptfensterform = Nothing
            FlushMemory()
        End If
    End Sub

    ''' <summary>
    ''' The close is cancelled first, so every path that does not set e.Cancel back to False leaves
    ''' the window open, including the Cancel answer.
    ''' </summary>
    Private Sub Bildfenster_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim zu_speichern As MsgBoxResult
        Dim geändert As String
        If info(Val(Tag)).fe_geändert = True Or info(Val(Tag)).fe_gespeichert = False Then
            e.Cancel = True
            Focus()
            ' A changed image that already has a file gets "wurde geändert". A new image with an
            ' empty fe_file, or one not yet saved, gets "wurde noch nicht gespeichert".
            If info(Val(Tag)).fe_geändert = True And info(CInt(Tag)).fe_file > "" Then geändert = " wurde geändert." Else geändert = " wurde noch nicht gespeichert."
            aktuelles_Fenster_nach_Dialog = aktuelles_fenster
            ' scan_aus(False) and scan_aus(True) bracket the modal message box.
            scan_aus(False)
            zu_speichern = MsgBox("Bas Bild in " & Text & geändert & vbCr & "Wollen Sie es vor dem Beenden speichern?", vbYesNoCancel, "Speichern?")
            scan_aus(True)
            If zu_speichern <> vbCancel Then
                ' On No, the slot is marked unchanged and saved so the close goes ahead without a
                ' save.
                If zu_speichern = vbNo Then
                    info(Val(Tag)).fe_geändert = False
                    info(Val(Tag)).fe_gespeichert = True
                    e.Cancel = False
                Else
                    ' On Yes, with a file name and an enabled Save command, this window is made
                    ' current and saved in place, and the close proceeds whatever the save did.
                    If info(CInt(Tag)).fe_file > "" And Hauptfenster.speichernToolStripMenuItem.Enabled = True Then
                        aktuelles_fenster = Tag
                        Hauptfenster.speichernToolStripMenuItem.PerformClick()
                        e.Cancel = False
                    Else
                        ' Otherwise Save As is triggered, and e.Cancel is worked out again from
                        ' the flags. If the dialog leaves the image changed or unsaved, the window
                        ' stays open.
                        aktuelles_fenster = Tag
                        Hauptfenster.SpeichernUnterAktuellesBildToolStripMenuItem.PerformClick()
                        e.Cancel = info(Val(Tag)).fe_geändert = True Or info(Val(Tag)).fe_gespeichert = False
                    End If
                End If
                ' These view and print values are reset after both Yes and No, even when the close
                ' stays cancelled after Save As.
                With info(Val(Tag))
                    .fe_druckmass = 100
                    .fe_auswahl.Width = 0
                    .fe_auswahl.Height = 0
                    .fe_ansicht = 100
                End With
            End If
        End If
    End Sub

End Class
