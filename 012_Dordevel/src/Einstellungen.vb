''' <summary>
''' Settings dialog that fills its controls from prini and copytime on Load and, on OK, writes them
''' back with lower bounds and closes; Abbruch closes without saving anything.
''' </summary>
Public Class Einstellungen

    Private Sub Abbruch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Abbruch.Click
        '! Querverweis (Abbruchbtn, printsettings-btn_Cancel_Click)
        Me.Close()
    End Sub

    Private Sub undoes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles undoes.KeyDown

        '! Querverweis (Textboxen, nurinteger) 
        If nurinteger(e.KeyCode) = False Then
            ' Keys that nurinteger rejects are swallowed before they reach the undo text box.
            e.SuppressKeyPress = True
        End If
    End Sub

    Private Sub ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ok.Click
        If pause.Text = "" Then
            ' An empty pause would make CSng throw, so it becomes "0" and is then raised to 200
            ' ms.
            pause.Text = "0"
        End If
        prini.nach_updates_suchen = updates.Checked
        ' Val returns 0 for non-numeric text, so "abc" or "0" both give 1 undo.
        prini.anzahl_undos = CInt(Math.Max(1, Val(undoes.Text)))
        prini.an_fenster_anpassen = anpassen.Checked
        prini.mehrseiten = Mehrseitendruck.Checked

        ' Seconds become milliseconds with a 200 ms floor: "0.5" gives 500, "0.1" gives 200.
        copytime = CInt(Math.Max(200, CSng(pause.Text) * 1000))
        ' Only the window at aktuelles_fenster gets the new timer interval here.
        If Hauptfenster.MdiChildren.Count > 0 Then
            Dim stiftzeit As Bildfenster = fensterobjekt(aktuelles_fenster)
            stiftzeit.maltimer.Interval = copytime
        End If

        Me.Close()
    End Sub

    Private Sub Einstellungen_Load(sender As Object, e As EventArgs) Handles Me.Load

        updates.Checked = prini.nach_updates_suchen
        anpassen.Checked = prini.an_fenster_anpassen
        undoes.Text = prini.anzahl_undos.ToString

        ' Milliseconds are shown as seconds, e.g. 1500 gives "1.5".
        pause.Text = (copytime / 1000).ToString

        Mehrseitendruck.Checked = prini.mehrseiten

    End Sub

    Private Sub pause_KeyDown(sender As Object, e As KeyEventArgs) Handles pause.KeyDown
        If nursingle(e.KeyCode) = False Then
            e.SuppressKeyPress = True
        End If
    End Sub

End Class
