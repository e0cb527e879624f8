' Dialog that collects wheel parameters, draws the wheel with allgemeines.male_rad and places the
' result, centred, as the pending change image of the selected layer in the active picture window.
' The entered values live as text in the input boxes; they are read back from prini in Shown and
' written to prini in FormClosing, so each opening starts with the previous values. When the unit
' selection changes, the length fields are rescaled, with letzte_einheit_rad remembering the unit
' the texts are currently in. KeyDown handlers filter keystrokes through nursingle or nurinteger
' so that the fields stay parsable.
Option Strict On
Public Class rad

    Private Sub abbruch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles abbruch.Click
        Me.Close()
    End Sub
    Private Sub ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ok.Click
        ' The bitmap returned by male_rad is copied into the layer and then disposed at the end,
        ' so the layer never holds a reference to it.
        Dim wert As System.Drawing.Bitmap
        Dim farbe As System.Drawing.Color
        ' When transparent is checked, the colour box is ignored and Color.White is passed
        ' together with the transparent flag.
        If Me.transparent.Checked Then
            farbe = Color.White
        Else
            farbe = Me.radfarbe.BackColor
        End If
        ' Every CSng/CInt here parses the text with no IsNumeric guard, unlike FormClosing.
        wert = allgemeines.male_rad(CSng(Me.radius.Text), CSng(Me.dicke.Text), _
            CSng(Me.nabenradius.Text), CSng(Me.nabeninnenradius.Text), _
            CInt(Me.speichenzahl.Text), CSng(Me.speichendicke_aussen.Text), _
            CSng(Me.speichendicke_innen.Text), CSng(Me.drehwinkel.Text), _
            farbe, Me.einheit.SelectedIndex, Me.transparent.Checked)
        'auswahl aufheben
        Hauptfenster.auswahl_aufheben.PerformClick()
        Dim gegner As Bildfenster
        gegner = CType(allgemeines.fensterobjekt(aktuelles_fenster), Bildfenster)
        Dim xribu_auswahl As New RectangleF
        'verändungsbild in der Mitte ausrichten und auswahl ebenfalls
        xribu_auswahl.X = CSng(Math.Max(0, (gegner.ClientRectangle.Width - wert.Width) / 2 - gegner.inhalt.Left))
        xribu_auswahl.Y = CSng(Math.Max(0, (gegner.ClientRectangle.Height - wert.Height) / 2 - gegner.inhalt.Top))
        xribu_auswahl.Width = wert.Width
        xribu_auswahl.Height = wert.Height
        If Hauptfenster.ebenenmanager.SelectedItems.Count > 0 Then
            Dim ausgewählt As ListView.SelectedIndexCollection
            ausgewählt = Hauptfenster.ebenenmanager.SelectedIndices
            ' Only the first selected layer is used, and only if its item is checked; otherwise
            ' the bitmap is discarded and nothing changes.
            If Hauptfenster.ebenenmanager.Items(ausgewählt(0)).Checked Then
                ' The layer index into ebenen is read from the second column of the list item, not
                ' from the item's position in the list.
                Dim ziel As Integer = CInt(Val(Hauptfenster.ebenenmanager.Items(ausgewählt(0)).SubItems(1).Text))
                'vorschaubild in die Ebene eintragen
                ebenen(ziel).veränderungsbild = New Bitmap(wert.Width, wert.Height)
                Using grafik As Graphics = Graphics.FromImage(ebenen(ziel).veränderungsbild)
                    grafik.DrawImage(wert, 0, 0, wert.Width, wert.Height)
                End Using
                ' The selection and the change rectangle start out identical, both being the
                ' centred rectangle computed above.
                ebenen(ziel).auswahl = xribu_auswahl
                ebenen(ziel).veränderung = xribu_auswahl
                'ebene_verschieben ist jetzt aktiv und angeklickt
                Hauptfenster.ebene_verschieben.Enabled = True
                Hauptfenster.auswahl_aufheben.Enabled = True
                Hauptfenster.ebene_verschieben.Checked = True
                gegner.inhalt.Refresh()
            End If
        End If
        wert.Dispose()
        Me.Close()
    End Sub
    Private Sub dicke_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dicke.KeyDown
        If Not nursingle(e.KeyData) Then e.SuppressKeyPress = True
    End Sub
    Private Sub nabeninnenradius_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles nabeninnenradius.KeyDown
        If Not nursingle(e.KeyData) Then e.SuppressKeyPress = True
    End Sub
    Private Sub nabenradius_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles nabenradius.KeyDown
        If Not nursingle(e.KeyData) Then e.SuppressKeyPress = True
    End Sub
    Private Sub radius_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles radius.KeyDown
        If Not nursingle(e.KeyData) Then e.SuppressKeyPress = True
    End Sub
    Private Sub speichendicke_aussen_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles speichendicke_aussen.KeyDown
        If Not nursingle(e.KeyData) Then e.SuppressKeyPress = True
    End Sub
    Private Sub speichendicke_innen_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles speichendicke_innen.KeyDown
        If Not nursingle(e.KeyData) Then e.SuppressKeyPress = True
    End Sub
    Private Sub speichenzahl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles speichenzahl.KeyDown
        If Not nurinteger(e.KeyData) Then e.SuppressKeyPress = True
    End Sub
    Private Sub drehwinkel_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles drehwinkel.KeyDown
        If Not nursingle(e.KeyData) Then e.SuppressKeyPress = True
    End Sub
    ''' <summary>
    ''' Each numeric field is saved only if its text is numeric, so a non-numeric field keeps the
    ''' previously saved value. speichenzahl goes through CSng first so that a decimal entry is
    ''' accepted, then rounded by CInt.
    ''' </summary>
    Private Sub rad_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If IsNumeric(Me.dicke.Text) Then prini.raddicke = CSng(Me.dicke.Text)
        If IsNumeric(Me.radius.Text) Then prini.radradius = CSng(Me.radius.Text)
        If IsNumeric(Me.nabenradius.Text) Then prini.nabenradius = CSng(Me.nabenradius.Text)
        If IsNumeric(Me.nabeninnenradius.Text) Then prini.nabeninnenradius = CSng(Me.nabeninnenradius.Text)
        If IsNumeric(Me.speichenzahl.Text) Then prini.speichenzahl = CInt(CSng(Me.speichenzahl.Text))
        If IsNumeric(Me.speichendicke_aussen.Text) Then prini.speichendicke_aussen = CSng(Me.speichendicke_aussen.Text)
        If IsNumeric(Me.speichendicke_innen.Text) Then prini.speichendicke_innen = CSng(Me.speichendicke_innen.Text)
        If IsNumeric(Me.drehwinkel.Text) Then prini.drehwinkel = CSng(Me.drehwinkel.Text)
        prini.radfarbe = Me.radfarbe.BackColor
        prini.transparent = Me.transparent.Checked
        prini.radeinheit = Me.einheit.SelectedIndex
        prini.radbelag = reifen.Checked
        prini.radunterteilung = unterteilung.Checked
        ' Keeps letzte_einheit_rad matching the unit of the saved values, so the next opening
        ' starts without a conversion.
        letzte_einheit_rad = einheit.SelectedIndex
    End Sub
    Private Sub rad_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Load runs before Shown, so the unit is restored before the texts are filled; the saved
        ' values are already in that unit.
        einheit.SelectedIndex = prini.radeinheit
    End Sub
    Private Sub transparent_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles transparent.CheckedChanged
        radfarbe.Enabled = Not transparent.Checked
    End Sub
    Private Sub radfarbe_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles radfarbe.Click
        ColorDialog1.Color = radfarbe.BackColor
        ColorDialog1.ShowDialog()
        Dim c As Color = ColorDialog1.Color
        ' Pure white is nudged to an almost-white value so that a chosen colour never equals the
        ' Color.White that ok_Click passes in transparent mode.
        If c = Color.White Then c = Color.FromArgb(255, 254, 255, 255)
        radfarbe.BackColor = c
    End Sub
    ''' <summary>
    ''' Multiplies the six length fields by fakx; speichenzahl and drehwinkel are not touched. For
    ''' unit index 0 the result is rounded to a whole number, otherwise to three decimals. Example:
    ''' 12.5 * 2.54 gives 31.75 in a decimal unit.
    ''' </summary>
    Private Sub setze_um(ByVal fakx As Single)
        If Me.einheit.SelectedIndex = 0 Then
            radius.Text = CInt(CSng(radius.Text) * fakx).ToString
            dicke.Text = CInt(CSng(dicke.Text) * fakx).ToString
            nabenradius.Text = CInt(CSng(nabenradius.Text) * fakx).ToString
            nabeninnenradius.Text = CInt(CSng(nabeninnenradius.Text) * fakx).ToString
            speichendicke_aussen.Text = CInt(CSng(speichendicke_aussen.Text) * fakx).ToString
            speichendicke_innen.Text = CInt(CSng(speichendicke_innen.Text) * fakx).ToString
        Else
            radius.Text = Math.Round(CDbl(CSng(radius.Text) * fakx), 3).ToString
            dicke.Text = Math.Round(CDbl(CSng(dicke.Text) * fakx), 3).ToString
            nabenradius.Text = Math.Round(CDbl(CSng(nabenradius.Text) * fakx), 3).ToString
            nabeninnenradius.Text = Math.Round(CDbl(CSng(nabeninnenradius.Text) * fakx), 3).ToString
            speichendicke_aussen.Text = Math.Round(CDbl(CSng(speichendicke_aussen.Text) * fakx), 3).ToString
            speichendicke_innen.Text = Math.Round(CDbl(CSng(speichendicke_innen.Text) * fakx), 3).ToString
        End If
    End Sub
    Private Sub masse_einrichten()
        ' Converts only if the unit really changed. The factor depends on the old and new index.
        ' Conversions from or to index 0 use momentane_auflösungx and the window's fe_druckmass;
        ' indices 1 and 2 differ by the factor 2.54. Example: with resolution 96 and fe_druckmass
        ' 100, going 0 to 2 gives fakx = 1/96, so 192 becomes 2, and going 2 to 0 gives fakx 96,
        ' which restores 192.
        If Me.einheit.SelectedIndex <> letzte_einheit_rad Then
            Dim fakx As Single
            Select Case letzte_einheit_rad
                Case 0
                    Select Case Me.einheit.SelectedIndex
                        Case 1
                            fakx = CSng((1 / momentane_auflösungx * 2.54) * info(aktuelles_fenster).fe_druckmass / 100)
                            setze_um(fakx)
                        Case 2
                            fakx = CSng(1 / momentane_auflösungx * info(aktuelles_fenster).fe_druckmass / 100)
                            setze_um(fakx)
                    End Select
                Case 1
                    Select Case Me.einheit.SelectedIndex
                        Case 0
                            fakx = CSng((momentane_auflösungx / 2.54) / info(aktuelles_fenster).fe_druckmass * 100)
                            setze_um(fakx)
                        Case 2
                            fakx = CSng(0.39370078)
                            setze_um(fakx)
                    End Select
                Case 2
                    Select Case Me.einheit.SelectedIndex
                        Case 0
                            fakx = CSng(momentane_auflösungx / info(aktuelles_fenster).fe_druckmass * 100)
                            setze_um(fakx)
                        Case 1
                            fakx = CSng(2.54)
                            setze_um(fakx)
                    End Select
            End Select
        End If
    End Sub
    Private Sub einheit_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles einheit.SelectedIndexChanged
        masse_einrichten()
        ' Must follow masse_einrichten, which compares against the old unit stored here.
        letzte_einheit_rad = einheit.SelectedIndex
    End Sub
    Private Sub rad_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Fills the fields from the saved settings once the form is visible.
        dicke.Text = prini.raddicke.ToString
        radius.Text = prini.radradius.ToString
        nabenradius.Text = prini.nabenradius.ToString
        nabeninnenradius.Text = prini.nabeninnenradius.ToString
        speichenzahl.Text = prini.speichenzahl.ToString
        speichendicke_aussen.Text = prini.speichendicke_aussen.ToString
        speichendicke_innen.Text = prini.speichendicke_innen.ToString
        drehwinkel.Text = prini.drehwinkel.ToString
        radfarbe.BackColor = prini.radfarbe
        transparent.Checked = prini.transparent
        unterteilung.Checked = prini.radunterteilung
        reifen.Checked = prini.radbelag
    End Sub
End Class
