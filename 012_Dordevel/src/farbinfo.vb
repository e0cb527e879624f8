''' <summary>
''' Shows the color held in colneu as a swatch with its red, green and blue values, hexadecimal ARGB
''' and decimal ARGB; the button closes the dialog.
''' </summary>
Public Class farbinfo


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub farbinfo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Label1.BackColor = colneu
        rot.Text = colneu.R.ToString
        gruen.Text = colneu.G.ToString
        blau.Text = colneu.B.ToString
        ' ToArgb includes the alpha byte, so opaque red shows as FFFF0000 here and as the negative
        ' value -65536 on the decimal line below.
        hex.Text = String.Format("{0:x}", colneu.ToArgb).ToUpper
        dezimal.Text = colneu.ToArgb.ToString
    End Sub
End Class
