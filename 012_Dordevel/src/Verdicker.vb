''' <summary>
''' Thickens the dark strokes of the current window's picture. Pixels are read from the stored
''' bitmap and the squares are drawn on a copy, so widened pixels are never widened again. The copy
''' then replaces the stored bitmap and is drawn into the window, which is marked changed and saved.
''' </summary>
Public Class Verdicker
    Private Sub ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ok.Click
        Dim b As Bitmap = bilder(info(aktuelles_fenster).fe_bild)
        Dim neu As New Bitmap(b)
        Dim d As Integer = CInt(dicke.Value)
        Dim farbe As Color

        ' Each dark pixel is widened into a square of 2 * dicke + 1 pixels of its own colour.
        Using g As Graphics = Graphics.FromImage(neu)
            For y As Integer = 0 To b.Height - 1
                For x As Integer = 0 To b.Width - 1
                    farbe = b.GetPixel(x, y)
                    ' CInt makes the sum an Integer. For example, grey (100,100,100) sums to 300
                    ' and is widened, while (128,128,128) sums to 384 and is not.
                    If CInt(farbe.R) + farbe.G + farbe.B < 384 And farbe.A > 0 Then
                        Using pinsel As New SolidBrush(farbe)
                            ' For example, d = 2 at (0,0) fills 5 x 5 pixels from (-2,-2), and the
                            ' part outside the bitmap is clipped.
                            g.FillRectangle(pinsel, x - d, y - d, 2 * d + 1, 2 * d + 1)
                        End Using
                    End If
                Next
            Next
        End Using
        bilder(info(aktuelles_fenster).fe_bild) = neu

        Dim f As Bildfenster = fensterobjekt(aktuelles_fenster)
        Using gx As Graphics = Graphics.FromImage(f.inhalt.Image)
            gx.DrawImage(neu, 0, 0, f.inhalt.Image.Width, f.inhalt.Image.Height)
        End Using
        f.inhalt.Refresh()
        b.Dispose()
        info(aktuelles_fenster).fe_geändert = True
        rette_fenster(aktuelles_fenster, info(aktuelles_fenster).fe_undozaehler + 1)
    End Sub
End Class
