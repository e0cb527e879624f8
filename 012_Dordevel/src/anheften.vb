' Joins a separately held bitmap, zwischenausschnitt, onto one edge of the active window's image
' to form a larger picture. Each of the four direction buttons calls bild_anheften with its word
' and then closes the form, while cancel only clears neubild_geholt. bild_anheften builds a new
' 24-bit canvas, paints it white, draws both bitmaps onto it, replaces the window's entry in
' bilder and disposes the piece. It then records where the old image landed so that the window's
' size, selection and layers follow it, and stores an undo step. Every close of the form clicks
' noaction on Hauptfenster.
Imports System.Drawing
Imports System.Drawing.Imaging

Public Class anheften

    ''' <summary>
    ''' Cancel leaves the image untouched; it clears neubild_geholt just as a finished join does, so
    ''' both ways out leave the flag False.
    ''' </summary>
    Private Sub abbruch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles abbruch.Click
        neubild_geholt = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' wo picks the edge ("links", "rechts", "oben", "unten") where the piece goes, and the current
    ''' image sits on the opposite side. verrutscht collects the old image's rectangle inside the
    ''' new canvas, which the code after the Select uses to shift the selection and the layers.
    ''' </summary>
    Private Sub bild_anheften(ByVal wo As String)
        Dim ausschnittb, ausschnitth, bildb, bildh As Integer
        Dim bildrechteckx, bildrechtecky As Integer
        Dim nheight, nwidth As Integer
        Dim hz As Form
        Dim bildobjekt, zwischen As Bitmap
        Dim rand As Pen
        Dim jetzt As String
        Dim verrutscht As Rectangle
        Cursor = Cursors.WaitCursor

        ' Works on a copy of the window's bitmap, so the entry in bilder can be replaced and
        ' zwischen disposed on their own.
        zwischen = New Bitmap(bilder(info(aktuelles_fenster).fe_bild))
        hz = fensterobjekt(aktuelles_fenster)

        ausschnittb = zwischenausschnitt.Width
        ausschnitth = zwischenausschnitt.Height
        bildb = zwischen.Width
        bildh = zwischen.Height

        jetzt = wo
        Select Case jetzt
            Case "links"
                'da muß ausschnitt zunächst ganz links und 
                'bild dahinter kopiert werden
                nwidth = ausschnittb + bildb
                ' Side by side: the width is the sum and the height is the taller of the two.
                ' Example: a 200x100 piece and a 300x60 image give a 500x100 canvas.
                nheight = Math.Max(ausschnitth, bildh)
                bildobjekt = New Bitmap(nwidth, nheight, Imaging.PixelFormat.Format24bppRgb)
                If zentrum.Checked Then
                    ' Despite its name, bildrechteckx is the piece's vertical offset here, and
                    ' bildrechtecky is the image's. In the example the image gets (100-60)/2 = 20
                    ' and the piece gets 0. The / division yields a Double, which is converted to
                    ' Integer on assignment.
                    bildrechtecky = Math.Max(0, (nheight - bildh) / 2)
                    bildrechteckx = Math.Max(0, (nheight - ausschnitth) / 2)
                Else
                    bildrechtecky = 0
                    bildrechteckx = 0
                End If
                Using f = Graphics.FromImage(bildobjekt)
                    ' A pen nheight+2 wide, drawn along the horizontal middle, covers the whole
                    ' canvas and gives a white background wherever the smaller bitmap leaves a
                    ' gap.
                    rand = New Pen(Color.White, nheight + 2)
                    f.DrawLine(rand, 0, nheight \ 2, nwidth, nheight \ 2)
                    f.DrawImage(zwischenausschnitt, 0, bildrechteckx)
                    ' The image starts right after the piece, at x = ausschnittb.
                    f.DrawImage(zwischen, ausschnittb, bildrechtecky)
                    rand.Dispose()
                End Using
                ' bilder gets its own copy, so bildobjekt can be disposed on the next line.
                bilder(info(aktuelles_fenster).fe_bild) = New Bitmap(bildobjekt)
                bildobjekt.Dispose()
                zwischen.Dispose()
                ' The piece is disposed here, so it cannot be joined a second time, and
                ' neubild_geholt is cleared along with it.
                zwischenausschnitt.Dispose()
                neubild_geholt = False
                erneuert = True
                hz.Refresh()
                ' In the example verrutscht becomes (200, 20, 300, 60): the old image now lies 200
                ' pixels to the right and 20 down.
                verrutscht.X = ausschnittb
                verrutscht.Y = bildrechtecky
                verrutscht.Width = bildb
                verrutscht.Height = bildh
            Case "rechts"
                nwidth = ausschnittb + bildb
                nheight = Math.Max(ausschnitth, bildh)
                bildobjekt = New Bitmap(nwidth, nheight, Imaging.PixelFormat.Format24bppRgb)
                If zentrum.Checked Then
                    bildrechtecky = Math.Max(0, (nheight - bildh) / 2)
                    bildrechteckx = Math.Max(0, (nheight - ausschnitth) / 2)
                Else
                    bildrechtecky = 0
                    bildrechteckx = 0
                End If
                Using f = Graphics.FromImage(bildobjekt)
                    rand = New Pen(Color.White, nheight + 2)
                    f.DrawLine(rand, 0, nheight \ 2, nwidth, nheight \ 2)
                    ' Mirror of links: the image stays at x 0 and the piece follows it at x =
                    ' bildb.
                    f.DrawImage(zwischenausschnitt, bildb, bildrechteckx)
                    f.DrawImage(zwischen, 0, bildrechtecky)
                    rand.Dispose()
                End Using
                bilder(info(aktuelles_fenster).fe_bild) = New Bitmap(bildobjekt)
                bildobjekt.Dispose()
                zwischen.Dispose()
                zwischenausschnitt.Dispose()
                neubild_geholt = False
                erneuert = True
                hz.Refresh()
                verrutscht.X = 0
                verrutscht.Y = bildrechtecky
                verrutscht.Width = bildb
                verrutscht.Height = bildh
            Case "oben"
                ' Stacked: the height is the sum and the width is the wider of the two. In the
                ' centred case bildrechteckx is the image's horizontal offset and bildrechtecky is
                ' the piece's.
                nwidth = Math.Max(ausschnittb, bildb)
                nheight = ausschnitth + bildh
                bildobjekt = New Bitmap(nwidth, nheight, Imaging.PixelFormat.Format24bppRgb)
                If zentrum.Checked Then
                    bildrechteckx = Math.Max(0, (nwidth - bildb) / 2)
                    bildrechtecky = Math.Max(0, (nwidth - ausschnittb) / 2)
                Else
                    bildrechteckx = 0
                    bildrechtecky = 0
                End If
                Using f = Graphics.FromImage(bildobjekt)
                    rand = New Pen(Color.White, nheight + 2)
                    f.DrawLine(rand, 0, nheight \ 2, nwidth, nheight \ 2)
                    ' The piece sits on top at y 0 and the image below it at y = ausschnitth,
                    ' which also becomes verrutscht.Y.
                    f.DrawImage(zwischenausschnitt, bildrechtecky, 0)
                    f.DrawImage(zwischen, bildrechteckx, ausschnitth)
                    rand.Dispose()
                End Using
                bilder(info(aktuelles_fenster).fe_bild) = New Bitmap(bildobjekt)
                bildobjekt.Dispose()
                zwischen.Dispose()
                zwischenausschnitt.Dispose()
                neubild_geholt = False
                erneuert = True
                hz.Refresh()
                verrutscht.X = bildrechteckx
                verrutscht.Y = ausschnitth
                verrutscht.Width = bildb
                verrutscht.Height = bildh
            Case "unten"
                nwidth = Math.Max(ausschnittb, bildb)
                nheight = ausschnitth + bildh
                bildobjekt = New Bitmap(nwidth, nheight, Imaging.PixelFormat.Format24bppRgb)
                If zentrum.Checked Then
                    bildrechteckx = Math.Max(0, (nwidth - bildb) / 2)
                    bildrechtecky = Math.Max(0, (nwidth - ausschnittb) / 2)
                Else
                    bildrechteckx = 0
                    bildrechtecky = 0
                End If
                Using f = Graphics.FromImage(bildobjekt)
                    rand = New Pen(Color.White, nheight + 2)
                    f.DrawLine(rand, 0, nheight \ 2, nwidth, nheight \ 2)
                    ' The image stays on top at y 0 and the piece goes below it from y = bildh, so
                    ' the old image keeps y 0 in verrutscht.
                    f.DrawImage(zwischenausschnitt, bildrechtecky, bildh)
                    f.DrawImage(zwischen, bildrechteckx, 0)
                    rand.Dispose()
                End Using
                bilder(info(aktuelles_fenster).fe_bild) = New Bitmap(bildobjekt)
                bildobjekt.Dispose()
                zwischen.Dispose()
                zwischenausschnitt.Dispose()
                neubild_geholt = False
                erneuert = True
                hz.Refresh()
                verrutscht.X = bildrechteckx
                verrutscht.Y = 0
                verrutscht.Width = bildb
                verrutscht.Height = bildh
        End Select
        Cursor = Cursors.Default
        ' fe_geändert is set only when the window had been saved, marking it as changed since
        ' then.
        If info(aktuelles_fenster).fe_gespeichert Then
            info(aktuelles_fenster).fe_geändert = True
        End If
        With info(aktuelles_fenster)
            .fe_width = nwidth
            .fe_height = nheight
            ' A selection of zero width counts as none and is left alone; otherwise it moves by
            ' the same offset as the image.
            If .fe_auswahl.Width > 0 Then
                .fe_auswahl.X += verrutscht.X
                .fe_auswahl.Y += verrutscht.Y
            End If
            'Layer bearbeiten, weil neues Bild damit gematcht werden muß
            erneuere_layer(aktuelles_fenster, verrutscht, "anheften")
            ' The undo snapshot is taken after size, selection and layers are updated, under the
            ' next undo counter value.
            rette_fenster(aktuelles_fenster, .fe_undozaehler + 1)
        End With
    End Sub

    Private Sub links_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles links.Click
        bild_anheften("links")
        Me.Close()
    End Sub

    Private Sub rechts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rechts.Click
        bild_anheften("rechts")
        Me.Close()
    End Sub

    Private Sub oben_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles oben.Click
        bild_anheften("oben")
        Me.Close()
    End Sub

    Private Sub unten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles unten.Click
        bild_anheften("unten")
        Me.Close()
    End Sub

    Private Sub anheften_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Runs on every close, whether from cancel, a direction button or the window frame.
        Hauptfenster.noaction.PerformClick()
    End Sub
End Class
