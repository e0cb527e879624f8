''' <summary>
''' Dialog form that takes text in eingabe and a number in startbox, blocking keystrokes that fail
''' checks, and resets both fields on cancel before closing.
''' </summary>
Public Class namenseingabe
    Private Sub abbruch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles abbruch.Click
        ' Cancel overwrites the typed values, leaving empty text and "0" in the fields after the
        ' form closes.
        eingabe.Text = ""
        startbox.Text = "0"
        Me.Close()

    End Sub

    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        ' OK closes without touching the fields, so the typed values stay.
        Me.Close()

    End Sub

    Private Sub eingabe_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles eingabe.KeyDown
        ' Keys that keine_sonderzeichen rejects are suppressed and never reach the text box.
        If Not keine_sonderzeichen(e.KeyData) Then e.SuppressKeyPress = True
    End Sub
    Private Sub startbox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles startbox.KeyDown
        If Not nurinteger(e.KeyData) Then e.SuppressKeyPress = True
    End Sub

    Private Sub namenseingabe_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The start field and its label appear only when nameing is True.
        startbox.Visible = nameing
        Label2.Visible = nameing
    End Sub
End Class
