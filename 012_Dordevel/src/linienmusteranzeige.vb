' Shows five dash patterns as 3-pixel black lines, one per picture box. Clicking a box stores that
' pattern's index in r_x of the current layout element and closes the dialog. The indices 0 to 4
' follow the DashStyle enumeration order: Solid, Dash, Dot, DashDot, DashDotDot. The thickness
' dialog assigns r_x straight to Pen.DashStyle, so the index must stay in that order.
Imports System.Drawing.Drawing2D
Public Class linienmusteranzeige

    Private Sub linienmuster_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        PictureBox0.Image = New Bitmap(PictureBox0.Width, PictureBox0.Height)
        ' Width and centre come from PictureBox1 even for PictureBox0, and every later box reuses
        ' the same measurements.
        Dim br As Single = PictureBox1.Width
        Dim ho As Single = PictureBox1.Height / 2

        Using g As Graphics = Graphics.FromImage(PictureBox0.Image)
            Dim pe As New Pen(Color.Black, 3)
            pe.DashStyle = DashStyle.Solid
            g.DrawLine(pe, 0, ho, br, ho)
            pe.Dispose()
        End Using

        ' The image matches PictureBox1's own size, while the line geometry was already taken from
        ' it above.
        PictureBox1.Image = New Bitmap(PictureBox1.Width, PictureBox1.Height)
        br = PictureBox1.Width
        ho = PictureBox1.Height / 2

        Using g As Graphics = Graphics.FromImage(PictureBox1.Image)
            Dim pe As New Pen(Color.Black, 3)
            pe.DashStyle = DashStyle.Dash
            g.DrawLine(pe, 0, ho, br, ho)
            pe.Dispose()
        End Using

        PictureBox2.Image = New Bitmap(PictureBox2.Width, PictureBox2.Height)

        ' No new measurements are read here, so br and ho still hold PictureBox1's values.
        Using g As Graphics = Graphics.FromImage(PictureBox2.Image)
            Dim pe As New Pen(Color.Black, 3)
            pe.DashStyle = DashStyle.Dot
            g.DrawLine(pe, 0, ho, br, ho)
            pe.Dispose()
        End Using

        PictureBox3.Image = New Bitmap(PictureBox3.Width, PictureBox3.Height)
        br = PictureBox1.Width
        ho = PictureBox1.Height / 2

        Using g As Graphics = Graphics.FromImage(PictureBox3.Image)
            Dim pe As New Pen(Color.Black, 3)
            pe.DashStyle = DashStyle.DashDot
            g.DrawLine(pe, 0, ho, br, ho)
            pe.Dispose()
        End Using

        PictureBox4.Image = New Bitmap(PictureBox4.Width, PictureBox4.Height)
        br = PictureBox1.Width
        ho = PictureBox1.Height / 2

        Using g As Graphics = Graphics.FromImage(PictureBox4.Image)
            Dim pe As New Pen(Color.Black, 3)
            pe.DashStyle = DashStyle.DashDotDot
            g.DrawLine(pe, 0, ho, br, ho)
            pe.Dispose()
        End Using

    End Sub

    Private Sub PictureBox0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox0.Click
        ' 0 is DashStyle.Solid, the pattern drawn into PictureBox0 in Load.
        layout_feld(aktuelles_layoutelement).r_x = 0
        Me.Close()
    End Sub

    Private Sub PictureBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        ' 1 is DashStyle.Dash; each index below likewise matches the pattern drawn in its box.
        layout_feld(aktuelles_layoutelement).r_x = 1
        Me.Close()
    End Sub

    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        layout_feld(aktuelles_layoutelement).r_x = 2
        Me.Close()
    End Sub

    Private Sub PictureBox3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox3.Click
        layout_feld(aktuelles_layoutelement).r_x = 3
        Me.Close()
    End Sub

    Private Sub PictureBox4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox4.Click
        layout_feld(aktuelles_layoutelement).r_x = 4
        Me.Close()
    End Sub

End Class
