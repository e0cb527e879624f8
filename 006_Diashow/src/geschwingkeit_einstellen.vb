' Lets the user set the display interval in seconds through a track bar and a text box kept in
' sync, where the track bar position is twice the seconds. Load fills both controls from pause.
' KeyDown filters keystrokes through nursingle, and KeyUp clamps the typed value to 0.5–10 seconds
' and moves the track bar. ok_Click turns the text into pause in milliseconds and applies it to
' diashow's fototimer.
Imports System.Windows.Forms.Keys
Public Class geschwingkeit_einstellen
    Private Sub TrackBar1_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackBar1.Scroll
        ' Halving turns steps into seconds: position 7 shows 3.5, written with the current
        ' culture's decimal separator.
        TextBox1.Text = (TrackBar1.Value / 2).ToString
    End Sub
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        ' Combinations such as Ctrl+V match only through KeyData and plain keys through KeyCode,
        ' so a key is dropped only when neither form is allowed.
        If nursingle(e.KeyCode) = False And nursingle(e.KeyData) = False Then
            e.SuppressKeyPress = True
        End If
        ' A second separator is blocked once the text holds a comma.
        If e.KeyCode = Keys.Decimal Or e.KeyCode = Keys.Oemcomma Then
            If TextBox1.Text.Contains(",") Then
                e.SuppressKeyPress = True
            End If
        End If
    End Sub
    Private Sub TextBox1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyUp
        If TextBox1.Text > "" AndAlso IsNumeric(TextBox1.Text) Then
            ' Doubling maps seconds to steps, clamped to 1..20: "12" gives 24 and then 20, and
            ' "0,2" gives 0.4 and then 1. CSng parses with the current culture.
            Dim value As Single = Math.Max(1, CSng(TextBox1.Text) * 2)
            value = Math.Min(20, value)
            ' Assigning the Single rounds it to an integer, so "3,3" (6.6) sets position 7.
            TrackBar1.Value = value
            ' Out-of-range text is rewritten from the clamped value, so "12" becomes "10".
            ' In-range text such as "0,2" stays, even though the track bar shows half a second.
            If CSng(TextBox1.Text) > 10 Or CSng(TextBox1.Text) < 0 Then TextBox1.Text = (value / 2).ToString()
        End If
    End Sub

    Private Function nursingle(ByVal key As System.Windows.Forms.Keys) As Boolean
        Select Case key
            ' Allow these keys : nums and arrows.
            Case Keys.NumPad0 To Keys.NumPad9, _
                 Keys.D0 To Keys.D9, _
                 Keys.Oemcomma, _
                 Keys.Decimal, _
                 Keys.Back, _
                 Keys.Delete, _
                 Keys.Left, _
                 Keys.Right, _
                 Keys.V Or Keys.Control, _
                 Keys.C Or Keys.Control

                Return True
        End Select
        Return False
    End Function

    Private Sub ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ok.Click
        If TextBox1.Text > "" AndAlso IsNumeric(TextBox1.Text) Then
            ' Converts seconds to milliseconds with a floor of 500: "3" gives 3000 and "0,2" gives
            ' 500.
            pause = Math.Max(500, CSng(TextBox1.Text) * 1000)
            diashow.fototimer.Interval = pause
            Close()
        Else
            ' An empty box, or one holding only a comma, falls back to the shortest interval, half a second.
            TextBox1.Text = "0,5"
            pause = CSng(TextBox1.Text) * 1000
            diashow.fototimer.Interval = pause
            Close()
        End If
    End Sub

    Private Sub geschwingkeit_einstellen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' With the default pause of 2000, the track bar gets 4 and the text box "2".
        TrackBar1.Value = pause * 2 / 1000
        TextBox1.Text = (pause / 1000).ToString()
    End Sub
End Class
