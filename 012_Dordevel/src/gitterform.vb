''' <summary>
''' Dialog that edits the grid width and height and can snap layout elements onto that grid. On
''' load, the two boxes are filled from gitterbreite and gitterhoehe. OK writes them back and,
''' depending on which of two mutually exclusive checkboxes is set, rounds element positions in
''' layout_feld (indices 0 to 5000) down to grid multiples, then redraws the preview on layout1.
''' Cancel instead clears layout1's grid checkmark and closes.
''' </summary>
Public Class gitterform
    Private Sub breite_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles breite.KeyDown
        ' Keys for which nursingle returns False are swallowed, so the box only receives what that
        ' filter allows.
        If nursingle(e.KeyCode) = False Then e.SuppressKeyPress = True
    End Sub

    Private Sub höhe_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles höhe.KeyDown
        If nursingle(e.KeyCode) = False Then e.SuppressKeyPress = True
    End Sub

    Private Sub abbruch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles abbruch.Click
        ' Cancelling turns the grid option on layout1 back off and redraws it, so the grid does
        ' not stay active.
        layout1.gitter.Checked = False
        layout1.Refresh()
        Me.Close()
    End Sub

    Private Sub gitterform_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        breite.Text = gitterbreite.ToString
        höhe.Text = gitterhoehe.ToString
    End Sub

    Private Sub ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ok.Click
        ' The text is converted implicitly, so text that is not a number raises a conversion error
        ' here.
        gitterbreite = breite.Text
        gitterhoehe = höhe.Text
        If (ausrichten.Checked = True) Then
            layout1.AlleElementeAnDasGitterAnpassenToolStripMenuItem.Checked = True
            ' Converts the grid size from millimetres to pixels: 5 mm at 96 dpi gives 5 * 96 /
            ' 25.4 ≈ 18.9.
            Dim alx As Single = gitterbreite * momentane_auflösungx / 25.4
            Dim aly As Single = gitterhoehe * momentane_auflösungy / 25.4
            Dim i As Integer = 0
            Dim f1, f2 As Single
            ' Visits every slot 0 to 5000 inclusive and skips slots whose art is empty.
            Do
                With layout_feld(i)
                    If .art > "" Then
                        Select Case .art
                            Case "linie", "text"
                                f1 = .x
                                f2 = .y
                                ' Int floors, so x = 50 with alx ≈ 18.9 gives Int(2.65) = 2, which
                                ' places x at about 37.8.
                                .x = Int(.x / alx) * alx
                                .y = Int(.y / aly) * aly
                                If .art = "linie" Then
                                    ' Width and height shrink by the distance the start point
                                    ' moved left or up.
                                    .breite = .breite - (f1 - .x)
                                    .höhe = .höhe - (f2 - .y)
                                End If
                                If .art = "text" Then
                                    ' For text, the r_ fields must follow x and y, and r_x1/r_y1
                                    ' are reduced by the same shift.
                                    .r_x = .x
                                    .r_y = .y
                                    .r_x1 = .r_x1 - (f1 - .r_x)
                                    .r_y1 = .r_y1 - (f2 - .r_y)
                                End If

                            Case "bild", "rechteck", "gefülltes rechteck", "gefüllte ellipse", "ellipse", "rechteck mit muster", "ellipse mit muster", "kreis mit muster"
                                ' These shapes only have their origin snapped, and their size
                                ' stays unchanged.
                                .x = Int(.x / alx) * alx
                                .y = Int(.y / aly) * aly

                        End Select
                    End If
                End With
                i += 1
            Loop Until i > 5000
        End If
        If (Nurtextausrichten.Checked = True) Then
            layout1.NurTextelementeAnDasGitterAnpassenToolStripMenuItem.Checked = True
            Dim alx As Single = gitterbreite * momentane_auflösungx / 25.4
            Dim aly As Single = gitterhoehe * momentane_auflösungy / 25.4
            Dim i As Integer = 0
            Dim f1, f2 As Single
            Do
                With layout_feld(i)
                    If .art > "" Then
                        Select Case .art
                            Case "text"
                                f1 = .x
                                f2 = .y
                                .x = Int(.x / alx) * alx
                                .y = Int(.y / aly) * aly
                                .r_x = .x
                                .r_y = .y
                                .r_x1 = .r_x1 - (f1 - .r_x)
                                .r_y1 = .r_y1 - (f2 - .r_y)
                        End Select
                    End If
                End With
                i += 1
            Loop Until i > 5000
        End If

        layout1.vorschau.Refresh()
        layout1.vorschau.Refresh()
        Me.Close()
    End Sub

    Private Sub Nurtextausrichten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Nurtextausrichten.Click
        ' Checking one snap option clears the other, so OK applies at most one of the two passes.
        If Nurtextausrichten.Checked = True Then ausrichten.Checked = False
    End Sub

    Private Sub ausrichten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ausrichten.Click
        If ausrichten.Checked = True Then Nurtextausrichten.Checked = False
    End Sub
End Class
