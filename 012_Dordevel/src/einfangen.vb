''' <summary>
''' Finds layout fields whose position lies outside the visible preview and lets the user either
''' move them to the point 20,20 or delete them. On load, aufsammeln scans all 5001 slots of
''' layout_feld and stores the indices of off-screen fields in merke, with k as their count. The
''' count sets the label text and decides whether the two action buttons are enabled. Both actions
''' mark the layout as unsaved when k &gt; 0, redraw the preview and set layout_eingesammelt.
''' </summary>
Public Class einfangen
    ''' <summary>
    ''' k is the number of valid entries in merke, and merke holds the indices of off-screen fields
    ''' in layout_feld.
    ''' </summary>
    Dim k As Integer
    Dim merke(5000) As Integer
    Private Sub abbruch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles abbruch.Click

        Me.Close()

    End Sub
    Private Sub aufsammeln()
        Dim i As Integer = 0
        For i = 0 To 5000
            With layout_feld(i)
                ' Slots with an empty art are skipped as unused.
                If .art > "" Then


                    ' A field counts as off-screen if it ends before 0 or starts beyond the
                    ' preview's width or height. The end is x / fenstermasstab plus breite scaled
                    ' by druckmasstab percent. For example, with x = -300, fenstermasstab = 1,
                    ' breite = 200 and druckmasstab = 100, the end is -100, so the field is
                    ' collected.
                    If (.x / fenstermasstab + .breite * .druckmasstab / 100 < 0 _
                        Or .x * fenstermasstab > layout1.vorschau.Width _
                        Or .y / fenstermasstab + .höhe * .druckmasstab / 100 < 0 _
                        Or .y * fenstermasstab > layout1.vorschau.Height) Then
                        merke(k) = i
                        k += 1
                    End If
                End If

            End With
        Next
    End Sub

    Private Sub einfangen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The counter is reset before collecting so the entries match this scan.
        k = 0

        aufsammeln()

        If k > 0 Then
            With layout_feld(merke(0))
                Label1.Text = "Es liegen " & k.ToString & " Objekte ausserhalb des Layoutfensters." & vbNewLine & "Bestimmen Sie, was damit geschehen soll!"
                fangen.Enabled = True
                loesch.Enabled = True
            End With
        Else
            Label1.Text = "Es sind alle Objekte im Layoutfenster erreichbar!"
            fangen.Enabled = False
            loesch.Enabled = False
        End If
    End Sub

    Private Sub fangen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fangen.Click
        Dim i As Integer
        Dim r As rechteckf
        For i = 0 To k - 1
            With layout_feld(merke(i))
                .x = 20
                .y = 20
                If .art = "text" Then
                    ' Text fields also have their stored bounding box recomputed through
                    ' umhüllung, because the old box still describes the former position and
                    ' rotation.
                    r = umhüllung(.x, .y, .breite, .höhe, .drehwinkel)
                    .r_x = r.left
                    .r_x1 = r.right
                    .r_y = r.top
                    .r_y1 = r.bottom
                End If
            End With
        Next
        If k > 0 Then
            layout_gespeichert = False
            ' KorrigiertesLayout is only enabled when a previous layout file name exists.
            layout1.KorrigiertesLayout.Enabled = letzter_layoutfile > ""
        End If

        Me.Close()

        layout1.vorschau.Focus()

        layout1.vorschau.Refresh()
        layout1.vorschau.Refresh()
        layout_eingesammelt = True


    End Sub

    Private Sub loesch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles loesch.Click
        Dim i As Integer = 0
        ' After each deletion the scan restarts at 0, so it ends only after a full pass finds no
        ' remaining off-screen field.
        While i <= 5000
            With layout_feld(i)
                If .art > "" Then

                    If (.x / fenstermasstab + .breite * .druckmasstab / 100 < 0 _
                        Or .x * fenstermasstab > layout1.vorschau.Width _
                        Or .y / fenstermasstab + .höhe * .druckmasstab / 100 < 0 _
                        Or .y * fenstermasstab > layout1.vorschau.Height) Then
                        lösche_element(i)
                        i = 0
                    Else
                        i += 1
                    End If
                Else
                    i += 1
                End If
            End With
        End While
        If k > 0 Then
            ' The message reports k from the load scan, not a count taken during deletion.
            MsgBox("Es wurden " & k.ToString & " nicht sichtbare Elemente gelöscht.")
            layout_gespeichert = False
            layout1.KorrigiertesLayout.Enabled = letzter_layoutfile > ""
        End If

        Me.Close()

        layout1.Focus()
        layout1.vorschau.Refresh()
        layout1.vorschau.Refresh()

        ' The flag is set even when nothing was found, because k = 0 still reaches this line.
        layout_eingesammelt = True

    End Sub

End Class
