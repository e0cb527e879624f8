''' <summary>
''' Dialog that takes a rectangle's width and height, accepts only positive numbers, and writes them
''' into druckseite_temp before closing. Keystrokes in both fields are filtered through nursingle,
''' and OK checks each field in turn, returning focus to the first bad one. Cancel closes without
''' changing druckseite_temp.
''' </summary>
Public Class rechteck
    Private Sub abbruch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles abbruch.Click
        Me.Close()
    End Sub

    Private Sub breite_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles breite.KeyDown
        ' Setting SuppressKeyPress keeps a rejected key out of the text box.
        If Not nursingle(e.KeyData) Then
            e.SuppressKeyPress = True
        End If
    End Sub

    Private Sub höhe_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles höhe.KeyDown
        If Not nursingle(e.KeyData) Then
            e.SuppressKeyPress = True
        End If
    End Sub

    Private Sub ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ok.Click
        If breite.Text > "" And höhe.Text > "" Then
            ' IsNumeric runs first and OrElse short-circuits, so the Single conversion only sees
            ' numeric text; for example, "abc" never reaches CType.
            If Not IsNumeric(breite.Text) OrElse CType(breite.Text, Single) <= 0 Then
                MsgBox("Geben Sie bitte eine Breite größer 0 ein!")
                breite.Focus()
                Exit Sub
            End If
            If Not IsNumeric(höhe.Text) OrElse CType(höhe.Text, Single) <= 0 Then
                MsgBox("Geben Sie bitte eine Höhe größer 0 ein!")
                höhe.Focus()
                Exit Sub
            End If
            druckseite_temp.Width = CType(breite.Text, Single)
            druckseite_temp.Height = CType(höhe.Text, Single)
            Me.Close()
        Else
            MsgBox("Geben Sie bitte in beide Felder eine Zahl größer 0 ein!")
            breite.Focus()
            Exit Sub
        End If
    End Sub
End Class
