' Builds an arrow shape from the dialog's size, angle and unit fields, draws it onto a bitmap, and
' gives that bitmap to the selected layer as a change image. The OK handler turns the inputs into
' pixels and builds a seven-point outline. It then measures the outline's bounds to size the
' bitmap, rotates the outline, and fills and/or outlines it on the window's background colour.
' That colour is keyed out when the result is copied into the layer. Load restores the previous
' settings from prini, and OK writes them back only when a ticked layer receives the arrow.
Option Explicit On
Imports System.Drawing.Drawing2D

Public Class pfeil
    Private Sub ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ok.Click
        Dim winkel As Single
        Dim spitzenbreite, schaftbreite, spitzenhoehe, gesamtlaenge As Single
        Dim bildbreite, bildhoehe As Integer
        Dim minX, minY, maxX, maxY As Single
        Dim ziel As Drawing.Bitmap
        Dim points(6) As Point
        Dim faktor, rotierfaktor As Single

        ' Dividing an inch value by these factors yields pixels: the X factor serves the widths
        ' and the Y factor the lengths. For example, fe_druckmass 100 and a resolution of 96 give
        ' 1/96, so 1 inch becomes 96 px.
        faktor = info(aktuelles_fenster).fe_druckmass / 100 / momentane_auflösungx
        rotierfaktor = info(aktuelles_fenster).fe_druckmass / 100 / momentane_auflösungy
        ' Empty fields become "0" so the CSng/CInt conversions below do not throw on empty text.
        If pfeilbreite.Text = "" Then pfeilbreite.Text = "0"
        If pfeilschaftbreite.Text = "" Then pfeilschaftbreite.Text = "0"
        If pfeilspitzenlaenge.Text = "" Then pfeilspitzenlaenge.Text = "0"
        If pfeillaenge.Text = "" Then pfeillaenge.Text = "0"
        If pfeilwinkel.Text = "" Then pfeilwinkel.Text = "0"
        winkel = CSng(pfeilwinkel.Text)
        ' Unit text that matches no case leaves every size at zero. The mm case divides by 25.4 to
        ' reach inches first, so 25.4 mm at a factor of 1/96 becomes 96 px; CInt rounds each
        ' result.
        Select Case einheiten.Text
            Case "Pixel"
                spitzenbreite = CInt(pfeilbreite.Text)
                schaftbreite = CInt(pfeilschaftbreite.Text)
                spitzenhoehe = CInt(pfeilspitzenlaenge.Text)
                gesamtlaenge = CInt(pfeillaenge.Text)
            Case "mm"
                spitzenbreite = CInt(pfeilbreite.Text / faktor / 25.4)
                schaftbreite = CInt(CSng(pfeilschaftbreite.Text) / faktor / 25.4)
                spitzenhoehe = CInt(CSng(pfeilspitzenlaenge.Text) / rotierfaktor / 25.4)
                gesamtlaenge = CInt(CSng(pfeillaenge.Text) / rotierfaktor / 25.4)
            Case "Inch"
                spitzenbreite = CInt(CSng(pfeilbreite.Text) / faktor)
                schaftbreite = CInt(CSng(pfeilschaftbreite.Text) / faktor)
                spitzenhoehe = CInt(CSng(pfeilspitzenlaenge.Text) / rotierfaktor)
                gesamtlaenge = CInt(CSng(pfeillaenge.Text) / rotierfaktor)
        End Select
        ' The outline runs: tip at top centre, left barb, inner corner of the left shaft, bottom
        ' left, bottom right, inner corner of the right shaft, right barb. With head 40 wide and
        ' 20 high, shaft 10 and length 100, the points are
        ' (20,0),(0,20),(15,20),(15,100),(25,100),(25,20),(40,20).
        points(0).X = spitzenbreite / 2
        points(0).Y = 0
        points(1).X = 0
        points(1).Y = spitzenhoehe
        points(2).X = (spitzenbreite - schaftbreite) / 2
        points(2).Y = spitzenhoehe
        points(3).X = points(2).X
        points(3).Y = gesamtlaenge
        points(4).X = (spitzenbreite + schaftbreite) / 2
        points(4).Y = gesamtlaenge
        points(5).X = points(4).X
        points(5).Y = spitzenhoehe
        points(6).X = spitzenbreite
        points(6).Y = spitzenhoehe


        ' Huge opposite-signed start values let the first point set all four bounds.
        minX = 100000000000000
        minY = 100000000000000
        maxX = -100000000000000
        maxY = -100000000000000
        For i = 0 To 6
            minX = Math.Min(minX, points(i).X)
            minY = Math.Min(minY, points(i).Y)
            maxX = Math.Max(maxX, points(i).X)
            maxY = Math.Max(maxY, points(i).Y)
        Next

        ' X goes negative when the shaft is wider than the head. A head of 10 and a shaft of 30
        ' put points(2).X at -10, so all points move right by 10. minX keeps -10, so maxX - minX
        ' below still gives the true width.
        If minX < 0 Then
            For i = 0 To 6
                points(i).X -= minX
            Next
        End If
        If minY < 0 Then
            For i = 0 To 6
                points(i).Y -= minY
            Next
        End If




        Dim fenster As Hauptfenster
        Dim randbreite As Single

        fenster = Hauptfenster

        randbreite = Rand.Value

        ' The size is the outline's extent plus the border on both sides plus 10 px of margin on
        ' each side, matching the +10 offsets applied to the points.
        bildbreite = maxX - minX + randbreite * 2 + 20
        bildhoehe = maxY - minY + randbreite * 2 + 20

        Dim minX_absolut, minY_absolut, maxX_absolut, maxY_absolut As Single

        Dim faktor3 As Single

        faktor3 = 100000000

        minX_absolut = faktor3
        minY_absolut = faktor3
        maxX_absolut = 0
        maxY_absolut = 0
        ' Create a path.
        Dim path As New GraphicsPath()
        ' Add the polygon to the path.
        path.AddPolygon(points)
        Dim mat As New Matrix()
        ' Rotates by winkel degrees about the centre of the unshifted head-width by length box.
        mat.RotateAt(winkel, New PointF((spitzenbreite) / 2, (gesamtlaenge) / 2))
        path.Transform(mat)


        Dim pathpoints() As PointF = path.PathPoints


        ' For a real rotation, the bitmap size comes from the rotated bounds. Each point is moved
        ' so the bounds' top-left corner lands at border + 10. For 0 or 360, the shifted unrotated
        ' points are copied in instead.
        If winkel <> 0 And winkel <> 360 Then
            Dim clientFrame As System.Drawing.RectangleF = path.GetBounds
            bildbreite = clientFrame.Width + randbreite * 2 + 20
            clientFrame = path.GetBounds
            bildhoehe = clientFrame.Height + randbreite * 2 + 20


            For i = 0 To pathpoints.Length - 1
                pathpoints(i).X = pathpoints(i).X - path.GetBounds.X + randbreite + 10
                pathpoints(i).Y = pathpoints(i).Y - path.GetBounds.Y + randbreite + 10
            Next
        Else
            ' The path holds the seven polygon points in the same order; under Mono it closes
            ' with the first point again (8 points), so the index wraps round the seven.
            For i = 0 To pathpoints.Length - 1
                pathpoints(i).X = points(i Mod points.Length).X + randbreite + 10
                pathpoints(i).Y = points(i Mod points.Length).Y + randbreite + 10

            Next
        End If

        ziel = New Drawing.Bitmap(bildbreite, bildhoehe)

        Dim fensterobjekt As Bildfenster
        fensterobjekt = CType(allgemeines.fensterobjekt(aktuelles_fenster), Bildfenster)
        Dim stift As System.Drawing.Pen
        stift = New System.Drawing.Pen(fenster.linienfarbe.BackColor, randbreite)

        Dim pen2 As System.Drawing.Pen
        ' The outline pen uses the outline colour when that box is ticked, otherwise the fill
        ' colour; its width equals the border value.
        If parallelfarbe.Checked Then
            pen2 = New System.Drawing.Pen(parallelfarbe.BackColor, randbreite)
        Else
            pen2 = New System.Drawing.Pen(füllfarbe.BackColor, randbreite)
        End If


        Using gr As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(ziel)
            With gr
                ' The background is cleared to the window's background colour, which
                ' MakeTransparent later removes. Any arrow pixels of that exact colour therefore
                ' vanish as well.
                .Clear(info(aktuelles_fenster).fe_hintergrundfarbe)
                If füllfarbe.Checked Then
                    Using pinsel As New SolidBrush(füllfarbe.BackColor)
                        .FillPolygon(pinsel, pathpoints)
                    End Using
                End If
                If parallelfarbe.Checked Then .DrawPolygon(pen2, pathpoints)
            End With
        End Using
        path.Dispose()
        mat.Dispose()
        stift.Dispose()
        pen2.Dispose()


        Dim bildbereich As System.Drawing.Rectangle
        Dim zielposition As RectangleF

        zielposition = New RectangleF
        With fensterobjekt
            bildbereich = .ClientRectangle
            ' Centres the bitmap in the window's client area, corrected by inhalt's offset and
            ' clamped at 0.
            zielposition.X = Math.Max(0, (bildbereich.Width - ziel.Width) / 2 - .inhalt.Left)
            bildbereich = .ClientRectangle
            zielposition.Y = Math.Max(0, (bildbereich.Height - ziel.Height) / 2 - .inhalt.Top)

        End With
        zielposition.Width = ziel.Width
        zielposition.Height = ziel.Height

        Dim index As Windows.Forms.ListView.SelectedIndexCollection
        index = fenster.ebenenmanager.SelectedIndices
        ' The arrow reaches a layer only when a layer is selected and its item is ticked;
        ' otherwise the bitmap is discarded and the settings are not saved.
        If index.Count > 0 AndAlso fenster.ebenenmanager.Items(index(0)).Checked Then
            fenster.auswahl_aufheben.PerformClick()
            Dim ebene As Integer
            ' The layer number is read from the item's second column with Val, so non-numeric text
            ' yields 0.
            ebene = Val(fenster.ebenenmanager.Items(index(0)).SubItems(1).Text)
            ' The layer's previous change image is disposed before being replaced, so its GDI
            ' resources are freed.
            If ebenen(ebene).veränderungsbild IsNot Nothing Then
                ebenen(ebene).veränderungsbild.Dispose()
            End If
            ' The layer gets its own copy, because ziel is disposed at the end of this method.
            ebenen(ebene).veränderungsbild = New System.Drawing.Bitmap(ziel.Width, ziel.Height)
            Using ebenengrafik As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(ebenen(ebene).veränderungsbild)
                ebenengrafik.DrawImage(ziel, 0, 0, ziel.Width, ziel.Height)
            End Using
            ebenen(ebene).veränderungsbild.MakeTransparent(info(aktuelles_fenster).fe_hintergrundfarbe)
            ' The selection and change rectangles both take the centred position and the bitmap's
            ' size.
            ebenen(ebene).auswahl = zielposition
            ebenen(ebene).veränderung = zielposition
            fenster.ebene_verschieben.Enabled = True
            fenster.auswahl_aufheben.Enabled = True
            fenster.ebene_verschieben.Checked = True
            fensterobjekt.inhalt.Refresh()
            ' The raw field texts are stored rather than the converted pixels, so Load shows the
            ' values again in the unit they were typed in.
            With prini
                .pfeil_breite = pfeilschaftbreite.Text
                .pfeil_laenge = pfeillaenge.Text
                .pfeil_spitzenbreite = pfeilbreite.Text
                .pfeil_spitzenhöhe = pfeilspitzenlaenge.Text
                .pfeil_winkel = winkel
                .pfeil_einheiten = einheiten.SelectedIndex
                .pfeil_füllfarbe = füllfarbe.BackColor
                .pfeil_parallelfarbe = parallelfarbe.BackColor
                .pfeil_randdicke = Rand.Value
            End With
        End If
        ziel.Dispose()

        fenster = Nothing


        Me.Close()
    End Sub

    Private Sub pfeilbreite_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles pfeilbreite.KeyDown
        ' Keys that nursingle rejects are swallowed; each numeric field uses the same check.
        If nursingle(e.KeyCode) = False Then e.SuppressKeyPress = True
    End Sub

    Private Sub pfeillaenge_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles pfeillaenge.KeyDown
        If nursingle(e.KeyCode) = False Then e.SuppressKeyPress = True
    End Sub

    Private Sub pfeilschaftbreite_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles pfeilschaftbreite.KeyDown
        If nursingle(e.KeyCode) = False Then e.SuppressKeyPress = True
    End Sub

    Private Sub pfeilspitzenlaenge_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles pfeilspitzenlaenge.KeyDown
        If nursingle(e.KeyCode) = False Then e.SuppressKeyPress = True
    End Sub


    Private Sub pfeilwinkel_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles pfeilwinkel.KeyDown
        If nursingle(e.KeyCode) = False Then e.SuppressKeyPress = True
    End Sub

    Private Sub pfeil_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        einheiten.SelectedIndex = prini.pfeil_einheiten
        pfeillaenge.Text = prini.pfeil_laenge.ToString
        pfeilbreite.Text = prini.pfeil_spitzenbreite.ToString
        pfeilschaftbreite.Text = prini.pfeil_breite.ToString
        pfeilspitzenlaenge.Text = prini.pfeil_spitzenhöhe.ToString
        pfeilwinkel.Text = prini.pfeil_winkel.ToString
        ' The border is clamped to at least 1, so a stored zero still gives a visible outline.
        Rand.Value = Math.Max(1, prini.pfeil_randdicke)
        ' A colour with zero alpha, such as the Transparent stored by the click handlers below,
        ' means the option was off.
        If prini.pfeil_parallelfarbe.A > 0 Then
            parallelfarbe.BackColor = prini.pfeil_parallelfarbe
            parallelfarbe.Checked = True
        Else
            parallelfarbe.Checked = False
        End If
        If prini.pfeil_füllfarbe.A > 0 Then
            füllfarbe.BackColor = prini.pfeil_füllfarbe
            füllfarbe.Checked = True
        Else
            füllfarbe.Checked = False
        End If
    End Sub


    Private Sub füllfarbe_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles füllfarbe.Click

        ' A ticked box opens the colour dialog at its current colour and keeps whatever the dialog
        ' holds afterwards. A cancelled dialog leaves ColorDialog1.Color at that colour, so
        ' nothing changes. Unticking stores Transparent, which Load reads as off.
        If füllfarbe.Checked Then
            ColorDialog1.Color = füllfarbe.BackColor
            ColorDialog1.ShowDialog()
            füllfarbe.BackColor = ColorDialog1.Color
        Else

            füllfarbe.BackColor = Color.Transparent
        End If
    End Sub


    Private Sub parallelfarbe_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles parallelfarbe.Click

        ' Works the same way for the outline colour as the fill handler does for the fill colour.
        If parallelfarbe.Checked Then
            ColorDialog1.Color = parallelfarbe.BackColor
            ColorDialog1.ShowDialog()
            parallelfarbe.BackColor = ColorDialog1.Color
        Else
            parallelfarbe.BackColor = Color.Transparent
        End If
    End Sub
End Class
