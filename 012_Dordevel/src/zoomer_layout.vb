''' <summary>
''' Lets the user change the print scale (druckmasstab) of the current entry in layout_feld, using a
''' slider and a text box. Each change stores the new scale and redraws bild into a rescaled
''' kleines_bild. It then updates the scale label in layout1 and refreshes it. The slider holds ten
''' times the scale, so a scale of 2.5 is slider value 25. Rescaling waits until just_started turns
''' False, so the value set during Load never triggers a redraw.
''' </summary>
Public Class zoomer_layout
    Dim über_balken As Boolean
    ''' <summary>
    ''' Scale read at load, which reset restores.
    ''' </summary>
    Dim alter_wert As Single
    ''' <summary>
    ''' Stays True until the first scroll or text-box key press, so that ValueChanged skips
    ''' rescaling before then.
    ''' </summary>
    Dim just_started As Boolean = True
    Dim bi_a As Bitmap

    Private Sub zoomer_layout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        zoombalken.Value = layout_feld(aktuelles_layoutelement).druckmasstab * 10
        angabe.Text = layout_feld(aktuelles_layoutelement).druckmasstab.ToString
        alter_wert = layout_feld(aktuelles_layoutelement).druckmasstab
    End Sub
    Private Sub zoombalken_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles zoombalken.Scroll
        ' Clearing the flag here means the check below always passes in this handler.
        just_started = False
        über_balken = True
        angabe.Text = (zoombalken.Value / 10).ToString

        If just_started = False Then
            Dim neuerzoom As Single = zoombalken.Value
            If neuerzoom > 10 Then
                layout_feld(aktuelles_layoutelement).druckmasstab = (neuerzoom / 10)

                ' The slider value is ten times the scale, so dividing by 1000 applies it as a
                ' percentage. For example, breite 2000 at value 25 gives a width of 50.
                Dim bi As Bitmap = New Bitmap(CInt(layout_feld(aktuelles_layoutelement).breite * neuerzoom / 1000), CInt(layout_feld(aktuelles_layoutelement).höhe * neuerzoom / 1000))
                Using g As Graphics = Graphics.FromImage(bi)
                    g.DrawImage(layout_feld(aktuelles_layoutelement).bild, 0, 0, bi.Width, bi.Height)
                End Using
                bi_a = CType(bi.Clone, Bitmap)
                ' Only this path makes white pixels transparent and sets transparenz.
                bi_a.MakeTransparent(Color.White)

                layout_feld(aktuelles_layoutelement).kleines_bild = CType(bi_a.Clone, Image)
                layout_feld(aktuelles_layoutelement).transparenz = True
                bi_a.Dispose()
                bi.Dispose()
                layout1.element_dicke.Text = "Druckmaßstab: " & (neuerzoom / 10).ToString
                layout1.Refresh()

            End If
        End If
        FlushMemory()
    End Sub

    Private Sub angabe_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles angabe.KeyDown
        just_started = False
        ' Keys for which nursingle returns False are kept out of the text box.
        If nursingle(e.KeyCode) = False Then
            e.SuppressKeyPress = True
        End If
    End Sub

    Private Sub schliessen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles schliessen.Click
        Me.Close()
    End Sub

    Private Sub angabe_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles angabe.KeyUp
        Dim neuerzoom As Single
        ' Input is clamped to 0–300 and written to the slider as ten times its value, so "12.5"
        ' becomes 125. That assignment also raises ValueChanged.
        If angabe.Text.Length > 0 AndAlso Single.TryParse(angabe.Text, neuerzoom) Then
            neuerzoom = Math.Min(300, neuerzoom)
            neuerzoom = Math.Max(0, neuerzoom)
            zoombalken.Value = CInt(neuerzoom * 10)

            ' A scale threshold of 1 matches the slider threshold of 10.
            If neuerzoom > 1 Then
                layout_feld(aktuelles_layoutelement).druckmasstab = neuerzoom
                ' neuerzoom is already the scale here, so the divisor is 100 rather than 1000.
                Dim bi As Bitmap = New Bitmap(CInt(layout_feld(aktuelles_layoutelement).breite * neuerzoom / 100), CInt(layout_feld(aktuelles_layoutelement).höhe * neuerzoom / 100))
                Using g As Graphics = Graphics.FromImage(bi)
                    g.DrawImage(layout_feld(aktuelles_layoutelement).bild, 0, 0, bi.Width, bi.Height)
                End Using
                layout_feld(aktuelles_layoutelement).kleines_bild = New Bitmap(bi)
                bi.Dispose()
                layout1.element_dicke.Text = "Druckmaßstab: " & neuerzoom.ToString
                layout1.Refresh()
                layout1.Refresh()

            End If
        End If
    End Sub

    Private Sub reset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles reset.Click
        angabe.Text = alter_wert.ToString
        ' Setting Value raises ValueChanged, which rescales with alter_wert once just_started is
        ' False.
        zoombalken.Value = CInt(alter_wert * 10)

    End Sub
    ''' <summary>
    ''' Handles every Value change, whether from scrolling, typing or reset.
    ''' </summary>
    Private Sub zoombalken_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles zoombalken.ValueChanged
        If just_started = False Then

            Dim neuerzoom As Single = zoombalken.Value
            If neuerzoom > 10 Then
                layout_feld(aktuelles_layoutelement).druckmasstab = (neuerzoom / 10)
                Dim bi As Bitmap = New Bitmap(CInt(layout_feld(aktuelles_layoutelement).breite * neuerzoom / 1000), CInt(layout_feld(aktuelles_layoutelement).höhe * neuerzoom / 1000))
                Using g As Graphics = Graphics.FromImage(bi)
                    g.DrawImage(layout_feld(aktuelles_layoutelement).bild, 0, 0, bi.Width, bi.Height)
                End Using
                layout_feld(aktuelles_layoutelement).kleines_bild = New Bitmap(bi)
                bi.Dispose()
                layout1.element_dicke.Text = "Druckmaßstab: " & (neuerzoom / 10).ToString
                layout1.Refresh()
                layout1.Refresh()
            End If
        End If
    End Sub
End Class
