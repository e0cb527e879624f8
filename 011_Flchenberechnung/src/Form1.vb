''' <summary>
''' A Windows Forms window for measuring a polygon drawn over a picture: its area, each edge's
''' length and the perimeter. Left clicks in PictureBox1 add corners to Datenfeld, stored at 100%
''' zoom, and po mirrors them at the current zoom. Paint draws the background, corner markers, a
''' shaded polygon and edge labels into the image itself. fläche1 counts the polygon's pixels in the
''' offscreen bitmap bild1 and turns them into an area using the picture's DPI, the scale value and
''' the chosen unit. Because bild1 is created by Paint once three corners exist, a paint must happen
''' before calculating. Pictures can be loaded, pasted, saved as an image or as a .bfl file (corners
''' followed by a bitmap), printed, copied or written out by the Cydanor button.
''' </summary>
Public Class Form1

    ''' <summary>
    ''' Corners in picture coordinates at 100% zoom, kept in click order. This order is the
    ''' polygon's vertex order and is also what .bfl files store.
    ''' </summary>
    Dim Datenfeld As New List(Of Point)
    ''' <summary>
    ''' The same corners multiplied by Ansicht, that is, where they appear in PictureBox1. Every
    ''' change to Datenfeld is followed by rebuilding po from it.
    ''' </summary>
    Dim po() As Point
    Private x As Integer
    Private y As Integer
    ''' <summary>
    ''' Image shown by PictureBox1. Paint draws its overlays straight into PictureBox1.Image, so
    ''' saving, copying and printing include the markers, shading and labels.
    ''' </summary>
    Dim bild As Bitmap
    ''' <summary>
    ''' Created by Paint at unzoomed size whenever there are at least three corners. fläche1 fills
    ''' the polygon into it to count pixels.
    ''' </summary>
    Dim bild1 As Bitmap
    ''' <summary>
    ''' Background picture as it was loaded or pasted. Paint redraws it at the current zoom on every
    ''' pass, which covers the previous pass's overlays.
    ''' </summary>
    Dim bild25 As Bitmap
    ''' <summary>
    ''' pa holds the polygon in 100% coordinates for the area count. pa1 holds it in screen
    ''' coordinates for drawing and for hit-testing corners.
    ''' </summary>
    Dim pa As Drawing2D.GraphicsPath
    Dim pa1 As Drawing2D.GraphicsPath
    ''' <summary>
    ''' DPI of the drawing surface, captured in Paint. It is the fallback for pictures that store no
    ''' resolution.
    ''' </summary>
    Dim resx As Single
    Dim resy As Single
    ''' <summary>
    ''' True while the pointer is within a corner's hit zone. It enables the corner menu items and
    ''' stops a left click from adding a corner.
    ''' </summary>
    Dim Getroffen As Boolean = False
    ''' <summary>
    ''' Index of the corner found under the pointer, or -1. MouseMove drags this corner while the
    ''' left button is held, and MouseUp resets it.
    ''' </summary>
    Dim Ziehen As Integer = -1
    ''' <summary>
    ''' Set when the context menu opens, so that the left click which dismisses the menu does not
    ''' add a corner.
    ''' </summary>
    Dim menu_an As Boolean = False
    ''' <summary>
    ''' Auswahl is the last corner hovered and is used by the corner menu items. Index is the insert
    ''' position for the next left click, where -1 means append.
    ''' </summary>
    Dim Auswahl As Integer = -1
    Dim Index As Integer = -1
    ''' <summary>
    ''' True once a picture has been loaded or pasted; Paint then draws bild25 instead of a white
    ''' fill.
    ''' </summary>
    Dim geladen As Boolean
    ''' <summary>
    ''' Zoom factor, equal to the selected percentage divided by 100; "150" gives 1.5. Bild_Laden
    ''' forces it to 1.
    ''' </summary>
    Dim Ansicht As Single
    ''' <summary>
    ''' Picture resolution in DPI. Dividing by 2.54 gives pixels per centimetre, which is used for
    ''' both length and area conversion. Both axes start at 96.
    ''' </summary>
    Dim Aufl_x As Single
    Dim Aufl_y As Single
    ''' <summary>
    ''' Multiplies the area. Korrwurz is its square root and multiplies each edge length, because
    ''' lengths scale with the square root of an area. A value of 1 for both means no correction.
    ''' </summary>
    Dim Korrekturfaktor As Single = 1
    Dim Masstab As Single
    ''' <summary>
    ''' Set false whenever the Korr text is edited; fläche1 then derives a new factor even though
    ''' one already exists.
    ''' </summary>
    Dim gesehen As Boolean
    ''' <summary>
    ''' Snapshot of the white surface, taken by Paint when no picture is loaded. It serves as the
    ''' .bfl background in that case.
    ''' </summary>
    Dim bild12 As Bitmap
    Dim textcolor As Color = Color.Black
    ''' <summary>
    ''' Sum of the edge lengths from the last Paint, in the edge unit.
    ''' </summary>
    Dim umfang As Single
    Dim Korrwurz As Single = 1
    ''' <summary>
    ''' Scratch BMP used while building .bfl files; Bild_Laden deletes it.
    ''' </summary>
    Dim tempfile As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) + "\Flaechenberechnung_temp.bmp"
    ''' <summary>
    ''' Its presence at startup enables the Cydanor button. Cydanor_Click deletes it and writes its
    ''' result to Rückgabefile1 in the same folder.
    ''' </summary>
    Dim Rückgabefile As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) + "\cydanor_ini\temp_bmp.bmp"
    Dim Rückgabefile1 As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) + "\cydanor_ini\temp_bmp_a.bmp"
    Dim bild_geladen As Bitmap
    ''' <summary>
    ''' Target of Speichern_über. lastfilter uses the save dialog's filter numbering: 1 BMP, 2 JPEG,
    ''' 3 TIFF, 4 PNG, 5 .bfl.
    ''' </summary>
    Dim lastpath As String
    Dim lastfilter As Integer

    ''' <summary>
    ''' fläche1 may derive a new Korrwurz, so refreshing afterwards makes the edge labels and the
    ''' perimeter use it.
    ''' </summary>
    Private Sub Berechnen_Click(sender As Object, e As EventArgs) Handles Berechnen.Click
        Ausgabe.Text = fläche1().ToString
        PictureBox1.Refresh()
        PictureBox1.Refresh()


    End Sub

    Private Sub PictureBox1_Paint(sender As Object, e As PaintEventArgs) Handles PictureBox1.Paint
        ' Drawing through a Graphics on PictureBox1.Image rather than e.Graphics makes everything
        ' drawn part of the bitmap. The base layer drawn first covers what earlier passes drew.
        Dim g As Graphics = Graphics.FromImage(PictureBox1.Image)

        resx = g.DpiX
        resy = g.DpiY
        If geladen Then
            g.DrawImage(bild25, 0, 0, bild25.Width * Ansicht, bild25.Height * Ansicht)
        Else
            g.FillRectangle(New SolidBrush(Color.White), 0, 0, bild.Width * Ansicht, bild.Height * Ansicht)
            ' Cloned after the white fill but before any markers, so bild12 holds only the blank
            ' background.
            bild12 = PictureBox1.Image.Clone
        End If
        If Not po Is Nothing Then
            ' A 6×6 square is centred on each corner, the same point around which MouseMove
            ' hit-tests.
            For n As Integer = 0 To po.Count - 1
                g.DrawRectangle(Pens.Black, New Rectangle(po(n).X - 3, po(n).Y - 3, 6, 6))
            Next
        End If
        ' The shaded polygon and edge labels need at least three corners; with two corners only
        ' the markers appear.
        If Datenfeld.Count > 1 And Not (po Is Nothing) Then
            If po.Count > 2 Then
                ' pa1 is rebuilt from po on every paint, so its PathPoints follow po's order and
                ' the indices MouseMove finds are also Datenfeld indices.
                pa1.Reset()
                pa1.AddPolygon(po)
                ' Alpha 20 gives a faint red through which the picture stays visible.
                g.FillPath(New SolidBrush(Color.FromArgb(20, 255, 0, 0)), pa1)
                ' The size is the current image divided by the zoom, which is 100% size and
                ' matches the unscaled coordinates fläche1 draws in.
                bild1 = New Bitmap(CInt(PictureBox1.Image.Width / Ansicht), CInt(PictureBox1.Image.Height / Ansicht))
                Dim anzahl As Integer = pa1.PathPoints.Count
                umfang = 0
                ' Handles edges n to n+1; the closing edge follows the loop. Worked chain at 96
                ' DPI: sehne gives 378 px at 100% zoom, dividing by 37.8 px/cm gives 10 cm on the
                ' picture, scale 100 gives 1000 cm, and Meter² then gives 10 m.
                For n As Integer = 0 To anzahl - 2
                    Dim ausgabe As Single = sehne(pa1.PathPoints(n), pa1.PathPoints(n + 1))
                    ausgabe = ausgabe / (Aufl_x / 2.54)
                    ausgabe = ausgabe * Val(Mstb_wert.Text)
                    ausgabe *= Korrwurz
                    Dim einheit As String
                    ' The length unit is derived from the area unit. Millimeter² multiplies by 10
                    ' for mm; Meter² and Hektar divide by 100 for m; anything else, Centimeter²
                    ' included, stays in cm.
                    Select Case Einheiten.Text
                        Case "Millimeter²"
                            ausgabe = ausgabe * 10
                            einheit = " mm"
                        Case "Meter²"
                            ausgabe = ausgabe / 100
                            einheit = " m"

                        Case "Hektar"
                            ausgabe = ausgabe / 100
                            einheit = " m"
                        Case Else
                            ausgabe = ausgabe
                            einheit = " cm"
                    End Select
                    ' The label is placed at the edge's midpoint: half the coordinate difference
                    ' is added to the start point.
                    Dim x1 As Single = (pa1.PathPoints(n + 1).X - pa1.PathPoints(n).X) / 2
                    Dim y1 As Single = (pa1.PathPoints(n + 1).Y - pa1.PathPoints(n).Y) / 2

                    Dim x2 As Single = pa1.PathPoints(n).X + x1
                    Dim y2 As Single = pa1.PathPoints(n).Y + y1
                    g.DrawString(ausgabe.ToString + einheit, New Font("Arial", 16, FontStyle.Bold), New SolidBrush(textcolor), New PointF(x2, y2))
                    umfang += ausgabe
                Next
                ' Closing edge from the last corner back to the first, converted the same way. Its
                ' unit text is also used for the perimeter label.
                Dim ausgabe1 As Single = sehne(pa1.PathPoints(anzahl - 1), pa1.PathPoints(0))
                ausgabe1 = ausgabe1 / (Aufl_x / 2.54)
                ausgabe1 = ausgabe1 * Val(Mstb_wert.Text)
                ausgabe1 *= Korrwurz
                Dim einheit1 As String
                Select Case Einheiten.Text
                    Case "Millimeter²"
                        ausgabe1 = ausgabe1 * 10
                        einheit1 = " mm"
                    Case "Meter²"
                        ausgabe1 = ausgabe1 / 100
                        einheit1 = " m"

                    Case "Hektar"
                        ausgabe1 = ausgabe1 / 100
                        einheit1 = " m"
                    Case Else
                        ausgabe1 = ausgabe1
                        einheit1 = " cm"
                End Select
                Dim x11 As Single = (pa1.PathPoints(anzahl - 1).X - pa1.PathPoints(0).X) / 2
                Dim y11 As Single = (pa1.PathPoints(anzahl - 1).Y - pa1.PathPoints(0).Y) / 2

                Dim x12 As Single = pa1.PathPoints(0).X + x11
                Dim y12 As Single = pa1.PathPoints(0).Y + y11
                g.DrawString(ausgabe1.ToString + einheit1, New Font("Arial", 16, FontStyle.Bold), New SolidBrush(textcolor), New PointF(x12, y12))
                umfang += ausgabe1
                ' All edges take their unit from the same Einheiten text, so einheit1 matches
                ' every summed length.
                Umf.Text = "Der Flächenumfang: " + umfang.ToString + einheit1
            End If
        End If
        g.Dispose()


    End Sub

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Ermittle den verfügbaren Bildschirmbereich (ohne Taskleiste etc.)
        Dim workingArea = My.Computer.Screen.WorkingArea
        ' Element 0 is the program path, so a second element is treated as a picture file and
        ' loaded immediately.
        Dim astr As String() = Environment.GetCommandLineArgs
        ' A 500×500 blank bitmap serves as the drawing surface until a picture is loaded.
        bild = New Bitmap(500, 500)
        PictureBox1.Image = bild
        pa = New Drawing2D.GraphicsPath
        pa1 = New Drawing2D.GraphicsPath
        PictureBox1.Refresh()
        PictureBox1.Refresh()
        PictureBox1.Cursor = Cursors.Cross
        ' Selecting "100" raises Ansichtsgröße_SelectedIndexChanged. bild25 is still Nothing then,
        ' so only Ansicht is set, to 1.
        Ansichtsgröße.SelectedItem = "100"
        Einheiten.SelectedItem = "Meter²"
        Korr.Text = ""
        Aufl_x = 96
        Aufl_y = 96
        ' Until the first Paint captures the screen DPI, a picture without stored resolution gets these.
        resx = Aufl_x
        resy = Aufl_y
        ' True means no edited correction text is pending.
        gesehen = True
        If astr.Length > 1 Then
            Bild_Laden(astr(1))
            geladen = True
            Ansichtsgröße.Enabled = True
        End If
        ' The Cydanor button is available only if Rückgabefile exists at startup.
        Cydanor.Enabled = IO.File.Exists(Rückgabefile)

        ' The width is 1250 pixels but never more than the working area.
        Me.Width = Math.Min(1250, workingArea.Width)

    End Sub

    ''' <summary>
    ''' Repaints once the window is visible so the initial surface is drawn.
    ''' </summary>
    Private Sub Form1_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        PictureBox1.Refresh()
        PictureBox1.Refresh()
    End Sub
    Private Sub PictureBox1_MouseMove(sender As Object, e As MouseEventArgs) Handles PictureBox1.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left And Ziehen >= 0 Then
            ' Updates both coordinate sets: screen pixels in po, and 100% pixels in Datenfeld
            ' after dividing by the zoom. At zoom 2, a pointer at (120,80) is stored as (60,40).
            po(Ziehen) = New Point(e.X, e.Y)
            Datenfeld(Ziehen) = New Point(e.X / Ansicht, e.Y / Ansicht)

            PictureBox1.Refresh()

        Else
            ' Hit test: the pointer must lie strictly within 5 pixels of a path point on both
            ' axes. The first match wins, and the cursor is reset to a cross for each non-matching
            ' corner checked before it.
            Getroffen = False
            If pa1.PointCount > 0 Then
                Dim toleranz As Integer = 5
                For n As Integer = 0 To pa1.PointCount - 1
                    If e.X > pa1.PathPoints(n).X - toleranz And e.X < pa1.PathPoints(n).X + toleranz And
                                                            e.Y > pa1.PathPoints(n).Y - toleranz And e.Y < pa1.PathPoints(n).Y + toleranz Then


                        PictureBox1.Cursor = Cursors.Hand
                        Getroffen = True
                        ' Ziehen is set on hover, so pressing the left button on a corner and
                        ' moving drags it; MouseDown sees Getroffen and adds nothing.
                        Ziehen = n
                        Auswahl = n
                        Exit For
                    End If
                    PictureBox1.Cursor = Cursors.Cross
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' Ends any drag and clears the hit flag.
    ''' </summary>
    Private Sub PictureBox1_MouseUp(sender As Object, e As MouseEventArgs) Handles PictureBox1.MouseUp
        Ziehen = -1
        Getroffen = False
    End Sub


    Private Sub PictureBox1_MouseDown(sender As Object, e As MouseEventArgs) Handles PictureBox1.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' The insert and delete items are enabled only if the right click was on a corner;
            ' "delete all" is not affected.
            EckpunktNachDemGewähltenPunktEinfügenToolStripMenuItem.Enabled = Getroffen
            EckpunktVorDemGewähltenPunktEinfügenToolStripMenuItem.Enabled = Getroffen
            GewähltenEckpunktLöschenToolStripMenuItem.Enabled = Getroffen
            Eckpunkte.Show(PictureBox1, e.X, e.Y)
            menu_an = True

        Else

            ' A left click adds a corner unless the menu has just closed or the pointer is on a
            ' corner.
            If Not menu_an Then
                If Not Getroffen Then

                    x = e.X
                    y = e.Y
                    ' Index is set by the insert menu items. It is used once, then reset to -1 so
                    ' later clicks append again.
                    If Index >= 0 Then
                        Datenfeld.Insert(Index, New Point(e.X / Ansicht, e.Y / Ansicht))
                        Auswahl = -1
                        Index = -1
                    Else

                        Datenfeld.Add(New Point(e.X / Ansicht, e.Y / Ansicht))

                    End If
                    ' po is rebuilt in full from Datenfeld, so screen positions stay aligned with
                    ' the stored list after an insertion.
                    po = Datenfeld.ConvertAll(Function(p) New Point(p.X * Ansicht, p.Y * Ansicht)).ToArray
                    PictureBox1.Refresh()
                    PictureBox1.Refresh()

                End If
            End If
            ' Any non-right click clears menu_an, so only the first click after the menu is
            ' ignored.
            menu_an = False
        End If

    End Sub

    ''' <summary>
    ''' The new corner takes the selected corner's position and the selected one moves one later.
    ''' With Auswahl 2, the new corner becomes index 2 and the old one index 3.
    ''' </summary>
    Private Sub EckpunktVorDemGewähltenPunktEinfügenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EckpunktVorDemGewähltenPunktEinfügenToolStripMenuItem.Click
        Index = Auswahl
        Getroffen = False
        menu_an = False

    End Sub

    ''' <summary>
    ''' On the last corner this equals Count, so Insert appends the new corner into the closing edge
    ''' between the last and first corners.
    ''' </summary>
    Private Sub EckpunktNachDemGewähltenPunktEinfügenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EckpunktNachDemGewähltenPunktEinfügenToolStripMenuItem.Click
        Index = Auswahl + 1
        Getroffen = False
        menu_an = False

    End Sub

    ''' <summary>
    ''' Index keeps the deleted position, so the next left click in the picture inserts the new
    ''' corner there rather than appending it.
    ''' </summary>
    Private Sub GewähltenEckpunktLöschenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GewähltenEckpunktLöschenToolStripMenuItem.Click
        Index = Auswahl
        Datenfeld.RemoveAt(Index)
        po = Datenfeld.ConvertAll(Function(p) New Point(p.X * Ansicht, p.Y * Ansicht)).ToArray
        menu_an = False

        PictureBox1.Refresh()
        PictureBox1.Refresh()

    End Sub

    Private Sub AlleEckpunkteLöschenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AlleEckpunkteLöschenToolStripMenuItem.Click
        Messpunkte_löschen()

    End Sub
    Private Sub Messpunkte_löschen()
        Datenfeld.Clear()
        If Not po Is Nothing Then
            ' Array.Clear sets each entry to (0,0) and keeps the length. Resetting both paths
            ' leaves nothing for hit-testing or for the area path.
            Array.Clear(po, 0, po.Length)
            pa.Reset()
            pa1.Reset()


        End If

        menu_an = False
        PictureBox1.Refresh()
        PictureBox1.Refresh()

    End Sub

    ''' <summary>
    ''' Returns the text from the last dot to the end, dot included, or an empty string if there is
    ''' no dot. "C:\Bilder\plan.v2.PNG" gives ".PNG". The whole path is searched, so a dot that
    ''' appears only in a folder name yields text from there on.
    ''' </summary>
    Private Function extension(ByVal [file] As String) As String
        Dim pos As Integer = [file].LastIndexOf(".")
        If (pos >= 0) Then
            Return [file].Substring(pos, [file].Length - pos)
        Else
            Return ""
        End If
    End Function

    Private Sub Laden_Click(sender As Object, e As EventArgs) Handles Laden.Click
        Dim Typ1 As String = "Alle Bilder|*.jpg;*.jpeg;*.bmp;*.png;*.gif;*.tif;*.bfl"
        OpenFileDialog1.Filter = Typ1
        Dim antwort As DialogResult = OpenFileDialog1.ShowDialog
        Dim Dateiname As String = OpenFileDialog1.FileName
        ' Loads only when the dialog returns OK with a non-empty name. Bild_Laden disables the
        ' zoom list, and it is re-enabled here afterwards.
        If antwort = Windows.Forms.DialogResult.OK And Dateiname > "" Then
            Bild_Laden(Dateiname)
            geladen = True

            PictureBox1.Refresh()
            PictureBox1.Refresh()
            Ansichtsgröße.Enabled = True
        End If
    End Sub

    Private Sub Bild_Laden(fnam As String)

        ' Corners are cleared and zoom is forced to 100%, so bild25 is built at natural size and
        ' .bfl coordinates, stored at 100%, line up directly.
        Messpunkte_löschen()
        Ansichtsgröße.SelectedItem = "100"
        Ansichtsgröße.Enabled = False
        Ansicht = 1


        ' The extension is mapped to a save filter index so Speichern_über writes the same kind of
        ' file; unknown extensions map to BMP.
        Dim ext As String = extension(fnam).ToUpper
        lastpath = fnam

        Select Case ext

            Case ".BMP"
                lastfilter = 1
            Case ".JPG", ".JPEG"
                lastfilter = 2
            Case ".TIFF", ".TIF"
                lastfilter = 3
            Case ".PNG"
                lastfilter = 4
            Case ".BFL"
                lastfilter = 5
            Case Else
                lastfilter = 1
        End Select

        Speichern_über.Enabled = True
        ' .bfl layout: an Int32 byte count for the point data, then that many bytes of Int32 X,Y
        ' pairs, then a complete image file. This matches Bild_speichern case 5.
        If extension(fnam.ToUpper) = ".BFL" Then
            Using stream As New IO.FileStream(fnam, IO.FileMode.Open, IO.FileAccess.Read)
                Dim reader As New IO.BinaryReader(stream)
                Dim gesamt_l As Integer = reader.ReadInt32
                ' More than 7 bytes means at least one 8-byte point. The step-8 loop reads count/8
                ' points; 24 gives n = 0, 8, 16, which is three points.
                If gesamt_l > 7 Then
                    Dim l As Point
                    Datenfeld.Clear()
                    For n As Integer = 0 To gesamt_l - 1 Step 8
                        l.X = reader.ReadInt32
                        l.Y = reader.ReadInt32
                        Datenfeld.Add(l)
                    Next
                    ' Copied unscaled, which matches the view because Ansicht was just set to 1.
                    po = Datenfeld.ToArray


                    ' Asking for the full stream length returns only the bytes that remain, which
                    ' are the embedded image.
                    Dim allbytes As Byte() = reader.ReadBytes(stream.Length)
                    Dim st As New IO.MemoryStream(allbytes)
                    bild_geladen = Image.FromStream(st)
                    st.Close()
                    st.Dispose()
                End If
                reader.Close()
                reader.Dispose()
            End Using

        Else
            ' Image.FromFile keeps the file open until the image is disposed. Disposing it below,
            ' after copying, releases the file so Speichern_über can overwrite it.
            bild_geladen = Image.FromFile(fnam)

            geladen = True
        End If

        ' The label shows the file's own DPI. If either axis is 0, the screen DPI captured in
        ' Paint is used instead.
        Aufl_x = bild_geladen.HorizontalResolution
        Aufl_y = bild_geladen.VerticalResolution
        Bildauflösung.Text = "Bildaulösung in DPI: " + CInt(Aufl_x).ToString
        If Aufl_y * Aufl_x = 0 Then
            Aufl_x = resx
            Aufl_y = resy
        End If
        ' Explicit pixel rectangles copy the picture pixel for pixel, independent of its DPI, into
        ' a new bitmap that outlives the disposed source.
        bild25 = New Bitmap(CInt(bild_geladen.Width * Ansicht), CInt(bild_geladen.Height * Ansicht))
        Using g As Graphics = Graphics.FromImage(bild25)
            Dim r As RectangleF
            Dim r1 As RectangleF
            With r
                .X = 0
                .Y = 0
                .Width = bild_geladen.Width
                .Height = bild_geladen.Height
            End With

            With r1
                .X = 0
                .Y = 0
                .Width = bild_geladen.Width * Ansicht
                .Height = bild_geladen.Height * Ansicht
            End With
            g.DrawImage(bild_geladen, r1, r, GraphicsUnit.Pixel)
        End Using
        bild_geladen.Dispose()
        bild.Dispose()

        ' The displayed bitmap is a further copy, so Paint's drawing into it never alters bild25.
        bild = New Bitmap(bild25.Width, bild25.Height)
        Using g1 As Graphics = Graphics.FromImage(bild)
            g1.DrawImage(bild25, 0, 0)

            PictureBox1.Image = bild
        End Using
        ' Removes any leftover scratch file from an earlier .bfl save.
        If IO.File.Exists(tempfile) Then
            IO.File.Delete(tempfile)
        End If
    End Sub
    Private Sub Ansichtsgröße_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Ansichtsgröße.SelectedIndexChanged
        Ansicht = Val(Ansichtsgröße.Text) / 100

        ' Without a loaded or pasted picture, only Ansicht changes.
        If Not bild25 Is Nothing Then
            Dim s As Integer = bild25.Width * Ansicht
            Dim s1 As Integer = bild25.Height * Ansicht
            ' A new blank bitmap at zoomed size, which Paint fills with bild25 scaled. An 800×600
            ' picture at 150 becomes 1200×900, and a corner at (100,40) moves to (150,60).
            PictureBox1.Image = New Bitmap(s, s1)
            po = Datenfeld.ToArray
            For n As Integer = 0 To po.Length - 1
                po(n).X = po(n).X * Ansicht
                po(n).Y = po(n).Y * Ansicht
            Next
            PictureBox1.Refresh()
            PictureBox1.Refresh()
        End If

    End Sub

    ''' <summary>
    ''' Euclidean distance converted back to pixels at 100% zoom. At zoom 200, points (0,0) and
    ''' (300,400) are 500 apart on screen, giving 500 / 200 × 100 = 250.
    ''' </summary>
    Private Function sehne(p1 As PointF, p2 As PointF) As Single
        Dim x1 As Single = System.Math.Pow((p2.X - p1.X), 2)
        Dim y1 As Single = Math.Pow((p2.Y - p1.Y), 2)
        Dim summe As Single = Math.Sqrt(x1 + y1) / Val(Ansichtsgröße.Text) * 100
        Return summe
    End Function

    Private Sub Neu_Click(sender As Object, e As EventArgs) Handles Neu.Click
        Messpunkte_löschen()
    End Sub

    ''' <summary>
    ''' Drops the correction so the recalculation shows uncorrected area and lengths.
    ''' </summary>
    Private Sub Korr_ändern_Click(sender As Object, e As EventArgs) Handles Korr_ändern.Click
        Korrekturfaktor = 1
        Korrwurz = 1
        Korr.Text = ""
        Berechnen.PerformClick()
    End Sub

    Private Sub Korr_KeyDown(sender As Object, e As KeyEventArgs) Handles Korr.KeyDown


        ' Keys that Nur_Single rejects are suppressed before they reach the text box.
        e.SuppressKeyPress = (Nur_Single(e.KeyCode) = False)

    End Sub


    Private Sub Einheiten_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Einheiten.SelectedIndexChanged
        ' A unit change recalculates the area and, through the refresh, the edge labels.
        Berechnen.PerformClick()
    End Sub

    Private Sub Korr_TextChanged(sender As Object, e As EventArgs) Handles Korr.TextChanged
        ' Marks the stored correction factor as stale for the next fläche1 call.
        gesehen = False
    End Sub

    ''' <summary>
    ''' True for digit keys on both the main row and the numpad, Left, Right, Backspace, Delete,
    ''' both minus keys, numpad Decimal and the comma key.
    ''' </summary>
    Private Function Nur_Single(ByVal K As Keys)

        Return ((((K >= Keys.D0) AndAlso (K <= Keys.D9)) OrElse ((K >= Keys.NumPad0) AndAlso (K <= Keys.NumPad9))) OrElse ((K = Keys.Right) OrElse (K = Keys.Left) OrElse (K = Keys.Back) OrElse (K = Keys.Delete) OrElse (K = Keys.OemMinus) OrElse (K = Keys.Subtract) OrElse ((K = Keys.Decimal) OrElse (K = Keys.Oemcomma))))


    End Function
    ''' <summary>
    ''' Returns the area text with unit, or -1 as text when there are fewer than three corners.
    ''' Cydanor_Click tests for "-1" to trigger a calculation first.
    ''' </summary>
    Private Function fläche1() As String

        If Not po Is Nothing Then
            If po.Count > 2 Then
                ' Corners divided back by the zoom, giving 100% coordinates that match bild1.
                Dim a_f(po.Length - 1) As Point

                For n As Integer = 0 To a_f.Length - 1
                    a_f(n).X = po(n).X / Ansicht
                    a_f(n).Y = po(n).Y / Ansicht

                Next
                pa.Reset()
                pa.AddPolygon(a_f)
                ' bild1 comes from the last Paint. It is cleared to white and the polygon is
                ' filled in pure opaque red, so only filled pixels match the colour tested below.
                Using g As Graphics = Graphics.FromImage(bild1)

                    g.FillRectangle(New SolidBrush(Color.White), New Rectangle(0, 0, bild1.Width, bild1.Height))
                    g.FillPath(New SolidBrush(Color.Red), pa)
                End Using
                Dim umrechfaktor As Single
                Dim einheitenfaktor As Single
                Dim fläche As Single = 0
                ' Only the polygon's bounding box is scanned, both ends inclusive, with the bounds
                ' converted to whole pixels.
                Dim rcp As RectangleF = pa.GetBounds
                Me.Cursor = Cursors.WaitCursor
                For v As Integer = rcp.Top To rcp.Bottom
                    For h As Integer = rcp.Left To rcp.Right

                        ' The comparison yields a Boolean and VB converts True to -1, so fläche
                        ' counts downward; Math.Abs then gives the pixel count. Three red pixels
                        ' give -3, then 3.
                        fläche += (bild1.GetPixel(h, v) = Color.FromArgb(255, 255, 0, 0))
                    Next

                Next
                fläche = Math.Abs(fläche)
                Me.Cursor = Cursors.Default
                PictureBox1.Cursor = Cursors.Cross
                ' Pixels per square centimetre of picture. At 96 DPI that is 37.795² ≈ 1428.5, so
                ' 142,884 pixels make 100 cm². Scale 100 multiplies this by 10,000 to 1,000,000
                ' cm², which is 100 m².
                umrechfaktor = (Aufl_x / 2.54) * Aufl_y / 2.54
                fläche = fläche / umrechfaktor
                fläche = fläche * Math.Pow(Val(Mstb_wert.Text), 2)

                Dim einheitstext As String

                ' Factors convert from cm². An unexpected selection gives factor 0 with "?" as its
                ' unit.
                Select Case Einheiten.SelectedItem
                    Case "Millimeter²"
                        einheitenfaktor = 100
                        einheitstext = " mm²"
                    Case "Centimeter²"
                        einheitenfaktor = 1
                        einheitstext = " cm²"
                    Case "Meter²"
                        einheitenfaktor = 0.0001
                        einheitstext = " m²"
                    Case "Hektar"
                        einheitenfaktor = 0.00000001
                        einheitstext = " ha"
                    Case Else
                        einheitenfaktor = 0
                        einheitstext = "?"
                End Select
                fläche = fläche * einheitenfaktor
                ' The factor is derived only when Korr has text and either no factor exists yet or
                ' the text changed. Commas become dots because Val reads only dots. A computed 80
                ' m² with 100 typed gives 1.25, and Korrwurz ≈ 1.118.
                If Korr.Text > "" And (Korrekturfaktor = 1 Or Not gesehen) Then
                    Dim s As String = Korr.Text
                    s = s.Replace(",", ".")
                    Dim bkorrekturfaktor As Single = Val(s) / fläche
                    Korrekturfaktor = bkorrekturfaktor
                    Korrwurz = Math.Sqrt(Korrekturfaktor)
                    gesehen = True
                End If
                fläche = fläche * Korrekturfaktor

                ' Six decimal places followed by the unit text, for example 100.000000 m².
                Return fläche.ToString("0.000000") + einheitstext


            Else : Return -1
            End If

        Else : Return -1
        End If


    End Function

    Private Sub Speichern_Click(sender As Object, e As EventArgs) Handles Speichern.Click

        SaveFileDialog1.Filter = "Windows-Bitmap|*.bmp|Jpeg|*.jpg|Tiff|*.tif|PNG|*.png|Bearbeitbares Format|*.bfl"
        Dim antw As DialogResult = SaveFileDialog1.ShowDialog
        Dim dateiname As String
        Dim index As Integer
        If antw = Windows.Forms.DialogResult.OK Then
            dateiname = SaveFileDialog1.FileName
            ' FilterIndex counts from 1 in the filter's order, which matches the cases in
            ' Bild_speichern.
            index = SaveFileDialog1.FilterIndex
            Bild_speichern(dateiname, index)
            lastpath = dateiname
            lastfilter = index
            Speichern_über.Enabled = True

        End If
    End Sub

    Private Sub Bild_speichern(fi As String, filternummer As Integer)

        Select Case filternummer
            Case 1
                Dim filtern As Imaging.ImageFormat = Imaging.ImageFormat.Bmp
                ' PictureBox1.Image contains Paint's overlays, so image formats save the picture
                ' with markers, shading and labels at the current zoom.
                PictureBox1.Image.Save(fi, filtern)
            Case 2
                Dim filtern As Imaging.ImageFormat = Imaging.ImageFormat.Jpeg
                PictureBox1.Image.Save(fi, filtern)
            Case 3
                Dim filtern As Imaging.ImageFormat = Imaging.ImageFormat.Tiff
                PictureBox1.Image.Save(fi, filtern)
            Case 4
                Dim filtern As Imaging.ImageFormat = Imaging.ImageFormat.Png
                PictureBox1.Image.Save(fi, filtern)
            Case 5
                ' A .bfl needs at least one corner; otherwise a plain BMP is written under the
                ' chosen name.
                If Datenfeld.Count > 0 Then

                    Dim filtern As Imaging.ImageFormat = Imaging.ImageFormat.Bmp
                    ' The background without overlays: bild25 once something was loaded or pasted,
                    ' otherwise the blank bild12.
                    If Not bild25 Is Nothing Then
                        bild25.Save(tempfile, filtern)
                    Else
                        bild12.Save(tempfile, filtern)
                    End If

                    ' The BMP written just before is read back as bytes so it can be embedded.
                    Dim stream1 As New IO.FileStream(tempfile, IO.FileMode.Open)
                    Dim allbytes(stream1.Length - 1) As Byte
                    stream1.Read(allbytes, 0, stream1.Length)
                    stream1.Close()
                    stream1.Dispose()
                    Dim ap() As Point = Datenfeld.ToArray
                    Dim toappend As Byte() = Wandle_to_Bytes(ap)
                    Using stream As New IO.FileStream(fi, IO.FileMode.Create)
                        Dim writer As New IO.BinaryWriter(stream)
                        ' Byte count (8 per point), then the points, then the BMP bytes, which is
                        ' the layout Bild_Laden reads.
                        writer.Write(toappend.Length)
                        writer.Write(toappend)
                        writer.Write(allbytes)
                        writer.Close()
                        writer.Dispose()
                    End Using

                Else
                    Dim filtern As Imaging.ImageFormat = Imaging.ImageFormat.Bmp
                    PictureBox1.Image.Save(fi, filtern)
                End If
            Case Else
                Dim filtern As Imaging.ImageFormat = Imaging.ImageFormat.Bmp
                PictureBox1.Image.Save(fi, filtern)
        End Select
    End Sub

    ''' <summary>
    ''' Each point becomes 8 bytes from BitConverter, X then Y as Int32, so three points give 24
    ''' bytes.
    ''' </summary>
    Private Function Wandle_to_Bytes(ap() As Point) As Byte()
        Dim toappend As New List(Of Byte)
        For j As Integer = 0 To ap.Length - 1
            Dim xbyte() As Byte = BitConverter.GetBytes(ap(j).X)
            For i As Integer = 0 To xbyte.Length - 1
                toappend.Add(xbyte(i))
            Next
            Dim ybyte() As Byte = BitConverter.GetBytes(ap(j).Y)
            For i As Integer = 0 To ybyte.Length - 1
                toappend.Add(ybyte(i))
            Next
        Next
        Return toappend.ToArray
    End Function

    ''' <summary>
    ''' Same result as extension: from the last dot to the end, or an empty string.
    ''' </summary>
    Private Function Endung(ByVal str As String) As String
        Dim pos As Integer = str.LastIndexOf(".")
        If (pos >= 0) Then
            Dim ext As String = str.Substring(pos, str.Length - pos)
            Return ext
        End If
        Return ""
    End Function

    ''' <summary>
    ''' This colour is used for the edge labels and the Cydanor text. It is taken from the dialog
    ''' whatever the dialog returned.
    ''' </summary>
    Private Sub Textfarbe_Click(sender As Object, e As EventArgs) Handles Textfarbe.Click
        ColorDialog1.ShowDialog()
        textcolor = ColorDialog1.Color
        PictureBox1.Refresh()
        PictureBox1.Refresh()

    End Sub

    Private Sub FlächeneigenschaftenAnzeigenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FlächeneigenschaftenAnzeigenToolStripMenuItem.Click
        Dim p1 As String = vbNewLine
        ' Uses the current label texts, so it shows the last calculated values.
        Angaben.Label1.Text = "Fläche: " & Ausgabe.Text & p1 & Umf.Text
        Angaben.Show()

    End Sub

    Private Sub Speichern_über_Click(sender As Object, e As EventArgs) Handles Speichern_über.Click
        ' lastpath and lastfilter come from the last load or save; the button is enabled only
        ' after one of these.
        Bild_speichern(lastpath, lastfilter)

    End Sub

    Private Sub Kopie_Click(sender As Object, e As EventArgs) Handles Kopie.Click
        ' The clone includes the overlays Paint drew into the image.
        Dim kopiebild As Bitmap = PictureBox1.Image.Clone
        ' Not disposed: under Mono the clipboard reads kopiebild only when it is pasted.
        Clipboard.SetImage(kopiebild)
        Paste.Enabled = True

    End Sub

    Private Sub Form1_GotFocus(sender As Object, e As EventArgs) Handles Me.GotFocus

        ' Paste is enabled only while the clipboard holds an image.
        Paste.Enabled = Clipboard.ContainsImage()

    End Sub


    Private Sub Paste_Click(sender As Object, e As EventArgs) Handles Paste.Click
        bild_geladen = Clipboard.GetImage
        Datenfeld.Clear()
        If Not po Is Nothing Then
            Array.Clear(po, 0, po.Length)
        End If
        geladen = True

        ' Scaled by the current Ansicht, unlike Bild_Laden, which forces 1. Aufl_x and Aufl_y keep
        ' their previous values for area conversion.
        bild25 = New Bitmap(CInt(bild_geladen.Width * Ansicht), CInt(bild_geladen.Height * Ansicht))
        Using g As Graphics = Graphics.FromImage(bild25)
            Dim r As Rectangle
            Dim r1 As Rectangle
            With r
                .X = 0
                .Y = 0
                .Width = bild_geladen.Width
                .Height = bild_geladen.Height
            End With

            With r1
                .X = 0
                .Y = 0
                .Width = bild_geladen.Width * Ansicht
                .Height = bild_geladen.Height * Ansicht
            End With
            g.DrawImage(bild_geladen, r1, r, GraphicsUnit.Pixel)
        End Using
        bild_geladen.Dispose()
        bild.Dispose()
        bild = New Bitmap(bild25.Width, bild25.Height)
        Using g1 As Graphics = Graphics.FromImage(bild)
            ' This shows the DPI of the new bitmap's Graphics, not the pasted image's.
            Bildauflösung.Text = "Bildaulösung in DPI: " + g1.DpiX.ToString
            g1.DrawImage(bild25, 0, 0)
            PictureBox1.Image = bild

        End Using


        PictureBox1.Refresh()
        PictureBox1.Refresh()

    End Sub

    Private Sub Drucke_Click(sender As Object, e As EventArgs) Handles Drucke.Click
        Dim toprint As DialogResult = PrintDialog1.ShowDialog
        If toprint = Windows.Forms.DialogResult.OK Then
            ' Prints a single page with the current image, overlays included, at the page's
            ' top-left.
            PrintDocument1.Print()
        End If
    End Sub

    Private Sub PrintDocument1_PrintPage(sender As Object, e As Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim druckbild As Bitmap = PictureBox1.Image
        ' e.Graphics is not disposed here: the print controller still needs it after this page.
        e.Graphics.DrawImage(druckbild, New Point(0, 0))
    End Sub

    ''' <summary>
    ''' Saves the current view with the area text as a bitmap to Rückgabefile1 after deleting
    ''' Rückgabefile. Any failure, such as a missing cydanor_ini folder, ends in the message box.
    ''' </summary>
    Private Sub Cydanor_Click(sender As Object, e As EventArgs) Handles Cydanor.Click
        ' This local shadows the field, so the displayed bitmap is left untouched.
        Dim bild As Bitmap
        Try
            bild = New Bitmap(PictureBox1.Image.Width, PictureBox1.Image.Height)
            ' The copy carries the picture's DPI in its file.
            bild.SetResolution(Aufl_x, Aufl_y)
            Using g As Graphics = Graphics.FromImage(bild)

                'Draw the original image to the graphics object.
                Dim r1 As Rectangle


                With r1
                    .X = 0
                    .Y = 0
                    .Width = PictureBox1.Image.Width
                    .Height = PictureBox1.Image.Height
                End With
                Dim r As New Rectangle(r1.Left, r1.Top, r1.Width, r1.Height)
                ' Identical source and destination rectangles in pixels give a 1:1 copy.
                g.DrawImage(PictureBox1.Image, r, r1, GraphicsUnit.Pixel)
                ' With no area computed yet, a calculation runs first so the text has a value.
                If Ausgabe.Text = "-1" Then
                    Berechnen.PerformClick()
                End If
                Dim f As Font = New Font("Arial", 12, FontStyle.Bold Or FontStyle.Italic)
                g.DrawString("Flächeninhalt: " + Ausgabe.Text.ToString, f, New SolidBrush(textcolor), New Point(0, 20))

            End Using
            If IO.File.Exists(Rückgabefile) Then IO.File.Delete(Rückgabefile)
            bild.Save(Rückgabefile1, Imaging.ImageFormat.Bmp)
        Catch ex As Exception
            MsgBox("Der Rückgabepfad existiert nicht, offenbahr haben Sie Dordevel nicht installiert. " + ex.Message)
        End Try
    End Sub

    Private Sub HilfeFürDenKorrekturfaktorZeigenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HilfeFürDenKorrekturfaktorZeigenToolStripMenuItem.Click
        Anleitung.Show()

    End Sub

    Private Sub AllgemeineHilfeFürDasProgrammToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AllgemeineHilfeFürDasProgrammToolStripMenuItem.Click
        ' The help file is looked up in the Hilfe folder under the program's startup folder.
        Help.ShowHelp(Me, Application.StartupPath + "\Hilfe\Flaechenberechnung.chm")

    End Sub
End Class
