' Draws a rectangular border in a chosen colour and pen width onto the bitmap of the current
' window and then refreshes that window's display. The form seeds a width of 1 when it is shown
' and only allows digit keys in the width box. The colour button keeps the chosen colour in its
' own BackColor, which ok_Click reads when it builds the pen. After drawing, ok_Click writes a
' copy of the framed bitmap back to the bild table, scales it onto the visible image and records
' an undo step.
Imports System.Drawing
Public Class einramen
    Private Sub farbe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles farbe.Click
        ' The dialog opens with the button's current colour, and its result is not checked, so the
        ' button always ends up showing the dialog's colour.
        ColorDialog1.Color = farbe.BackColor
        ColorDialog1.ShowDialog()
        farbe.BackColor = ColorDialog1.Color
    End Sub

    Private Sub abbruch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles abbruch.Click
        Me.Close()
    End Sub

    Private Sub ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ok.Click
        Dim b As Bitmap = bilder(info(aktuelles_fenster).fe_bild)
        Using g As Graphics = Graphics.FromImage(b)
            ' Val reads the leading number of the text, so text that does not start with a number
            ' gives a pen width of 0.
            Using stift As Drawing.Pen = New Drawing.Pen(farbe.BackColor, CSng(Val(TextBox1.Text)))
                Dim re As Drawing.Rectangle

                ' The stroke is centred on the rectangle edge, so offsetting by half the pen width
                ' keeps it inside the bitmap. For example, a width of 4 gives X = Y = 2 and a size
                ' of b.Width - 4 by b.Height - 4.
                re.X = CInt(Math.Max(stift.Width / 2, 0))
                re.Y = CInt(Math.Max(stift.Width / 2, 0))
                re.Width = CInt(b.Width - stift.Width)
                re.Height = CInt(b.Height - stift.Width)

                g.DrawRectangle(stift, re)

                ' A clone is stored because b itself is disposed further down.
                bilder(info(aktuelles_fenster).fe_bild) = CType(b.Clone, Bitmap)

                Dim f As Bildfenster = fensterobjekt(aktuelles_fenster)

                Using gx As Graphics = Graphics.FromImage(f.inhalt.Image)
                    ' The framed bitmap is scaled to the size of the window's displayed image,
                    ' which can differ from the stored bitmap.
                    gx.DrawImage(b, 0, 0, f.inhalt.Image.Width, f.inhalt.Image.Height)
                End Using
                f.inhalt.Refresh()


                b.Dispose()
            End Using
        End Using
        ' Saves the window under the next undo counter, after the Using blocks have released the
        ' graphics objects.
        rette_fenster(aktuelles_fenster, info(aktuelles_fenster).fe_undozaehler + 1)
        Me.Close()

    End Sub

    Private Sub einramen_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        TextBox1.Text = "1"

    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        If Not nurinteger(e.KeyCode) Then
            e.SuppressKeyPress = True
        End If

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        ' An empty box would make Val return 0, so OK stays disabled until some text is entered.
        ok.Enabled = TextBox1.Text.Length > 0
    End Sub
End Class
