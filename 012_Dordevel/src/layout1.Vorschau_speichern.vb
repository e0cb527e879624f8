' Renders every layout field into an off-screen bitmap at 300 dpi and writes it to a temporary GIF
' or BMP file for the preview. Coordinates held at the current resolution (momentane_auflösungx/y)
' are turned into 300-dpi pixels through the factors bildx and bildy, which every drawing step
' multiplies by. The bitmap is first flooded with druckfarbe, then the entries of layout_feld are
' drawn in index order, so later entries cover earlier ones. Images go through bild_drehen_layout
' when rotated, text through layout_totextinfo and make_brush, and the Graphics object is released
' before the bitmap is saved according to momentane_art.
Option Strict Off
Option Explicit On

Imports System.Drawing.Imaging
Imports System.Drawing.Text
Imports System.Drawing.Printing

Partial Public Class layout1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the preview bitmap from the shared form state (druckseite, druckfarbe, layout_feld,
    ''' momentane_art, tempgif, tempfile) and leaves the result only on disk, with nothing returned.
    ''' </summary>
    Private Sub speicher_vorschau()
        Dim bildx, bildy As Single
        Dim bild As Bitmap
        Dim bildweite, i, bildhöhe, bildxs, bildys, bildbreites, bildhöhes As Integer
        ' Scale factor from screen units to 300 dpi; for example, at a resolution of 100 bildx is
        ' 3, so a field at x = 50 lands at pixel 150.
        bildx = 300 / momentane_auflösungx
        bildy = 300 / momentane_auflösungy
        ' Assigning to Integer rounds the scaled page size to whole pixels, and the same rounding
        ' applies to every bildxs/bildys/bildbreites/bildhöhes below.
        bildweite = druckseite.Width * bildx
        bildhöhe = druckseite.Height * bildy
        bild = New Bitmap(bildweite, bildhöhe)
        ' Only the resolution stored in the bitmap changes here; the pixel size computed above is
        ' kept.
        bild.SetResolution(300, 300)

        Dim font_pinsel As Brush
        Dim bildgrafik As Graphics
        Dim pfad As Drawing2D.GraphicsPath = New Drawing2D.GraphicsPath()
        Dim mx As Drawing2D.Matrix = New Drawing2D.Matrix()
        Dim font_schrift As FontFamily
        Dim infotext As textinfo
        Dim Indexer As Brush_definer

        ' The pen is as thick as the bitmap is high plus two pixels, so one horizontal line
        ' through the middle paints the whole bitmap in druckfarbe as the background.
        Dim pen As Pen = New Pen(druckfarbe, Convert.ToSingle(bild.Height + 2))
        bildgrafik = Graphics.FromImage(bild)
        Try
            bildgrafik.DrawLine(pen, 0, CSng(bild.Height / 2), bild.Width, CSng(bild.Height / 2))
            pen.Dispose()
            With bildgrafik
                ' The loop always visits indices 0 to 5000, so layout_feld must hold at least 5001
                ' entries or the indexing throws.
                For i = 0 To 5000
                    ' Entries whose art is empty or Nothing count as unused and are skipped; an
                    ' art value that matches no Case below is skipped as well.
                    If layout_feld(i).art > "" Then
                        Select Case layout_feld(i).art
                            Case "bild"
                                If layout_feld(i).drehwinkel = 0 Then
                                    bildxs = layout_feld(i).x * bildx
                                    bildys = layout_feld(i).y * bildy
                                    ' Size is scaled first by druckmasstab as a percentage, then
                                    ' to pixels; e.g. breite 200, druckmasstab 50, bildx 3 gives
                                    ' 200 * 50 / 100 * 3 = 300 pixels.
                                    bildbreites = layout_feld(i).breite * layout_feld(i).druckmasstab / 100 * bildx
                                    bildhöhes = layout_feld(i).höhe * layout_feld(i).druckmasstab / 100 * bildy
                                    If layout_feld(i).transparenz Then
                                        ' The scaled copy in a temporary bitmap gets the
                                        ' transparency, so MakeTransparent never changes the image
                                        ' stored in layout_feld(i).bild.
                                        Dim drehbild As Bitmap = New Bitmap(bildbreites, bildhöhes)
                                        Using Grafixe As Graphics = Graphics.FromImage(drehbild)
                                            Grafixe.DrawImage(layout_feld(i).bild, 0, 0, bildbreites, bildhöhes)
                                        End Using
                                        drehbild.MakeTransparent(layout_feld(i).transparente_farbe)
                                        bildgrafik.DrawImage(drehbild, bildxs, bildys, bildbreites, bildhöhes)
                                        drehbild.Dispose()
                                    Else
                                        bildgrafik.DrawImage(layout_feld(i).bild, bildxs, bildys, bildbreites, bildhöhes)
                                    End If
                                Else
                                    ' The rotated bitmap is stored in the form field
                                    ' drehbild_layout and disposed after drawing, so this routine
                                    ' treats it as its own.
                                    drehbild_layout = bild_drehen_layout(layout_feld(i).bild, layout_feld(i).drehwinkel, layout_feld(i).transparente_farbe)
                                    bildxs = layout_feld(i).x * bildx
                                    bildys = layout_feld(i).y * bildy
                                    bildbreites = layout_feld(i).breite * layout_feld(i).druckmasstab / 100 * bildx
                                    bildhöhes = layout_feld(i).höhe * layout_feld(i).druckmasstab / 100 * bildy
                                    Dim zoomx, zoomy, xn, yn As Integer
                                    ' zoomx/zoomy scale the rotated bitmap's own size, which can
                                    ' differ from breite/höhe, so the drawn size follows the
                                    ' rotated image.
                                    zoomx = drehbild_layout.Width * layout_feld(i).druckmasstab / 100 * bildx
                                    zoomy = drehbild_layout.Height * layout_feld(i).druckmasstab / 100 * bildy
                                    ' Shifts the rotated image by half its extra size so it stays
                                    ' centred on the unrotated box; e.g. bildbreites 300 and zoomx
                                    ' 400 give xn = bildxs - 50.
                                    xn = bildxs - ((zoomx - bildbreites) / 2)
                                    yn = bildys - ((zoomy - bildhöhes) / 2)
                                    If layout_feld(i).transparenz Then
                                        drehbild_layout.MakeTransparent(layout_feld(i).transparente_farbe)
                                    End If
                                    bildgrafik.DrawImage(drehbild_layout, xn, yn, zoomx, zoomy)
                                    drehbild_layout.Dispose()

                                End If
                            Case "text"
                                ' pfad is shared by all text fields, so it is reset to keep glyphs
                                ' of an earlier field from being filled again.
                                pfad.Reset()
                                infotext = layout_totextinfo(layout_feld(i))
                                font_schrift = New FontFamily(infotext.fontname)
                                ' A named brush other than a solid brush is rebuilt through
                                ' make_brush, with its ausschnitt rectangle scaled to bitmap
                                ' pixels first so the brush area lines up with the scaled text.
                                If layout_feld(i).font_brushbezeichner.art > "" And layout_feld(i).font_brushbezeichner.art <> "System.Drawing.Solidbrush" Then
                                    Indexer = layout_feld(i).font_brushbezeichner
                                    Indexer.ausschnitt.X = Indexer.ausschnitt.X * bildx
                                    Indexer.ausschnitt.Y = Indexer.ausschnitt.Y * bildy
                                    Indexer.ausschnitt.Width = Indexer.ausschnitt.Width * bildx
                                    Indexer.ausschnitt.Height = Indexer.ausschnitt.Height * bildy
                                    font_pinsel = make_brush(Indexer)
                                Else
                                    ' The text colour brush from infotext is used directly; the
                                    ' check after drawing makes sure only a brush built by
                                    ' make_brush gets disposed.
                                    font_pinsel = infotext.fontfarbe
                                End If
                                ' Font size is scaled by bildx alone, and the start point is
                                ' rounded to whole pixels by the Point constructor.
                                pfad.AddString(infotext.inhalt, font_schrift, infotext.fontdarstellung, infotext.fontgrösse * bildx, New Point(infotext.x * bildx, infotext.y * bildy), StringFormat.GenericDefault)
                                font_schrift.Dispose()
                                bildgrafik.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
                                bildgrafik.TextRenderingHint = TextRenderingHint.AntiAlias
                                ' Angles 0 and 360 both leave the text unrotated, so the transform
                                ' is skipped for them; mx is reset each time so rotations of
                                ' earlier fields do not add up.
                                If infotext.winkel <> 0 And infotext.winkel <> 360 Then
                                    mx.Reset()
                                    mx.RotateAt(infotext.winkel, New Point((infotext.x * bildx), (infotext.y * bildy)))
                                    pfad.Transform(mx)
                                End If
                                bildgrafik.FillPath(font_pinsel, pfad)

                                If infotext.outlined Then
                                    ' The outline is always black, with a width of textrand taken
                                    ' without scaling, and is drawn over the filled path.
                                    Using randstift As Pen = New Pen(Color.Black, infotext.textrand)
                                        bildgrafik.DrawPath(randstift, pfad)
                                    End Using
                                End If
                                If font_pinsel IsNot infotext.fontfarbe Then
                                    font_pinsel.Dispose()
                                End If
                            Case "linie"
                                ' For lines, breite and höhe serve as the end point of the line,
                                ' not as a width and height, since DrawLine takes two points.
                                bildxs = layout_feld(i).x * bildx
                                bildys = layout_feld(i).y * bildy
                                bildbreites = layout_feld(i).breite * bildx
                                bildhöhes = layout_feld(i).höhe * bildy
                                Dim font_pinsel_linie As Pen = New Pen(layout_feld(i).farbe, layout_feld(i).font_size)
                                ' r_x is converted to a DashStyle without a cast check, which
                                ' Option Strict Off allows.
                                font_pinsel_linie.DashStyle = layout_feld(i).r_x
                                bildgrafik.DrawLine(font_pinsel_linie, bildxs, bildys, bildbreites, bildhöhes)
                                font_pinsel_linie.Dispose()
                            Case "rechteck"
                                bildxs = layout_feld(i).x * bildx
                                bildys = layout_feld(i).y * bildy
                                bildbreites = layout_feld(i).breite * bildx
                                bildhöhes = layout_feld(i).höhe * bildy
                                Dim font_pinsel_fill As Pen = New Pen(layout_feld(i).farbe, layout_feld(i).font_size)
                                font_pinsel_fill.DashStyle = layout_feld(i).r_x
                                bildgrafik.DrawRectangle(font_pinsel_fill, bildxs, bildys, bildbreites, bildhöhes)
                                font_pinsel_fill.Dispose()
                            Case "gefülltes rechteck"
                                bildxs = layout_feld(i).x * bildx
                                bildys = layout_feld(i).y * bildy
                                bildbreites = layout_feld(i).breite * bildx
                                bildhöhes = layout_feld(i).höhe * bildy
                                ' The field is filled first and the border drawn afterwards, so
                                ' the border stays visible on top of the fill.
                                bildgrafik.FillRectangle(layout_feld(i).farbe, bildxs, bildys, bildbreites, bildhöhes)
                                If layout_feld(i).font_size > 0 Then
                                    ' font_textrand holds the border colour as an ARGB integer,
                                    ' and a border is drawn only when font_size is above zero.
                                    Dim font_pinsel_fill As Pen = New Pen(Color.FromArgb(layout_feld(i).font_textrand), layout_feld(i).font_size)
                                    font_pinsel_fill.DashStyle = layout_feld(i).r_x
                                    bildgrafik.DrawRectangle(font_pinsel_fill, bildxs, bildys, bildbreites, bildhöhes)
                                    font_pinsel_fill.Dispose()
                                End If
                            Case "rechteck mit muster"
                                bildxs = layout_feld(i).x * bildx
                                bildys = layout_feld(i).y * bildy
                                bildbreites = layout_feld(i).breite * bildx
                                bildhöhes = layout_feld(i).höhe * bildy
                                ' Same as the filled rectangle, except that the fill uses the
                                ' field's stored pinsel brush.
                                bildgrafik.FillRectangle(layout_feld(i).pinsel, bildxs, bildys, bildbreites, bildhöhes)
                                If layout_feld(i).font_size > 0 Then
                                    Dim font_pinsel_fill As Pen = New Pen(Color.FromArgb(layout_feld(i).font_textrand), layout_feld(i).font_size)
                                    font_pinsel_fill.DashStyle = layout_feld(i).r_x
                                    bildgrafik.DrawRectangle(font_pinsel_fill, bildxs, bildys, bildbreites, bildhöhes)
                                    font_pinsel_fill.Dispose()
                                End If
                            Case "ellipse"
                                bildxs = layout_feld(i).x * bildx
                                bildys = layout_feld(i).y * bildy
                                bildbreites = layout_feld(i).breite * bildx
                                bildhöhes = layout_feld(i).höhe * bildy
                                Dim font_pinsel_fill As Pen = New Pen(layout_feld(i).farbe, layout_feld(i).font_size)
                                font_pinsel_fill.DashStyle = layout_feld(i).r_x
                                bildgrafik.DrawEllipse(font_pinsel_fill, bildxs, bildys, bildbreites, bildhöhes)
                                font_pinsel_fill.Dispose()
                            ' Circles and ellipses share one path; a circle differs only by having
                            ' equal breite and höhe.
                            Case "gefüllte ellipse", "gefüllter kreis"
                                bildxs = layout_feld(i).x * bildx
                                bildys = layout_feld(i).y * bildy
                                bildbreites = layout_feld(i).breite * bildx
                                bildhöhes = layout_feld(i).höhe * bildy
                                bildgrafik.FillEllipse(layout_feld(i).farbe, bildxs, bildys, bildbreites, bildhöhes)
                                If layout_feld(i).font_size > 0 Then
                                    Dim font_pinsel_fill As Pen = New Pen(Color.FromArgb(layout_feld(i).font_textrand), layout_feld(i).font_size)
                                    font_pinsel_fill.DashStyle = layout_feld(i).r_x
                                    bildgrafik.DrawEllipse(font_pinsel_fill, bildxs, bildys, bildbreites, bildhöhes)
                                    font_pinsel_fill.Dispose()
                                End If
                            ' Patterned ellipses and circles fill with the field's pinsel and take
                            ' the same optional border as the filled shapes.
                            Case "ellipse mit muster", "kreis mit muster"
                                bildxs = layout_feld(i).x * bildx
                                bildys = layout_feld(i).y * bildy
                                bildbreites = layout_feld(i).breite * bildx
                                bildhöhes = layout_feld(i).höhe * bildy
                                bildgrafik.FillEllipse(layout_feld(i).pinsel, bildxs, bildys, bildbreites, bildhöhes)
                                If layout_feld(i).font_size > 0 Then
                                    Dim font_pinsel_fill As Pen = New Pen(Color.FromArgb(layout_feld(i).font_textrand), layout_feld(i).font_size)
                                    font_pinsel_fill.DashStyle = layout_feld(i).r_x
                                    bildgrafik.DrawEllipse(font_pinsel_fill, bildxs, bildys, bildbreites, bildhöhes)
                                    font_pinsel_fill.Dispose()
                                End If
                        End Select
                    End If
                Next
            End With
        Finally
            ' Finally releases the Graphics even when a field throws; the exception then carries
            ' on, so no file is written in that case.
            If bildgrafik IsNot Nothing Then
                CType(bildgrafik, IDisposable).Dispose()
            End If
        End Try
        ' Only the exact value "GIF" picks the GIF file; any other value of momentane_art writes a
        ' BMP to tempfile.
        If momentane_art = "GIF" Then
            bild.Save(tempgif, Imaging.ImageFormat.Gif)
        Else
            bild.Save(tempfile, Imaging.ImageFormat.Bmp)
        End If

        ' The bitmap is released only after saving, because Save still reads its pixels.
        bild.Dispose()
    End Sub
End Class
