' Interactive cut-out editor: the user loads or pastes an image and marks regions with polygons,
' deselect polygons, brush strokes and outlined borders. The user also picks a reference color and
' tolerance, and every pixel to be removed is painted in an opaque pink marker color, which
' Transparent_Click finally turns transparent. Marks are kept as text point lists, drawn as
' overlays in Abbildung_Paint and rasterised in Abstimmung_MouseUp into the Originalsteuer control
' bitmap, whose red, green, blue and white areas decide per pixel whether to test the color, keep
' it or cut it. Original holds the pixels that are tested and saved, Abbildung.Image holds what is
' shown and painted on, and several handlers copy Abbildung into Original to bring them together.
' After each edit retten() writes a numbered snapshot file; Undo, Redo and Reset move
' Rettungsnummer and reload it through restauriere().
Imports System.IO
Imports System.String
Imports System.Math
Imports System.Drawing.Drawing2D
Imports System.Text
Imports System.IO.Path
Imports System.Xml

''' <summary>
''' All editing state lives in form fields shared by the handlers, and their order matters: a border
''' must have been painted once before Abstimmung_MouseUp uses its pen, and retten() must follow
''' each change that Undo is meant to reach.
''' </summary>
Public Class Form1
    'mausstart und -end: Mauskoordinaten für Beginn und Ende des markierten Bereichs
    'mausx undy:Mausposition im Bild,kann von Paint abgerufen werden.
    'Auswahl:Zuschneidefenster
    'Seite:gibt eine Seite des Ausschnitts an,wo die Maus bei Veränderung liegt (1  - oben,2- rechts etc.)
    'Randanalyse :
    'Abbildung.image:zeigt das am Schirm sichtbare Abbild(das Randobjekt),
    'Originalsteuer:zeigt die Punkte,die für die Randanalyse verwandt werden.

    'Die Sache:
    'Die Analyseeinheit untersucht,welche Punkte sich innerhalb des Originalsteuer mit der Farbe (255 0 0) befinden.Das ist die Eingabe.
    'Die Ausgabe besteht aus den Punkten,die im Abbild freigestellt werden sollen.

    Private ReadOnly Pipette As New Cursor(Me.GetType(), "pipette.cur")
    ''' <summary>
    ''' Cursors come from resources embedded beside this type; MouseEnter and MouseMove choose one
    ''' per tool, and MouseDown compares Abbildung.Cursor with Pipette to decide that a left click
    ''' samples a color.
    ''' </summary>
    Private ReadOnly Pinsel As New Cursor(Me.GetType(), "Pinsel.cur")
    Private ReadOnly Pinselplus As New Cursor(Me.GetType(), "Pinsel_plus.cur")
    Private ReadOnly Poly As New Cursor(Me.GetType(), "poligon.cur")
    Private ReadOnly Aufzieher As New Cursor(Me.GetType(), "aufzieh.cur")
    ''' <summary>
    ''' Original is the working bitmap whose pixels are color-tested and saved; Originalsteuer has
    ''' the same size and receives the marks as flat red, green, blue and white fills, which steer
    ''' the per-pixel decision.
    ''' </summary>
    Private Original, Originalsteuer As Bitmap
    ''' <summary>
    ''' Brush diameter in pixels, kept equal to Pinselstärke.Value by several handlers; for 50 the
    ''' brush ellipse is Rectangle(mausx - 25, mausy - 25, 50, 50).
    ''' </summary>
    Dim pinselbreite As Integer
    Dim mausx, mausy, mausstartx, mausstarty As Integer
    ''' <summary>
    ''' Marker color for pixels to remove; set to fully opaque pink on load or paste, painted by the
    ''' Plus brush and the tolerance test, and turned transparent by Original.MakeTransparent.
    ''' </summary>
    Dim cohalbtransparent As Color
    ''' <summary>
    ''' Texture brush over the whole Original, rebuilt after each rotation, crop or paste;
    ''' Originalbrush is cloned from it.
    ''' </summary>
    Dim Orgbrush As TextureBrush
    ''' <summary>
    ''' Brush that paints original pixels back: the Minus tool fills its ellipse with this texture,
    ''' which erases pink marks; it is rotated with the image and stored in every snapshot.
    ''' </summary>
    Dim Originalbrush As TextureBrush
    ''' <summary>
    ''' pzh keeps the header of a loaded .pcz/.ppz file so Bild_abspeichern can write it back;
    ''' endung12 is the loaded file's extension; Auflösung_screen is the DpiX seen in the last
    ''' Paint, used in the header built for non-.pcz sources.
    ''' </summary>
    Dim pzh As Allgemeines.Pczheader : Dim Pfad As String : Dim endung12 As String = "" : Dim Auflösung_screen As Integer
    ''' <summary>
    ''' Each punkte or punkte_a entry is one polygon as "x,y|x,y|"; each Ränder entry is a stroke as
    ''' "a|width|x,y|..." (Randanalyse) or "b|width|..." (Rand_Extern). Entries are only appended
    ''' to, and an empty string means unused.
    ''' </summary>
    Dim punkte(500) As String, punkte_a(500) As String, Ränder(500) As String
    ''' <summary>
    ''' Index of the polygon that left clicks currently extend; a right click moves to the next
    ''' index once the current one has a point.
    ''' </summary>
    Dim Vielecke, Vielecke_a As Integer : Dim pts As String
    ''' <summary>
    ''' gepinkt turns true after the first tolerance run; Gespeichert false means unsaved changes
    ''' for the close prompt; Auswahl is the crop rectangle in image pixels; Rettungspfad is the
    ''' folder of the undo snapshots.
    ''' </summary>
    Dim gepinkt As Boolean = False : Dim Gespeichert As Boolean = True : Dim Auswahl As Rectangle : Dim Rettungspfad As String = FileIO.SpecialDirectories.MyDocuments & "\Freisteller_Rettungsdateien"
    ''' <summary>
    ''' Set by scrolling or the mouse wheel so the next Paint does not stamp the Plus/Minus brush;
    ''' Paint clears it again at its end.
    ''' </summary>
    Dim Cursor_alt As Cursor : Dim Malen_verboten As Boolean = False : Dim Zoomer As Boolean
    ''' <summary>
    ''' Rettungsbild is a temporary BMP used while decoding .pcz/.ppz files; snapshot files are
    ''' named Rettungsfile plus "-" and the snapshot number.
    ''' </summary>
    Dim Rettungsbild As String = Rettungspfad & "\temp.bmp" : Dim Rettungsfile As String = Rettungspfad & Path.DirectorySeparatorChar & "Bildnummer"
    ''' <summary>
    ''' Seite holds what Aufderlinie returned at mouse down: 0 outside, 1 to 4 the top, right,
    ''' bottom or left crop edge, 5 inside; MouseMove edits Auswahl by it until MouseUp resets it to
    ''' 0.
    ''' </summary>
    Dim Seite As Byte : Dim Last_Vieleck As RadioButton : Dim RettungsbildOS As String = Rettungspfad & "\tempOS.bmp"
    Dim RettungsbildA As String = Rettungspfad & "\tempA.bmp"
    ''' <summary>
    ''' Byte lengths of the four BMP blobs last written by retten(), stored as prefixes so
    ''' restauriere() can read each blob back.
    ''' </summary>
    Dim Kcode As Keys : Dim Übernahme As String : Dim Originallänge, Obrulaenge, Originalsteuerlänge, Abbildungsbildlänge As Integer
    ''' <summary>
    ''' Diffx/Diffy hold the grab offset inside the crop rectangle while it is dragged.
    ''' Rettungsnummer starts at -1 so the first retten() writes snapshot 0. Randobjektzähler is the
    ''' Ränder index of the current stroke.
    ''' </summary>
    Dim Diffx, Diffy As Integer : Dim Rettungsnummer As Integer = -1 : Dim Randobjektzähler As Integer = 0
    ''' <summary>
    ''' freistellen flags snapshot numbers tied to a Transparent step so Redo can lock the tools
    ''' again; Ränderfarbe has alpha 100 for the border overlay; pinseldicken(x) is the pen Paint
    ''' built for Ränder(x).
    ''' </summary>
    Dim freistellen(1000) As Integer : Dim Ränderfarbe As Color = Color.FromArgb(100, 0, 100, 50) : Dim pinseldicken(500) As Pen
    ''' <summary>
    ''' Copies taken when Randlöschen hides all marks, so the same button can bring them back.
    ''' </summary>
    Dim Ränder_Rettung(), Punkte_Rettung(), Punkte_a_Rettung() As String
    Dim Randobjektzähler_Rettung, Rettungszähler_Rettung As Integer

    ''' <summary>
    ''' Resets the marker color to opaque pink, then hands the chosen file to hole_bild, which
    ''' rebuilds all image state.
    ''' </summary>
    Private Sub Laden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Laden.Click
        'IINIT
        cohalbtransparent = Color.FromArgb(255, Color.Pink)
        Bild_laden.Filter = "Alle Bilder|*.bmp;*.pcz;*.ppz;*.jpg;*.jpeg;*.tif;*.tiff;*.gif;*.png|Windows Bitmap|*.bmp|Cydanorbild|*.pcz;*.ppz|Jpeg|*.jpg;*.JPEG|Tiff|*.tif;*.tiff|Gif|*.gif|PNG|*.png"
        Dim hier As DialogResult = Bild_laden.ShowDialog()
        If hier = Windows.Forms.DialogResult.OK Then
            Pfad = Bild_laden.FileName
            hole_bild(Pfad)
        End If
    End Sub


    ''' <summary>
    ''' Loads a file into Abbildung and Original, resets tools and polygons and writes the first
    ''' snapshot; .pcz/.ppz files get their header parsed into pzh and their remaining bytes decoded
    ''' as an image, and all other listed extensions are decoded directly.
    ''' </summary>
    Private Sub hole_bild(ByVal Pfad As String)
        'holt ein Bild in die Picturebox
        Dim endung As String = GetExtension(Pfad)
        ' Kept so a later save to .pcz can reuse the loaded header.
        endung12 = endung
        Select Case endung.ToLower
            Case ".pcz", ".ppz"
                Cursor = Cursors.WaitCursor
                Dim PCZbild() As Byte
                Using quelle As New FileStream(Pfad, FileMode.Open, FileAccess.Read)
                    Using br As New BinaryReader(quelle)
                        With br
                            ' Header fields are read in a fixed order of 4-byte values (16 of
                            ' them, 64 bytes); Bild_abspeichern writes them in the same order, so
                            ' both must change together.
                            pzh.druckmasstab = Math.Abs(.ReadSingle)
                            If pzh.druckmasstab = 0 Then pzh.druckmasstab = 100
                            pzh.ansicht = .ReadSingle
                            pzh.auflösungx = .ReadInt32
                            pzh.auflösungy = .ReadInt32
                            pzh.realmass = .ReadSingle
                            pzh.nully = .ReadSingle
                            pzh.breite = .ReadSingle
                            pzh.höhe = .ReadSingle
                            If pzh.breite * pzh.höhe > 49000000 Then 'max 2000 hoch * 2000 br * 3 * 3 byte
                                Throw New Exception("Kein ausreichender Arbeitsspeicher für diese Grafik!")
                            End If
                            pzh.startx = .ReadSingle
                            pzh.starty = .ReadSingle
                            pzh.zuordnung = .ReadInt32
                            pzh.schirm = .ReadInt32
                            pzh.hintergrund = .ReadInt32
                            If pzh.hintergrund = 0 Then pzh.hintergrund = Color.White.ToArgb
                            pzh.transparente_farbe = .ReadInt32
                            pzh.transparent = .ReadSingle
                            pzh.halbtransparenz = .ReadSingle
                            ' Everything after the header is taken as the embedded picture;
                            ' ReadBytes returns fewer bytes if the stream ends earlier.
                            Dim Restlänge As Integer = quelle.Length - Len(pzh) + 4 'PCZ-Bildanteil
                            PCZbild = .ReadBytes(Restlänge)
                            .Close()
                        End With
                        ' The picture bytes go to a temporary file so Image.FromFile can decode
                        ' them.
                        Using output As FileStream = New FileStream(Rettungsbild, FileMode.Create)
                            Using writer As New BinaryWriter(output)
                                'Schreibe den Bildanteil des Cydanorbildes um in eine normale Bitmap.
                                writer.Write(PCZbild)
                            End Using
                            output.Close()
                        End Using
                        ' Redrawing onto a new Bitmap(width, height) gives a 32 bpp ARGB image
                        ' independent of the decoded one, so the decoded bitmap can be disposed
                        ' and its file released.
                        Dim gif As Bitmap = Image.FromFile(Rettungsbild)
                        Dim tiff As New Bitmap(gif.Width, gif.Height)
                        'Greift auf in tiff dargestelltes gif zu und kopiert es nach tiff
                        Using Grap As Graphics = Graphics.FromImage(tiff)
                            Grap.DrawImage(gif, New Rectangle(0, 0, gif.Width, gif.Height), New Rectangle(0, 0, gif.Width, gif.Height), GraphicsUnit.Pixel)
                        End Using
                        Abbildung.Image = tiff
                        ' Abbildung and Original start as separate copies; painting on the shown
                        ' image does not touch Original until a handler copies it over.
                        Original = tiff.Clone
                        gif.Dispose()
                        ' Only possible after gif.Dispose(), because a bitmap from Image.FromFile
                        ' keeps its file locked.
                        File.Delete(Rettungsbild)
                    End Using
                    quelle.Close()
                End Using
            Case ".bmp", ".jpg", ".jpeg", ".tif", ".tiff", ".gif", ".png"
                ' Same redraw as the .pcz case, giving an editable copy that does not hold the
                ' source file open.
                Dim gif As Bitmap = Image.FromFile(Pfad)
                Dim tiff As New Bitmap(gif.Width, gif.Height)
                'Greift auf in tiff dargestelltes gif zu und kopiert es nach tiff
                Using Grap As Graphics = Graphics.FromImage(tiff)
                    Grap.DrawImage(gif, New Rectangle(0, 0, gif.Width, gif.Height), New Rectangle(0, 0, gif.Width, gif.Height), GraphicsUnit.Pixel)
                End Using
                Abbildung.Image = tiff
                Original = tiff.Clone
                gif.Dispose()
        End Select
        'VORBELASTUNG
        Abbildung.Top = 0
        Abbildung.Left = 0

        ' The tolerance control is usable only once an image is shown.
        Abstimmung.Enabled = Abbildung.Image IsNot Nothing
        ' New blank control bitmap; Abstimmung_MouseUp fills it white before drawing marks on it.
        Originalsteuer = New Bitmap(Original.Width, Original.Height)
        Orgbrush = New TextureBrush(Original, New Rectangle(0, 0, Original.Width, Original.Height))
        Originalbrush = Orgbrush.Clone
        Cursor = Cursors.Default
        Aussuchen.Enabled = True
        Plus.Enabled = True
        Minus.Enabled = True
        Vieleck.Enabled = True
        ' Only the select polygons are cleared here; deselect polygons and borders stay as they
        ' were.
        For x As Integer = 0 To 500
            punkte(x) = ""
        Next
        ' Snapshot of the freshly loaded image, the state Reset returns to when it is snapshot 0.
        retten()
    End Sub


    ''' <summary>
    ''' Lays out the form, clears the per-snapshot flags and restores brush width and tooltip
    ''' setting from the settings file before syncing pinselbreite.
    ''' </summary>
    Private Sub Form1_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ausrichten() 'Einrichten der Bildschirmelemente
        Array.Clear(freistellen, 0, 1000)
        anfang()
        pinselbreite = Pinselstärke.Value
    End Sub


    ''' <summary>
    ''' Must run before Original is rotated: it fills a bitmap of Original's current size with the
    ''' tiled Originalbrush, rotates it by Winkel (90, 180 or 270; other values leave it unrotated)
    ''' and makes it the new Originalbrush.
    ''' </summary>
    Private Sub rette_brush(ByVal Winkel As Integer)
        Dim Merk As New Bitmap(Original.Width, Original.Height)
        Using grap As Graphics = Graphics.FromImage(Merk)
            grap.FillRectangle(Originalbrush, New Rectangle(0, 0, Merk.Width, Merk.Height))
        End Using
        Select Case Winkel
            Case 90
                Merk.RotateFlip(RotateFlipType.Rotate90FlipNone)
            Case 270
                Merk.RotateFlip(RotateFlipType.Rotate270FlipNone)
            Case 180
                Merk.RotateFlip(RotateFlipType.Rotate180FlipNone)
        End Select
        Originalbrush.Dispose()
        Originalbrush = New TextureBrush(Merk)
        Merk.Dispose()
        ' Copies the shown image, marks included, into Original so the caller's rotation starts
        ' from what is on screen.
        Using grap As Graphics = Graphics.FromImage(Original)
            grap.DrawImage(Abbildung.Image, New Rectangle(0, 0, Original.Width, Original.Height), New Rectangle(0, 0, Original.Width, Original.Height), GraphicsUnit.Pixel)
        End Using
    End Sub

    ''' <summary>
    ''' Toolbox fixed at 250 px along the bottom, image panel filling the space between toolbar and
    ''' toolbox, tolerance control across the top.
    ''' </summary>
    Private Sub ausrichten()
        Werkzeugbox.Left = 0 : Werkzeugbox.Width = ClientSize.Width
        Werkzeugbox.Height = 250 : Werkzeugbox.Top = ClientSize.Height - 250
        Bildbox.Top = Toolbar.Height : Bildbox.Left = 0
        Bildbox.Width = ClientSize.Width : Bildbox.Height = ClientSize.Height - Toolbar.Height - Werkzeugbox.Height
        Abbildung.Left = 0 : Abbildung.Top = 0
        Abstimmung.Top = 0 : Abstimmung.Left = 0 : Abstimmung.Width = ClientSize.Width
        ' Both statements after Then are conditional, so a width of 0 or less becomes 50 and
        ' pinselbreite follows.
        If Pinselstärke.Value <= 0 Then Pinselstärke.Value = 50 : pinselbreite = Pinselstärke.Value
    End Sub

    Private Sub Form1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ausrichten()
    End Sub

    ''' <summary>
    ''' Tools are checked in a fixed priority (pipette, erase brush, add brush, polygons, crop), and
    ''' each needs its control enabled, except deselect polygons and crop.
    ''' </summary>
    Private Sub Abbildung_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles Abbildung.MouseEnter
        'Cursor der Größe entsprechend einrichten
        If Abbildung.Image IsNot Nothing Then
            If Aussuchen.Checked And Aussuchen.Enabled Then
                Abbildung.Cursor = Pipette
            ElseIf (Minus.Checked And Minus.Enabled) Or (Randanalyse.Checked And Randanalyse.Enabled) Then
                Abbildung.Cursor = Pinsel
            ElseIf (Plus.Checked And Plus.Enabled) Or (Rand_Extern.Checked And Rand_Extern.Enabled) Then
                Abbildung.Cursor = Pinselplus
            ElseIf (Vieleck.Checked And Vieleck.Enabled) Or Abwählen.Checked Then 'poly
                Abbildung.Cursor = Poly
            ElseIf Ausschnitt.Checked Then
                Abbildung.Cursor = Aufzieher
            Else
                Abbildung.Cursor = Cursors.Default
            End If
        Else
            Abbildung.Cursor = Cursors.Default
        End If
        pinselbreite = Pinselstärke.Value
    End Sub

    ''' <summary>
    ''' Left click samples a color or adds a polygon point; right click closes the current polygon
    ''' or border. Every click then records the crop edge under the pointer and the grab offset for
    ''' dragging.
    ''' </summary>
    Private Sub Abbildung_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Abbildung.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' After a tolerance run, the displayed image is copied into Original first, so the
            ' sampled pixel is the one now on screen, pink marks included.
            If Abbildung.Cursor = Pipette Then
                If gepinkt Then
                    'im Falle, daß vorher eine Farbreduktion erfolgte, soll die Ausgangsfarbe des Originalbildes zum Tragen kommen.
                    'Dazu muss aber die zuletzt gemalene Abbildung als Original kopiert und dort die Farbe gemessen werden.
                    Using Grap As Graphics = Graphics.FromImage(Original)
                        Grap.DrawImage(Abbildung.Image, New Rectangle(0, 0, Original.Width, Original.Height), New Rectangle(0, 0, Original.Width, Original.Height), GraphicsUnit.Pixel)
                    End Using
                    Dim farbe As Color = Original.GetPixel(e.X, e.Y)
                    Farbwahl.BackColor = farbe
                Else
                    Dim farbe As Color = Original.GetPixel(e.X, e.Y)
                    Farbwahl.BackColor = farbe
                End If
            ElseIf Vieleck.Checked And Aufderlinie(e.X, e.Y) = 0 Then
                punkte(Vielecke) &= e.X.ToString & "," & e.Y.ToString & "|"
                Abbildung.Refresh()
                Last_Vieleck = Vieleck
            ElseIf Abwählen.Checked And Aufderlinie(e.X, e.Y) = 0 Then
                punkte_a(Vielecke_a) &= e.X.ToString & "," & e.Y.ToString & "|"
                Abbildung.Refresh()
                Last_Vieleck = Abwählen
            End If
        ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
            If Vieleck.Checked Then
                If punkte(Vielecke) > "" Then
                    Vielecke += 1
                    punkte(Vielecke) = ""
                End If
            End If
            If Abwählen.Checked Then
                If punkte_a(Vielecke_a) > "" Then
                    Vielecke_a += 1
                    punkte_a(Vielecke_a) = ""
                End If
            End If
            If Randanalyse.Checked Or Rand_Extern.Checked Then
                If Ränder(Randobjektzähler) > "" Then
                    Randobjektzähler += 1
                    Ränder(Randobjektzähler) = ""
                End If
            End If

        End If 'end MEIN BUTTON
        Seite = Aufderlinie(e.X, e.Y)
        mausx = e.X
        mausy = e.Y
        mausstartx = e.X : mausstarty = e.Y
        ' Both assignments depend on Seite = 5 (single-line If); the offset keeps the rectangle
        ' under the grab point while MouseMove drags it.
        If Seite = 5 Then Diffx = e.X - Auswahl.Left : Diffy = e.Y - Auswahl.Top
    End Sub

    ''' <summary>
    ''' A color chosen in the dialog replaces the sampled color and switches the pipette tool off.
    ''' </summary>
    Private Sub Farbwahl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Farbwahl.Click
        Dim farb As DialogResult = ColorDialog1.ShowDialog
        If farb = Windows.Forms.DialogResult.OK Then
            Aussuchen.Checked = False
            Farbwahl.BackColor = ColorDialog1.Color
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the cut-out from scratch: Abbildung is reset to Original, all marks are rasterised
    ''' into Originalsteuer, and each pixel is then kept, cut (pink) or color-tested according to
    ''' its Originalsteuer color.
    ''' </summary>
    Private Sub Abstimmung_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Abstimmung.MouseUp
        'Hier wird mit Hilfe der Originalsteuer-Zeichnung und der anderen eingegebenen Bedingungen ein Abbild erzeugt, das die Freistellungsdaten enthält.
        Dim Abst As Integer = Abstimmung.Value
        Dim farbe As Color : Dim clr As Color = Color.FromArgb(0, Color.White)
        Dim PAr1(), PAr2() As String : Dim Cord As New List(Of Point) : Dim Koord As New Point
        Dim punktfeld() As Point : Dim farbe2 As Color : Dim rE As String
        Dim stark As Integer : Dim farbe3 As Color = Farbwahl.BackColor
        Dim obenR, untenR, obenG, untenG, obenB, untenB As Integer
        ProgressBar1.Minimum = 0 : ProgressBar1.Maximum = Original.Height
        ProgressBar1.Step = 10 : ProgressBar1.Value = 0
        If Original IsNot Nothing Then
            ' Starting from a clean copy of Original discards pink from earlier runs and brush
            ' strokes on the shown image.
            Abbildung.Image.Dispose()
            Abbildung.Image = Original.Clone
            ' White is the background color; pixels outside every mark stay white.
            Using grap As Graphics = Graphics.FromImage(Originalsteuer)
                grap.FillRectangle(New SolidBrush(Color.FromArgb(255, 255, 255, 255)), 0, 0, Originalsteuer.Width, Originalsteuer.Height)
                For x As Integer = 0 To punkte.Length - 1
                    If punkte(x) > "" Then
                        Cord.Clear()
                        PAr1 = punkte(x).Split("|")
                        If PAr1.Length > 2 Then
                            For nr As Integer = 0 To PAr1.Length - 2
                                PAr2 = PAr1(nr).Split(",")
                                Koord.X = Val(PAr2(0)) : Koord.Y = Val(PAr2(1))
                                Cord.Add(Koord)
                            Next
                            punktfeld = Cord.ToArray
                            ' Select polygons are red, which means color-test these pixels.
                            grap.FillPolygon(New SolidBrush(Color.FromArgb(255, 255, 0, 0)), punktfeld)
                        End If
                    End If
                Next
                For x As Integer = 0 To punkte_a.Length - 1
                    If punkte_a(x) > "" Then
                        Cord.Clear()
                        PAr1 = punkte_a(x).Split("|")
                        If PAr1.Length > 2 Then
                            For nr As Integer = 0 To PAr1.Length - 2
                                PAr2 = PAr1(nr).Split(",")
                                Koord.X = Val(PAr2(0)) : Koord.Y = Val(PAr2(1))
                                Cord.Add(Koord)
                            Next
                            punktfeld = Cord.ToArray
                            ' Deselect polygons are blue and drawn after the red ones, so their
                            ' pixels are kept even where they overlap a select polygon.
                            grap.FillPolygon(New SolidBrush(Color.FromArgb(255, 0, 0, 255)), punktfeld)
                        End If
                    End If
                Next
                For x As Integer = 0 To Ränder.Length - 1
                    If Ränder(x) > "" Then
                        Cord.Clear()
                        PAr1 = Ränder(x).Split("|")
                        ' A border string is "a|" or "b|", then the brush width, then "x,y|"
                        ' points. The trailing "|" leaves an empty last element, so points run
                        ' from index 2 to Length - 2. Length > 6 means at least four points, as in
                        ' Paint, which makes the pen.
                        rE = PAr1(0) : stark = PAr1(1)
                        If PAr1.Length > 6 Then
                            For nr As Integer = 2 To PAr1.Length - 2
                                PAr2 = PAr1(nr).Split(",")

                                Koord.X = Val(PAr2(0)) : Koord.Y = Val(PAr2(1))
                                Cord.Add(Koord)
                            Next
                            punktfeld = Cord.ToArray
                            ' Randanalyse interiors become green (kept); Rand_Extern interiors
                            ' become white, which the loop treats like the background.
                            If rE = "a" Then
                                grap.FillPolygon(New SolidBrush(Color.FromArgb(255, 0, 255, 0)), punktfeld)
                            Else
                                grap.FillPolygon(New SolidBrush(Color.FromArgb(255, 255, 255, 255)), punktfeld)
                            End If
                            ' The stroke itself is drawn red with the pen Paint made for this
                            ' entry, so pixels under the brush path are color-tested.
                            Dim ppn As Pen = pinseldicken(x)
                            ppn.Color = Color.FromArgb(255, 255, 0, 0)
                            grap.DrawLines(pinseldicken(x), punktfeld)
                        End If
                    End If
                Next
            End Using
            'Originalsteuer ist jetzt belegt.
            obenR = Math.Max(-1, farbe3.R - Abstimmung.Value)
            ' Bounds are exclusive, so with R = 200 and tolerance 10 only 191 to 209 match, and
            ' tolerance 0 matches nothing. Clamping to -1 and 256 lets 0 and 255 match at the
            ' edges: R = 5, tolerance 10 gives -1 < r < 15.
            untenR = Math.Min(256, farbe3.R + Abstimmung.Value)
            obenG = Math.Max(-1, farbe3.G - Abstimmung.Value)
            untenG = Math.Min(256, farbe3.G + Abstimmung.Value)
            obenB = Math.Max(-1, farbe3.B - Abstimmung.Value)
            untenB = Math.Min(256, farbe3.B + Abstimmung.Value)
            Abbildung.Cursor = Cursors.WaitCursor
            ' Results are written into a copy of the reset image, which replaces Abbildung.Image
            ' when the loop ends.
            Dim Bildmerk As New Bitmap(Original.Width, Original.Height)
            Using grap As Graphics = Graphics.FromImage(Bildmerk)
                grap.DrawImage(Abbildung.Image, New Rectangle(0, 0, Original.Width, Original.Height), New Rectangle(0, 0, Original.Width, Original.Height), GraphicsUnit.Pixel)
                For zeile As Integer = 0 To Original.Height - 1
                    For punkt As Integer = 0 To Original.Width - 1
                        'Außen um das gerahmte Objekt darf nicht frei gestellt werden.
                        If punkte(0) > "" Or Ränder(0) > "" Or punkte_a(0) > "" Then
                            ' With no select polygon, deselect polygon or border, every pixel
                            ' counts as red and the whole image is color-tested.
                            farbe = Originalsteuer.GetPixel(punkt, zeile)
                        Else
                            farbe = Color.FromArgb(255, 255, 0, 0)
                        End If
                        ' White or any other non-mark color is cut entirely, unless deselect
                        ' polygons exist, in which case white pixels are only cut when they match
                        ' the color; green and blue pixels are kept unchanged.
                        If farbe <> Color.FromArgb(255, 255, 0, 0) And farbe <> Color.FromArgb(255, 0, 255, 0) And farbe <> Color.FromArgb(255, 0, 0, 255) Then
                            If punkte_a(0) > "" And farbe = Color.FromArgb(255, 255, 255) Then 'Nur innerhalb darf abgewählt werden
                                farbe2 = Original.GetPixel(punkt, zeile)
                                ' Matching pixels become marker pink, e.g. a sampled (200, 40, 40)
                                ' with tolerance 10 catches (205, 45, 35) but not (210, 40, 40).
                                If farbe2.R > obenR And farbe2.R < untenR And farbe2.G > obenG And farbe2.G < untenG And farbe2.B > obenB And farbe2.B < untenB Then
                                    Bildmerk.SetPixel(punkt, zeile, cohalbtransparent)
                                End If
                            Else
                                Bildmerk.SetPixel(punkt, zeile, cohalbtransparent)
                            End If
                        ElseIf farbe = Color.FromArgb(255, 255, 0, 0) Then
                            ' Red areas are cut only where the Original pixel falls within the
                            ' tolerance box.
                            farbe2 = Original.GetPixel(punkt, zeile)
                            If farbe2.R > obenR And farbe2.R < untenR And farbe2.G > obenG And farbe2.G < untenG And farbe2.B > obenB And farbe2.B < untenB Then
                                Bildmerk.SetPixel(punkt, zeile, cohalbtransparent)
                            End If
                        End If
                    Next
                    ' One progress step per image row; the bar maximum is the image height.
                    ProgressBar1.Value = zeile
                Next
            End Using
            Abbildung.Image = Bildmerk.Clone
            ' From now on the pipette first copies the shown image into Original before sampling.
            gepinkt = True
            Bildmerk.Dispose()
            Abbildung.Cursor = Cursors.Default
            Transparent.Enabled = True
            ProgressBar1.Value = 0
            ' Snapshot of the cut-out result so it can be undone.
            retten()
        End If 'Enf of ORIGINAL
    End Sub

    Private Sub Pinselstärke_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Pinselstärke.ValueChanged
        pinselbreite = Pinselstärke.Value
    End Sub


    ''' <summary>
    ''' Stamps the Plus/Minus brush onto the image, then draws all marks as translucent overlays on
    ''' the control surface only, so the overlays never reach the bitmap; it also builds the border
    ''' pens Abstimmung_MouseUp needs.
    ''' </summary>
    Private Sub Abbildung_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Abbildung.Paint
        If Abbildung.Image IsNot Nothing Then
            Dim PAr1(), PAr2() As String : Dim Cord As New List(Of Point) : Dim Koord As New Point
            Dim punktfeld() As Point

            Dim grap As Graphics = e.Graphics
            ' Records the screen DPI for the header built when a non-.pcz image is saved as .pcz.
            Auflösung_screen = grap.DpiX
            ' Stamping happens on every Paint while Plus or Minus is checked, not only while
            ' dragging; the scroll flag suppresses the stamp for repaints caused by scrolling.
            If Malen_verboten = False Then
                Using Pinsel As Graphics = Graphics.FromImage(Abbildung.Image)
                    If Minus.Checked Then
                        ' Minus fills with the original texture, painting original pixels back
                        ' over pink marks.
                        Pinsel.FillEllipse(Originalbrush, New Rectangle(mausx - (pinselbreite / 2), mausy - (pinselbreite / 2), pinselbreite, pinselbreite))
                    ElseIf Plus.Checked Then
                        ' Plus paints marker pink directly, and since the image now holds pink,
                        ' Transparent is enabled.
                        Pinsel.FillEllipse(New SolidBrush(cohalbtransparent), New Rectangle(mausx - (pinselbreite / 2), mausy - (pinselbreite / 2), pinselbreite, pinselbreite))
                        Transparent.Enabled = True
                    End If
                End Using
                ' Brush outline drawn on the control only, showing where the next stamp lands.
                If Abbildung.Cursor = Pinsel Or Abbildung.Cursor = Pinselplus Then
                    grap.DrawEllipse(Pens.Black, New Rectangle(mausx - (pinselbreite / 2), mausy - (pinselbreite / 2), pinselbreite, pinselbreite))
                End If
            End If
            ' Polygon strings end in "|", so the last split element is empty; "10,20|30,40|" gives
            ' three elements and two points, and Length > 2 requires at least two.
            For x As Integer = 0 To punkte.Length - 1
                If punkte(x) > "" Then
                    Cord.Clear()
                    PAr1 = punkte(x).Split("|")
                    If PAr1.Length > 2 Then
                        For nr As Integer = 0 To PAr1.Length - 2
                            PAr2 = PAr1(nr).Split(",")
                            Koord.X = Val(PAr2(0)) : Koord.Y = Val(PAr2(1))
                            Cord.Add(Koord)
                        Next
                        punktfeld = Cord.ToArray
                        grap.FillPolygon(New SolidBrush(Color.FromArgb(20, 250, 0, 0)), punktfeld)
                        grap.DrawPolygon(New Pen(Color.Pink), punktfeld)
                    End If
                End If
            Next
            For x As Integer = 0 To punkte_a.Length - 1
                If punkte_a(x) > "" Then
                    Cord.Clear()
                    PAr1 = punkte_a(x).Split("|")
                    If PAr1.Length > 2 Then
                        For nr As Integer = 0 To PAr1.Length - 2
                            PAr2 = PAr1(nr).Split(",")
                            Koord.X = Val(PAr2(0)) : Koord.Y = Val(PAr2(1))
                            Cord.Add(Koord)
                        Next
                        punktfeld = Cord.ToArray
                        grap.FillPolygon(New SolidBrush(Color.FromArgb(20, 0, 0, 250)), punktfeld)
                        grap.DrawPolygon(New Pen(Color.Azure), punktfeld)
                    End If
                End If
            Next
            ' Live rubber band while a new crop rectangle is dragged, from the press point to the
            ' current mouse position.
            If Ausschnitt.Checked And Seite = 0 Then grap.DrawRectangle(New Pen(Color.Azure), New Rectangle(mausstartx, mausstarty, mausx - mausstartx, mausy - mausstarty))
            ' The stored crop rectangle is drawn whenever it has width.
            If Auswahl.Width > 0 Then grap.DrawRectangle(New Pen(Color.Azure), Auswahl)
            Dim rE As String : Dim stark As Integer
            For x As Integer = 0 To Ränder.Length - 1
                If Ränder(x) > "" Then
                    Cord.Clear()
                    PAr1 = Ränder(x).Split("|")
                    ' Element 0 is the tool letter and element 1 the brush width; points run from
                    ' index 2 to Length - 2, e.g. "a|20|5,6|7,8|" yields (5,6) and (7,8).
                    rE = PAr1(0) : stark = Val(PAr1(1))
                    For nr As Integer = 2 To PAr1.Length - 2
                        PAr2 = PAr1(nr).Split(",")
                        Koord.X = Val(PAr2(0)) : Koord.Y = Val(PAr2(1))
                        Cord.Add(Koord)
                    Next
                    punktfeld = Cord.ToArray
                    ' Strokes with fewer than four points get no pen and no drawing, so
                    ' pinseldicken(x) stays unset for them.
                    If punktfeld.Length > 3 Then
                        Dim wstift As New Pen(Ränderfarbe, stark)
                        wstift.StartCap = LineCap.Round : wstift.EndCap = LineCap.Round : wstift.LineJoin = LineJoin.Round
                        ' Stored per border index; Abstimmung_MouseUp reuses this pen, recolouring
                        ' it red, to draw the stroke into Originalsteuer.
                        pinseldicken(x) = wstift
                        If rE = "a" Then
                            grap.FillPolygon(New SolidBrush(Color.FromArgb(50, Color.Yellow)), punktfeld)
                        Else
                            grap.FillPolygon(New SolidBrush(Color.FromArgb(50, Color.Blue)), punktfeld)
                        End If
                        grap.DrawLines(wstift, punktfeld)
                    End If
                End If
            Next
        End If
        'Malen_verboten = False behebt den Fehler:
        'Minustaste führt zu einem länglichen Strich. in den Bildrand hinein.

        Malen_verboten = False
    End Sub

    ''' <summary>
    ''' Updates the brush position and cursor, resizes or moves the crop rectangle by Seite, appends
    ''' stroke points while the left button is down, and scrolls the panel when a crop drag nears
    ''' its edges.
    ''' </summary>
    Private Sub Abbildung_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Abbildung.MouseMove
        'AUF SCROLLMÖGLICHKEITEN ÜBERPRÜFEN
        Dim Vert, Her As Integer : Vert = Bildbox.VerticalScroll.Value : Her = Bildbox.HorizontalScroll.Value
        If Abbildung.Image IsNot Nothing Then
            mausx = e.X : mausy = e.Y
            ' Crop-edge cursors override the tool cursors whenever the pointer is on or inside the
            ' crop rectangle.
            If Aufderlinie(e.X, e.Y) = 1 Then
                Abbildung.Cursor = Cursors.SizeNS
            ElseIf Aufderlinie(e.X, e.Y) = 2 Then
                Abbildung.Cursor = Cursors.SizeWE
            ElseIf Aufderlinie(e.X, e.Y) = 3 Then
                Abbildung.Cursor = Cursors.SizeNS
            ElseIf Aufderlinie(e.X, e.Y) = 4 Then
                Abbildung.Cursor = Cursors.SizeWE
            ElseIf Aufderlinie(e.X, e.Y) = 5 Then
                Abbildung.Cursor = Cursors.SizeAll
            ElseIf Minus.Checked Then
                Abbildung.Cursor = Pinsel
            ElseIf Plus.Checked Then
                Abbildung.Cursor = Pinselplus
            ElseIf Vieleck.Checked Or Abwählen.Checked Then 'poly
                Abbildung.Cursor = Poly
            ElseIf Aussuchen.Checked Then
                Abbildung.Cursor = Pipette
            ElseIf Randanalyse.Checked Then
                Abbildung.Cursor = Pinsel
            ElseIf Rand_Extern.Checked Then
                Abbildung.Cursor = Pinselplus
            Else
                Abbildung.Cursor = Aufzieher
            End If
            ' Seite is non-zero only between a mouse down on the rectangle and the following mouse
            ' up, so the rectangle changes only while dragged.
            Select Case Seite
                Case 1
                    ' Moving the top edge keeps the bottom fixed: with Bottom 60 and e.Y 20,
                    ' Height becomes 40 and Y becomes 20; case 4 does the same for the left edge.
                    Auswahl.Height = Auswahl.Bottom - e.Y : Auswahl.Y = e.Y
                Case 2
                    Auswahl.Width = e.X - Auswahl.Left
                Case 3
                    Auswahl.Height = e.Y - Auswahl.Top
                Case 4
                    Auswahl.Width = Auswahl.Right - e.X : Auswahl.X = e.X
                Case 5
                    ' Moving keeps the grab offset and clamps the rectangle inside the image:
                    ' first to at least 0, then to at most image size minus rectangle size.
                    Auswahl.X = Math.Max(0, e.X - Diffx) : Auswahl.Y = Math.Max(0, e.Y - Diffy)
                    Auswahl.X = Math.Min(Abbildung.Width - Auswahl.Width, Auswahl.Left)
                    Auswahl.Y = Math.Min(Abbildung.Height - Auswahl.Height, Auswahl.Top)
            End Select
            ' Stroke points are appended on every move with the button down; the header with the
            ' tool letter and current brush width is written only for a new, empty entry.
            If e.Button = Windows.Forms.MouseButtons.Left Then
                If Randanalyse.Checked Then
                    If Ränder(Randobjektzähler) = "" Then Ränder(Randobjektzähler) = "a|" & Pinselstärke.Value.ToString & "|"
                    Ränder(Randobjektzähler) &= mausx.ToString & "," & mausy.ToString & "|"
                End If
                If Rand_Extern.Checked Then
                    If Ränder(Randobjektzähler) = "" Then Ränder(Randobjektzähler) = "b|" & Pinselstärke.Value.ToString & "|"
                    Ränder(Randobjektzähler) &= mausx.ToString & "," & mausy.ToString & "|"
                End If
                Abbildung.Refresh()
                ' Autoscroll compares the image-space pointer with the visible area shifted by the
                ' scroll offset and moves 10 px toward the edge approached, clamped to the
                ' scrollbar range.
                If Ausschnitt.Checked And Aufderlinie(e.X, e.Y) = 0 Then
                    If e.Y > Bildbox.Height - 50 + Vert Then
                        Vert += 10
                        Bildbox.VerticalScroll.Value = Math.Min(Bildbox.VerticalScroll.Maximum, Vert)
                    End If
                    If e.Y < Bildbox.Top + 50 + Vert Then
                        Vert -= 10
                        Bildbox.VerticalScroll.Value = Math.Max(Bildbox.VerticalScroll.Minimum, Vert)
                    End If
                    If e.X > Bildbox.Width - 50 + Her Then
                        Her += 10
                        Bildbox.HorizontalScroll.Value = Math.Min(Bildbox.HorizontalScroll.Maximum, Her)
                    End If

                    If e.X < Bildbox.Left + 50 + Her Then
                        Her -= 10
                        Bildbox.HorizontalScroll.Value = Math.Max(Bildbox.HorizontalScroll.Minimum, Her)
                    End If
                    Bildbox.Refresh()

                End If
            End If
        End If
    End Sub

    Private Sub Pinselstärke_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Pinselstärke.TextChanged
        pinselbreite = Pinselstärke.Value
    End Sub


    ''' <summary>
    ''' Applies the cut-out: shown pixels go into Original, pink becomes transparent, and the
    ''' display shows Original over a checkerboard texture; painting tools are then locked and the
    ''' step is flagged and snapshotted.
    ''' </summary>
    Private Sub Transparent_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Transparent.Click
        Using Grap As Graphics = Graphics.FromImage(Original)
            Grap.DrawImage(Abbildung.Image, New Rectangle(0, 0, Original.Width, Original.Height), New Rectangle(0, 0, Original.Width, Original.Height), GraphicsUnit.Pixel)
        End Using
        ' Every pixel exactly equal to the marker pink becomes fully transparent; a near-pink
        ' pixel is kept.
        Original.MakeTransparent(cohalbtransparent)
        ' Checkerboard texture from an embedded resource, drawn under the image so transparent
        ' areas stay visible.
        Dim gf1 As New Bitmap(Me.GetType(), "Gitter.bmp")
        Dim Gbr As New TextureBrush(gf1)
        Using g As Graphics = Graphics.FromImage(Abbildung.Image)
            g.FillRectangle(Gbr, New Rectangle(0, 0, Abbildung.Image.Width, Abbildung.Image.Height))
            g.DrawImage(Original.Clone, New Rectangle(0, 0, Original.Width, Original.Height), New Rectangle(0, 0, Original.Width, Original.Height), GraphicsUnit.Pixel)
        End Using
        Abbildung.Refresh()
        ' Switching to the polygon tool before disabling the brush tools keeps Paint from stamping
        ' on the finished image.
        Vieleck.PerformClick() : Speichern.Enabled = True
        Plus.Enabled = False : Minus.Enabled = False : Vieleck.Enabled = False : Aussuchen.Enabled = False
        Array.Clear(freistellen, 0, 1000)
        ' Flags the number current before retten() advances it; Redo checks these flags to lock
        ' the tools again.
        freistellen(Rettungsnummer) = 1
        Gespeichert = False
        Transparent.Enabled = False
        retten()
    End Sub


    ''' <summary>
    ''' With an image passed on the command line (Übernahme), the user chooses between writing back
    ''' to that path, saving elsewhere or cancelling; otherwise a save dialog picks the target.
    ''' </summary>
    Private Sub Speichern_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Speichern.Click
        'PATH einrichten
        If Übernahme > "" Then
            If File.Exists(Übernahme) Then
                Dim antw As MsgBoxResult
                antw = MsgBox("Soll das Bild wieder von Cydanor übernommen werden?", MsgBoxStyle.YesNoCancel, "Speichern oder übernehmen:")
                If antw = MsgBoxResult.Yes Then
                    File.Delete(Übernahme)
                    Bild_abspeichern(Übernahme)
                ElseIf antw = MsgBoxResult.No Then
                    File.Delete(Übernahme)
                    Bild_speichern.Filter = "Windows Bitmap|*.bmp|Cydanorbild|*.pcz|Jpeg|*.jpg;*.JPEG|Tiff|*.tif;*.tiff|Gif|*.gif|PNG|*.png"
                    Dim fload As DialogResult = Bild_speichern.ShowDialog()
                    If fload = Windows.Forms.DialogResult.OK Then
                        If File.Exists(Übernahme) Then File.Delete(Übernahme)
                        Bild_abspeichern(Bild_speichern.FileName)
                    End If
                ElseIf antw = MsgBoxResult.Cancel Then
                    Exit Sub
                End If
            End If
        Else
            Bild_speichern.Filter = "Windows Bitmap|*.bmp|Cydanorbild|*.pcz|Jpeg|*.jpg;*.JPEG|Tiff|*.tif;*.tiff|Gif|*.gif|PNG|*.png"
            Dim fload As DialogResult = Bild_speichern.ShowDialog()
            If fload = Windows.Forms.DialogResult.OK Then
                Bild_abspeichern(Bild_speichern.FileName)
            End If
        End If
        Gespeichert = True
    End Sub

    ''' <summary>
    ''' Dispatches on the upper-cased extension; .pcz is written as a 64-byte header plus BMP bytes,
    ''' other formats are saved from Original by GDI+.
    ''' </summary>
    Private Sub Bild_abspeichern(ByVal Filenamen As String)
        'Hole Endung umwandeln auf upper
        Dim Pfadende As String = GetExtension(Filenamen).ToUpper
        Select Case Pfadende
            Case ".PCZ"
                ' Only an image loaded from .pcz reuses the stored header; images from any other
                ' source, .ppz included, get a header built from the image.
                If endung12.ToUpper = ".PCZ" Then
                    Dim OSbild As New Bitmap(Original.Width, Original.Height)
                    Using Grap As Graphics = Graphics.FromImage(OSbild)
                        Grap.FillRectangle(New SolidBrush(cohalbtransparent), 0, 0, Original.Width, Original.Height)
                        Grap.DrawImage(Original, New Rectangle(0, 0, Original.Width, Original.Height), New Rectangle(0, 0, Original.Width, Original.Height), GraphicsUnit.Pixel)
                    End Using
                    ' Original is composited onto pink, so transparent pixels come out in the
                    ' marker color; the BMP is saved to the target path, read back into memory and
                    ' then overwritten with header plus those bytes.
                    OSbild.Save(Filenamen, Imaging.ImageFormat.Bmp) ':Rettungsbild ist gestartet:
                    Dim RETTUNGSbildstr As New FileStream(Filenamen, FileMode.Open)
                    Dim OSbildB(RETTUNGSbildstr.Length - 1) As Byte
                    RETTUNGSbildstr.Read(OSbildB, 0, OSbildB.Length)
                    RETTUNGSbildstr.Close()
                    Dim DurchscheinfarbeB As Integer = cohalbtransparent.ToArgb
                    RETTUNGSbildstr = New FileStream(Filenamen, FileMode.Create)
                    Using wr As New BinaryWriter(RETTUNGSbildstr)
                        ' Same field order as hole_bild reads; the last three slots get the fixed
                        ' values written here instead of the loaded transparency fields.
                        wr.Write(pzh.druckmasstab) : wr.Write(pzh.ansicht)
                        wr.Write(pzh.auflösungx) : wr.Write(pzh.auflösungy)
                        wr.Write(pzh.realmass) : wr.Write(pzh.nully)
                        wr.Write(pzh.breite) : wr.Write(pzh.höhe)
                        wr.Write(pzh.startx) : wr.Write(pzh.starty)
                        wr.Write(pzh.zuordnung) : wr.Write(pzh.schirm)
                        wr.Write(pzh.hintergrund) : wr.Write(-16181) 'Scheinfarbe
                        wr.Write(-1.0F) : wr.Write(0.0F) : wr.Write(OSbildB)
                        wr.Close()
                    End Using
                Else
                    Dim abspbreite, abshöhe As Integer
                    ' Images above 39 million pixels are scaled per side by 35 million / area:
                    ' 8000 x 5000 = 40,000,000 gives 0.875, so 7000 x 4375 = 30,625,000 pixels are
                    ' written.
                    If Original.Width * Original.Height > 39000000 Then
                        Dim Faktor As Single = 35000000 / (Original.Width * Original.Height)
                        abspbreite = Original.Width * Faktor : abshöhe = Original.Height * Faktor
                    Else
                        abspbreite = Original.Width : abshöhe = Original.Height
                    End If
                    Dim OSbild As New Bitmap(abspbreite, abshöhe)
                    Dim Aufloesungsmerk As Single
                    Using Grap As Graphics = Graphics.FromImage(OSbild)

                        Grap.FillRectangle(New SolidBrush(cohalbtransparent), 0, 0, abspbreite, abshöhe)
                        Grap.DrawImage(Original, New Rectangle(0, 0, abspbreite, abshöhe), New Rectangle(0, 0, Original.Width, Original.Height), GraphicsUnit.Pixel)
                        ' The drawing surface's DPI is recorded for the resolution slots of the
                        ' header.
                        Aufloesungsmerk = Grap.DpiX()
                    End Using

                    OSbild.Save(Filenamen, Imaging.ImageFormat.Bmp) ':Rettungsbild ist gestartet:
                    Dim RETTUNGSbildstr As New FileStream(Filenamen, FileMode.Open)
                    Dim OSbildB(RETTUNGSbildstr.Length - 1) As Byte
                    RETTUNGSbildstr.Read(OSbildB, 0, OSbildB.Length)
                    RETTUNGSbildstr.Close()
                    Dim DurchscheinfarbeB As Integer = cohalbtransparent.ToArgb
                    RETTUNGSbildstr = New FileStream(Filenamen, FileMode.Create)
                    Using wr As New BinaryWriter(RETTUNGSbildstr)
                        ' Sixteen 4-byte values, the same 64-byte size as the header read by
                        ' hole_bild.
                        wr.Write(CSng(100)) : wr.Write(CSng(100))
                        wr.Write(CSng(Aufloesungsmerk)) : wr.Write(CSng(Aufloesungsmerk))
                        wr.Write(0) : wr.Write(0)
                        wr.Write(abspbreite) : wr.Write(abshöhe)
                        wr.Write(0) : wr.Write(0)
                        wr.Write(0) : wr.Write(Auflösung_screen)
                        wr.Write(Color.White.ToArgb) : wr.Write(-16181) 'Scheinfarbe
                        wr.Write(-1.0F) : wr.Write(0.0F) : wr.Write(OSbildB)
                        wr.Close()
                    End Using
                End If
            Case ".BMP"
                Original.Save(Filenamen, Imaging.ImageFormat.Bmp)
            Case ".JPG", ".JPEG"
                Original.Save(Filenamen, Imaging.ImageFormat.Jpeg)
            Case ".TIF", ".TIFF"
                Original.Save(Filenamen, Imaging.ImageFormat.Tiff)
            Case ".GIF"
                Original.Save(Filenamen, Imaging.ImageFormat.Gif)
            Case ".PNG"
                Original.Save(Filenamen, Imaging.ImageFormat.Png)
        End Select
        Gespeichert = True
    End Sub

    ''' <summary>
    ''' Rotation order matters: rette_brush copies the current display into Original and rotates the
    ''' brush before Original and Originalsteuer themselves are rotated, and the display is then
    ''' replaced by a copy of the rotated Original.
    ''' </summary>
    Private Sub Drehe_rechts_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Drehe_rechts.Click
        If Original IsNot Nothing Then
            rette_brush(90)
            Original.RotateFlip(RotateFlipType.Rotate90FlipNone)
            Originalsteuer.RotateFlip(RotateFlipType.Rotate90FlipNone)
            Orgbrush.Dispose() : Orgbrush = New TextureBrush(Original, New Rectangle(0, 0, Original.Width, Original.Height))
            Dim ober As New Bitmap(Original)
            Abbildung.Image = ober
            ' Select polygons are cleared because their coordinates refer to the unrotated image;
            ' a snapshot follows.
            Vielecke = 0 : For x As Integer = 0 To 500 : punkte(x) = "" : Next : retten()
        End If
    End Sub

    Private Sub Drehe_links_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Drehe_links.Click
        If Original IsNot Nothing Then
            rette_brush(270)
            Original.RotateFlip(RotateFlipType.Rotate270FlipNone)
            Originalsteuer.RotateFlip(RotateFlipType.Rotate270FlipNone)
            Orgbrush.Dispose() : Orgbrush = New TextureBrush(Original, New Rectangle(0, 0, Original.Width, Original.Height))

            Dim ober As New Bitmap(Original)
            Abbildung.Image = ober
            Vielecke = 0 : For x As Integer = 0 To 500 : punkte(x) = "" : Next : retten()
        End If
    End Sub

    Private Sub Drehe_180_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Drehe_180.Click
        If Original IsNot Nothing Then
            rette_brush(180)
            Original.RotateFlip(RotateFlipType.Rotate180FlipNone)
            Originalsteuer.RotateFlip(RotateFlipType.Rotate180FlipNone)
            Orgbrush.Dispose() : Orgbrush = New TextureBrush(Original, New Rectangle(0, 0, Original.Width, Original.Height))
            Dim ober As New Bitmap(Original)
            Abbildung.Image = ober
            Vielecke = 0 : For x As Integer = 0 To 500 : punkte(x) = "" : Next : retten()
        End If
    End Sub

    ''' <summary>
    ''' Clears all polygons of the active polygon tool (select or deselect) and snapshots the
    ''' result.
    ''' </summary>
    Private Sub Abbildung_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Abbildung.DoubleClick
        If Vieleck.Checked Then
            Vielecke = 0 : For x As Integer = 0 To 500 : punkte(x) = "" : Next : retten()
        End If
        If Abwählen.Checked Then
            Vielecke_a = 0 : For x As Integer = 0 To 500 : punkte_a(x) = "" : Next : retten()
        End If
    End Sub

    Private Sub Power_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Power.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Writes snapshot Rettungsnummer + 1: the brush texture, Original, Originalsteuer and the
    ''' shown image as length-prefixed BMP blobs, followed by the select, deselect and border lists,
    ''' each as a flag and, when set, one CR-joined string.
    ''' </summary>
    Private Sub retten()
        'Sichert das aktuelle Bild als Undodatei.
        If Original IsNot Nothing Then
            Cursor_alt = Abbildung.Cursor
            Abbildung.Cursor = System.Windows.Forms.Cursors.WaitCursor
            ' After one or more Undos, snapshots above the current number are deleted first, so a
            ' new edit replaces the redo branch.
            bereinige() 'Falls vorher mehrfach restauriert wurde.
            Rettungsnummer += 1

            Dim Text As String : Dim Merk As Bitmap : Dim OriginalbrushDaten() As Byte
            Dim OriginalbildDaten() As Byte : Dim OriginalSteuerbildDaten() As Byte : Dim AbbildungsbildDaten() As Byte
            ' The brush is serialised through its texture image.
            Merk = DirectCast(Originalbrush.Image.Clone, Bitmap)
            Using Ms As New MemoryStream
                Merk.Save(Ms, Imaging.ImageFormat.Bmp)
                OriginalbrushDaten = Ms.ToArray : Obrulaenge = OriginalbrushDaten.Length
            End Using
            Merk.Dispose()
            Dim okay As Bitmap
            Using Ms As New MemoryStream
                Original.Save(Ms, Imaging.ImageFormat.Bmp)
                OriginalbildDaten = Ms.ToArray : Originallänge = Ms.Length
            End Using
            Using Ms As New MemoryStream
                Originalsteuer.Save(Ms, Imaging.ImageFormat.Bmp)
                OriginalSteuerbildDaten = Ms.ToArray : Originalsteuerlänge = Ms.Length
            End Using
            okay = DirectCast(Abbildung.Image.Clone, Bitmap)
            Using Ms As New MemoryStream
                okay.Save(Ms, Imaging.ImageFormat.Bmp)
                AbbildungsbildDaten = Ms.ToArray : Abbildungsbildlänge = Ms.Length
            End Using
            okay.Dispose()


            ' restauriere() reads these fields in exactly this order, so both must change
            ' together.
            Using dstrm As New FileStream(Rettungsfile & "-" & Rettungsnummer.ToString, FileMode.Create)
                Using wr As New BinaryWriter(dstrm)
                    wr.Write(Obrulaenge)
                    wr.Write(OriginalbrushDaten)
                    wr.Write(Originallänge)
                    wr.Write(OriginalbildDaten)
                    wr.Write(Originalsteuerlänge)
                    wr.Write(OriginalSteuerbildDaten)
                    wr.Write(Abbildungsbildlänge)
                    wr.Write(AbbildungsbildDaten)
                    Text = ""
                    For x As Integer = 0 To punkte.Length - 1
                        If punkte(x) > "" Then
                            Text += punkte(x) & ChrW(13)
                        End If
                    Next
                    ' Empty lists are written as a False flag only; the trailing CR is cut off so
                    ' splitting gives exactly one element per entry.
                    If Text > "" Then
                        wr.Write(True)
                        Text = Text.Substring(0, Text.Length - 1)
                        wr.Write(Text)
                    Else
                        wr.Write(False)
                    End If


                    Text = ""
                    For x As Integer = 0 To punkte_a.Length - 1
                        If punkte_a(x) > "" Then
                            Text += punkte_a(x) & ChrW(13)
                        End If
                    Next
                    If Text > "" Then
                        wr.Write(True)
                        Text = Text.Substring(0, Text.Length - 1)
                        wr.Write(Text)
                    Else
                        wr.Write(False)
                    End If

                    Text = ""
                    For x As Integer = 0 To Ränder.Length - 1
                        If Ränder(x) > "" Then
                            Text += Ränder(x) & ChrW(13)
                        End If
                    Next
                    If Text > "" Then
                        wr.Write(True)
                        Text = Text.Substring(0, Text.Length - 1)
                        wr.Write(Text)
                    Else
                        wr.Write(False)
                    End If

                    wr.Close()
                End Using
            End Using
            Abbildung.Cursor = Cursor_alt
            Undo.Enabled = (Rettungsnummer > 0)
        End If
    End Sub

    ''' <summary>
    ''' Loads snapshot Rettungsnummer back into bitmaps, brushes and point lists and refreshes
    ''' Undo/Redo; a missing file leaves everything unchanged except the two buttons.
    ''' </summary>
    Private Sub restauriere()
        'Holt ein gerettetes Bild zurück.
        If File.Exists(Rettungsfile & "-" & Rettungsnummer.ToString) Then
            Cursor_alt = Abbildung.Cursor
            Abbildung.Cursor = System.Windows.Forms.Cursors.WaitCursor
            ' With a polygon tool active, the Refresh at the end does not stamp a brush onto the
            ' restored image.
            If Last_Vieleck IsNot Nothing Then Last_Vieleck.PerformClick() Else Vieleck.PerformClick()

            Dim LoaderFS() As Byte : Dim Laenge, start As Integer : Dim OOriginal() As Byte : Dim BOriginal() As Byte
            Dim SOriginal() As Byte : Dim vorlesen As String : Dim textsplit(), NormaleBildProfile() As String
            Dim bild As Bitmap : Dim Inhalt As Boolean
            Dim mü1 As MemoryStream : Dim mü2 As MemoryStream : Dim mü3 As MemoryStream : Dim mü4 As MemoryStream
            Using dstrm As New FileStream(Rettungsfile & "-" & Rettungsnummer.ToString, FileMode.Open)
                Using rd As New BinaryReader(dstrm)
                    ' Blob order is brush, Original, Originalsteuer, shown image, as retten()
                    ' wrote them.
                    Laenge = rd.ReadInt32
                    LoaderFS = rd.ReadBytes(Laenge)
                    Laenge = rd.ReadInt32
                    OOriginal = rd.ReadBytes(Laenge)
                    Laenge = rd.ReadInt32
                    BOriginal = rd.ReadBytes(Laenge)
                    Laenge = rd.ReadInt32
                    SOriginal = rd.ReadBytes(Laenge)
                    For x As Integer = 0 To punkte.Length - 1 : punkte(x) = "" : Next
                    Array.Clear(Ränder, 0, Ränder.Length)
                    Array.Clear(punkte, 0, punkte.Length)
                    Array.Clear(punkte_a, 0, punkte_a.Length)
                    ' Each list is optional: a False flag means no string follows.
                    Inhalt = rd.ReadBoolean
                    If Inhalt Then
                        vorlesen = rd.ReadString
                        textsplit = vorlesen.Split(ChrW(13))
                        NormaleBildProfile = textsplit(0).Split("|")
                        Vielecke = textsplit.Length
                        For start = 0 To Vielecke - 1
                            punkte(start) = textsplit(start)
                        Next
                        ' The For loop leaves start equal to the count, so three polygons give
                        ' Vielecke = 2 and further clicks extend the last one.
                        Vielecke = start - 1
                    End If
                    Inhalt = rd.ReadBoolean
                    If Inhalt Then
                        vorlesen = rd.ReadString
                        textsplit = vorlesen.Split(ChrW(13))
                        NormaleBildProfile = textsplit(0).Split("|")
                        Vielecke_a = textsplit.Length
                        For start = 0 To Vielecke_a - 1
                            punkte_a(start) = textsplit(start)
                        Next
                        Vielecke_a = start - 1
                    End If
                    Inhalt = rd.ReadBoolean
                    If Inhalt Then
                        vorlesen = rd.ReadString
                        textsplit = vorlesen.Split(ChrW(13))
                        NormaleBildProfile = textsplit(0).Split("|")
                        ' Unlike the polygon counts, this is the count itself, so the next stroke
                        ' starts a fresh entry after the restored ones.
                        Randobjektzähler = textsplit.Length
                        For start = 0 To Randobjektzähler - 1
                            Ränder(start) = textsplit(start)
                        Next
                    End If
                    rd.Close()
                End Using
                dstrm.Close()
            End Using
            ' OriginalBrush und Original wären an der Reihe.
            mü1 = New IO.MemoryStream(LoaderFS)
            bild = DirectCast(Image.FromStream(mü1), Bitmap)
            If Originalbrush IsNot Nothing Then Originalbrush.Dispose()
            ' The decoded bitmap is cloned for the brush so the original can be disposed right
            ' away.
            Originalbrush = New TextureBrush(bild.Clone)

            bild.Dispose()
            'Das Original
            mü2 = New IO.MemoryStream(OOriginal)
            bild = DirectCast(Image.FromStream(mü2), Bitmap)
            ' A copy, not bild.Clone: libgdiplus aborts in RotateFlip on a drawn-on Clone of a decoded BMP (Windows GDI+ does not).
            Original = New Bitmap(bild)
            bild.Dispose()
            'Die Originalsteuerbilddatei
            mü3 = New IO.MemoryStream(BOriginal)
            bild = DirectCast(Image.FromStream(mü3), Bitmap)
            ' Copied into a new Bitmap for the same reason as Original above.
            Originalsteuer = New Bitmap(bild)
            bild.Dispose()

            'Das Abbild
            mü4 = New IO.MemoryStream(SOriginal)
            bild = DirectCast(Image.FromStream(mü4), Bitmap)
            ' The shown image is a clone, independent of Original.
            Abbildung.Image = bild.Clone
            bild.Dispose()
            Abbildung.Refresh()
            Abbildung.Cursor = Cursor_alt
            ' Restored marks are visible, so the toggle button is reset to its hide state.
            Randlöschen.Text = "Alle Freistellungsbereiche unsichtbar machen."
        End If 'File.exists
        Undo.Enabled = (Rettungsnummer > 0)
        ' Redo is possible while a higher snapshot number exists on disk.
        Redo.Enabled = (Rettungsnummer < Maxrettungsnummer)
    End Sub


    ''' <summary>
    ''' Finishes a drag: sets a new crop rectangle if none was being edited, snapshots after crop,
    ''' brush, polygon and border edits, then enables cropping only for a positive-sized rectangle.
    ''' </summary>
    Private Sub Abbildung_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Abbildung.MouseUp
        If Ausschnitt.Checked And Seite = 0 Then
            ' Dragging up or left gives negative sizes: from (100,100) to (40,60) width is -60 and
            ' height -40, so Zuschneiden stays disabled.
            Auswahl = New Rectangle(mausstartx, mausstarty, mausx - mausstartx, mausy - mausstarty)
            retten()
        End If
        If Plus.Checked Or Minus.Checked Then
            retten()
            ' A brush edit drops the saved copies of hidden marks and changes the toggle text away
            ' from its hide label.
            If Ränder_Rettung IsNot Nothing Then Array.Clear(Ränder_Rettung, 0, Ränder_Rettung.Length - 1) : Randlöschen.Text = "Alle Freistellungsbereiche löschen"
        End If
        If Vieleck.Checked Or Abwählen.Checked Then retten()
        If Rand_Extern.Checked Or Randanalyse.Checked Then retten()
        Abbildung.Refresh()
        Zuschneiden.Enabled = Auswahl.Width > 0 And Auswahl.Height > 0
        Seite = 0
    End Sub

    ''' <summary>
    ''' Uses zwischen three times as scratch: the cropped display becomes Abbildung, the cropped
    ''' Original becomes Original and its brushes, then a white fill becomes the new Originalsteuer.
    ''' </summary>
    Private Sub Zuschneiden_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Zuschneiden.Click
        If Abbildung.Image IsNot Nothing Then
            If Auswahl.Width > 0 And Auswahl.Height > 0 Then
                Dim zwischen As New Bitmap(Auswahl.Width, Auswahl.Height)
                Using grap As Graphics = Graphics.FromImage(zwischen)
                    grap.DrawImage(Abbildung.Image, New Rectangle(0, 0, Auswahl.Width, Auswahl.Height), Auswahl, GraphicsUnit.Pixel)
                    Abbildung.Image = zwischen.Clone
                    ' Scroll positions reset because the smaller image starts at the panel origin.
                    Bildbox.VerticalScroll.Value = 0
                    Bildbox.HorizontalScroll.Value = 0
                    Abbildung.Left = 0 : Abbildung.Top = 0
                    ' Drawn over the cropped display still in zwischen; where Original is opaque
                    ' its pixels replace it.
                    grap.DrawImage(Original, New Rectangle(0, 0, Auswahl.Width, Auswahl.Height), Auswahl, GraphicsUnit.Pixel)
                    Original = zwischen.Clone
                    Orgbrush = New TextureBrush(Original, New Rectangle(0, 0, Original.Width, Original.Height))
                    Originalbrush.Dispose()
                    Originalbrush = Orgbrush.Clone
                    grap.FillRectangle(New SolidBrush(Color.White), New Rectangle(0, 0, zwischen.Width, zwischen.Height))
                    Originalsteuer = zwischen.Clone
                    Bildbox.Refresh()
                End Using
                ' Polygon coordinates no longer fit the cropped image, so select polygons are
                ' cleared before the rectangle is reset and a snapshot taken.
                For x As Integer = 0 To 500
                    punkte(x) = ""
                Next
                Auswahl.Width = 0 : Auswahl.Height = 0 : zwischen.Dispose()
                Abbildung.Refresh()
                retten()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Steps one snapshot back and re-enables the painting tools, which Transparent may have
    ''' locked.
    ''' </summary>
    Private Sub Undo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Undo.Click
        ' Capping at the highest existing snapshot keeps a step from landing beyond the files on
        ' disk.
        Rettungsnummer = Math.Min(Rettungsnummer, Maxrettungsnummer)
        Rettungsnummer -= 1
        restauriere()
        Undo.Enabled = (Rettungsnummer > 0)
        Plus.Enabled = True : Minus.Enabled = True : Vieleck.Enabled = True : Aussuchen.Enabled = True

    End Sub


    ''' <summary>
    ''' With unsaved changes and Yes, closing is cancelled and saving starts, so the user closes
    ''' again afterwards. Otherwise settings are written and all snapshot files plus their folder
    ''' are deleted.
    ''' </summary>
    Private Sub Form1_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If Gespeichert = False Then
            Dim uu As MsgBoxResult
            uu = MsgBox("Das Bild wurde verändert, möchten Sie es speichern?", MsgBoxStyle.YesNo, "Speichern?")
            If uu = MsgBoxResult.Yes Then
                e.Cancel = True
                Speichern.PerformClick()
                Exit Sub
            End If
        End If
        schluss()
        ' The folder must be empty for Directory.Delete, so every file in it is removed first.
        Dim verl() As String : verl = Directory.GetFiles(Rettungspfad)
        For x As Integer = 0 To verl.Length - 1 : File.Delete(verl(x)) : Next : Directory.Delete(Rettungspfad)
    End Sub

    ''' <summary>
    ''' Steps one snapshot forward; a snapshot flagged by Transparent locks the painting tools
    ''' again.
    ''' </summary>
    Private Sub Redo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Redo.Click
        'Zeigt eine mit UNDO gerettete und beachtete Datei
        Rettungsnummer += 1 : restauriere()
        If freistellen(Rettungsnummer) = 1 Then
            Plus.Enabled = False : Minus.Enabled = False : Vieleck.Enabled = False : Aussuchen.Enabled = False
        End If
        Redo.Enabled = (Rettungsnummer < Maxrettungsnummer)
    End Sub


    ''' <summary>
    ''' Hit test against Auswahl with a 3 px band on each edge. For (10,10,100,50): (50,12) gives 1,
    ''' (110,30) gives 2, (50,30) gives 5; the top test runs first, so (109,10) gives 1. An empty
    ''' rectangle always gives 0.
    ''' </summary>
    Private Function Aufderlinie(ByVal mausx As Integer, ByVal mausy As Integer) As Byte
        'Funktion prüft, ob die Maus auf einer Zuschneidelinie liegt, um die Oberfläche entsprechend zu beeinflussen.
        If mausx > Auswahl.X And mausx < Auswahl.X + Auswahl.Width And mausy > Auswahl.Y - 3 And mausy < Auswahl.Y + 3 Then
            Return 1
        ElseIf mausx > Auswahl.X + Auswahl.Width - 3 And mausx < Auswahl.X + Auswahl.Width + 3 And mausy > Auswahl.Y And mausy < Auswahl.Y + Auswahl.Height Then
            Return 2
        ElseIf mausx > Auswahl.X And mausx < Auswahl.X + Auswahl.Width And mausy > Auswahl.Y + Auswahl.Height - 3 And mausy < Auswahl.Y + Auswahl.Height + 3 Then
            Return 3
        ElseIf mausx > Auswahl.X - 3 And mausx < Auswahl.X + 3 And mausy > Auswahl.Y And mausy < Auswahl.Y + Auswahl.Height Then
            Return 4
        ElseIf mausx > Auswahl.X And mausx < Auswahl.X + Auswahl.Width And mausy > Auswahl.Y And mausy < Auswahl.Y + Auswahl.Height Then
            Return 5 'innerhalb
        End If
        Return 0 'außerhalb
    End Function

    ''' <summary>
    ''' Highest snapshot number in the folder, found from extensionless files by the digits after
    ''' the last "-"; e.g. "-0", "-1", "-7" give 7, and an empty or missing folder gives -1.
    ''' </summary>
    Private Function Maxrettungsnummer() As Integer
        Dim Dateiende As String : Dim höchste As Integer = -1
        If Directory.Exists(Rettungspfad) Then
            Dim Inhalte() As String = Directory.GetFiles(Rettungspfad)
            Dim intpos, nummer As Integer
            For x As Integer = 0 To Inhalte.Length - 1
                Dateiende = GetExtension(Inhalte(x))
                ' The temporary BMPs have an extension and are skipped; only snapshot files count.
                If Dateiende = "" Then
                    intpos = Inhalte(x).LastIndexOf("-")
                    nummer = Val(Inhalte(x).Substring(intpos + 1, Inhalte(x).Length - intpos - 1))
                    höchste = Max(höchste, nummer)
                End If
            Next
        End If
        Return höchste
    End Function

    ''' <summary>
    ''' Deletes snapshots numbered above Rettungsnummer, which exist only after an Undo, and
    ''' disables Redo because nothing lies ahead any more.
    ''' </summary>
    Private Sub bereinige()
        Dim mx As Integer = Maxrettungsnummer()
        If Rettungsnummer < mx Then
            Dim intpos, nummer As Integer
            If Directory.Exists(Rettungspfad) Then
                Dim Inhalte() As String = Directory.GetFiles(Rettungspfad)
                Dim Dateiende As String
                For x As Integer = 0 To Inhalte.Length - 1
                    Dateiende = GetExtension(Inhalte(x))
                    If Dateiende = "" Then
                        intpos = Inhalte(x).LastIndexOf("-")
                        nummer = Val(Inhalte(x).Substring(intpos + 1, Inhalte(x).Length - intpos - 1))
                        If nummer > Rettungsnummer Then File.Delete(Inhalte(x))
                    End If
                Next
            End If
            Redo.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Paste is enabled only while the clipboard holds an image, checked whenever the pointer
    ''' enters the toolbar.
    ''' </summary>
    Private Sub Toolbar_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Toolbar.MouseEnter
        Paste.Enabled = Clipboard.ContainsImage
    End Sub


    ''' <summary>
    ''' Loads the clipboard image like hole_bild does a file: new Original, display copy, blank
    ''' control bitmap and both brushes, then a snapshot; the previous brushes are disposed first.
    ''' </summary>
    Private Sub Paste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Paste.Click
        If Clipboard.ContainsImage Then
            cohalbtransparent = Color.FromArgb(255, Color.Pink)
            Dim Gif As Bitmap = DirectCast(Clipboard.GetImage, Bitmap)
            Original = Gif.Clone
            Originalsteuer = New Bitmap(Gif.Width, Gif.Height)
            Abbildung.Image = Original.Clone
            Abbildung.Top = 0 : Abbildung.Left = 0
            If Orgbrush IsNot Nothing Then Orgbrush.Dispose()
            Orgbrush = New TextureBrush(Original, New Rectangle(0, 0, Original.Width, Original.Height))
            If Originalbrush IsNot Nothing Then Originalbrush.Dispose()
            Originalbrush = Orgbrush.Clone
            Gif.Dispose()
            Abbildung.Refresh()
            Abstimmung.Enabled = True
            retten()
        End If

    End Sub


    ''' <summary>
    ''' Switching the border tool closes the current stroke, so strokes of the two border kinds
    ''' never share an entry and each keeps its own "a" or "b" header.
    ''' </summary>
    Private Sub Randanalyse_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Randanalyse.CheckedChanged
        If Ränder(Randobjektzähler) > "" Then Randobjektzähler += 1 : Ränder(Randobjektzähler) = ""
    End Sub

    Private Sub Rand_Extern_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Rand_Extern.CheckedChanged
        If Ränder(Randobjektzähler) > "" Then Randobjektzähler += 1 : Ränder(Randobjektzähler) = ""
    End Sub

    ''' <summary>
    ''' Toggles between hiding all marks, after saving copies of the lists, counters and snapshot
    ''' number, and restoring those copies; only the exact hide label selects the hiding branch, any
    ''' other text restores.
    ''' </summary>
    Private Sub Randlöschen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Randlöschen.Click
        If Original IsNot Nothing And (punkte(0) > "" Or punkte_a(0) > "" Or Ränder(0) > "" Or Randlöschen.Text = "Alle Freistellungsbereiche wiederherstellen") Then
            If Randlöschen.Text = "Alle Freistellungsbereiche unsichtbar machen." Then
                Ränder_Rettung = Ränder.Clone()
                Randobjektzähler_Rettung = Randobjektzähler
                Punkte_Rettung = punkte.Clone()
                Punkte_a_Rettung = punkte_a.Clone()
                Rettungszähler_Rettung = Rettungsnummer
                Array.Clear(Ränder, 0, Ränder.Length - 1)
                Array.Clear(punkte, 0, punkte.Length - 1)
                Array.Clear(punkte_a, 0, punkte_a.Length - 1)
                Abbildung.Refresh()
                Randlöschen.Text = "Alle Freistellungsbereiche wiederherstellen"
            Else
                ' The saved copies and the saved snapshot number come back together.
                Randlöschen.Text = "Alle Freistellungsbereiche unsichtbar machen."
                Ränder = Ränder_Rettung.Clone()
                Randobjektzähler = Randobjektzähler_Rettung
                punkte = Punkte_Rettung.Clone()
                punkte_a = Punkte_a_Rettung.Clone()
                Rettungsnummer = Rettungszähler_Rettung
                Abbildung.Refresh()

            End If
        End If
    End Sub

    ''' <summary>
    ''' Scrolling repaints the image; this flag keeps that repaint from stamping the brush at a
    ''' stale position.
    ''' </summary>
    Private Sub Bildbox_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles Bildbox.Scroll
        Malen_verboten = True
    End Sub

    Private Sub Bildbox_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Bildbox.MouseWheel
        Malen_verboten = True
    End Sub

    ''' <summary>
    ''' Restores snapshot 0, the image as loaded, then saves it again; retten() first deletes
    ''' snapshots above 1 and stores the restored state as snapshot 2.
    ''' </summary>
    Private Sub Reset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Reset.Click
        Rettungsnummer = 0 : restauriere() : Rettungsnummer = 1 : retten()
        Undo.Enabled = (Rettungsnummer > 0)
        Redo.Enabled = (Rettungsnummer < Maxrettungsnummer)
        Transparent.Enabled = True
    End Sub

    ''' <summary>
    ''' Creates the snapshot folder if needed and, when a path is passed as the first command-line
    ''' argument, loads it and locks the load button so saving goes back to that path.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim übernehmen() As String = Environment.GetCommandLineArgs : Dim TestBefehl As String = ""

        ' All three statements depend on the folder being missing (single-line If).
        If Directory.Exists(Rettungspfad) = False Then Directory.CreateDirectory(Rettungspfad) : Undo.Enabled = False : Redo.Enabled = False
        ' Element 0 of GetCommandLineArgs is the program itself, so a passed file is element 1.
        If übernehmen.Length > 1 Then
            Übernahme = übernehmen(1)
            If File.Exists(Übernahme) Then
                cohalbtransparent = Color.FromArgb(255, Color.Pink)
                hole_bild(Übernahme) : Laden.Enabled = False
            End If
        Else : Übernahme = ""
        End If

    End Sub

    Private Sub Tooltipsan_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Tooltipsan.CheckedChanged
        ToolTip1.Active = Tooltipsan.Checked
    End Sub


    ''' <summary>
    ''' Stores brush width and tooltip state as attributes of a Vorgaben element in a UTF-16 XML
    ''' file in Allgemeines.tempfolder, which anfang() reads at start.
    ''' </summary>
    Private Sub schluss()
        Const filename As String = "Freisteller.xml"
        Dim uc As New UnicodeEncoding()
        Using writer As New XmlTextWriter(Allgemeines.tempfolder & "\" & filename, uc)
            With writer
                .Formatting = Formatting.Indented
                .Indentation = 4
                .WriteStartDocument()

                .WriteStartElement("Freisteller")
                .WriteStartElement("Vorgaben")
                .WriteAttributeString("Pinselstärke", Pinselstärke.Value.ToString)
                .WriteAttributeString("Tooltips", Tooltipsan.Checked.ToString)
                .WriteEndElement()
                .WriteEndElement()

                .WriteEndDocument()
            End With
        End Using
    End Sub


    ''' <summary>
    ''' Reads the settings written by schluss(); a missing file keeps the form's defaults.
    ''' </summary>
    Private Sub anfang()
        Const filename As String = "Freisteller.xml"
        If IO.File.Exists(Allgemeines.tempfolder & "\" & filename) Then
            ' DTD processing is prohibited, so a file containing a DTD raises an exception instead
            ' of being processed.
            Using reader As XmlReader = New XmlTextReader(File.OpenRead(Allgemeines.tempfolder & "\" & filename)) With {.DtdProcessing = DtdProcessing.Prohibit}
                While reader.Read()
                    Select Case reader.NodeType
                        Case XmlNodeType.Element
                            Select Case reader.Name
                                Case "Vorgaben"
                                    If reader.AttributeCount > 0 Then
                                        ' Attribute values are strings: the width is converted
                                        ' with CInt, and "True"/"False" becomes the check state by
                                        ' implicit conversion.
                                        reader.MoveToAttribute("Pinselstärke") : Pinselstärke.Value = CInt(reader.Value)
                                        reader.MoveToAttribute("Tooltips") : Tooltipsan.Checked = reader.Value
                                    End If
                            End Select
                    End Select
                End While
            End Using
        End If
    End Sub


    ''' <summary>
    ''' Opens the compiled help file from the help folder next to the executable.
    ''' </summary>
    Private Sub Hilfe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Hilfe.Click
        System.Windows.Forms.Help.ShowHelp(Me, System.Windows.Forms.Application.StartupPath & "\help\Freistellerhilfe.chm")
    End Sub

End Class
