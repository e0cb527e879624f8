' A Windows Forms picture warper. It loads a picture into bild0 and lets the user pick a mode from
' a drop-down. It then shows a draggable overlay on PictureBox1: an arc with a handle, a guide
' line or V, a crop rectangle, or a sine curve. On mouse release or a button click it asks for
' confirmation and applies the change. Each warp first fills a per-column or per-row profile
' (werte2 or punkte) and the shared field maximum, then copies the picture strip by strip onto a
' new white canvas whose size is derived from maximum. Each edit first stores a clone in the
' bild_rette stack that Retour and Vorwärts walk, and a picture handed over through a temp file
' under My Documents is written back only when the user closes through Ende.
Imports System.IO
Public Class Form1
    ''' <summary>
    ''' The picture every tool reads and replaces; rotation, cropping, undo, redo, saving and the
    ''' temp-file hand-over all work on it.
    ''' </summary>
    Dim bild0 As Bitmap
    ''' <summary>
    ''' Preview canvas for the ellipse modes. It is the picture on a white area, enlarged when the
    ''' picture is wider than tall, so the arc handle can be dragged beyond the picture's own
    ''' height. It is shown instead of bild0 until a warp is confirmed.
    ''' </summary>
    Dim bild_extra As Bitmap
    ''' <summary>
    ''' Undo/redo snapshots; rette_bild_b, Retour and Vorwärts only use slots 0 to 9, with
    ''' rettezähler as the position just after the latest snapshot until it is clamped at 9.
    ''' </summary>
    Dim bild_rette(10) As Bitmap
    ''' <summary>
    ''' Strip step in pixels, kept at least 1 by Schrittweite_TextChanged; strips are drawn
    ''' 2*schritt wide, so in the loops that step by schritt each strip overlaps the next by
    ''' schritt.
    ''' </summary>
    Private schritt As Integer = 1
    ''' <summary>
    ''' Profile filled by ellipse, trapetz, trapetz_rechts, trapoben or trapunten and read by the
    ''' matching warp: one value per column for the ellipse and left/right trapezoid warps, one per
    ''' row for trapsoben.
    ''' </summary>
    Dim werte2 As Single()
    ''' <summary>
    ''' Canvas padding for the warps. Every profile builder resets it and raises it by Math.Max.
    ''' </summary>
    Dim maximum As Integer = 0
    ''' <summary>
    ''' Y-radius of the ellipse arc in pixels, set by dragging the handle and passed to ellipse as
    ''' the profile's peak height; the Kreisförmig items set it to half the picture width.
    ''' </summary>
    Dim radius As Integer = 200
    ''' <summary>
    ''' rec1 is the 24-pixel arc handle centred on the arc's apex; zuschneid is the crop rectangle,
    ''' and a width or height of zero or less means no rectangle is active.
    ''' </summary>
    Private rec1, zuschneid As Rectangle
    ''' <summary>
    ''' True once the current mode's warp has been applied; the paint handler then stops drawing
    ''' every overlay except the crop rectangle.
    ''' </summary>
    Dim erledigt As Boolean
    ''' <summary>
    ''' Where the left button went down (away from any crop edge) and where the pointer is while
    ''' dragging, both in picture coordinates.
    ''' </summary>
    Dim startpunkt As Point
    Dim endpunkt As Point
    ''' <summary>
    ''' Mirror image of endpunkt about startpunkt's x, forming the second arm of the V guide in the
    ''' upward and downward trapezoid modes.
    ''' </summary>
    Dim EndpunktLinks As Point
    ''' <summary>
    ''' Scroll positions that the drag auto-scroll moves in steps of 5; re-read from the panel on
    ''' mouse down and on every scroll.
    ''' </summary>
    Dim mausx As Integer
    Dim mausy As Integer
    Dim rettezähler As Integer
    ''' <summary>
    ''' Crop edge being dragged, holding one of the names aufm_rechteck returns; while it is empty a
    ''' drag draws a new rectangle.
    ''' </summary>
    Dim kante As String = ""
    ''' <summary>
    ''' Sine curve with one point per column, drawn as the preview and read by
    ''' sinus_ausführen_Click.
    ''' </summary>
    Dim punkte As PointF()
    ''' <summary>
    ''' True when the picture came from the temp file at start-up; then Open and Save are hidden,
    ''' and closing writes to or deletes that file instead of prompting.
    ''' </summary>
    Dim automatisch_geladen As Boolean
    Dim info1 As String = "Stellen Sie mit der Maus" + vbNewLine + "den y-Radius der Ellipse ein."
    Dim info2 As String = "Ziehen Sie mit der Maus" + vbNewLine + "einen Winkel für die Verzerrung auf."
    Dim info3 As String = "Legen Sie mit der Maus eine Linie an," + vbNewLine + "die den Winkel der Verzerrung beschreibt."
    ''' <summary>
    ''' Folder under My Documents holding the temp file that Form1_Shown reads and Form1_Closing
    ''' writes or deletes.
    ''' </summary>
    Dim tempfolder As String = FileIO.SpecialDirectories.MyDocuments & "\cydanor_ini"
    ''' <summary>
    ''' Cleared by every warp, rotation or sine warp; Form1_Closing offers to save while it is
    ''' False, unless the picture came from the temp file.
    ''' </summary>
    Dim gespeichert As Boolean = True
    ''' <summary>
    ''' True only when the current left press began inside rec1; the ellipse modes change the radius
    ''' only then, and mouse up clears it.
    ''' </summary>
    Dim auf_ellipse As Boolean
    ''' <summary>
    ''' Set by Ende just before closing, so a temp-file picture is written back; cleared again by
    ''' Open and at start-up.
    ''' </summary>
    Dim bewusst_beendet As Boolean

    ''' <summary>
    ''' Loads a JPEG or bitmap into bild0, disposing the previous one, and resets everything that
    ''' depends on its size. Cancelling the dialog leaves the picture and those settings unchanged.
    ''' </summary>
    Private Sub Öffne_Click(sender As Object, e As EventArgs) Handles Öffne.Click
        OpenFileDialog1.Filter = "Jpeg|*.JPG;*.JPEG|Bitmap|*.bmp"
        Dim ergebnis As DialogResult = OpenFileDialog1.ShowDialog

        If ergebnis = Windows.Forms.DialogResult.OK Then
            If bild0 IsNot Nothing Then
                bild0.Dispose()
            End If
            ' A 32-bit copy: libgdiplus (Mono) shows a clone of a loaded 24-bit picture blank.
            bild0 = New Bitmap(Image.FromFile(OpenFileDialog1.FileName))
            ' Keeps the arc handle inside the picture: a picture 150 pixels high with radius 200
            ' gets radius 130.
            radius = Math.Min(radius, bild0.Height - 20)
            PictureBox1.Image = bild0
            Fortschritt.Value = 0
            Fortschritt.Maximum = bild0.Width
            Fortschritt.Step = 100


            ' Centres the 24-pixel handle horizontally and on the apex of an upward arc that rises
            ' radius pixels above the bottom edge.
            rec1.X = bild0.Width / 2 - 12
            rec1.Y = bild0.Height - radius - 12
            rec1.Width = 24
            rec1.Height = 24

            Dreh90.Enabled = bild0 IsNot Nothing
            Dreh180.Enabled = bild0 IsNot Nothing
            Dreh270.Enabled = bild0 IsNot Nothing
            Zuschneiden.Enabled = bild0 IsNot Nothing
            ' Sizes the sine curve to one point per column of the new picture.
            ReDim Preserve punkte(bild0.Width - 1)
        End If
        ' Runs whether or not a file was chosen, so the mode menu stays disabled until some
        ' picture exists.
        ToolStripDropDownButton1.Enabled = bild0 IsNot Nothing
        bewusst_beendet = False
    End Sub
    ''' <summary>
    ''' Builds the sine preview from the combo-box texts. Val reads only the leading number, so an
    ''' empty or non-numeric text gives amplitude 0, and the frequency is raised to at least 1. Each
    ''' column x is treated as x degrees times the frequency, so frequency 1 gives one full wave
    ''' every 360 columns around the picture's bottom edge. With amplitude 30 on a picture 300 high,
    ''' y runs from 270 to 330 and maximum ends at about 330.
    ''' </summary>
    Sub sinus()
        Dim Amplitude1 As Integer = Val(Amplitude.Text)
        Dim Frequenz1 As Integer = Val(Frequenz.Text)
        Frequenz1 = Math.Max(1, Frequenz1)
        maximum = 0
        ' One point per column of the current picture, which an earlier warp may have widened.
        ReDim Preserve punkte(bild0.Width - 1)
        For x As Int32 = 0 To punkte.Count - 1
            punkte(x).X = x
            punkte(x).Y = Math.Sin(x * Math.PI / 180 * Frequenz1) * Amplitude1 + bild0.Height
            maximum = Math.Max(maximum, punkte(x).Y)
        Next

    End Sub
    ''' <summary>
    ''' Pushes a clone of bild0 onto the undo stack and enables Retour. rettezähler never passes 9:
    ''' once it is 9, the slots are moved down one place, dropping slot 0, before the clone goes
    ''' into slot 9. Callers invoke it before they replace or rotate bild0, so the stored clone is
    ''' the picture as it was before the edit.
    ''' </summary>
    Private Sub rette_bild_b()
        If rettezähler = 9 Then
            For i As Int32 = 0 To 8
                bild_rette(i) = bild_rette(i + 1)
            Next
        End If
        bild_rette(rettezähler) = bild0.Clone
        rettezähler += 1
        rettezähler = Math.Min(rettezähler, 9)
        Retour.Enabled = rettezähler > 0
    End Sub
    ''' <summary>
    ''' Fills wert with a half-ellipse profile of horizontal radius radius2 and vertical radius
    ''' radius1, one value per column, and returns the peak in maximum. The first loop covers the
    ''' left half from the edge inwards (y from radius2-1 down to 0), and the second mirrors it for
    ''' the right half. Width 400 and radius1 100: radius2 is 200, wert(0) is 0.5*sqrt(40000-39601),
    ''' about 10, wert(199) is 100, and maximum is 100.
    ''' </summary>
    Sub ellipse(ByRef wert() As Single, ByRef maximum As Single, ByVal radius1 As Single, ByVal radius2 As Single)
        ' One entry per column of the current picture, which an earlier warp may have changed in
        ' size.
        ReDim Preserve wert(bild0.Width - 1)
        maximum = 0
        Dim y As Integer
        Dim p As Integer = 0
        Dim r As Single = radius2 ^ 2
        For y = radius2 - 1 To 0 Step -1
            wert(p) = radius1 / radius2 * Math.Sqrt(r - y ^ 2)
            maximum = Math.Max(maximum, wert(p))
            p += 1
        Next
        For y = 1 To radius2 - 1
            wert(p) = radius1 / radius2 * Math.Sqrt(r - y ^ 2)
            maximum = Math.Max(maximum, wert(p))
            p += 1
        Next
    End Sub

    ''' <summary>
    ''' Paints the whole bitmap white, so areas no strip covers stay white rather than transparent.
    ''' </summary>
    Private Sub machweiss(ByRef bild As Bitmap)
        Using Zeichen As Graphics = Graphics.FromImage(bild)
            Zeichen.FillRectangle(New SolidBrush(Color.White), New Rectangle(0, 0, bild.Width, bild.Height))
        End Using
    End Sub

    ''' <summary>
    ''' Draws quelle of bild scaled into ziel, the scaling done by the transform: libgdiplus (Mono)
    ''' leaves a target rectangle unscaled when one of its sides keeps the source size.
    ''' </summary>
    Private Sub zeichne(ByVal Gr As Graphics, ByVal bild As Bitmap, ByVal ziel As Rectangle, ByVal quelle As Rectangle)
        ' A zero-area target draws nothing, so a strip whose profile value is 0 is skipped instead
        ' of being scaled to nothing.
        If ziel.Width * ziel.Height = 0 Then Return
        Gr.TranslateTransform(ziel.X, ziel.Y)
        Gr.ScaleTransform(ziel.Width / quelle.Width, ziel.Height / quelle.Height)
        Gr.DrawImage(bild, New Rectangle(0, 0, quelle.Width, quelle.Height), quelle, GraphicsUnit.Pixel)
        ' Reset so the same Graphics can draw the next strip starting from the identity transform.
        Gr.ResetTransform()
    End Sub

    ''' <summary>
    ''' Bends the picture upward along the profile without scaling. Each source strip keeps its
    ''' height and is moved down by maximum - werte(i), so the columns where the profile peaks stay
    ''' at the top and those near 0 sink by about maximum. With height 300 and maximum 100 the
    ''' canvas is 400 high: the centre strip covers y 0 to 300 and an edge strip about 100 to 400.
    ''' The caller must fill werte and the field maximum first.
    ''' </summary>
    Private Function Verzerr(ByVal bild As Bitmap, ByVal werte() As Single) As Bitmap
        Dim Breite As Integer = bild.Width
        Dim Höhe As Integer = bild.Height
        Dim dh As Integer = bild.Height + maximum
        Dim x As Single
        Dim vbild As New Bitmap(Breite, dh)
        machweiss(vbild)
        Me.Cursor = Cursors.WaitCursor
        x = bild.Height
        Fortschritt.Maximum = werte.Count
        Dim ausschnitt, quader As Rectangle
        Using Gr As Graphics = Graphics.FromImage(vbild)
            ' Only every schritt-th profile value is used; the strip's double width covers the
            ' columns in between.
            For i As Integer = 0 To werte.Count - 1 Step schritt
                quader.X = i
                quader.Y = 0
                quader.Width = 2 * schritt
                quader.Height = Höhe
                ausschnitt.X = i
                ausschnitt.Y = maximum - werte(i)

                ausschnitt.Width = 2 * schritt
                ausschnitt.Height = x
                Gr.DrawImage(bild, ausschnitt, quader, GraphicsUnit.Pixel)
                Fortschritt.Value = i
            Next
            Me.Cursor = Cursors.Default
            Fortschritt.Value = 0
        End Using
        erledigt = True
        gespeichert = False
        Return vbild
    End Function

    ''' <summary>
    ''' Counterpart of Verzerr for a downward bend: each unscaled strip is moved down by its own
    ''' profile value. With height 300 and maximum 100 the canvas is 400 high, the centre strip
    ''' lands at y 100 to 400, and edge strips stay near the top.
    ''' </summary>
    Private Function Verzerr_nach_unten(ByVal bild As Bitmap, ByVal werte() As Single) As Bitmap
        Dim Breite As Integer = bild.Width
        Dim Höhe As Integer = bild.Height
        Dim dh As Integer = bild.Height + maximum
        Dim x As Single
        Dim vbild As New Bitmap(Breite, dh)
        machweiss(vbild)
        Me.Cursor = Cursors.WaitCursor
        x = bild.Height
        Fortschritt.Maximum = werte.Count

        Dim ausschnitt, quader As Rectangle
        Using Gr As Graphics = Graphics.FromImage(vbild)
            For i As Integer = 0 To werte.Count - 1 Step schritt
                quader.X = i
                quader.Y = 0
                quader.Width = 2 * schritt
                quader.Height = Höhe
                ausschnitt.X = i
                ausschnitt.Y = werte(i)
                ausschnitt.Width = 2 * schritt
                ausschnitt.Height = x

                Gr.DrawImage(bild, ausschnitt, quader, GraphicsUnit.Pixel)
                Fortschritt.Value = i
            Next
            Me.Cursor = Cursors.Default
            Fortschritt.Value = 0
        End Using
        erledigt = True
        gespeichert = False
        Return vbild
    End Function

    ''' <summary>
    ''' Makes p the only checked item of the drop-down, shows its image on the button and ends crop
    ''' mode; without p it just unchecks every item. In both cases the sine controls are visible
    ''' only while Sinusförmig is checked, so leaving sine mode hides them.
    ''' </summary>
    Private Sub bereinige(Optional ByVal p As ToolStripMenuItem = Nothing)
        For Each c As ToolStripMenuItem In ToolStripDropDownButton1.DropDownItems
            c.Checked = False
        Next
        If p IsNot Nothing Then
            p.Checked = True
            ToolStripDropDownButton1.Image = p.Image
            Zuschneiden.Checked = False
        End If
        Frequenz.Visible = Sinusförmig.Checked
        Amplitude.Visible = Sinusförmig.Checked
        ToolStripLabel1.Visible = Sinusförmig.Checked
        ToolStripLabel2.Visible = Sinusförmig.Checked
        sinus_ausführen.Visible = Sinusförmig.Checked
    End Sub

    ''' <summary>
    ''' Prepares the downward ellipse preview. A picture wider than tall is drawn at the top of a
    ''' white canvas of Größe by Größe+300, so the handle can be dragged below the picture;
    ''' otherwise a clone of bild0 is used. A 600×400 picture gives a 600×900 canvas.
    ''' </summary>
    Private Sub EllipsenförmigNachUntenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EllipsenförmigNachUnten.Click
        bereinige(EllipsenförmigNachUnten)
        Dim Größe As Integer = Math.Max(bild0.Height, bild0.Width)
        If bild0.Height < Größe Then
            bild_extra = New Bitmap(Größe, Größe + 300)
            machweiss(bild_extra)
            Dim Gr As Graphics = Graphics.FromImage(bild_extra)
            Gr.DrawImage(bild0, New RectangleF(0, 0, bild0.Width, bild0.Height), New RectangleF(0, 0, bild0.Width, bild0.Height), GraphicsUnit.Pixel)

        Else
            bild_extra = bild0.Clone
        End If
        rec1.X = bild_extra.Width / 2 - 12
        ' The handle sits at y = radius, the lowest point of the downward arc that the paint
        ' handler hangs from the top edge.
        rec1.Y = radius - 12
        rec1.Width = 24
        rec1.Height = 24
        PictureBox1.Image = bild_extra
        erledigt = False
        PictureBox1.Refresh()
    End Sub

    ''' <summary>
    ''' Prepares the upward ellipse preview: the picture is drawn at the bottom of the enlarged
    ''' canvas, and the handle sits radius above the bottom edge. For a 600×400 picture the canvas
    ''' is 600×900, the picture covers y 500 to 900, and radius 200 puts the handle's top at 688.
    ''' </summary>
    Private Sub EllipsenförmigVerzerren_Click(sender As Object, e As EventArgs) Handles EllipsenförmigVerzerren.Click

        bereinige(EllipsenförmigVerzerren)
        Dim Größe As Integer = Math.Max(bild0.Height, bild0.Width)
        If bild0.Height < Größe Then
            bild_extra = New Bitmap(Größe, Größe + 300)
            machweiss(bild_extra)
            Dim Gr As Graphics = Graphics.FromImage(bild_extra)
            Gr.DrawImage(bild0, New RectangleF(0, bild_extra.Height - bild0.Height, bild0.Width, bild0.Height), New RectangleF(0, 0, bild0.Width, bild0.Height), GraphicsUnit.Pixel)

        Else
            bild_extra = bild0.Clone
        End If
        rec1.X = bild_extra.Width / 2 - 12
        rec1.Y = bild_extra.Height - radius - 12
        rec1.Width = 24
        rec1.Height = 24
        PictureBox1.Image = bild_extra
        erledigt = False
        ' Scrolls the panel to the bottom, where the picture and the arc are.
        Panel1.AutoScrollPosition = New Point(0, Panel1.VerticalScroll.Maximum)
        Panel1.AutoScrollPosition = New Point(0, Panel1.VerticalScroll.Maximum)
        PictureBox1.Refresh()
    End Sub

    ''' <summary>
    ''' Selects the left trapezoid mode; the guide line follows the pointer once the user drags.
    ''' </summary>
    Private Sub Verzerrelinks_Click(sender As Object, e As EventArgs) Handles Verzerrelinks.Click
        bereinige(Verzerrelinks)
        PictureBox1.Refresh()
        erledigt = False
    End Sub

    ''' <summary>
    ''' Rotates bild0 in place after storing an undo snapshot; the progress maximum follows the new
    ''' width, since a quarter turn swaps width and height.
    ''' </summary>
    Private Sub Dreh90_Click(sender As Object, e As EventArgs) Handles Dreh90.Click
        rette_bild_b()
        bild0.RotateFlip(RotateFlipType.Rotate90FlipNone)
        PictureBox1.Image = bild0
        Fortschritt.Maximum = bild0.Width
        gespeichert = False
        PictureBox1.Refresh()
    End Sub

    ''' <summary>
    ''' Same as Dreh90_Click, turning the other way.
    ''' </summary>
    Private Sub Dreh270_Click(sender As Object, e As EventArgs) Handles Dreh270.Click
        rette_bild_b()
        bild0.RotateFlip(RotateFlipType.Rotate270FlipNone)
        PictureBox1.Image = bild0
        Fortschritt.Maximum = bild0.Width
        gespeichert = False
        PictureBox1.Refresh()
    End Sub

    ''' <summary>
    ''' A half turn keeps the size, but the same steps are repeated for uniformity.
    ''' </summary>
    Private Sub Dreh180_Click(sender As Object, e As EventArgs) Handles Dreh180.Click
        rette_bild_b()
        bild0.RotateFlip(RotateFlipType.Rotate180FlipNone)
        PictureBox1.Image = bild0
        Fortschritt.Maximum = bild0.Width
        gespeichert = False
        PictureBox1.Refresh()
    End Sub

    ''' <summary>
    ''' Draws the overlay for the checked mode over the shown picture. The ellipse modes get the
    ''' arc, the handle and a hint, the trapezoid modes a guide line or V with a hint, and crop mode
    ''' its rectangle; sine mode gets the curve. The fonts and pens made here are created anew on
    ''' every paint.
    ''' </summary>
    Private Sub PictureBox1_Paint(sender As Object, e As PaintEventArgs) Handles PictureBox1.Paint
        Dim Gr As Graphics = e.Graphics
        Dim stift As New Pen(Color.Pink, 5)
        Dim schrift As New Font("Arial", 15, FontStyle.Bold)
        Dim infocolor As Color = Color.FromArgb(100, 0, 0, 0)
        ' Modes anchored at the bottom: the arc is the upper half of an ellipse whose top point
        ' lies radius above the bottom of bild_extra, matching how MouseMove derives radius.
        If EllipsenförmigVerzerren.Checked Or EllipsenförmigNachUntenStrecken.Checked Or EllipsenförmigeVerdickung.Checked Then
            If bild_extra IsNot Nothing And erledigt = False And radius > 0 Then
                Gr.DrawArc(stift, New Rectangle(0, bild_extra.Height - radius, bild_extra.Width, 2 * radius), 180, 180)
                Dim Stift1 As New Pen(Color.LightGreen, 2)
                Gr.DrawRectangle(Stift1, rec1)
                If info1 > "" Then
                    Gr.DrawString(info1, schrift, New SolidBrush(infocolor), New PointF(10, bild_extra.Height - 50))
                End If
            End If
        End If
        ' Modes anchored at the top: the arc is the lower half of an ellipse centred on the top
        ' edge, so its lowest point lies at y = radius.
        If EllipsenförmigNachUnten.Checked Or EllipsenförmigNachObenStrecken.Checked Or EllipsenförmigeVerengung.Checked Then
            If bild_extra IsNot Nothing And erledigt = False And radius > 0 Then

                Gr.DrawArc(stift, New Rectangle(0, 0 - radius, bild_extra.Width, 2 * radius), 0, 180)
                Dim Stift1 As New Pen(Color.LightGreen, 2)
                Gr.DrawRectangle(Stift1, rec1)
                If info1 > "" Then
                    Gr.DrawString(info1, schrift, New SolidBrush(infocolor), New PointF(10, 10))
                End If
            End If
        End If
        If (Verzerrelinks.Checked Or TrapezförmigVerzerrenNachRechts.Checked) And erledigt = False Then
            Gr.DrawLine(New Pen(Color.Pink, 2), startpunkt, endpunkt)
            If info3 > "" Then Gr.DrawString(info3, schrift, New SolidBrush(infocolor), New PointF(10, 0))
        End If

        ' The V: both arms start at startpunkt, and MouseMove keeps the left arm mirrored to the
        ' right one.
        If (TrapetzförmigNachOben.Checked Or TrapezförmigNachUnten.Checked) And erledigt = False Then
            Gr.DrawLine(New Pen(Color.Pink, 2), startpunkt, endpunkt)
            Gr.DrawLine(New Pen(Color.Pink, 2), startpunkt, EndpunktLinks)
            If info2 > "" Then Gr.DrawString(info2, schrift, New SolidBrush(infocolor), New PointF(10, 0))
        End If
        If Zuschneiden.Checked Then
            Gr.DrawRectangle(stift, zuschneid)
        End If
        If Sinusförmig.Checked And erledigt = False Then
            Gr.DrawLines(stift, punkte)
        End If
        schrift.Dispose()
        stift.Dispose()
    End Sub

    ''' <summary>
    ''' Hit test for the arc handle: strictly inside a 24×24 box at rec2's corner, whatever rec2's
    ''' own size, with border points excluded. With rec2 at (288, 676), x from 289 to 311 and y from
    ''' 677 to 699 count as hits.
    ''' </summary>
    Private Function im_Rechteck(ByVal rec2 As Rectangle, ByVal x As Integer, ByVal y As Integer) As Boolean
        If x > rec2.X And x < rec2.X + 24 And y > rec2.Y And y < rec2.Y + 24 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Names the crop-rectangle edge near (x, y), within under 3 pixels either side, or returns an
    ''' empty string. Side edges count only from the top to 5 pixels above the bottom, and top and
    ''' bottom edges only from the left side to 5 pixels before the right. For rectangle (100, 100,
    ''' 200, 150), (102, 150) is the left edge and (150, 251) the bottom edge. A rectangle of zero
    ''' or negative size never reports an edge.
    ''' </summary>
    Private Function aufm_rechteck(ByVal rechteck As Rectangle, ByVal x As Integer, ByVal y As Integer) As String
        If y > rechteck.Y And y < rechteck.Y - 5 + rechteck.Height Then
            If x > rechteck.X - 3 And x < rechteck.X + 3 Then
                Return "Linke Kante"
            End If
            If x > rechteck.X + rechteck.Width - 3 And x < rechteck.X + rechteck.Width + 3 Then
                Return "Rechte Kante"
            End If
        End If
        If x > rechteck.X And x < rechteck.X + rechteck.Width - 5 Then
            If y > rechteck.Y - 3 And y < rechteck.Y + 3 Then
                Return "Obere Kante"
            End If
            If y > rechteck.Y + rechteck.Height - 3 And y < rechteck.Y + rechteck.Height + 3 Then
                Return "Untere Kante"
            End If
        End If
        Return ""
    End Function


    ''' <summary>
    ''' Handles every pointer move. With the left button held it auto-scrolls near the panel edges
    ''' and then does what the checked mode needs: it moves the arc handle, the guide line or the
    ''' crop rectangle. Without a drag in crop mode it only sets the resize cursor over crop edges.
    ''' </summary>
    Private Sub PictureBox1_MouseMove(sender As Object, e As MouseEventArgs) Handles PictureBox1.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' e.X is in picture coordinates, so the visible part runs from the scroll value to the
            ' scroll value plus the panel width. Within 20 pixels of either side, or 40 pixels
            ' vertically, the panel scrolls 5 pixels per move, clamped to 0 and the scroll
            ' maximum.
            If e.X > Panel1.HorizontalScroll.Value + Panel1.Width - 20 Then
                mausx += 5
                mausx = Math.Min(Panel1.HorizontalScroll.Maximum, mausx)
                Panel1.HorizontalScroll.Value = mausx
            End If
            If e.X < 20 + Panel1.HorizontalScroll.Value Then
                mausx -= 5
                mausx = Math.Max(0, mausx)
                Panel1.HorizontalScroll.Value = mausx
            End If
            If e.Y > Panel1.Height + Panel1.VerticalScroll.Value - 40 Then
                mausy += 5
                mausy = Math.Min(Panel1.VerticalScroll.Maximum, mausy)
                Panel1.VerticalScroll.Value = mausy
            End If
            If e.Y < 40 + Panel1.VerticalScroll.Value Then
                mausy -= 5
                mausy = Math.Max(0, mausy)
                Panel1.VerticalScroll.Value = mausy
            End If
        End If
        If EllipsenförmigVerzerren.Checked Or EllipsenförmigNachUntenStrecken.Checked Or EllipsenförmigeVerdickung.Checked Then
            If im_Rechteck(rec1, e.X, e.Y) Then
                PictureBox1.Cursor = Cursors.Hand
            Else
                PictureBox1.Cursor = Cursors.Arrow
            End If
            If e.Button = Windows.Forms.MouseButtons.Left Then
                If auf_ellipse Then
                    ' radius is the pointer's distance above the bottom of bild_extra: on a canvas
                    ' 900 high, y 600 gives radius 300 and moves the handle's top to 588.
                    radius = bild_extra.Height - e.Y
                    rec1.Y = e.Y - 12
                    PictureBox1.Refresh()
                End If
            End If
        End If
        If EllipsenförmigNachUnten.Checked Or EllipsenförmigNachObenStrecken.Checked Or EllipsenförmigeVerengung.Checked Then
            If im_Rechteck(rec1, e.X, e.Y) Then
                PictureBox1.Cursor = Cursors.Hand
            Else
                PictureBox1.Cursor = Cursors.Arrow
            End If
            If e.Button = Windows.Forms.MouseButtons.Left Then
                If auf_ellipse Then
                    ' For the top-anchored modes the radius is simply the pointer's y.
                    radius = e.Y
                    rec1.Y = e.Y - 12
                    PictureBox1.Refresh()
                End If
            End If
        End If
        If (Verzerrelinks.Checked Or TrapezförmigVerzerrenNachRechts.Checked) And e.Button = Windows.Forms.MouseButtons.Left Then
            endpunkt.X = e.X
            endpunkt.Y = e.Y
            PictureBox1.Refresh()
        End If
        If (TrapetzförmigNachOben.Checked Or TrapezförmigNachUnten.Checked) And e.Button = Windows.Forms.MouseButtons.Left Then
            endpunkt.X = e.X
            endpunkt.Y = e.Y
            ' Mirrors the drag about startpunkt: a start at x 300 and a pointer at x 420 put the
            ' left arm's end at x 180, at the same y.
            EndpunktLinks.X = startpunkt.X - (endpunkt.X - startpunkt.X)
            EndpunktLinks.Y = endpunkt.Y
            PictureBox1.Refresh()
        End If

        If Zuschneiden.Checked And e.Button = Windows.Forms.MouseButtons.Left Then
            ' Tested on the rectangle as it stood before this move; the same 5-pixel limit guards
            ' Schneiden_Click.
            Schneiden.Enabled = zuschneid.Width > 5 And zuschneid.Height > 5
            ' No edge grabbed: the rectangle spans from the press point to the pointer, so
            ' dragging left or up gives a negative width or height, which Schneiden does not crop.
            If kante = "" Then
                endpunkt.X = e.X
                endpunkt.Y = e.Y
                zuschneid.X = startpunkt.X
                zuschneid.Y = startpunkt.Y
                zuschneid.Width = e.X - startpunkt.X
                zuschneid.Height = e.Y - startpunkt.Y
            Else

                Dim differenz As Integer
                ' Moving the left or top edge shifts the origin and grows the size by the same
                ' amount, so the opposite edge stays put. X 100, width 200 and pointer x 80 give X
                ' 80 and width 220, with the right edge still at 300.
                Select Case kante
                    Case "Linke Kante"
                        differenz = zuschneid.X - e.X
                        zuschneid.X = e.X
                        zuschneid.Width += differenz
                    Case "Rechte Kante"
                        zuschneid.Width = e.X - zuschneid.X
                    Case "Obere Kante"
                        differenz = zuschneid.Y - e.Y
                        zuschneid.Y = e.Y
                        zuschneid.Height += differenz
                    Case "Untere Kante"
                        zuschneid.Height = e.Y - zuschneid.Y
                End Select
                ' Once an edge is dragged past the opposite one, the grab ends, and further moves
                ' draw the rectangle from startpunkt again.
                If zuschneid.Width <= 0 Or zuschneid.Height <= 0 Then
                    kante = ""
                    PictureBox1.Cursor = Cursors.Arrow
                End If
            End If
            PictureBox1.Refresh()
        Else
            If Zuschneiden.Checked And zuschneid.Width > 0 And zuschneid.Height > 0 Then
                ' A local variable, so hovering only changes the cursor; an edge drag is started
                ' by MouseDown.
                Dim kante As String = aufm_rechteck(zuschneid, e.X, e.Y)
                Select Case kante
                    Case "Obere Kante", "Untere Kante"
                        PictureBox1.Cursor = Cursors.SizeNS
                    Case "Linke Kante", "Rechte Kante"
                        PictureBox1.Cursor = Cursors.SizeWE
                    Case ""
                        PictureBox1.Cursor = Cursors.Arrow
                End Select
            End If

        End If
    End Sub

    ''' <summary>
    ''' Applies the checked mode's warp when the button is released, after a yes/no question; any
    ''' release in such a mode asks. Each branch first builds the profile in werte2 and the field
    ''' maximum, because the warp functions size their canvas from maximum. It then stores an undo
    ''' snapshot and replaces bild0 with the result.
    ''' </summary>
    Private Sub PictureBox1_MouseUp(sender As Object, e As MouseEventArgs) Handles PictureBox1.MouseUp
        auf_ellipse = False
        If EllipsenförmigVerzerren.Checked Then
            Dim a As MsgBoxResult = MsgBox("Soll das Bild in Form dieser Ellipse verzerrt werden?", vbYesNo, "Ellipsenverzerrung")
            If a = MsgBoxResult.Yes Then
                ' The horizontal radius is half the width, so the profile spans the picture and
                ' peaks at radius in the middle column.
                ellipse(werte2, maximum, radius, bild0.Width / 2)
                rette_bild_b()
                PictureBox1.Image = Verzerr(bild0, werte2)

                PictureBox1.Refresh()
                ' bild0 takes the warped result, and the preview canvas is no longer needed.
                bild0 = PictureBox1.Image
                bild_extra.Dispose()

            End If
        End If
        If EllipsenförmigNachUnten.Checked Then
            Dim a As MsgBoxResult = MsgBox("Soll das Bild in Form dieser Ellipse verzerrt werden?", vbYesNo, "Ellipsenverzerrung")
            If a = MsgBoxResult.Yes Then
                ellipse(werte2, maximum, radius, bild0.Width / 2)
                rette_bild_b()
                PictureBox1.Image = Verzerr_nach_unten(bild0, werte2)
                PictureBox1.Refresh()
                bild0 = PictureBox1.Image
                bild_extra.Dispose()
            End If
        End If
        If EllipsenförmigNachUntenStrecken.Checked Then
            Dim a As MsgBoxResult = MsgBox("Soll das Bild in Form dieser Ellipse verzerrt werden?", vbYesNo, "Ellipsenverzerrung")
            If a = MsgBoxResult.Yes Then
                ellipse(werte2, maximum, radius, bild0.Width / 2)
                rette_bild_b()
                bild0 = streck_unten(bild0, werte2)
                PictureBox1.Image = bild0
                erledigt = True
                PictureBox1.Refresh()

            End If
        End If
        If EllipsenförmigNachObenStrecken.Checked Then
            Dim a As MsgBoxResult = MsgBox("Soll das Bild in Form dieser Ellipse verzerrt werden?", vbYesNo, "Ellipsenverzerrung")
            If a = MsgBoxResult.Yes Then
                ellipse(werte2, maximum, radius, bild0.Width / 2)
                rette_bild_b()
                bild0 = streck_oben(bild0, werte2)
                PictureBox1.Image = bild0
                erledigt = True
                PictureBox1.Refresh()

            End If
        End If
        If EllipsenförmigeVerdickung.Checked Then
            Dim a As MsgBoxResult = MsgBox("Wollen Sie das Bild in der Mitte ellipsenförmig verdicken?", vbYesNo, "Ellipsenförmige Verdickung")
            If a = MsgBoxResult.Yes Then
                ellipse(werte2, maximum, radius, bild0.Width / 2)
                rette_bild_b()
                bild0 = verdicke(bild0, werte2)
                PictureBox1.Image = bild0
                erledigt = True
                PictureBox1.Refresh()

            End If
        End If
        If EllipsenförmigeVerengung.Checked Then
            Dim a As MsgBoxResult = MsgBox("Wollen Sie das Bild links und rechts ellipsenförmig verdicken?", vbYesNo, "Ellipsenförmige Verdickung")
            If a = MsgBoxResult.Yes Then
                ellipse(werte2, maximum, radius, bild0.Width / 2)
                rette_bild_b()
                bild0 = verenge(bild0, werte2)
                PictureBox1.Image = bild0
                erledigt = True
                PictureBox1.Refresh()

            End If
        End If
        If Verzerrelinks.Checked Then
            Dim a As MsgBoxResult = MsgBox("Soll das Bild trapezförmig nach links verzerrt werden, dass diese Linie in die Waagerechte kommt?", vbYesNo, "Verzerren")
            If a = MsgBoxResult.Yes Then
                ' An Integer used as a condition is True when it is non-zero, so a vertical line
                ' (equal x) gets the error message instead of a division by zero.
                If startpunkt.X - endpunkt.X Then
                    ' Start (100, 300) and end (400, 200) give (300-200)/(100-400) = -1/3.
                    Dim steigung As Single = (startpunkt.Y - endpunkt.Y) / (startpunkt.X - endpunkt.X)
                    trapetz(werte2, maximum, steigung)
                    rette_bild_b()
                    bild0 = verzerre_trapetz_nach_links(bild0, werte2)
                    PictureBox1.Image = bild0
                    erledigt = True
                    PictureBox1.Refresh()
                Else
                    MsgBox("Sie haben durch Ihre Linie eine unendliche Steigung bestimmt. So kann kein Bild verzerrt werden.", vbCritical, "Fehler")
                End If


            End If
        End If
        If TrapezförmigVerzerrenNachRechts.Checked Then
            Dim a As MsgBoxResult = MsgBox("Soll das Bild trapezförmig nach rechts verzerrt werden, dass diese Linie in die Waagerechte kommt?", vbYesNo, "Verzerren")
            If a = MsgBoxResult.Yes Then
                If endpunkt.X - startpunkt.X Then
                    ' The same points give 100/300 = 1/3 here, because the x difference is taken
                    ' the other way round.
                    Dim steigung As Single = (startpunkt.Y - endpunkt.Y) / (endpunkt.X - startpunkt.X)
                    trapetz_rechts(werte2, maximum, steigung)
                    rette_bild_b()
                    ' Left and right trapezoids share the same column stretch; only the profile
                    ' differs.
                    bild0 = verzerre_trapetz_nach_links(bild0, werte2)
                    PictureBox1.Image = bild0
                    erledigt = True
                    PictureBox1.Refresh()
                Else
                    MsgBox("Sie haben durch Ihre Linie eine unendliche Steigung bestimmt. So kann kein Bild verzerrt werden.", vbCritical, "Fehler")
                End If

            End If
        End If
        If TrapetzförmigNachOben.Checked Then
            Dim a As MsgBoxResult = MsgBox("Soll das Bild trapezförmig nach oben verzerrt werden?", vbYesNo, "Verzerren")
            If a = MsgBoxResult.Yes Then
                ' Horizontal spread per pixel of vertical drag, as a positive number: a V arm 120
                ' pixels wide and 240 high gives 0.5.
                Dim steigung As Single = Math.Abs((endpunkt.X - startpunkt.X) / (startpunkt.Y - endpunkt.Y))
                trapoben(werte2, maximum, steigung)
                rette_bild_b()
                PictureBox1.Image = trapsoben(bild0, werte2)
                bild0 = PictureBox1.Image
                erledigt = True
                PictureBox1.Refresh()

            End If
        End If
        If TrapezförmigNachUnten.Checked Then
            Dim a As MsgBoxResult = MsgBox("Soll das Bild trapezförmig nach unten verzerrt werden?", vbYesNo, "Verzerren")
            If a = MsgBoxResult.Yes Then
                Dim steigung As Single = Math.Abs((endpunkt.X - startpunkt.X) / (startpunkt.Y - endpunkt.Y))
                trapunten(werte2, maximum, steigung)
                rette_bild_b()
                bild0 = trapsoben(bild0, werte2)
                PictureBox1.Image = bild0
                erledigt = True
                PictureBox1.Refresh()

            End If
        End If
        If Zuschneiden.Checked Then
            kante = ""
        End If
    End Sub
    ''' <summary>
    ''' Column warp on a canvas 2*maximum taller than the picture. Each strip, scaled by zeichne,
    ''' starts at its profile value, and its height is reduced by twice that value. Columns where
    ''' the profile is highest therefore start lowest and end up shortest. This loop advances one
    ''' column at a time rather than by schritt.
    ''' </summary>
    Private Function verenge(ByVal bild As Bitmap, ByVal wert() As Single) As Bitmap
        Dim p As New Bitmap(bild0.Width, bild0.Height + 2 * maximum)
        machweiss(p)
        Dim ausschnitt, quader As Rectangle
        Using Gr As Graphics = Graphics.FromImage(p)
            Fortschritt.Value = 0
            Fortschritt.Maximum = wert.Count - 1
            For j As Integer = 0 To wert.Count - 1
                quader.X = j
                quader.Y = 0
                quader.Width = schritt * 2
                quader.Height = bild.Height
                ausschnitt.X = j
                ' (p.Height - bild.Height) / 2 equals maximum, so the top works out to wert(j).
                ausschnitt.Y = (p.Height - bild.Height) / 2 - maximum + wert(j)
                ausschnitt.Width = schritt * 2
                ausschnitt.Height = bild.Height / 2 + 2 * maximum - 2 * wert(j)
                zeichne(Gr, bild, ausschnitt, quader)
                Fortschritt.Value = j
            Next
            Fortschritt.Value = 0
        End Using
        Return p
    End Function

    ''' <summary>
    ''' Scales each strip to twice its profile value and centres it vertically on a canvas 2*maximum
    ''' taller than the picture. The picture thus swells to the full 2*maximum where the profile
    ''' peaks and thins towards the edges. With height 300 and maximum 100 the canvas is 500 high,
    ''' and the centre strip spans y 150 to 350.
    ''' </summary>
    Private Function verdicke(ByVal bild As Bitmap, ByVal wert() As Single) As Bitmap
        Dim p As New Bitmap(bild0.Width, bild0.Height + 2 * maximum)
        machweiss(p)
        Dim ausschnitt, quader As Rectangle
        Using Gr As Graphics = Graphics.FromImage(p)
            Fortschritt.Value = 0
            Fortschritt.Maximum = wert.Count - 1
            For j As Integer = 0 To wert.Count - 1 Step schritt
                quader.X = j
                quader.Y = 0
                quader.Width = schritt * 2
                quader.Height = bild.Height
                ausschnitt.X = j
                ausschnitt.Y = p.Height / 2 - wert(j)
                ausschnitt.Width = schritt * 2
                ausschnitt.Height = 2 * wert(j)
                zeichne(Gr, bild, ausschnitt, quader)
                Fortschritt.Value = j
            Next
            Fortschritt.Value = 0
        End Using
        Return p
    End Function

    ''' <summary>
    ''' Stretches each strip from its profile value down to the bottom of a canvas maximum taller
    ''' than the picture. With height 300 and maximum 100 the canvas is 400 high. The middle strip
    ''' keeps its 300 pixels at y 100 to 400, while an edge strip with a value near 0 stretches to
    ''' almost 400, so the sides rise above the middle.
    ''' </summary>
    Private Function streck_oben(ByVal bild As Bitmap, ByVal wert() As Single) As Bitmap
        Dim p As New Bitmap(bild0.Width, bild0.Height + maximum)
        machweiss(p)
        Fortschritt.Value = 0
        Fortschritt.Maximum = wert.Count
        Dim ausschnitt, quader As Rectangle
        Using Gr As Graphics = Graphics.FromImage(p)
            For j As Integer = 0 To wert.Count - 1 Step schritt
                quader.X = j
                quader.Y = 0
                quader.Width = schritt * 2
                quader.Height = bild.Height
                ausschnitt.X = j
                ausschnitt.Y = wert(j)
                ausschnitt.Width = schritt * 2
                ausschnitt.Height = p.Height - wert(j)
                zeichne(Gr, bild, ausschnitt, quader)
                Fortschritt.Value = j
            Next
        End Using
        Fortschritt.Value = 0
        Return p
    End Function

    ''' <summary>
    ''' Same canvas, but every strip starts at the top and is p.Height - wert(j) tall. The middle
    ''' keeps its 300 pixels while the edges stretch to almost 400, so the sides reach below the
    ''' middle.
    ''' </summary>
    Private Function streck_unten(ByVal bild As Bitmap, ByVal wert() As Single) As Bitmap
        Dim p As New Bitmap(bild0.Width, bild0.Height + maximum)
        machweiss(p)
        Fortschritt.Value = 0
        Fortschritt.Maximum = wert.Count
        Dim ausschnitt, quader As Rectangle
        Using Gr As Graphics = Graphics.FromImage(p)
            For j As Integer = 0 To wert.Count - 1 Step schritt
                quader.X = j
                quader.Y = 0
                quader.Width = schritt * 2
                quader.Height = bild.Height
                ausschnitt.X = j
                ausschnitt.Y = 0
                ausschnitt.Width = schritt * 2
                ausschnitt.Height = p.Height - wert(j)
                zeichne(Gr, bild, ausschnitt, quader)
                Fortschritt.Value = j
            Next
        End Using
        Fortschritt.Value = 0
        Return p
    End Function

    ''' <summary>
    ''' Row warp: each horizontal strip of the picture is scaled to width wert(j) and centred on a
    ''' canvas maximum wide, so rows with larger values spread wider. It serves both the upward and
    ''' downward trapezoid; trapoben or trapunten must first fill one value per row and set maximum
    ''' to the widest.
    ''' </summary>
    Private Function trapsoben(ByVal bild As Bitmap, ByVal wert() As Single) As Bitmap
        Dim p As New Bitmap(maximum, bild0.Height)
        machweiss(p)
        Fortschritt.Maximum = wert.Count
        Dim ausschnitt, quader As Rectangle
        Dim wb As Integer
        Using Gr As Graphics = Graphics.FromImage(p)
            For j As Integer = 0 To wert.Count - 1 Step schritt
                wb = wert(j)
                ' Centring: on a canvas 700 wide, a row 401 wide gets (700-401)/2 = 149.5, stored
                ' as x 150.
                ausschnitt.X = (p.Width - wb) / 2
                ausschnitt.Y = j
                ausschnitt.Width = wb
                ausschnitt.Height = schritt * 2
                quader.X = 0
                quader.Y = j
                quader.Width = bild.Width
                quader.Height = schritt * 2
                zeichne(Gr, bild, ausschnitt, quader)
                Fortschritt.Value = j
            Next
        End Using
        Fortschritt.Value = 0
        gespeichert = False
        Return p
    End Function

    ''' <summary>
    ''' Row widths that grow downward: row i gets the picture width plus 2*i*steig, so the bottom
    ''' row is widest. Width 400, height 300 and steig 0.5 give row 0 a width of 400 and row 299 a
    ''' width of 699, which is also maxi.
    ''' </summary>
    Private Sub trapunten(ByRef wert() As Single, ByRef maxi As Single, ByVal steig As Single)
        ReDim Preserve wert(bild0.Height - 1)
        maxi = 0
        For i As Integer = 0 To wert.Count - 1
            wert(i) = bild0.Width + i * steig * 2
            maxi = Math.Max(wert(i), maxi)
        Next
    End Sub

    ''' <summary>
    ''' Reverse of trapunten: the last row gets width + 2*steig and row 0 width + 2*height*steig, so
    ''' the top is widest. Width 400, height 300 and steig 0.5 give row 299 a width of 401, row 0 a
    ''' width of 700, and maxi 700.
    ''' </summary>
    Private Sub trapoben(ByRef wert() As Single, ByRef maxi As Integer, ByVal steig As Single)
        ReDim Preserve wert(bild0.Height - 1)
        maxi = 0
        Dim d As Integer

        For i As Integer = 1 To wert.Count
            d = wert.Count - i
            wert(d) = bild0.Width + i * steig * 2
            maxi = Math.Max(wert(d), maxi)
        Next
    End Sub

    ''' <summary>
    ''' Column heights for the left trapezoid: the rightmost column gets height + steig and column 0
    ''' height + width*steig. A negative slope therefore shrinks the left side and a positive one
    ''' grows it. Width 600, height 300 and steig -1/3 give column 0 a height of 100 and column 599
    ''' about 299.7, and maxi, an Integer, ends at 300.
    ''' </summary>
    Private Sub trapetz(ByRef wert() As Single, ByRef maxi As Integer, ByVal steig As Single)
        ReDim Preserve wert(bild0.Width - 1)
        maxi = 0

        For i As Integer = 1 To bild0.Width
            wert(bild0.Width - i) = bild0.Height + i * steig
            maxi = Math.Max(maxi, wert(bild0.Width - i))
        Next
    End Sub

    ''' <summary>
    ''' Right-hand counterpart: column i gets height + i*steig, so column 0 keeps the picture height
    ''' and a positive slope raises the right side. Width 600, height 300 and steig 1/3 give column
    ''' 599 about 499.7 and maxi 500.
    ''' </summary>
    Private Sub trapetz_rechts(ByRef wert() As Single, ByRef maxi As Integer, ByVal steig As Single)
        ReDim Preserve wert(bild0.Width - 1)
        maxi = 0

        For i As Integer = 0 To bild0.Width - 1
            wert(i) = bild0.Height + i * steig
            maxi = Math.Max(maxi, wert(i))
        Next
    End Sub


    ''' <summary>
    ''' Scales each column strip to its profile height from the top of a canvas maximum high. The
    ''' top edge stays straight while the bottom edge follows the profile, which gives the trapezoid
    ''' shape.
    ''' </summary>
    Private Function verzerre_trapetz_nach_links(ByVal bild As Bitmap, ByVal wert() As Single) As Bitmap
        Dim p As New Bitmap(bild0.Width, maximum)
        machweiss(p)
        rette_bild_b()
        Fortschritt.Value = 0
        Fortschritt.Maximum = wert.Count - 1
        Dim ausschnitt, quader As Rectangle
        Using Gr As Graphics = Graphics.FromImage(p)
            For i As Integer = 0 To wert.Count - 1 Step schritt
                ausschnitt.X = i
                ausschnitt.Y = 0
                ausschnitt.Width = 2 * schritt
                ausschnitt.Height = wert(i)
                quader.X = i
                quader.Y = 0
                quader.Width = 2 * schritt
                quader.Height = bild0.Height
                zeichne(Gr, bild, ausschnitt, quader)
                Fortschritt.Value = i
            Next
            Fortschritt.Value = 0
        End Using
        gespeichert = False
        Return p
    End Function

    ''' <summary>
    ''' Applies a circular arch in one step. With radius equal to half the width the profile is a
    ''' semicircle peaking at width/2, and Verzerr pushes the edges of a 400-wide picture down by up
    ''' to 200 pixels.
    ''' </summary>
    Private Sub KreisförmigNachObenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles KreisförmigNachObenToolStripMenuItem.Click
        bereinige(KreisförmigNachObenToolStripMenuItem)
        radius = bild0.Width / 2
        Dim a As MsgBoxResult = MsgBox("Soll das Bild auf einem Kreisbogen nach oben verzerrt werden?", vbYesNo, "Kreisform")
        If a = MsgBoxResult.Yes Then
            ellipse(werte2, maximum, radius, bild0.Width / 2)
            rette_bild_b()
            PictureBox1.Image = Verzerr(bild0, werte2)
            PictureBox1.Refresh()
            bild0 = PictureBox1.Image

        End If
    End Sub

    ''' <summary>
    ''' Same semicircle, applied with Verzerr_nach_unten, so the middle of the picture sinks by half
    ''' its width.
    ''' </summary>
    Private Sub KreisförmigNachUntenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles KreisförmigNachUntenToolStripMenuItem.Click
        bereinige(KreisförmigNachUntenToolStripMenuItem)
        radius = bild0.Width / 2
        Dim a As MsgBoxResult = MsgBox("Soll das Bild auf einem Kreisbogen nach unten verzerrt werden?", vbYesNo, "Kreisform")
        If a = MsgBoxResult.Yes Then
            ellipse(werte2, maximum, radius, bild0.Width / 2)
            rette_bild_b()
            PictureBox1.Image = Verzerr_nach_unten(bild0, werte2)
            PictureBox1.Refresh()
            bild0 = PictureBox1.Image

        End If
    End Sub

    ''' <summary>
    ''' A left press away from any crop edge starts a new drag. It records startpunkt, syncs the
    ''' scroll trackers and notes whether the press hit the arc handle. A left press on a crop edge
    ''' sets kante instead, so MouseMove resizes that edge; other buttons do nothing.
    ''' </summary>
    Private Sub PictureBox1_MouseDown(sender As Object, e As MouseEventArgs) Handles PictureBox1.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left And aufm_rechteck(zuschneid, e.X, e.Y) = "" Then
            startpunkt.X = e.X
            startpunkt.Y = e.Y
            mausx = Panel1.HorizontalScroll.Value
            mausy = Panel1.VerticalScroll.Value
            auf_ellipse = im_Rechteck(rec1, e.X, e.Y)
        Else
            If e.Button = Windows.Forms.MouseButtons.Left Then
                kante = aufm_rechteck(zuschneid, e.X, e.Y)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Selects the right trapezoid mode; the guide line follows the pointer once the user drags.
    ''' </summary>
    Private Sub TrapezförmigVerzerrenNachRechts_Click(sender As Object, e As EventArgs) Handles TrapezförmigVerzerrenNachRechts.Click
        bereinige(TrapezförmigVerzerrenNachRechts)
        PictureBox1.Refresh()
        erledigt = False
    End Sub

    ''' <summary>
    ''' Selects the upward trapezoid mode, whose V guide appears while dragging.
    ''' </summary>
    Private Sub TrapetzförmigNachOben_Click(sender As Object, e As EventArgs) Handles TrapetzförmigNachOben.Click
        bereinige(TrapetzförmigNachOben)

        PictureBox1.Refresh()
        erledigt = False
    End Sub

    ''' <summary>
    ''' Leaves every drop-down mode; if crop mode is unchecked at this point, the rectangle
    ''' collapses, so it is no longer drawn as a box or hit-tested.
    ''' </summary>
    Private Sub Zuschneiden_Click(sender As Object, e As EventArgs) Handles Zuschneiden.Click
        bereinige()
        If Zuschneiden.Checked = False Then
            zuschneid.Width = 0
            zuschneid.Height = 0
            PictureBox1.Refresh()
        End If

    End Sub

    ''' <summary>
    ''' Crops bild0 to zuschneid when both sides exceed 5 pixels, which also passes over a negative
    ''' rectangle drawn up or left. The region is copied unscaled into a new white bitmap of that
    ''' size. The crop then resets to -5 by -5, for which aufm_rechteck reports no edge, and crop
    ''' mode ends.
    ''' </summary>
    Private Sub Schneiden_Click(sender As Object, e As EventArgs) Handles Schneiden.Click
        If zuschneid.Width > 5 And zuschneid.Height > 5 Then
            Dim p As New Bitmap(zuschneid.Width, zuschneid.Height)
            machweiss(p)
            rette_bild_b()
            Using Gr As Graphics = Graphics.FromImage(p)
                Dim ursprung As New Rectangle
                ursprung.X = 0
                ursprung.Y = 0
                ursprung.Width = zuschneid.Width
                ursprung.Height = zuschneid.Height
                Dim ziel As Rectangle = zuschneid
                ' The source is zuschneid in bild0's pixels; the destination starts at the new
                ' bitmap's origin.
                Gr.DrawImage(bild0, ursprung, ziel, GraphicsUnit.Pixel)
                bild0 = p.Clone
                PictureBox1.Image = bild0
            End Using
            p.Dispose()
            zuschneid.Width = -5
            zuschneid.Height = -5
            Zuschneiden.Checked = False
            PictureBox1.Cursor = Cursors.Arrow
            PictureBox1.Refresh()
        End If

    End Sub

    ''' <summary>
    ''' Val reads the leading number: "3.7" becomes 4 after the Integer conversion, and empty or
    ''' non-numeric text gives 0, which is raised to 1. Writing the text back shows the value
    ''' actually used.
    ''' </summary>
    Private Sub Schrittweite_TextChanged(sender As Object, e As EventArgs) Handles Schrittweite.TextChanged
        schritt = Val(Schrittweite.Text)
        schritt = Math.Max(1, schritt)
        Schrittweite.Text = schritt.ToString
    End Sub

    ''' <summary>
    ''' Steps back one snapshot. It first pushes the current picture, so Vorwärts can return to it,
    ''' then moves rettezähler back by two. With snapshots in slots 0 to 2, the push fills slot 3,
    ''' and the counter goes to 4 and then 2, loading the picture from before the last edit. The
    ''' modes are cleared, and both buttons follow the neighbouring slots.
    ''' </summary>
    Private Sub Retour_Click(sender As Object, e As EventArgs) Handles Retour.Click
        If rettezähler > 0 Then
            If bild_rette(rettezähler - 1) IsNot Nothing Then
                rette_bild_b()
                erledigt = False
                rettezähler -= 2
                bild0 = bild_rette(rettezähler)
                PictureBox1.Image = bild0
                bereinige()
                PictureBox1.Refresh()
                Vorwärts.Enabled = rettezähler < 9 AndAlso bild_rette(rettezähler + 1) IsNot Nothing
                Retour.Enabled = rettezähler > 0 AndAlso bild_rette(rettezähler - 1) IsNot Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' Moves to the next snapshot if that slot is filled, for example from slot 2 back to slot 3
    ''' after Retour. It clears the modes and updates both buttons.
    ''' </summary>
    Private Sub Vorwärts_Click(sender As Object, e As EventArgs) Handles Vorwärts.Click
        If rettezähler < 9 AndAlso bild_rette(rettezähler + 1) IsNot Nothing Then
            erledigt = False
            rettezähler += 1
            bild0 = bild_rette(rettezähler)
            PictureBox1.Image = bild0
            bereinige()
            PictureBox1.Refresh()
            Vorwärts.Enabled = rettezähler < 9 AndAlso bild_rette(rettezähler + 1) IsNot Nothing
            Retour.Enabled = rettezähler > 0 AndAlso bild_rette(rettezähler - 1) IsNot Nothing
        End If
    End Sub

    ''' <summary>
    ''' Restores the arrow cursor when a press on the panel ends there.
    ''' </summary>
    Private Sub Panel1_MouseUp(sender As Object, e As MouseEventArgs) Handles Panel1.MouseUp
        PictureBox1.Cursor = Cursors.Arrow
    End Sub

    Private Sub TrapezförmigNachUnten_Click(sender As Object, e As EventArgs) Handles TrapezförmigNachUnten.Click
        bereinige(TrapezförmigNachUnten)
        erledigt = False
    End Sub

    ''' <summary>
    ''' Saves bild0 in the format given by the file's extension, which FileInfo returns with its
    ''' leading dot; the dialog's filter choice is not consulted. gespeichert becomes True once the
    ''' dialog is confirmed.
    ''' </summary>
    Private Sub Speichern_Click(sender As Object, e As EventArgs) Handles Speichern.Click
        SaveFileDialog1.Filter = "Windows Bitmap|*.bmp|JPEG|*.jpg|Tiff|*.tif"
        Dim Ergebnis As DialogResult = SaveFileDialog1.ShowDialog
        If Ergebnis = Windows.Forms.DialogResult.OK Then
            Dim Dateiname As String = SaveFileDialog1.FileName
            Dim b As New FileInfo(Dateiname)
            Dim Erweiterung As String = b.Extension

            Select Case Erweiterung
                Case ".bmp"
                    bild0.Save(Dateiname, Drawing.Imaging.ImageFormat.Bmp)
                Case ".jpg"
                    bild0.Save(Dateiname, Drawing.Imaging.ImageFormat.Jpeg)
                Case ".tif"
                    bild0.Save(Dateiname, Drawing.Imaging.ImageFormat.Tiff)
            End Select
            gespeichert = True
        End If
    End Sub

    ''' <summary>
    ''' At start-up, a picture found in the temp file is loaded as if it had been opened. Open and
    ''' Save are hidden and automatisch_geladen is set; without that file, Ende is relabelled for
    ''' closing the program. The combo boxes are then filled with amplitudes 5 to 200 in steps of 5,
    ''' 40 entries, and frequencies 1 to 10.
    ''' </summary>
    Private Sub Form1_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If File.Exists(tempfolder + "\ubiubi.tmp") Then
            bild_extra = Image.FromFile(tempfolder + "\ubiubi.tmp")
            ' Drawing the loaded image into a new bitmap lets the loaded one be disposed. That
            ' releases the file Image.FromFile keeps open, so Form1_Closing can later overwrite or
            ' delete it.
            bild0 = New Bitmap(bild_extra.Width, bild_extra.Height)
            Using gr As Graphics = Graphics.FromImage(bild0)
                gr.DrawImage(bild_extra, New Point(0, 0))
            End Using
            bild_extra.Dispose()
            PictureBox1.Image = bild0
            Fortschritt.Value = 0
            Fortschritt.Maximum = bild0.Width
            Fortschritt.Step = 100
            rec1.X = bild0.Width / 2 - 12
            rec1.Y = bild0.Height - radius - 12
            rec1.Width = 24
            rec1.Height = 24

            Dreh90.Enabled = bild0 IsNot Nothing
            Dreh180.Enabled = bild0 IsNot Nothing
            Dreh270.Enabled = bild0 IsNot Nothing
            Zuschneiden.Enabled = bild0 IsNot Nothing
            ReDim Preserve punkte(bild0.Width - 1)
            PictureBox1.Refresh()
            ToolStripDropDownButton1.Enabled = bild0 IsNot Nothing
            Öffne.Visible = False
            Speichern.Visible = False
            automatisch_geladen = True
        Else
            Ende.Text = "Programm schließen"


        End If

        Dim e1 As Integer = 5
        Do
            Amplitude.Items.Add(e1)
            e1 += 5
        Loop Until e1 > 200
        Dim e2 As Integer = 1
        Do
            Frequenz.Items.Add(e2)
            e2 += 1
        Loop Until e2 > 10
        bewusst_beendet = False
    End Sub


    ''' <summary>
    ''' Enters sine mode with amplitude entry 5, the value 30, and frequency 1. A changed selection
    ''' also raises the combo boxes' handlers, which rebuild the curve. The panel is then scrolled
    ''' to a little under half its vertical range.
    ''' </summary>
    Private Sub Sinusförmig_Click(sender As Object, e As EventArgs) Handles Sinusförmig.Click
        Amplitude.SelectedIndex = 5
        Frequenz.SelectedIndex = 0
        bereinige(Sinusförmig)
        erledigt = False
        sinus()
        PictureBox1.Refresh()
        ToolStripLabel1.Visible = Sinusförmig.Checked
        ToolStripLabel2.Visible = Sinusförmig.Checked
        Frequenz.Visible = Sinusförmig.Checked
        Amplitude.Visible = Sinusförmig.Checked
        sinus_ausführen.Visible = Sinusförmig.Checked
        Panel1.VerticalScroll.Value = Panel1.VerticalScroll.Maximum / 2.2
        Panel1.VerticalScroll.Value = Panel1.VerticalScroll.Maximum / 2.2
    End Sub

    ''' <summary>
    ''' Rebuilds and redraws the sine preview for the newly chosen amplitude.
    ''' </summary>
    Private Sub Amplitude_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Amplitude.SelectedIndexChanged
        sinus()
        PictureBox1.Refresh()
    End Sub

    ''' <summary>
    ''' Rebuilds and redraws the sine preview for the newly chosen frequency.
    ''' </summary>
    Private Sub Frequenz_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Frequenz.SelectedIndexChanged
        sinus()
        PictureBox1.Refresh()
    End Sub

    ''' <summary>
    ''' Repaints once with erledigt True, which hides every overlay but the crop rectangle during
    ''' that synchronous Refresh. It then clears the flag so later paints show the overlay again.
    ''' </summary>
    Private Sub ToolStripDropDownButton1_Click(sender As Object, e As EventArgs) Handles ToolStripDropDownButton1.Click

        erledigt = True
        PictureBox1.Refresh()
        erledigt = False
    End Sub

    ''' <summary>
    ''' Warps the picture onto the sine curve, shifting each unscaled strip down by the curve's
    ''' offset. It runs only once sinus has filled punkte, when the second point has x 1, and while
    ''' maximum is positive. With height 300 and amplitude 30 the canvas is 360 high: at column 90
    ''' the strip spans y 60 to 360, at column 270 y 0 to 300.
    ''' </summary>
    Private Sub sinus_ausführen_Click(sender As Object, e As EventArgs) Handles sinus_ausführen.Click
        If Not punkte(1).X = 0 And maximum > 0 Then


            ' Rebuilds the points for the current picture: maximum is then its height plus the
            ' amplitude, so the canvas is the height plus twice the amplitude, and each strip lands
            ' between 0 and twice the amplitude.
            sinus()
            Dim p As Bitmap
            rette_bild_b()
            p = New Bitmap(bild0.Width, 2 * maximum - bild0.Height)
            machweiss(p)
            Fortschritt.Value = 0
            Fortschritt.Maximum = punkte.Count - 1
            Dim ausschnitt, quader As Rectangle
            For i As Int32 = 0 To punkte.Count - 1 Step schritt
                quader.X = i
                quader.Y = 0
                quader.Width = 2 * schritt
                quader.Height = bild0.Height
                ausschnitt.X = i
                ausschnitt.Y = punkte(i).Y + maximum - 2 * bild0.Height
                ausschnitt.Width = 2 * schritt
                ausschnitt.Height = bild0.Height

                ' A Graphics is opened and disposed for each strip.
                Using Gr As Graphics = Graphics.FromImage(p)
                    Gr.DrawImage(bild0, ausschnitt, quader, GraphicsUnit.Pixel)
                End Using

                Fortschritt.Value = i
            Next
            Fortschritt.Value = 0
            ' bild0 keeps a clone, so the working bitmap can be disposed.
            bild0 = p.Clone
            p.Dispose()
            erledigt = True
            PictureBox1.Image = bild0
            gespeichert = False
            PictureBox1.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' For a picture from the temp file, closing through Ende writes bild0 back to that file as a
    ''' bitmap, and any other close deletes the file, with no save prompt. For an opened picture,
    ''' unsaved changes bring a prompt whose Yes runs the Save handler with its dialog. The close
    ''' goes ahead whatever the answer, because Cancel is never set.
    ''' </summary>
    Private Sub Form1_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If automatisch_geladen Then
            If bewusst_beendet Then
                bild0.Save(tempfolder + "\ubiubi.tmp", Drawing.Imaging.ImageFormat.Bmp)
            Else
                If File.Exists(tempfolder + "\ubiubi.tmp") Then
                    File.Delete(tempfolder + "\ubiubi.tmp")
                End If
            End If

        Else

            If gespeichert = False Then
                Dim mb As MsgBoxResult = MsgBox("Das Bild wurde verändert, wollen Sie es speichern?", vbYesNo, "Speichern?")
                If mb = MsgBoxResult.Yes Then
                    Speichern.PerformClick()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Marks the close as deliberate before Close, which Form1_Closing reads.
    ''' </summary>
    Private Sub Ende_Click(sender As Object, e As EventArgs) Handles Ende.Click
        bewusst_beendet = True
        Close()
    End Sub

    ''' <summary>
    ''' Keeps the auto-scroll trackers equal to the scroll bars after a manual scroll.
    ''' </summary>
    Private Sub Panel1_Scroll(sender As Object, e As ScrollEventArgs) Handles Panel1.Scroll
        mausx = Panel1.HorizontalScroll.Value
        mausy = Panel1.VerticalScroll.Value
    End Sub

    ''' <summary>
    ''' Opens the help file in the help folder beside the executable.
    ''' </summary>
    Private Sub Hilfe_Click(sender As Object, e As EventArgs) Handles Hilfe.Click
        Help.ShowHelp(Me, Application.StartupPath + "\help\Verzerrer.chm")
    End Sub

    ''' <summary>
    ''' Uses the bottom-anchored preview, because this mode stretches along the upward arc.
    ''' </summary>
    Private Sub EllipsenförmigNachUntenStrecken_Click(sender As Object, e As EventArgs) Handles EllipsenförmigNachUntenStrecken.Click
        bereinige(EllipsenförmigNachUntenStrecken)
        erledigt = False
        extra_nachunten()
    End Sub

    ''' <summary>
    ''' Same preparation as EllipsenförmigVerzerren_Click, but without bereinige or erledigt. The
    ''' picture goes at the bottom of a canvas that is enlarged when the picture is wider than tall.
    ''' The handle sits radius above the bottom, and the panel scrolls down.
    ''' </summary>
    Private Sub extra_nachunten()
        Dim Größe As Integer = Math.Max(bild0.Height, bild0.Width)
        If bild0.Height < Größe Then
            bild_extra = New Bitmap(Größe, Größe + 300)
            machweiss(bild_extra)
            Dim Gr As Graphics = Graphics.FromImage(bild_extra)
            Gr.DrawImage(bild0, New RectangleF(0, bild_extra.Height - bild0.Height, bild0.Width, bild0.Height), New RectangleF(0, 0, bild0.Width, bild0.Height), GraphicsUnit.Pixel)

        Else
            bild_extra = bild0.Clone
        End If
        rec1.X = bild_extra.Width / 2 - 12
        rec1.Y = bild_extra.Height - radius - 12
        rec1.Width = 24
        rec1.Height = 24
        PictureBox1.Image = bild_extra
        Panel1.AutoScrollPosition = New Point(0, Panel1.VerticalScroll.Maximum)
        Panel1.AutoScrollPosition = New Point(0, Panel1.VerticalScroll.Maximum)
        PictureBox1.Refresh()
    End Sub

    ''' <summary>
    ''' Top-anchored counterpart: the picture goes at the top of the possibly enlarged canvas, the
    ''' handle sits at y = radius, and erledigt is cleared.
    ''' </summary>
    Private Sub bildextra()
        Dim Größe As Integer = Math.Max(bild0.Height, bild0.Width)
        If bild0.Height < Größe Then
            bild_extra = New Bitmap(Größe, Größe + 300)
            machweiss(bild_extra)
            Dim Gr As Graphics = Graphics.FromImage(bild_extra)
            Gr.DrawImage(bild0, New RectangleF(0, 0, bild0.Width, bild0.Height), New RectangleF(0, 0, bild0.Width, bild0.Height), GraphicsUnit.Pixel)

        Else
            bild_extra = bild0.Clone
        End If
        rec1.X = bild_extra.Width / 2 - 12
        rec1.Y = radius - 12
        rec1.Width = 24
        rec1.Height = 24
        PictureBox1.Image = bild_extra
        erledigt = False
        PictureBox1.Refresh()

    End Sub
    ''' <summary>
    ''' Uses the top-anchored preview, matching the downward arc that this mode's paint branch
    ''' draws.
    ''' </summary>
    Private Sub EllipsenförmigNachObenStrecken_Click(sender As Object, e As EventArgs) Handles EllipsenförmigNachObenStrecken.Click
        bereinige(EllipsenförmigNachObenStrecken)
        bildextra()
    End Sub

    ''' <summary>
    ''' Uses the bottom-anchored preview for the central thickening, drawn with the upward arc.
    ''' </summary>
    Private Sub EllipsenförmigeVerdickung_Click(sender As Object, e As EventArgs) Handles EllipsenförmigeVerdickung.Click
        bereinige(EllipsenförmigeVerdickung)
        extra_nachunten()
    End Sub

    ''' <summary>
    ''' Uses the top-anchored preview for verenge, drawn with the downward arc.
    ''' </summary>
    Private Sub EllipsenförmigeVerengung_Click(sender As Object, e As EventArgs) Handles EllipsenförmigeVerengung.Click
        bereinige(EllipsenförmigeVerengung)
        bildextra()
    End Sub
End Class
