' Replaces a picked colour range in the current window's image. On load, a copy of the window's
' bitmap (btm) is shown in PictureBox1. The first eyedropper click picks the colour to replace. A
' second click picks the replacement if pipett is checked; otherwise the replacement comes from
' ColorDialog1. Releasing the trackbar rebuilds btm from the stored image and recolours it with a
' per-channel tolerance of TrackBar1.Value. OK writes btm back into bilder, refreshes the window,
' records an undo step and marks the window changed.
Option Strict On
Option Explicit On

Public Class farben_ersetzen
    ''' <summary>
    ''' Working copy of the window's image. Reset, wahlfarbe and the trackbar always rebuild it from
    ''' bilder, so edits never pile up on each other.
    ''' </summary>
    Dim btm As Bitmap
    ''' <summary>
    ''' True means the next click on the picture picks the colour to replace; false means a click
    ''' picks the replacement colour, but only while pipett is checked.
    ''' </summary>
    Dim firststart As Boolean
    ''' <summary>
    ''' Loaded from the embedded resource "pipette.cur", found through the namespace of the
    ''' farben_ersetzen type.
    ''' </summary>
    Dim pipettencursor As Cursor = New Cursor(GetType(farben_ersetzen), "pipette.cur")

    Private Sub abbruch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles abbruch.Click
        Me.Close()

    End Sub

    Private Sub ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ok.Click
        Dim pnr As Integer = 0
        ' Stores a separate copy, because btm itself is disposed when the form closes.
        bilder(info(aktuelles_fenster).fe_bild) = New Bitmap(btm)


        ' Das Bild auf der vergrößerten Bildfläche verändern und aktualisieren

        Dim fenster As Bildfenster = CType(fensterobjekt(aktuelles_fenster), Bildfenster)
        ' erneuert is set before the Refresh so the repaint can see it. The undo snapshot is then
        ' taken under the next undo counter value.
        erneuert = True
        fenster.inhalt.Refresh()
        rette_fenster(aktuelles_fenster, info(aktuelles_fenster).fe_undozaehler + 1)
        info(aktuelles_fenster).fe_geändert = True
        info(aktuelles_fenster).fe_gespeichert = False
        übertrage_bild_in_ebene_0(aktuelles_fenster, btm)
        ' Replaced pixels were written as ARGB(0,255,255,255), so white is recorded as the
        ' window's transparent colour.
        If transparenz.Checked = True Then
            info(aktuelles_fenster).fe_transparente_farbe = Color.White
            info(aktuelles_fenster).fe_pczinfo.transparent = -1
            info(aktuelles_fenster).fe_pczinfo.transparente_farbe = Color.White.ToArgb
        End If
        Me.Close()
    End Sub

    Private Sub farben_ersetzen_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Disposing btm here does not affect the committed image, which ok_Click copied.
        btm.Dispose()
        pipettencursor.Dispose()

    End Sub

    Private Sub farben_ersetzen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Copies the image so the original in bilder stays untouched until OK.
        btm = New Bitmap(bilder(info(aktuelles_fenster).fe_bild))
        PictureBox1.Image = btm
        PictureBox1.Cursor = pipettencursor
        firststart = True
    End Sub

    Private Sub farben_ersetzen_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' Centres the picture in Panel1. For example, a panel 400 wide and a picture 300 wide
        ' gives a margin of 50. A picture wider than the panel gives a negative margin, which is
        ' clamped to 0 so the top-left corner stays visible.
        Dim linker_rand As Integer = CInt((Panel1.Width - PictureBox1.Width) / 2)
        linker_rand = System.Math.Max(0, linker_rand)
        Dim oberer_rand As Integer = CInt((Panel1.Height - PictureBox1.Height) / 2)
        oberer_rand = System.Math.Max(0, oberer_rand)
        PictureBox1.Left = linker_rand
        PictureBox1.Top = oberer_rand


        TextBox1.Text = CStr(TrackBar1.Value)

    End Sub


    ''' <summary>
    ''' Mouse coordinates are used directly as bitmap pixel coordinates.
    ''' </summary>
    Private Sub PictureBox1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseClick
        If firststart = True Then
            wahlfarbe.BackColor = btm.GetPixel(e.X, e.Y)
            firststart = False
            ' Without the eyedropper, the replacement colour must come from the colour dialog, so
            ' the pipette cursor is dropped.
            If pipett.Checked = False Then
                PictureBox1.Cursor = Cursors.Default
            Else
                ToolTip1.SetToolTip(PictureBox1, "Wählen Sie hier mit der Pipette die Ersatzfarbe!")
            End If
        Else
            ' Setting CheckState to Unchecked raises pipett_CheckedChanged, which re-enables
            ' ersatzfarbe and resets the tooltip. Disabling pipett afterwards blocks a third pick
            ' until reset.
            If pipett.Checked = True Then
                PictureBox1.Cursor = Cursors.Default
                ersatzfarbe.BackColor = btm.GetPixel(e.X, e.Y)
                pipett.CheckState = CheckState.Unchecked
                pipett.Enabled = False
            End If
        End If
    End Sub

    Private Sub ersatzfarbe_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ersatzfarbe.Click
        ' scan_aus is switched off around the modal colour dialog and switched back on afterwards.
        allgemeines.scan_aus(False)
        Dim ergebnis As DialogResult = ColorDialog1.ShowDialog()
        If ergebnis = DialogResult.OK Then
            ersatzfarbe.BackColor = ColorDialog1.Color
        End If
        allgemeines.scan_aus(True)
    End Sub

    ''' <summary>
    ''' Builds a per-channel tolerance window around wahlcolor. For example, R=200 with tolerance 70
    ''' gives rot_min 130 and rot_max 255, since 270 is clamped. A pixel matches only if all three
    ''' channels lie inside their windows. Fully transparent pixels (A=0) are skipped. Replacements
    ''' keep the pixel's original alpha unless transparency is chosen.
    ''' </summary>
    Private Sub ersetze_farbbereich(ByRef bild As Bitmap, ByVal wahlcolor As Color, ByVal ersatzcolor As Color)
        Me.Cursor = Cursors.WaitCursor
        Dim farbe As System.Drawing.Color


        ' Obergrenze und Untergrenze der Farbe ermitteln:
        Dim rot_min As Byte = CByte(Math.Max(0, wahlcolor.R - TrackBar1.Value)), rot_max As Byte = CByte(Math.Min(255, wahlcolor.R + TrackBar1.Value))
        Dim gruen_min As Byte = CByte(Math.Max(0, wahlcolor.G - TrackBar1.Value)), gruen_max As Byte = CByte(Math.Min(255, wahlcolor.G + TrackBar1.Value))
        Dim blau_min As Byte = CByte(Math.Max(0, wahlcolor.B - TrackBar1.Value)), blau_max As Byte = CByte(Math.Min(255, wahlcolor.B + TrackBar1.Value))
        Dim rot, gruen, blau, alpha As Byte


        ' Den Balken um so weit verschieben, wie das Bild hoch ist:
        fortschritt.Maximum = bild.Height - 1

        ' Inverse mode replaces every visible pixel whose colour lies outside the tolerance
        ' window.
        If invers.Checked = True Then
            ' Invertierte Farbersetzung
            For j As Integer = 0 To bild.Height - 1
                For i As Integer = 0 To bild.Width - 1
                    farbe = bild.GetPixel(i, j)
                    If farbe.A > 0 Then
                        rot = farbe.R
                        gruen = farbe.G
                        blau = farbe.B
                        alpha = farbe.A
                        If Not (rot >= rot_min And rot <= rot_max And _
                              gruen >= gruen_min And gruen <= gruen_max And _
                              blau >= blau_min And blau <= blau_max) Then
                            If transparenz.Checked = True Then
                                bild.SetPixel(i, j, Color.FromArgb(0, 255, 255, 255))
                            Else
                                bild.SetPixel(i, j, Color.FromArgb(alpha, CInt(ersatzcolor.R), CInt(ersatzcolor.G), CInt(ersatzcolor.B)))
                            End If
                        End If
                    End If
                Next i
                fortschritt.Value = j
            Next j
        Else
            ' Normal mode replaces only pixels inside the tolerance window.
            For j As Integer = 0 To bild.Height - 1
                For i As Integer = 0 To bild.Width - 1
                    farbe = bild.GetPixel(i, j)
                    If farbe.A > 0 Then
                        rot = farbe.R
                        gruen = farbe.G
                        blau = farbe.B
                        alpha = farbe.A
                        If (rot >= rot_min And rot <= rot_max And _
                          gruen >= gruen_min And gruen <= gruen_max And _
                          blau >= blau_min And blau <= blau_max) Then
                            If transparenz.Checked = True Then
                                bild.SetPixel(i, j, Color.FromArgb(0, 255, 255, 255))
                            Else
                                bild.SetPixel(i, j, Color.FromArgb(alpha, CInt(ersatzcolor.R), CInt(ersatzcolor.G), CInt(ersatzcolor.B)))
                            End If
                        End If
                    End If
                Next i
                fortschritt.Value = j
            Next j

        End If

        ' After a replacement pass, further clicks no longer pick the colour to replace.
        firststart = False
        Me.Cursor = Cursors.Default
        PictureBox1.Cursor = Cursors.Default
    End Sub


    ''' <summary>
    ''' The per-pixel pass runs on MouseUp rather than on Scroll, so it runs once per slider
    ''' release. Rebuilding btm from bilder first means a new tolerance is applied to the original
    ''' image, not to an already recoloured one.
    ''' </summary>
    Private Sub TrackBar1_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TrackBar1.MouseUp
        btm.Dispose()
        btm = New Bitmap(bilder(info(aktuelles_fenster).fe_bild))
        ersetze_farbbereich(btm, wahlfarbe.BackColor, ersatzfarbe.BackColor)
        PictureBox1.Image = btm

        PictureBox1.Refresh()
    End Sub

    Private Sub TrackBar1_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBar1.Scroll
        ' Scroll only mirrors the value into the text box.
        TextBox1.Text = TrackBar1.Value.ToString
    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        ' Keys that nurinteger rejects are suppressed before they reach the text box.
        If nurinteger(e.KeyCode) = False Then e.SuppressKeyPress = True
    End Sub

    ''' <summary>
    ''' Discards all recolouring and returns to picking the colour to replace, with the pipette
    ''' cursor and eyedropper re-enabled.
    ''' </summary>
    Private Sub reset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles reset.Click
        btm.Dispose()

        btm = New Bitmap(bilder(info(aktuelles_fenster).fe_bild))
        PictureBox1.Image = btm
        PictureBox1.Refresh()
        PictureBox1.Cursor = pipettencursor
        ToolTip1.SetToolTip(PictureBox1, "Wählen Sie hier mit der Pipette die Farbe aus,die Sie ersetzen wollen." & vbCr & "Wenn die Maus keine Pipettenform hat," & vbCr & "drücken Sie vorher auf den Resetknopf.")
        firststart = True
        pipett.Enabled = True
    End Sub

    Private Sub pipett_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles pipett.CheckedChanged
        ' While the eyedropper is active, the replacement colour comes from the image, so the
        ' dialog button is disabled.
        ersatzfarbe.Enabled = Not pipett.Checked

        If pipett.Checked = True Then
            ersatzfarbe.Text = "Farbe im" & vbCr & "Bild wählen"
            PictureBox1.Cursor = pipettencursor
            ' The replacement tooltip appears only once the colour to replace has already been
            ' picked.
            If firststart = False Then
                ToolTip1.SetToolTip(PictureBox1, "Wählen Sie hier mit der Pipette die Ersatzfarbe!")
            End If
        Else
            ersatzfarbe.Text = "Klick" & vbCr & "zum Ändern"
            ToolTip1.SetToolTip(PictureBox1, "Wählen Sie hier mit der Pipette die Farbe aus,die Sie ersetzen wollen." & vbCr & "Wenn die Maus keine Pipettenform hat," & vbCr & "drücken Sie vorher auf den Resetknopf.")
        End If

    End Sub

    ''' <summary>
    ''' With transparency checked, matching pixels become transparent, so no replacement colour is
    ''' needed and both ways of choosing one are disabled.
    ''' </summary>
    Private Sub transparenz_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles transparenz.CheckStateChanged
        ersatzfarbe.Enabled = Not transparenz.Checked
        pipett.Enabled = Not transparenz.Checked

    End Sub

    Private Sub wahlfarbe_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles wahlfarbe.Click
        ' Restarts the selection of the colour to replace on a fresh copy of the stored image.
        btm.Dispose()

        btm = New Bitmap(bilder(info(aktuelles_fenster).fe_bild))
        PictureBox1.Image = btm
        PictureBox1.Cursor = pipettencursor
        firststart = True
        Dim linker_rand As Integer = CInt((Panel1.Width - PictureBox1.Width) / 2)
        linker_rand = System.Math.Max(0, linker_rand)
        Dim oberer_rand As Integer = CInt((Panel1.Height - PictureBox1.Height) / 2)
        oberer_rand = System.Math.Max(0, oberer_rand)

        TextBox1.Text = CStr(TrackBar1.Value)
    End Sub

End Class
