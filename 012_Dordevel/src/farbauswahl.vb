''' <summary>
''' Lets the user pick a fill colour and opacity for the current layout element. Load copies that
''' element's brush colour into the preview and slider. The dialog and slider each rebuild frb while
''' keeping the other's part. OK stores frb as a new brush and repaints the swatch on layout1.
''' </summary>
Public Class farbauswahl
    Dim frb As Color

    Private Sub farbauswahl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim fb As Color = layout_feld(aktuelles_layoutelement).farbe.Color
        farbe.BackColor = fb
        frb = fb
        TrackBar1.Value = fb.A

    End Sub

    Private Sub farbe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles farbe.Click
        ' The dialog gets an opaque copy; the slider's alpha is applied again after it closes.
        Dim fb As Color = Color.FromArgb(255, frb.R, frb.G, frb.B)
        ColorDialog1.Color = fb
        ColorDialog1.ShowDialog()
        frb = Color.FromArgb(TrackBar1.Value, ColorDialog1.Color)
        farbe.BackColor = frb
    End Sub

    Private Sub ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ok.Click
        layout_feld(aktuelles_layoutelement).farbe = New SolidBrush(frb)
        Dim lyt As layout1 = My.Forms.layout1
        lyt.ToolStripTransparentbox.Text = frb.A

        Using p As Graphics = Graphics.FromImage(lyt.füllfarbe.Image)
            ' SourceCopy writes the alpha into the swatch instead of blending it over the old
            ' colour.
            p.CompositingMode = System.Drawing.Drawing2D.CompositingMode.SourceCopy
            ' For height 16, a 17-pixel pen centred on y 8 covers every row of the swatch.
            Dim version As New Pen(frb, lyt.füllfarbe.Image.Height + 1)
            p.DrawLine(version, 0, CInt(lyt.füllfarbe.Image.Height / 2), lyt.füllfarbe.Image.Width, CInt(lyt.füllfarbe.Image.Height / 2))
            version.Dispose()
        End Using
        lyt = Nothing

        Me.Close()
    End Sub

    Private Sub TrackBar1_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBar1.Scroll
        frb = Color.FromArgb(TrackBar1.Value, frb.R, frb.G, frb.B)
        farbe.BackColor = frb
    End Sub
End Class
