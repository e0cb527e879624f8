''' <summary>
''' Lets the user rescale the selected layer's change region by a percentage, typed in a text box or
''' set with a slider that stay in sync. On showing, it snapshots the layer's bitmap, size and lasso
''' data into form and shared state. Each text change restores that snapshot and scales the stored
''' original width and height, so repeated edits never compound. Closing disposes the snapshot
''' unless the form was closed for lack of a selected layer.
''' </summary>
Public Class prozentschieber
    ''' <summary>
    ''' ganz_aus marks a close where no snapshot was taken, so FormClosed leaves temp_bitmap alone.
    ''' </summary>
    Dim über_balken, ganz_aus As Boolean
    Dim ebnr As Integer
    Dim fo As Bildfenster
    Dim breite, höhe As Single
    Dim lassdat As String

    Private Sub angabe_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles angabe.KeyDown
        If nursingle(e.KeyCode) = False Then e.SuppressKeyPress = True
    End Sub

    Private Sub angabe_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles angabe.TextChanged
        Dim wert As Single
        If über_balken = False Then

            With angabe
                If .TextLength > 0 AndAlso Single.TryParse(.Text, wert) Then
                    ' The slider counts tenths of a percent, so "150" becomes 1500 and the width
                    ' becomes breite*1500/1000, i.e. 1.5 times the original.
                    wert = wert * 10
                Else
                    wert = 0
                End If
            End With
            ' Clamp to the slider range 0 to 3000, that is 0 to 300 percent.
            wert = Math.Min(wert, 3000)
            wert = Math.Max(wert, 0)
            prozentbalken.Value = CInt(wert)
            If temp_bitmap IsNot Nothing Then
                ' Replace the current image with a fresh copy of the snapshot so every change
                ' starts from the unscaled image.
                ebenen(ebnr).veränderungsbild.Dispose()
                ebenen(ebnr).veränderungsbild = New Bitmap(temp_bitmap)
                With ebenen(ebnr)
                    .veränderung.Width = breite * wert / 1000
                    .veränderung.Height = höhe * wert / 1000
                    ' Layers with lasso data get a rescaled lasso outline; otherwise the
                    ' rectangular selection follows the new size.
                    If ebenen(ebnr).lassodatenzähler > 0 Then
                        .lasso_auswahl = .veränderung
                        .lassodaten = transform_lassodaten(lassdat, breite * wert / 1000, höhe * wert / 1000, .lasso_auswahl.X, .lasso_auswahl.Y, 0, 0)
                    Else
                        .auswahl = .veränderung
                    End If
                End With
                fo.inhalt.Refresh()
            End If
        End If
        über_balken = False
    End Sub

    Private Sub prozentbalken_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles prozentbalken.Scroll
        ' Setting the text fires TextChanged, which writes the value back to the slider.
        angabe.Text = (prozentbalken.Value / 10).ToString
    End Sub

    Private Sub schließen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles schließen.Click
        Close()
    End Sub

    Private Sub prozentschieber_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If Not ganz_aus Then
            temp_bitmap.Dispose()
            temp_bitmap = Nothing
        End If
    End Sub

    Private Sub prozentschieber_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        With My.Forms.Hauptfenster.ebenenmanager.SelectedIndices
            If .Count > 0 Then
                ' The layer number is read from the second column of the first selected list item.
                ebnr = CInt(Val(My.Forms.Hauptfenster.ebenenmanager.Items.Item(.Item(0)).SubItems.Item(1).Text))
                temp_bitmap = New Bitmap(ebenen(ebnr).veränderungsbild)
                fo = fensterobjekt(aktuelles_fenster)
                breite = ebenen(ebnr).veränderung.Width
                höhe = ebenen(ebnr).veränderung.Height
                lassdat = ebenen(ebnr).lassodaten
                ' Starting at 100 runs TextChanged once, setting the slider to 1000 and the
                ' original size.
                angabe.Text = "100"
            Else
                MsgBox("Wählen Sie eine Bearbeitungsebene aus, bevor Sie diese Funktion aufrufen!", MsgBoxStyle.OkOnly, "Diese Option steht nicht zur Verfügung!")
                ganz_aus = True
                Close()
            End If
        End With
    End Sub
End Class
