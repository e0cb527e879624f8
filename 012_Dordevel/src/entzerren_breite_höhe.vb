''' <summary>
''' Dialog that takes a width and a height value, converts each into a ratio against the current
''' window's pixel size and the resolution, and offers to shrink the image along the axis whose
''' ratio is larger so both agree. On Yes it resamples the window's bitmap in bilder and every layer
''' in ebenen that finde_layer returns to the new size. It then updates the window's info record,
''' writes the print scale into Hauptfenster.druckausgabe and refreshes the window. All reads and
''' writes go through the shared arrays at index aktuelles_fenster.
''' </summary>
Public Class entzerren_breite_höhe
    ''' <summary>
    ''' Keystrokes for which nursingle returns False on the key value are swallowed before they
    ''' reach the text box.
    ''' </summary>
    Private Sub breite_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles breite.KeyDown
        If Not nursingle(e.KeyValue) Then
            e.SuppressKeyPress = True
        End If
    End Sub
    ''' <summary>
    ''' Same key filter as the width box.
    ''' </summary>
    Private Sub höhe_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles höhe.KeyDown
        If Not nursingle(e.KeyValue) Then
            e.SuppressKeyPress = True
        End If
    End Sub
    ''' <summary>
    ''' Closes without touching the image or the info record.
    ''' </summary>
    Private Sub abbruch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles abbruch.Click
        Me.Close()
    End Sub

    Private Sub ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ok.Click
        Dim verz_breite, verz_höhe As Single
        Dim entscheidung As MsgBoxResult
        With breite
            ' AndAlso keeps CSng from running when the box is empty. The entered value is divided
            ' by fe_width / momentane_auflösungx * 2.54; for example, a width of 1000 at
            ' resolution 100 gives 25.4, so an entry of 20 yields about 0.787.
            If .Text > "" AndAlso CSng(.Text) > 0 Then
                Dim _px_pro_cm As Single = CSng(info(aktuelles_fenster).fe_width / momentane_auflösungx * 2.54)
                verz_breite = (CSng(.Text) / _px_pro_cm)
            Else
                ' Cancel closes the dialog and OK keeps it open with focus on the box. Either way
                ' the handler returns before anything is changed.
                If MsgBox("Bitte geben Sie für die Bildbreite einen positiven Wert ein!", MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then
                    Me.Close()
                End If
                breite.Focus()
                Exit Sub
            End If
        End With
        With höhe
            ' Height uses the same formula with fe_height, still divided by momentane_auflösungx.
            If .Text > "" AndAlso CSng(.Text) > 0 Then
                Dim _px_pro_cm As Single = CSng(info(aktuelles_fenster).fe_height / momentane_auflösungx * 2.54)
                verz_höhe = (CSng(.Text) / _px_pro_cm)
            Else
                If MsgBox("Bitte geben Sie für die Bildhöhe einen positiven Wert ein!", MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then
                    Me.Close()
                End If
                höhe.Focus()
                Exit Sub
            End If
        End With
        ' Buffer filled by finde_layer. The loop below runs 0 To anzahl, so the return value is
        ' the last filled index, and a negative value means there are no layers.
        Dim _layer(5000) As Integer
        ' The smaller ratio decides which axis shrinks. If both values are equal, neither branch
        ' runs, and the dialog stays open with nothing changed.
        If verz_breite < verz_höhe Then
            ' Example: verz_breite 0.8 and verz_höhe 1.0 give a ratio of 0.8, so the message
            ' reports 20% and the width becomes 80% of fe_width.
            Dim verhältnis_letztlich As Single = verz_breite / verz_höhe
            entscheidung = MsgBox("Es wurde eine Verzerrung von " & (100 - verhältnis_letztlich * 100).ToString & "% der Breite gegenüber der Höhe festgestellt." & vbCrLf & "Soll das Bild dementsprechend entzerrt werden?", MsgBoxStyle.YesNo, "Entzerrung?")
            If entscheidung = MsgBoxResult.Yes Then
                Dim fokus As Bildfenster = fensterobjekt(aktuelles_fenster)
                Dim Bildhöhe As Integer = CInt(info(aktuelles_fenster).fe_height)
                ' Only the width is scaled here, and the height keeps its pixel count.
                Dim Bildbreite As Integer = CInt(info(aktuelles_fenster).fe_width * verhältnis_letztlich)
                Dim neues_bild As New Bitmap(Bildbreite, Bildhöhe)
                Using g As Graphics = Graphics.FromImage(neues_bild)
                    Dim Bildausschnitt_ursp As Rectangle
                    With Bildausschnitt_ursp
                        .X = 0
                        .Y = 0
                        .Width = Bildbreite
                        .Height = Bildhöhe
                    End With
                    g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                    ' Drawing into the target rectangle scales the whole source bitmap to the new
                    ' size.
                    g.DrawImage(bilder(info(aktuelles_fenster).fe_bild), Bildausschnitt_ursp)
                End Using
                bilder(info(aktuelles_fenster).fe_bild).Dispose()
                ' A copy is stored so that neues_bild can be disposed later, after the layers have
                ' taken their size from it.
                bilder(info(aktuelles_fenster).fe_bild) = New Bitmap(neues_bild)
                ' The unchanged axis's ratio, times 100, becomes the print scale, and the same
                ' value is shown rounded to two decimals at the end.
                info(aktuelles_fenster).fe_druckmass = verz_höhe * 100
                info(aktuelles_fenster).fe_width = Bildbreite
                info(aktuelles_fenster).fe_geändert = True
                info(aktuelles_fenster).fe_realmass = 0
                Dim anzahl As Integer = finde_layer(_layer, aktuelles_fenster)
                If anzahl >= 0 Then 'Nun die evtl. vorhandenen ebenen bearbeiten!
                    Dim neue_ebene = New Bitmap(neues_bild.Width, neues_bild.Height)
                    Using g As Graphics = Graphics.FromImage(neue_ebene)
                        g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                        For i As Integer = 0 To anzahl
                            ' The canvas is reused for every layer, so it must be cleared, or the
                            ' previous layer would show through. White is then made transparent,
                            ' so any pure white pixels in the layer's own content also become
                            ' transparent.
                            g.Clear(Color.White)
                            g.DrawImage(ebenen(_layer(i)).bild, 0, 0, neue_ebene.Width, neue_ebene.Height)
                            ebenen(_layer(i)).bild.Dispose()
                            ebenen(_layer(i)).bild = New Bitmap(neue_ebene)
                            ' Each layer gets the same pixel size as the resized main image, which
                            ' keeps layers and image aligned.
                            ebenen(_layer(i)).bild.MakeTransparent(Color.White)
                            ebenen(_layer(i)).breite = neues_bild.Width
                            ebenen(_layer(i)).hoehe = neues_bild.Height
                        Next
                    End Using
                    neue_ebene.Dispose()
                End If
                Hauptfenster.druckausgabe.Text = Math.Round(verz_höhe * 100, 2).ToString & "%"
                momentaner_key = 0
                neues_bild.Dispose()
                erneuert = True
                With fokus
                    .inhalt.Refresh()
                End With
            End If
            ' Runs whether the user answered Yes or No.
            Me.Close()
        ElseIf verz_breite > verz_höhe Then
            ' Mirror case. Example: verz_breite 1.0 and verz_höhe 0.75 give a ratio of 0.75, so
            ' 25% is reported and the height shrinks to 75% of fe_height while the width stays.
            Dim verhältnis_letztlich As Single = verz_höhe / verz_breite
            entscheidung = MsgBox("Es wurde eine Verzerrung von " & (100 - verhältnis_letztlich * 100).ToString & "% der Höhe gegenüber der Breite festgestellt." & vbCrLf & "Soll das Bild dementsprechend entzerrt werden?", MsgBoxStyle.YesNo, "Entzerrung?")
            If entscheidung = MsgBoxResult.Yes Then
                Dim fokus As Bildfenster = fensterobjekt(aktuelles_fenster)
                Dim Bildhöhe As Integer = CInt(info(aktuelles_fenster).fe_height * verhältnis_letztlich)
                Dim Bildbreite As Integer = CInt(info(aktuelles_fenster).fe_width)
                Dim neues_bild As New Bitmap(Bildbreite, Bildhöhe)
                Using g As Graphics = Graphics.FromImage(neues_bild)
                    Dim Bildausschnitt_ursp As Rectangle
                    With Bildausschnitt_ursp
                        .X = 0
                        .Y = 0
                        .Width = Bildbreite
                        .Height = Bildhöhe
                    End With
                    g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                    g.DrawImage(bilder(info(aktuelles_fenster).fe_bild), Bildausschnitt_ursp)
                End Using
                bilder(info(aktuelles_fenster).fe_bild).Dispose()
                bilder(info(aktuelles_fenster).fe_bild) = New Bitmap(neues_bild)
                ' Here the width ratio is the unchanged axis, so it sets the print scale.
                info(aktuelles_fenster).fe_druckmass = verz_breite * 100
                info(aktuelles_fenster).fe_height = Bildhöhe
                info(aktuelles_fenster).fe_geändert = True
                info(aktuelles_fenster).fe_realmass = 0
                Dim anzahl As Integer = finde_layer(_layer, aktuelles_fenster)
                If anzahl >= 0 Then 'Nun die evtl. vorhandenen ebenen bearbeiten!
                    Dim neue_ebene = New Bitmap(neues_bild.Width, neues_bild.Height)
                    Using g As Graphics = Graphics.FromImage(neue_ebene)
                        g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                        For i As Integer = 0 To anzahl
                            g.Clear(Color.White)
                            g.DrawImage(ebenen(_layer(i)).bild, 0, 0, neue_ebene.Width, neue_ebene.Height)
                            ebenen(_layer(i)).bild.Dispose()
                            ebenen(_layer(i)).bild = New Bitmap(neue_ebene)
                            ebenen(_layer(i)).bild.MakeTransparent(Color.White)
                            ebenen(_layer(i)).breite = neues_bild.Width
                            ebenen(_layer(i)).hoehe = neues_bild.Height
                        Next
                    End Using
                    neue_ebene.Dispose()
                End If
                Hauptfenster.druckausgabe.Text = Math.Round(verz_breite * 100, 2).ToString & "%"
                momentaner_key = 0
                neues_bild.Dispose()
                erneuert = True
                With fokus
                    .inhalt.Refresh()
                End With
            End If
            Me.Close() 'falls 'er nein gewählt hat!
        End If
    End Sub
End Class
