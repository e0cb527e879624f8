''' <summary>
''' Filters keys typed into wert and keeps the box from staying empty.
''' </summary>
Public Class zahleingabe

    Private Sub wert_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles wert.KeyDown
        ' A key is swallowed whenever allgemeines.nursingle returns False for its KeyData.
        e.SuppressKeyPress = Not allgemeines.nursingle(e.KeyData)
    End Sub

    Private Sub wert_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles wert.KeyUp
        ' Checked after every key release, so emptying the box leaves 0 instead of blank text.
        If wert.Text = "" Then wert.Text = "0"
    End Sub

End Class
