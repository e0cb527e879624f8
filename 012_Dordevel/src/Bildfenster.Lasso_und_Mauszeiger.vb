' Stores lasso points as pipe-separated text scaled by the window's view factor, rebuilds a scaled
' PointF array from that text, and sets the picture box cursor to match the tool chosen in the
' main window. On entering in painting mode it stops the layer list from scrolling and keeps the
' new cursor in lastcursor. On leaving it restores the default cursor, repaints without pending
' previews and lets the layer list scroll again. drinnen records whether the mouse is inside.
Partial Public Class Bildfenster
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Appends one point as "x|y", with a leading "|" unless the text is empty, so the text
    ''' alternates x and y values. Each coordinate is divided by fe_ansicht and multiplied by 100,
    ''' so with fe_ansicht 200 the point (50, 30) becomes "25|15". zaehler counts points, not
    ''' numbers.
    ''' </summary>
    Private Sub sammle_lassodaten(ByVal x As Single, ByVal y As Single, ByRef lassodaten As String, ByRef zaehler As Integer)
        Dim Lstring As String = "|"
        Dim Vstring As String
        If lassodaten.Length = 0 Then Vstring = "" Else Vstring = "|"
        lassodaten = lassodaten & Vstring & (x / allgemeines.info(Tag).fe_ansicht * 100).ToString & Lstring & (y / allgemeines.info(Tag).fe_ansicht * 100).ToString
        zaehler += 1
    End Sub

    ''' <summary>
    ''' Reverses the stored format: each pair of numbers becomes one point multiplied by masstab, so
    ''' "25|15" with masstab 2 gives (50, 30). A masstab of fe_ansicht / 100 undoes the stored
    ''' scaling. ToString and CSng both use the current culture, so a comma decimal separator does
    ''' not clash with the pipe.
    ''' </summary>
    Private Sub passe_lassodaten_an(ByVal masstab As Single, ByRef feld() As PointF, ByVal daten As String)
        Dim x As Integer
        Dim teile() = daten.Split("|")
        ' Four numbers give an upper bound of 1, which means two points. The caller's array is
        ' replaced, not extended.
        ReDim feld(teile.Length / 2 - 1)
        For x = 0 To feld.Length - 1
            feld(x).X = CSng(teile(x * 2)) * masstab
            feld(x).Y = CSng(teile(x * 2 + 1)) * masstab
        Next
    End Sub

    Private Sub inhalt_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles inhalt.MouseEnter
        With Hauptfenster
            ' In painting mode each tool is tested with its own If, so if several were checked,
            ' the last one listed sets the cursor and lastcursor.
            If .malgruppe.Visible Then
                scrollumschalten = True
                .ebenenmanager.Scrollable = False
                ' Not while the layer text tool waits for keys: they go to this window (KeyPress).
                If Not .textangabe.Checked Then .ebenenmanager.Focus()
                letzter_punkt = -1
                If .freihand.Checked Then inhalt.Cursor = cur_freihand : lastcursor = inhalt.Cursor
                If .Sprühdoose.Checked Then inhalt.Cursor = New Cursor(Me.GetType(), "Spruehdose_24.cur") : lastcursor = inhalt.Cursor
                If .linienzug.Checked Then inhalt.Cursor = cur_linienzug : lastcursor = inhalt.Cursor
                If .kurve.Checked Or .kurve_gefüllt.Checked Then inhalt.Cursor = lade_cursor("cursors/spline1.cur") : lastcursor = inhalt.Cursor
                If .Kurve_S.Checked Then inhalt.Cursor = New Cursor(Me.GetType(), "Kurve_s.cur") : lastcursor = inhalt.Cursor
                If .auswählen.Checked Then inhalt.Cursor = lade_cursor("cursors/aufzieh.cur") : lastcursor = inhalt.Cursor
                If .ebene_verschieben.Checked Then inhalt.Cursor = Cursors.Arrow : lastcursor = inhalt.Cursor
                If .textangabe.Checked Then inhalt.Cursor = lade_cursor("cursors/feder.cur") : lastcursor = inhalt.Cursor
                If .eimer.Checked Then inhalt.Cursor = lade_cursor("cursors/eimer.cur") : lastcursor = inhalt.Cursor
                If .kreis.Checked Then inhalt.Cursor = lade_cursor("cursors/ellipse.cur") : lastcursor = inhalt.Cursor
                If .Ellipse_s.Checked Then inhalt.Cursor = New Cursor(Me.GetType(), "ellipse_schraffiert.cur") : lastcursor = inhalt.Cursor
                If .gefüllte_ellipse.Checked Then inhalt.Cursor = lade_cursor("cursors/gefuellte_ellipse.cur") : lastcursor = inhalt.Cursor
                If .rechteck.Checked Then inhalt.Cursor = lade_cursor("cursors/rechteck.cur") : lastcursor = inhalt.Cursor
                If .Rechteck_s.Checked Then inhalt.Cursor = New Cursor(Me.GetType(), "Rechteck_schraffiert.cur") : lastcursor = inhalt.Cursor
                If .gefülltes_rechteck.Checked Then inhalt.Cursor = lade_cursor("cursors/rechteck_gefuellt.cur") : lastcursor = inhalt.Cursor
                If .farbprobe.Checked Then inhalt.Cursor = New Cursor(Me.GetType(), "pipette.cur") : lastcursor = inhalt.Cursor
                If .lasso.Checked Then inhalt.Cursor = lade_cursor("cursors/lasso.cur") : lastcursor = inhalt.Cursor
                If .Poli.Checked Then inhalt.Cursor = New Cursor(Me.GetType(), "poligon.cur") : lastcursor = inhalt.Cursor
                If .Polygon_s.Checked Then inhalt.Cursor = New Cursor(Me.GetType(), "Poli_gemustert.cur") : lastcursor = inhalt.Cursor
            Else
                ' Outside painting mode the ElseIf chain lets the first checked tool in this order
                ' win.
                If .auswahltool.Checked Or .feste_auswahl_ok.Checked Then
                    inhalt.Cursor = Cursors.Cross
                ElseIf .ellipsenauswahl.Checked Then
                    inhalt.Cursor = lade_cursor("cursors/ellipse.cur")
                ElseIf .masstabbutton.Checked Then
                    ' With the scale tool, momentaner_key 16 selects the vertical cursor, 17 the
                    ' horizontal one, and any other value the distance cursor.
                    If momentaner_key = 16 Then inhalt.Cursor = New Cursor(Me.GetType(), "vertikal.cur") Else If momentaner_key = 17 Then inhalt.Cursor = New Cursor(Me.GetType(), "horizontal.cur") Else inhalt.Cursor = New Cursor(Me.GetType(), "strecke.cur")
                ElseIf .DrehenNachBezugslinieToolStripMenuItem.Checked Then
                    inhalt.Cursor = New Cursor(Me.GetType(), "Winkel.cur")
                ElseIf .bemassung.Checked Then
                    inhalt.Cursor = New Cursor(Me.GetType(), "bemassung.cur")
                ElseIf .normal.Checked Or .heften.Checked Then
                    ' A fetched picture waiting to be placed takes precedence over pinning and
                    ' panning, and this form takes keyboard focus.
                    If neubild_geholt Then
                        inhalt.Cursor = New Cursor(Me.GetType(), "bild.cur")
                        Me.Focus()
                    ElseIf .heften.Checked Then
                        inhalt.Cursor = Cursors.Hand
                    Else
                        ' The hand cursor appears only when the window has no selection with a
                        ' positive width or height and no lasso points.
                        If info(Val(Tag)).fe_auswahl.Height > 0 Or info(Val(Tag)).fe_auswahl.Width > 0 Or info(Val(Tag)).fe_lassodatenzaehler > 0 Then
                            inhalt.Cursor = Cursors.Default
                        Else
                            inhalt.Cursor = Cursors.Hand
                        End If
                    End If
                ElseIf .lasso1.Checked Then
                    inhalt.Cursor = lade_cursor("cursors/lasso.cur")
                ElseIf .texteingabe.Checked = True Then
                    inhalt.Cursor = lade_cursor("cursors/feder.cur") : lastcursor = inhalt.Cursor
                ElseIf .farbtest.Checked = True Then
                    inhalt.Cursor = New Cursor(Me.GetType(), "pipette.cur") : lastcursor = inhalt.Cursor
                ElseIf .Zickzack.Checked = True Then
                    inhalt.Cursor = cur_linienzug : lastcursor = inhalt.Cursor
                ElseIf .Vignette_E.Checked = True Then
                    inhalt.Cursor = lade_cursor("cursors/Vignette_Ellipse.cur") : lastcursor = inhalt.Cursor
                ElseIf .Vignette_R.Checked = True Then
                    inhalt.Cursor = lade_cursor("cursors/Vignette_Rechteck.cur") : lastcursor = inhalt.Cursor
                Else
                    inhalt.Cursor = Cursors.Default
                End If
            End If
            ' Pending clipboard content or distorted text makes this window the target, whatever
            ' tool is active.
            If zwischenablage_geholt Or text_verzerrt Then zwischenablageinfo = Val(Tag) : Me.Focus()
            drinnen = True
        End With
    End Sub

    Private Sub inhalt_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles inhalt.MouseLeave
        inhalt.Cursor = Cursors.Default
        ' Each flag is cleared around Refresh, which paints at once, so that repaint leaves out
        ' the pending picture. The flag is then set again, so the picture is still pending on
        ' re-entry. If ausschnitt_weg is set, only that flag is cleared and nothing is repainted.
        ' The two lines below handle text and clipboard content the same way unless
        ' messagebox_geplant is set.
        If neubild_geholt And ausschnitt_weg = False Then neubild_geholt = False : inhalt.Refresh() : neubild_geholt = True Else If ausschnitt_weg Then ausschnitt_weg = False
        If text_verzerrt And messagebox_geplant = False Then text_verzerrt = False : inhalt.Refresh() : text_verzerrt = True
        If zwischenablage_geholt And messagebox_geplant = False Then zwischenablage_geholt = False : inhalt.Refresh() : zwischenablage_geholt = True
        If comenu = False Then textfeldnummer = -1
        drinnen = False
        ' When comenu is set, the text field number and the layer list's scrolling are left
        ' unchanged.
        If Hauptfenster.malgruppe.Visible And comenu = False Then
            scrollumschalten = True
            Hauptfenster.ebenenmanager.Scrollable = True
            If Hauptfenster.ebenenmanager.SelectedIndices.Count > 0 Then Hauptfenster.ebenenmanager.SelectedItems(0).EnsureVisible()
        End If
    End Sub

End Class
