''' <summary>
''' Dialog that turns a line or polyline the user drew in the current image window into a print
''' scale, and also runs a two-line distortion check that can resample the image and its layers. The
''' user enters a paper length in millimetres in mm_masstab, and optionally echtmass. ok_Click
''' divides that length by the drawn length, converted from pixels to millimetres through
''' momentane_auflösungx and momentane_auflösungy, and writes the result into
''' info(aktuelles_fenster). Load fixes whether the polyline or single-line path runs, based on
''' Label1's text. The shared flags entzerrung and momentaner_key (16, then 17) select the
''' distortion steps across two confirmations.
''' </summary>
Public Class druckgröße

    ''' <summary>
    ''' Set in Load from Label1's text; True sends ok_Click through the polyline branch using
    ''' Momentane_zickzackliste, False through the single line held in fe_linie_start and
    ''' fe_linie_end.
    ''' </summary>
    Private zickzacklinie As Boolean

    Private Sub mm_masstab_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles mm_masstab.KeyDown
        ' The key is suppressed whenever nursingle returns False for the full key data including
        ' modifiers, so only keys it accepts reach the text box; echtmass uses the same filter.
        e.SuppressKeyPress = Not nursingle(e.KeyData)
    End Sub

    Private Sub abbruch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles abbruch.Click
        ' Cancel leaves the stored scale untouched: the label is restored from fe_druckmass
        ' without rounding, and both line ends are set to this zero point.
        Dim momentane_fensterposition As New Point(0, 0)
        Dim bewegung As Bildfenster
        With Hauptfenster.druckausgabe
            .ForeColor = Color.Black
            .Font = New Font("Microsoft Sans Serif", 8.25!, FontStyle.Regular)
            .Text = info(aktuelles_fenster).fe_druckmass.ToString & "%"
        End With
        info(aktuelles_fenster).fe_linie_end = momentane_fensterposition
        info(aktuelles_fenster).fe_linie_start = momentane_fensterposition
        bewegung = fensterobjekt(aktuelles_fenster)
        bewegung.inhalt.Refresh()
        ' Resetting momentaner_key to 0 also abandons a pending distortion step at 16 or 17.
        momentaner_key = 0
        ' Alle Fenster wieder freigeben
        For Each fenster As Bildfenster In Hauptfenster.MdiChildren
            ' Only MDI children whose Tag is at most 100 are re-enabled; the rest keep their
            ' current state.
            If fenster.Tag <= 100 Then fenster.Enabled = True
        Next
        Me.Close()
    End Sub

    Private Sub ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ok.Click
        Dim eingabefehler As MsgBoxResult
        Dim schleife_weiter As Boolean

        If zickzacklinie Then
            ' An empty field fails the first test before CSng runs, because of AndAlso; a zero or
            ' negative value falls through to the error message below.
            If mm_masstab.Text > "" AndAlso CSng(mm_masstab.Text) > 0 Then
                Dim momentale_strecke As Double = 0
                ' At least two points are needed to form one segment; with fewer the list is
                ' cleared and the dialog closes after the message, since schleife_weiter stays
                ' False.
                If Momentane_zickzackliste.Count > 1 Then
                    With info(aktuelles_fenster)
                        .fe_linie_end.X = 0
                        .fe_linie_start.X = 0
                        .fe_linie_end.Y = 0
                        .fe_linie_start.Y = 0
                    End With
                    ' Sum the segment lengths in millimetres: pixel difference divided by dots per
                    ' inch gives inches, times 25.4 gives mm. Example: points (0,0), (300,0),
                    ' (300,400) at 100 dpi give 76.2 + 101.6 = 177.8 mm.
                    For z As Integer = 0 To Momentane_zickzackliste.Count - 2
                        With Momentane_zickzackliste
                            Dim x As Single = ((.Item(z + 1).X) - (.Item(z).X)) / momentane_auflösungx * 25.4
                            Dim y As Single = ((.Item(z + 1).Y) - (.Item(z).Y)) / momentane_auflösungy * 25.4
                            momentale_strecke += Math.Sqrt(x ^ 2 + y ^ 2)
                        End With
                    Next
                    ' Ratio of paper length to drawn length; typing 355.6 for the 177.8 mm path
                    ' gives 2, stored as 200% when fe_ansicht is 100.
                    Dim momentaner_druckmass As Single = CSng(mm_masstab.Text) / momentale_strecke
                    With info(aktuelles_fenster)
                        ' Unlike the single-line branch, the stored value is also scaled by
                        ' fe_ansicht percent. The label below shows this stored percentage.
                        .fe_druckmass = momentaner_druckmass * 100 * .fe_ansicht / 100
                        .fe_linie = CSng(mm_masstab.Text)
                        .fe_geändert = True
                        .fe_gespeichert = False
                    End With
                    With Hauptfenster.druckausgabe
                        .ForeColor = Color.Black
                        .Font = New Font("Microsoft Sans Serif", 8.25!, FontStyle.Regular)
                        .Text = System.Math.Round(info(aktuelles_fenster).fe_druckmass, 2).ToString & "%"
                    End With
                    ' echtmass is optional: blank leaves fe_realmass unchanged, a value of 0 or
                    ' less resets it to 0, otherwise it is echtmass over the paper length times
                    ' 10, e.g. 500 over 50 gives 100.
                    If echtmass.Text > "" Then
                        If CSng(echtmass.Text) > 0 Then
                            info(aktuelles_fenster).fe_realmass = CSng(echtmass.Text) / CSng(mm_masstab.Text) * 10
                        Else
                            info(aktuelles_fenster).fe_realmass = 0
                        End If
                    End If
                Else
                    Momentane_zickzackliste.Clear()
                    MsgBox("Der Streckenzug muss mindestens einen Anfangs- und einen Endpunkt enthalten. Legen Sie ihn den Steckenzug bitte neu an!")
                End If
            Else
                ' OK keeps the dialog open for a corrected entry by setting schleife_weiter;
                ' Cancel lets it close with nothing stored.
                eingabefehler = MsgBox("Bitte geben Sie für die Strecke in mm einen positiven Wert größer 0 ein!", MsgBoxStyle.OkCancel)
                If eingabefehler = MsgBoxResult.Ok Then
                    schleife_weiter = True
                End If
            End If
        Else
            If mm_masstab.Text > "" AndAlso CSng(mm_masstab.Text) > 0 Then
                ' Same pixel-to-millimetre conversion for the single line: a 600-pixel horizontal
                ' line at 300 dpi is 50.8 mm, and typing 101.6 gives a ratio of 2, shown as 200%.
                Dim x As Double = (info(aktuelles_fenster).fe_linie_end.X - info(aktuelles_fenster).fe_linie_start.X) / momentane_auflösungx * 25.4
                Dim y As Double = (info(aktuelles_fenster).fe_linie_end.Y - info(aktuelles_fenster).fe_linie_start.Y) / momentane_auflösungy * 25.4
                Dim strecke As Double = Math.Sqrt(x ^ 2 + y ^ 2)
                Dim momentaner_druckmass As Single = CSng(mm_masstab.Text) / strecke
                ' Without a pending distortion check the ratio becomes the print scale directly.
                If Not entzerrung Then
                    With info(aktuelles_fenster)
                        .fe_druckmass = momentaner_druckmass * 100
                        .fe_linie = CSng(mm_masstab.Text)
                        .fe_geändert = True
                        .fe_gespeichert = False
                    End With
                    Hauptfenster.druckausgabe.Text = System.Math.Round(momentaner_druckmass * 100, 2).ToString & "%"
                    momentaner_key = 0
                    If echtmass.Text > "" Then
                        If CSng(echtmass.Text) > 0 Then
                            info(aktuelles_fenster).fe_realmass = CSng(echtmass.Text) / CSng(mm_masstab.Text) * 10
                        Else
                            info(aktuelles_fenster).fe_realmass = 0
                        End If
                    End If
                Else
                    ' During a distortion check momentaner_key tracks the step: at 16 the
                    ' just-measured ratio is kept as entzerrung_my and the user is asked for the
                    ' horizontal line; at 17 that second ratio becomes entzerrung_mx and the two
                    ' are compared.
                    If momentaner_key = 16 Then
                        'Waagereche Linie
                        Dim waagerecht As MsgBoxResult = MsgBox("Legen Sie jetzt im Bild die waagerechte Linie zur Masstabsbestimmung an!", MsgBoxStyle.DefaultButton1 + MsgBoxStyle.OkCancel, "Waagerechte")
                        Dim momentanes_bildfenster As Bildfenster = fensterobjekt(aktuelles_fenster)
                        If waagerecht = MsgBoxResult.Ok Then
                            entzerrung_my = momentaner_druckmass
                            momentaner_key = 17
                            ' The cursor is loaded from the resource horizontal.cur stored with
                            ' the Bildfenster type; the dialog then closes so the next line can be
                            ' drawn.
                            momentanes_bildfenster.inhalt.Cursor = New Cursor(momentanes_bildfenster.GetType, "horizontal.cur")
                        Else
                            ' Cancelling drops the check entirely and restores the line-drawing
                            ' cursor.
                            entzerrung_my = 0
                            entzerrung = False
                            momentanes_bildfenster.inhalt.Cursor = New Cursor(momentanes_bildfenster.GetType, "strecke.cur")
                        End If
                    ElseIf momentaner_key = 17 Then
                        ' Receives layer indices into ebenen from finde_layer; 5001 slots.
                        Dim layerliste(5000) As Integer
                        entzerrung_mx = momentaner_druckmass
                        ' The check ends here whatever the comparison yields.
                        entzerrung = False
                        ' A smaller horizontal ratio shrinks the width: with entzerrung_my 2 and
                        ' entzerrung_mx 1.5, faktor is 0.75, the message reports 25%, and a
                        ' 1000-pixel-wide image becomes 750 pixels wide at unchanged height.
                        If entzerrung_mx < entzerrung_my Then
                            Dim faktor As Single = entzerrung_mx / entzerrung_my
                            'Meldung das die Streckeneingaben ungleich sind
                            Dim entzerrungsquestion As MsgBoxResult = MsgBox("Es wurde eine Verzerrung von " & (100 - (faktor * 100)).ToString & "% der Breite gegenüber der Höhe festgestellt." & vbNewLine _
                                                            & "Soll das Bild dementsprechend entzerrt werden?", _
                            MsgBoxStyle.DefaultButton1 + MsgBoxStyle.YesNo, "Entzerrung?")
                            If entzerrungsquestion = MsgBoxResult.Yes Then
                                Dim momentanes_bildfenster As Bildfenster = fensterobjekt(aktuelles_fenster)
                                Dim bildhoehe As Integer = info(aktuelles_fenster).fe_height
                                ' A Single times Integer assigned to an Integer is rounded to the
                                ' nearest whole number.
                                Dim breitenwert As Integer = info(aktuelles_fenster).fe_width * faktor
                                Dim neubild As New Bitmap(breitenwert, bildhoehe)
                                Using grafik As Graphics = Graphics.FromImage(neubild)
                                    Dim bildraum As Rectangle
                                    bildraum.X = 0
                                    bildraum.Y = 0
                                    bildraum.Width = breitenwert
                                    bildraum.Height = bildhoehe
                                    ' Verwendeter Grafikmodus
                                    grafik.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                                    grafik.DrawImage(bilder(info(aktuelles_fenster).fe_bild), bildraum)
                                End Using
                                ' A copy is stored because neubild is disposed further down.
                                bilder(info(aktuelles_fenster).fe_bild) = New Bitmap(neubild)
                                With info(aktuelles_fenster)
                                    ' After resampling, the vertical ratio holds for both axes, so
                                    ' it becomes the print scale; fe_realmass is cleared and the
                                    ' line collapsed to the origin.
                                    .fe_druckmass = entzerrung_my * 100
                                    .fe_linie = CSng(mm_masstab.Text)
                                    .fe_width = breitenwert
                                    .fe_geändert = True
                                    .fe_gespeichert = False
                                    .fe_realmass = 0
                                    Dim nulll As Point
                                    nulll.X = 0
                                    nulll.Y = 0
                                    .fe_linie_end = nulll
                                    .fe_linie_start = .fe_linie_end
                                End With
                                ' The returned value is used as the last index, inclusive, into
                                ' layerliste. Layers are rescaled only when it is zero or above.
                                Dim maximum As Integer = finde_layer(layerliste, aktuelles_fenster)
                                If maximum >= 0 Then
                                    Dim bitmap3 As New Bitmap(neubild.Width, neubild.Height)
                                    Using grafik3 As Graphics = Graphics.FromImage(bitmap3)
                                        ' Interpolationsmodus setzen
                                        ' Bildspeicher leeren, dann alle layer durchlaufen und auf speicher zeichnen
                                        grafik3.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                                        ' Each layer is stretched to the new image size. Clearing
                                        ' to white before every layer keeps the previous layer out
                                        ' of the copy, and MakeTransparent then turns white into
                                        ' transparency, including any white the layer itself held.
                                        For z As Integer = 0 To maximum
                                            grafik3.Clear(Color.White)
                                            grafik3.DrawImage(ebenen(layerliste(z)).bild, 0, 0, bitmap3.Width, bitmap3.Height)
                                            ebenen(layerliste(z)).bild = New Bitmap(bitmap3)
                                            ebenen(layerliste(z)).bild.MakeTransparent(Color.White)
                                            ebenen(layerliste(z)).breite = neubild.Width
                                            ebenen(layerliste(z)).hoehe = neubild.Height
                                        Next
                                    End Using
                                    ' Each layer kept its own copy, so the shared buffer can go.
                                    bitmap3.Dispose()
                                End If
                                Hauptfenster.druckausgabe.Text = System.Math.Round(entzerrung_my * 100, 2).ToString & "%"
                                momentaner_key = 0
                                neubild.Dispose()
                                erneuert = True
                                momentanes_bildfenster.inhalt.Refresh()
                            End If
                            ' Windows are re-enabled whether or not the user agreed to resample.
                            For Each fenster As Bildfenster In Hauptfenster.MdiChildren
                                If fenster.Tag <= 100 Then fenster.Enabled = True
                            Next
                        ElseIf entzerrung_mx > entzerrung_my Then
                            Dim faktor As Single = entzerrung_my / entzerrung_mx
                            'Meldung das die Streckeneingaben ungleich sind
                            Dim entzerrungsquestion As MsgBoxResult = MsgBox("Es wurde eine Verzerrung von " & (100 - (faktor * 100)).ToString & "% der Höhe gegenüber der Breite festgestellt." & vbNewLine _
                            & "Soll das Bild dementsprechend entzerrt werden?", _
                            MsgBoxStyle.DefaultButton1 + MsgBoxStyle.YesNo, "Entzerrung?")
                            If entzerrungsquestion = MsgBoxResult.Yes Then
                                Dim momentanes_bildfenster As Bildfenster = fensterobjekt(aktuelles_fenster)
                                Dim bildhoehe As Integer = info(aktuelles_fenster).fe_height * faktor
                                Dim breitenwert As Integer = info(aktuelles_fenster).fe_width
                                Dim neubild As New Bitmap(breitenwert, bildhoehe)
                                Using grafik As Graphics = Graphics.FromImage(neubild)
                                    Dim bildraum As Rectangle
                                    bildraum.X = 0
                                    bildraum.Y = 0
                                    bildraum.Width = breitenwert
                                    bildraum.Height = bildhoehe
                                    ' Verwendeter Grafikmodus
                                    grafik.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                                    grafik.DrawImage(bilder(info(aktuelles_fenster).fe_bild), bildraum)
                                End Using
                                With info(aktuelles_fenster)
                                    bilder(.fe_bild) = New Bitmap(neubild)
                                    .fe_druckmass = entzerrung_mx * 100
                                    .fe_linie = CSng(mm_masstab.Text)
                                    .fe_height = bildhoehe
                                    .fe_geändert = True
                                    .fe_gespeichert = False
                                    .fe_realmass = 0
                                    Dim nulll As Point
                                    nulll.X = 0
                                    nulll.Y = 0
                                    .fe_linie_end = nulll
                                    .fe_linie_start = info(aktuelles_fenster).fe_linie_end
                                End With
                                Dim maximum As Integer = finde_layer(layerliste, aktuelles_fenster)
                                If maximum >= 0 Then
                                    Dim bitmap3 As New Bitmap(neubild.Width, neubild.Height)
                                    Using grafik3 As Graphics = Graphics.FromImage(bitmap3)
                                        ' Interpolationsmodus setzen
                                        ' Bildspeicher leeren, dann alle layer durchlaufen und auf speicher zeichnen
                                        grafik3.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                                        For z As Integer = 0 To maximum
                                            grafik3.Clear(Color.White)
                                            grafik3.DrawImage(ebenen(layerliste(z)).bild, 0, 0, bitmap3.Width, bitmap3.Height)
                                            With ebenen(layerliste(z))
                                                .bild = New Bitmap(bitmap3)
                                                .bild.MakeTransparent(Color.White)
                                                .breite = neubild.Width
                                                .hoehe = neubild.Height
                                            End With
                                        Next
                                    End Using
                                    bitmap3.Dispose()
                                End If
                                Hauptfenster.druckausgabe.Text = System.Math.Round(entzerrung_mx * 100, 2).ToString & "%"
                                momentaner_key = 0
                                neubild.Dispose()
                                erneuert = True
                                momentanes_bildfenster.inhalt.Refresh()
                            End If
                            'Alle Fenster freigeben!
                            For Each fenster As Bildfenster In Hauptfenster.MdiChildren
                                If fenster.Tag <= 100 Then fenster.Enabled = True
                            Next
                        Else
                            ' Equal ratios need no resampling; only the line is reset, the step
                            ' counter cleared, windows re-enabled and the image repainted.
                            With info(aktuelles_fenster)
                                .fe_linie_end.X = 0
                                .fe_linie_end.Y = 0
                                .fe_linie_start = info(aktuelles_fenster).fe_linie_end
                            End With
                            momentaner_key = 0
                            For Each fenster As Bildfenster In Hauptfenster.MdiChildren
                                If fenster.Tag <= 100 Then fenster.Enabled = True
                            Next
                            Dim momentanes_bildfenster As Bildfenster = fensterobjekt(aktuelles_fenster)
                            erneuert = True
                            momentanes_bildfenster.inhalt.Refresh()
                        End If
                    End If
                End If
            Else
                eingabefehler = MsgBox("Bitte geben Sie für die Strecke in mm einen positiven Wert größer 0 ein!", MsgBoxStyle.OkCancel)
                If eingabefehler = MsgBoxResult.Ok Then
                    schleife_weiter = True
                End If
            End If
        End If
        ' The dialog stays open only after an invalid length was answered with OK.
        If Not schleife_weiter Then Me.Close()
    End Sub

    Private Sub druckgröße_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Preset with the last paper length stored for this window.
        mm_masstab.Text = info(aktuelles_fenster).fe_linie.ToString
        echtmass.Text = ""
        ' The real-size field and its labels are hidden during a distortion check, whose branch
        ' never reads echtmass.
        If entzerrung Then
            echtmass.Visible = False
            Label3.Visible = False
            Label4.Visible = False
        Else
            echtmass.Visible = True
            Label3.Visible = True
            Label4.Visible = True
        End If
        ' Polyline mode requires Label1 to hold exactly this text; any other text selects
        ' single-line mode.
        zickzacklinie = (Label1.Text = "Der angegebene Streckenzug soll auf dem Papier")
    End Sub

    Private Sub druckgröße_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Focus and select the preset value so typing replaces it.
        mm_masstab.Focus()
        mm_masstab.SelectAll()
    End Sub

    Private Sub mm_masstab_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles mm_masstab.KeyUp
        ' A field emptied by editing is refilled with 0, which ok_Click rejects with the
        ' positive-value message.
        If mm_masstab.Text = "" Then
            mm_masstab.Text = "0"
        End If
    End Sub

    Private Sub echtmass_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles echtmass.KeyDown
        e.SuppressKeyPress = Not nursingle(e.KeyData)
    End Sub

End Class
