''' <summary>
''' A dialog that edits the vignette width, colour and shape stored in info(aktuelles_fenster). Load
''' fills the controls from the stored values or from defaults. OK writes them back, taking the
''' shape from the Hauptfenster.Vignette_R check state. Cancel closes and then clicks
''' Hauptfenster.noaction.
''' </summary>
Public Class Vignette

    Private Sub Vignette_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A stored width of 0 is treated as not set and shows 50. Any other value is raised to at
        ' least 1, so a stored -3 shows "1".
        If info(aktuelles_fenster).fe_vignettenbreite = 0 Then
            Breite.Text = "50"
        Else
            Breite.Text = Math.Max(1, info(aktuelles_fenster).fe_vignettenbreite).ToString
        End If

        ' Color.Empty means no colour is stored yet, so white is offered as the default.
        If info(aktuelles_fenster).fe_vignettenfarbe <> Color.Empty Then
            Farbe.BackColor = info(aktuelles_fenster).fe_vignettenfarbe
        Else
            Farbe.BackColor = Color.White
        End If

        Layoutfenster.Enabled = layout1.Visible

    End Sub

    Private Sub Abbruch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Abbruch.Click
        Me.Close()
        ' Only cancelling triggers the noaction button's click handlers. OK closes without it.
        Hauptfenster.noaction.PerformClick()
    End Sub

    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        ' Val reads the leading number, so empty or "abc" gives 0, which becomes 1. "12.7" stays
        ' 12.7 after Math.Max and CInt rounds it to 13.
        info(aktuelles_fenster).fe_vignettenbreite = CInt(Math.Max(1, Val(Breite.Text)))
        info(aktuelles_fenster).fe_vignettenfarbe = Farbe.BackColor

        If Hauptfenster.Vignette_R.Checked Then
            info(aktuelles_fenster).fe_vignettenart = "Rechteck"
        Else : info(aktuelles_fenster).fe_vignettenart = "Ellipse"
        End If

        Me.Close()
    End Sub

    Private Sub Breite_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Breite.KeyDown
        ' Keys for which nur_positiv returns False are swallowed before they reach the text box.
        e.SuppressKeyPress = Not nur_positiv(e.KeyCode)
    End Sub

    Private Sub Farbe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Farbe.Click
        If ColorDialog1.ShowDialog() = DialogResult.OK Then
            Farbe.BackColor = ColorDialog1.Color
        End If
    End Sub

    Private Sub Layoutfenster_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Layoutfenster.Click
        Farbe.BackColor = druckfarbe
    End Sub
End Class
