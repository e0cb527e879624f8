' Lets the user set the line thickness of the current layout element. It shows a live preview: a
' horizontal line in the element's colour and dash pattern, with its width scaled by
' fenstermasstab. Load draws the first preview and Shown sets erledigt, so only spinner changes
' made after that redraw it. OK writes the spinner value to font_size; cancel leaves font_size
' unchanged.
Imports System.Drawing.Drawing2D

Public Class liniendicke_einstellen
    Public bild As Image
    ''' <summary>
    ''' br is the preview width and ho half its height, so every line is drawn along the vertical
    ''' centre.
    ''' </summary>
    Public br, ho As Single
    ''' <summary>
    ''' Setting NumericUpDown1.Value in Load raises ValueChanged before the form is shown; while
    ''' this is False that handler skips redrawing.
    ''' </summary>
    Public erledigt As Boolean

    Private Sub liniendicke_einstellen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With layout_feld(aktuelles_layoutelement)
            NumericUpDown1.Value = .font_size
            ' For example, font_size 2 with fenstermasstab 0.25 gives 0.5, which is raised to 1.
            Using pe As New Pen(.farbe, Math.Max(1, .font_size * fenstermasstab)) ' will immer mindestens 1 Punkt breit sein
                pe.DashStyle = .r_x 'linienmuster
                br = PictureBox1.Width
                ho = PictureBox1.Height / 2
                ' Since ho is a Single, an odd height such as 25 gives 12.5 and 2 * ho restores
                ' 25.
                bild = New Bitmap(CInt(br), CInt(2 * ho))
                PictureBox1.Image = bild
                Using g As Graphics = Graphics.FromImage(PictureBox1.Image)
                    g.DrawLine(pe, 0, ho, br, ho)
                End Using
            End Using
        End With
    End Sub


    Private Sub abbruch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles abbruch.Click
        bild.Dispose()
        Me.Close()
    End Sub

    Private Sub NumericUpDown1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumericUpDown1.ValueChanged
        If erledigt Then
            Dim altes_bild As Image = bild
            Dim alte_vorschau As Image = PictureBox1.Image
            bild = New Bitmap(CInt(br), CInt(2 * ho))
            ' The preview shows a copy of bild, so later lines are drawn onto the copy and bild
            ' stays blank.
            PictureBox1.Image = New Bitmap(bild)
            If altes_bild IsNot Nothing Then altes_bild.Dispose()
            ' On the first change the preview still is the Load bitmap, which is the same object
            ' as altes_bild; this check stops it from being disposed twice.
            If alte_vorschau IsNot Nothing AndAlso alte_vorschau IsNot altes_bild Then alte_vorschau.Dispose()
            Using g As Graphics = Graphics.FromImage(PictureBox1.Image)
                With layout_feld(aktuelles_layoutelement)
                    Using pe As New Pen(.farbe, Math.Max(1, Convert.ToSingle(NumericUpDown1.Value) * fenstermasstab))
                        pe.DashStyle = .r_x 'linienmuster
                        g.DrawLine(pe, 0, ho, br, ho)
                    End Using
                End With
            End Using
        End If
    End Sub

    Private Sub liniendicke_einstellen_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        erledigt = True
    End Sub

    Private Sub ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ok.Click
        With layout_feld(aktuelles_layoutelement)
            .font_size = NumericUpDown1.Value
            bild.Dispose()
            Me.Close()
        End With
    End Sub

End Class
