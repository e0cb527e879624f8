''' <summary>
''' Previews the text "Wasserzeichen" as a watermark and stores its shadow offset and transparency
''' in prini. Load creates the shared font and restores both settings. Each repaint of PictureBox1
''' renders the text into a fresh bitmap, sets its opacity pixel by pixel, and draws it. Moving the
''' track bar repaints only on mouse release, while the shadow spinner repaints at once. OK writes
''' both values back; cancel only closes.
''' </summary>
Public Class wasserzeichen

    ''' <summary>
    ''' Created in Load and disposed in FormClosed; every Paint depends on it being alive.
    ''' </summary>
    Dim fostart As Font
    ''' <summary>
    ''' Rebuilt and disposed inside each Paint. mach_transparent edits it in place.
    ''' </summary>
    Dim wasserz As Bitmap
    Dim s As SizeF

    Private Sub wasserzeichen_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        fostart.Dispose()
    End Sub

    Private Sub wasserzeichen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        fostart = New Font("Arial Black", 30, FontStyle.Bold)
        ' Stored transparency is raised to at least 10, so a stored 0 opens at 10.
        TrackBar1.Value = Math.Max(10, prini.wasserzeichen_transparenz)
        ' Stored shadow offset is capped at 20.
        NumericUpDown1.Value = Math.Min(20, prini.wasserzeichen_schatten)
    End Sub

    Private Sub TrackBar1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TrackBar1.MouseUp
        PictureBox1.Refresh()
    End Sub

    Private Sub TrackBar1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBar1.ValueChanged
        trans.Text = TrackBar1.Value.ToString
    End Sub

    Private Sub ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ok.Click
        prini.wasserzeichen_schatten = CInt(NumericUpDown1.Value)
        prini.wasserzeichen_transparenz = TrackBar1.Value
        Me.Close()
    End Sub

    Private Sub abbruch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles abbruch.Click
        Me.Close()
    End Sub

    Private Sub mach_transparent(ByVal alpha As Integer)
        'Läuft durch das ganze Bild und setzt jeden nicht durchsichtigen Punkt auf den jeweiligen alpha wert
        Dim farbe As Color
        For y As Integer = 0 To wasserz.Height - 1
            For x As Integer = 0 To wasserz.Width - 1
                farbe = wasserz.GetPixel(x, y)
                ' Background pixels keep alpha 0, while every drawn pixel, including partly
                ' transparent edge pixels, gets exactly the given alpha. For example, with alpha
                ' 128 an opaque pixel drops to 128.
                If farbe.A <> 0 Then wasserz.SetPixel(x, y, Color.FromArgb(alpha, farbe.R, farbe.G, farbe.B))
            Next x
        Next y
    End Sub

    Private Sub NumericUpDown1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown1.ValueChanged
        PictureBox1.Refresh()
    End Sub

    Private Sub PictureBox1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint
        ' The layout width is limited to the picture box width, so the measured text may wrap onto
        ' more lines.
        s = e.Graphics.MeasureString("Wasserzeichen", fostart, PictureBox1.Width)
        wasserz = New Bitmap(CInt(s.Width), CInt(s.Height))
        Using gra As Graphics = Graphics.FromImage(wasserz)
            gra.Clear(Color.Transparent)
            ' The black shadow is drawn first, offset right and down by the spinner value, so the
            ' main text covers most of it. A value of 0 draws no shadow.
            If NumericUpDown1.Value > 0 Then gra.DrawString("Wasserzeichen", fostart, Brushes.Black, CSng(NumericUpDown1.Value), CSng(NumericUpDown1.Value))
            Using pinsel As New SolidBrush(Color.FromArgb(255, 254, 255, 255))
                gra.DrawString("Wasserzeichen", fostart, pinsel, 0, 0)
            End Using
        End Using

        ' Runs after the Graphics is disposed, so it acts on the finished text pixels.
        mach_transparent(TrackBar1.Value)
        e.Graphics.DrawImage(wasserz, 0, 0, wasserz.Width, wasserz.Height)
        wasserz.Dispose()
    End Sub
End Class
