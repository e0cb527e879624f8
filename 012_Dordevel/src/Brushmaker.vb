''' <summary>
''' Lets the user build a brush (solid, linear gradient, hatch or image texture) and previews it
''' live on the sample text drawn in Beispieltext. Picking a kind from the Farbverlauf drop-down
''' rebuilds TableLayoutPanel1 with colour buttons, pattern or direction buttons and an Ausführen
''' button. The pattern, direction and colour handlers only store values in fields. The Ausführen
''' handlers build Pinsel from those fields and refresh the preview. Every preview paint copies the
''' current settings into the shared PubBrush, and Übernehmen commits them and closes the form.
''' </summary>
Public Class Brushmaker
    ''' <summary>
    ''' Brush that fills the preview text. Load sets it to solid black, and the Ausführen handlers
    ''' replace it with a gradient, hatch or texture brush. Its runtime type name later decides
    ''' which extra settings go into PubBrush.
    ''' </summary>
    Dim Pinsel As Brush
    Dim Fo As Font
    Dim Btext As String
    ''' <summary>
    ''' Right and bottom edges of the sample string's path, recomputed on every paint. They size
    ''' Beispieltext, the gradient rectangle and PubBrush.ausschnitt.
    ''' </summary>
    Dim tw, th As Integer
    ''' <summary>
    ''' Gradient direction chosen by the four direction buttons; it is read only when LosFv_Click
    ''' builds the gradient brush.
    ''' </summary>
    Dim Lgm As System.Drawing.Drawing2D.LinearGradientMode
    ''' <summary>
    ''' Pattern chosen by the hatch buttons; it is read when Ausführen_Click builds the HatchBrush
    ''' and is then stored in PubBrush.
    ''' </summary>
    Dim Hst As System.Drawing.Drawing2D.HatchStyle
    ''' <summary>
    ''' Taken from the first two panel buttons when a gradient or hatch brush is built, then passed
    ''' on as PubBrush's start and end colour.
    ''' </summary>
    Dim colstart, colend As Color
    ''' <summary>
    ''' Texturebild holds the loaded image at full size. Texturebild1 is the copy fitted to the
    ''' preview, and it is what the TextureBrush tiles.
    ''' </summary>
    Dim Texturebild, Texturebild1 As Bitmap
    ''' <summary>
    ''' The texture clone of the last preview paint; the one before it is released.
    ''' </summary>
    Dim vorschaufoto As Bitmap
    ''' <summary>
    ''' Set to "Bildhöhe" or "Bildbreite" by the two fit handlers. Lostxt_Click fits by height only
    ''' for "Bildhöhe", and any other value, including none, fits by width. It is also handed on as
    ''' Aktuelle_texturebrush.
    ''' </summary>
    Dim Anpassung As String
    Dim pe As Pen
    Dim ti As textinfo
    ''' <summary>
    ''' Path reused across paints; it is reset before each fill so the glyphs of earlier paints do
    ''' not pile up.
    ''' </summary>
    Dim pfa As New System.Drawing.Drawing2D.GraphicsPath
#Region "Pinseldefinition mittels PS-Emulation"
    Private Sub Brushmaker_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' When the text came from the layout, its outline settings seed this form's controls
        ' before the first paint.
        If Text_Aus_Layout_Gewählt Then
            Outlined.Checked = layout1.Outlinedgruppe.Checked
            Textrand.Text = layout1.Randdickegruppe.Text
        End If
        ' das Bild mit der Schrift bemalen, alles vorbereiten
        Fo = New Font("Arial Black", 80, FontStyle.Bold)
        Btext = "Hallo Welt"
        ' A brush must exist before the first paint, because Beispieltext_Paint fills with Pinsel
        ' without checking it.
        Pinsel = New SolidBrush(Color.Black)
    End Sub
    ''' <summary>
    ''' Copies the current brush settings into the shared PubBrush. It runs on every preview paint,
    ''' so PubBrush follows what is shown even if the form is closed without Übernehmen.
    ''' </summary>
    Private Sub übernehme_design()
        Try
            'das zu manipulierende brush-objekt
            With PubBrush
                ' The full type name, e.g. "System.Drawing.Drawing2D.HatchBrush", is stored and is
                ' also what the Select Case below matches against.
                .art = Pinsel.GetType.ToString
                'der Ausschnitt, in dem der Verlauf gelten soll
                .ausschnitt.X = 0
                .ausschnitt.Y = 0
                .ausschnitt.Width = tw
                .ausschnitt.Height = th
                ' start- und ende-farbe belegen
                .startcolor = colstart
                .endcolor = colend
                'rahmen
                .outlined = Outlined.Checked
                ' Val gives 0 for an empty or non-numeric entry, so "" or "abc" becomes 1 while
                ' "3" stays 3.
                .textrand = Math.Max(1, Val(Textrand.Text))
                'jetzt noch individuelle Parameter
                Select Case .art
                    Case "System.Drawing.Drawing2D.LinearGradientBrush"
                        .unterart = Lgm
                    Case "System.Drawing.Drawing2D.HatchBrush"
                        .unterart_hatch = Hst
                    Case "System.Drawing.TextureBrush"
                        If Not vorschaufoto Is Nothing Then vorschaufoto.Dispose()
                        ' The clone comes from the full-size Texturebild, not the fitted
                        ' Texturebild1, so PubBrush receives the image at its loaded size.
                        .Foto = Texturebild.Clone
                        vorschaufoto = .Foto
                        Aktuelle_texturebrush = Anpassung
                    Case Else

                End Select

            End With

        Catch ex As Exception
            ' A failure is only reported; the paint that called this goes on drawing with the
            ' current Pinsel.
            MsgBox(ex.ToString + vbLf + vbCr + "Schließen Sie das Fenster und versuchen Sie es erneut")
        End Try
    End Sub
#Region "Das Anwenden innerhalb des Formulars"
    ''' <summary>
    ''' Measures the sample string, resizes the preview control to fit it, syncs PubBrush and ti,
    ''' then fills and optionally outlines the glyph path with the current brush.
    ''' </summary>
    Private Sub Beispieltext_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Beispieltext.Paint
        Dim G As Graphics
        G = e.Graphics

        'im ersten Schritt hier das zu modulierende Bild vorbereiten
        Using Gpath As New Drawing2D.GraphicsPath
            ' Measured at em size 80 with the same family and style as Fo, the same size later
            ' used to build pfa.
            Gpath.AddString(Btext, Fo.FontFamily, Fo.Style, 80, New Point(0, 0), StringFormat.GenericDefault)

            ' Left plus Width gives the right edge measured from the origin, so the control also
            ' covers the gap before the first glyph. For example, bounds Left 5 and Width 300 give
            ' tw 305.
            tw = Gpath.GetBounds.Left + Gpath.GetBounds.Width
            th = Gpath.GetBounds.Top + Gpath.GetBounds.Height
        End Using

        With Beispieltext
            .Width = tw
            .Height = th
        End With
        übernehme_design()
        ' ti collects a pixel-unit description of the sample text at 0,0 with no rotation. It is
        ' refilled on each paint.
        ti.cursor_pos = 0
        ti.einheit = "pix"
        ti.fontdarstellung = Fo.Style
        ti.fontfarbe = Pinsel
        ti.fontgrösse = Fo.Size
        ti.fontname = Fo.Name
        ti.höhe_in_einheit = Fo.Height
        ti.inhalt = Btext
        ti.outlined = Outlined.Checked
        ti.textrand = Math.Max(1, Val(Textrand.Text))
        ti.winkel = 0
        ti.x = 0
        ti.y = 0
        ' Assigned after übernehme_design has updated PubBrush on this paint.
        ti.brushbezeichner = PubBrush

        pfa.Reset()
        ' Fo.Size is 80 for the font created in Load, so the filled path matches the measured
        ' bounds.
        pfa.AddString(Btext, Fo.FontFamily, Fo.Style, Fo.Size, New Point(0, 0), StringFormat.GenericDefault)

        G.FillPath(Pinsel, pfa)
        ' The outline pen width is Val(Textrand.Text) directly, without the minimum of 1 that
        ' ti.textrand and PubBrush apply.
        If ti.outlined Then
            pe = New Pen(New SolidBrush(Color.Black), Val(Textrand.Text))
            G.DrawPath(pe, pfa)

        End If

    End Sub

#End Region

#End Region


#Region "Söäuberung des Arbeitsfeldes"
    ''' <summary>
    ''' Removing index 0 Count times empties the panel. The loop bound is fixed when the loop
    ''' starts, and each removal moves the next control down to index 0.
    ''' </summary>
    Private Sub löschen()
        For i = 0 To TableLayoutPanel1.Controls.Count - 1
            TableLayoutPanel1.Controls.RemoveAt(0)
        Next
    End Sub
#End Region


#Region "Das Farbverlaufsfeld"

    ''' <summary>
    ''' Rebuilds the option panel for the chosen brush kind. The colour handlers depend on the add
    ''' order: the two colour buttons are added first, so they sit at Controls(0) and Controls(1),
    ''' where those handlers look them up.
    ''' </summary>
    Private Sub Farbverlauf_DropDownItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles Farbverlauf.DropDownItemClicked
        löschen()
        If e.ClickedItem Is Me.FarbverlaufToolStripMenuItem Then
            Dim Erstefarbe As New Button
            With Erstefarbe
                .Text = "Startfarbe"
                .BackColor = Color.White
                .AutoSize = True
            End With
            Dim ZweiteFarbe As New Button
            With ZweiteFarbe
                .Text = "Endfarbe"
                .ForeColor = Color.White
                .BackColor = Color.Black
            End With

            TableLayoutPanel1.Controls.Add(Erstefarbe)
            AddHandler Erstefarbe.Click, AddressOf Erstefarbe_Click

            TableLayoutPanel1.Controls.Add(ZweiteFarbe)
            AddHandler ZweiteFarbe.Click, AddressOf ZweiteFarbe_Click


            Dim LosFv As New Button
            With LosFv
                .Text = "Ausführen"
                .AutoSize = True
            End With
            TableLayoutPanel1.Controls.Add(LosFv)
            AddHandler LosFv.Click, AddressOf LosFv_Click


            ' An empty control takes up one panel cell ahead of the direction buttons.
            Dim schmucklos As New Control
            TableLayoutPanel1.Controls.Add(schmucklos)

            Dim Horizontal As New RadioButton
            With Horizontal
                .ImageList = Buttonbilder
                .Width = 48
                .Height = 24
                .Image = Buttonbilder.Images(0)
            End With
            TableLayoutPanel1.Controls.Add(Horizontal)
            AddHandler Horizontal.Click, AddressOf Horizontal_Click
            ' Runs after its handler is attached, so Lgm becomes horizontal and a gradient can be
            ' built before any direction is picked.
            Horizontal.PerformClick()

            Dim Vertikal As New RadioButton
            With Vertikal
                .ImageList = Buttonbilder
                .Width = 48
                .Height = 24
                .Image = Buttonbilder.Images(1)
            End With
            TableLayoutPanel1.Controls.Add(Vertikal)
            AddHandler Vertikal.Click, AddressOf Vertikal_Click


            Dim FwDiagonal As New RadioButton
            With FwDiagonal
                .ImageList = Buttonbilder
                .Image = Buttonbilder.Images(2)
                .Width = 48
                .Height = 24
            End With
            TableLayoutPanel1.Controls.Add(FwDiagonal)
            AddHandler FwDiagonal.Click, AddressOf FwDiagonal_click


            Dim BwDiagonal As New RadioButton
            With BwDiagonal
                .ImageList = Buttonbilder
                .Image = Buttonbilder.Images(3)
                .Width = 48
                .Height = 24
            End With
            TableLayoutPanel1.Controls.Add(BwDiagonal)
            AddHandler BwDiagonal.Click, AddressOf BwDiagonal_Click
        End If

#End Region

#Region "Schraffur"
        If e.ClickedItem Is Me.Schraffur Then

            ' Foreground goes first and background second, matching the Controls(0) and
            ' Controls(1) reads in Ausführen_Click.
            Dim Efarbh As New Button
            With Efarbh
                .Text = "Vordergrundfarbe"
                .AutoSize = True
                .BackColor = Color.Black
                .ForeColor = Color.White
            End With
            TableLayoutPanel1.Controls.Add(Efarbh)
            AddHandler Efarbh.Click, AddressOf Efarbh_Click

            Dim Zfarbh As New Button
            With Zfarbh
                .Text = "Hintergrundfarbe"
                .AutoSize = True
                .BackColor = Color.White
                .ForeColor = Color.Black
            End With

            TableLayoutPanel1.Controls.Add(Zfarbh)
            AddHandler Zfarbh.Click, AddressOf Zfarbh_Click

            Dim Schraffurausführen As New Button
            With Schraffurausführen
                .Text = "Ausführen"
                .AutoSize = True
                .BackColor = Color.White
                .ForeColor = Color.Black
            End With

            TableLayoutPanel1.Controls.Add(Schraffurausführen)
            AddHandler Schraffurausführen.Click, AddressOf Ausführen_Click

            ' Empty control used as a spacer cell ahead of the pattern buttons.
            Dim schmucklos As New Control
            TableLayoutPanel1.Controls.Add(schmucklos)

            Dim Srolu As New RadioButton
            With Srolu
                .ImageList = Buttonbilder
                .Width = 48
                .Height = 24
                .Image = Buttonbilder.Images(4)
            End With
            TableLayoutPanel1.Controls.Add(Srolu)
            AddHandler Srolu.Click, AddressOf Srolu_Click
            ' Preselects backward diagonal, so Hst holds a style before the user picks one.
            Srolu.PerformClick()

            Dim Sloru As New RadioButton
            With Sloru
                .ImageList = Buttonbilder
                .Width = 48
                .Height = 24
                .Image = Buttonbilder.Images(5)
            End With
            TableLayoutPanel1.Controls.Add(Sloru)
            AddHandler Sloru.Click, AddressOf Sloru_Click

            Dim Shor As New RadioButton
            With Shor
                .ImageList = Buttonbilder
                .Width = 48
                .Height = 24
                .Image = Buttonbilder.Images(6)
            End With
            TableLayoutPanel1.Controls.Add(Shor)
            AddHandler Shor.Click, AddressOf Shor_Click

            Dim Sver As New RadioButton
            With Sver
                .ImageList = Buttonbilder
                .Width = 48
                .Height = 24
                .Image = Buttonbilder.Images(7)
            End With
            TableLayoutPanel1.Controls.Add(Sver)
            AddHandler Sver.Click, AddressOf Sver_Click

            Dim Raute As New RadioButton
            With Raute
                .ImageList = Buttonbilder
                .Width = 48
                .Height = 24
                .Image = Buttonbilder.Images(8)
            End With
            TableLayoutPanel1.Controls.Add(Raute)
            AddHandler Raute.Click, AddressOf Raute_Click

            Dim Sphere As New RadioButton
            With Sphere
                .ImageList = Buttonbilder
                .Width = 48
                .Height = 24
                .Image = Buttonbilder.Images(9)
            End With
            TableLayoutPanel1.Controls.Add(Sphere)
            AddHandler Sphere.Click, AddressOf Sphere_Click
            AddHandler Raute.Click, AddressOf Raute_Click

            Dim Wave As New RadioButton
            With Wave
                .ImageList = Buttonbilder
                .Width = 48
                .Height = 24
                .Image = Buttonbilder.Images(10)
            End With
            TableLayoutPanel1.Controls.Add(Wave)
            AddHandler Wave.Click, AddressOf Wave_Click

            Dim Brick As New RadioButton
            With Brick
                .ImageList = Buttonbilder
                .Width = 48
                .Height = 24
                .Image = Buttonbilder.Images(11)
            End With
            TableLayoutPanel1.Controls.Add(Brick)
            AddHandler Brick.Click, AddressOf Brick_Click

            Dim Confetti As New RadioButton
            With Confetti
                .ImageList = Buttonbilder
                .Width = 48
                .Height = 24
                .Image = Buttonbilder.Images(12)
            End With
            TableLayoutPanel1.Controls.Add(Confetti)
            AddHandler Confetti.Click, AddressOf Confetti_Click

            Dim Ranken As New RadioButton
            With Ranken
                .ImageList = Buttonbilder
                .Width = 48
                .Height = 24
                .Image = Buttonbilder.Images(13)
            End With
            TableLayoutPanel1.Controls.Add(Ranken)
            AddHandler Ranken.Click, AddressOf Ranken_Click

            Dim Prozent As New RadioButton
            With Prozent
                .ImageList = Buttonbilder
                .Width = 48
                .Height = 24
                .Image = Buttonbilder.Images(14)
            End With
            TableLayoutPanel1.Controls.Add(Prozent)
            AddHandler Prozent.Click, AddressOf Prozent_Click


            Dim Prozent25 As New RadioButton
            With Prozent25
                .ImageList = Buttonbilder
                .Width = 48
                .Height = 24
                .Image = Buttonbilder.Images(15)
            End With
            TableLayoutPanel1.Controls.Add(Prozent25)
            AddHandler Prozent25.Click, AddressOf Prozent25_Click

            Dim Schindeln As New RadioButton
            With Schindeln
                .ImageList = Buttonbilder
                .Width = 48
                .Height = 24
                .Image = Buttonbilder.Images(16)
            End With
            TableLayoutPanel1.Controls.Add(Schindeln)
            AddHandler Schindeln.Click, AddressOf Schindeln_Click


            Dim Schachbrett As New RadioButton
            With Schachbrett
                .ImageList = Buttonbilder
                .Width = 48
                .Height = 24
                .Image = Buttonbilder.Images(17)
            End With
            TableLayoutPanel1.Controls.Add(Schachbrett)
            AddHandler Schachbrett.Click, AddressOf Schach_Click

            Dim Rasen As New RadioButton
            With Rasen
                .ImageList = Buttonbilder
                .Width = 48
                .Height = 24
                .Image = Buttonbilder.Images(18)
            End With
            TableLayoutPanel1.Controls.Add(Rasen)
            AddHandler Rasen.Click, AddressOf Rasen_Click

            Dim Trellis As New RadioButton
            With Trellis
                .ImageList = Buttonbilder
                .Width = 48
                .Height = 24
                .Image = Buttonbilder.Images(19)
            End With
            TableLayoutPanel1.Controls.Add(Trellis)
            AddHandler Trellis.Click, AddressOf Trellis_Click

        End If
#End Region

#Region "Bitmap als Pinselinhalt"
        ' The texture panel has no colour buttons. The image comes from Bildwahl or the clipboard
        ' and is applied by Lostxt.
        If e.ClickedItem Is Me.Textur Then
            Dim Bildwahl As New Button
            With Bildwahl
                .Text = "Abbildung aussuchen"
                .AutoSize = True
                .ForeColor = Color.Black
                .BackColor = Color.White
            End With
            TableLayoutPanel1.Controls.Add(Bildwahl)
            AddHandler Bildwahl.Click, AddressOf Bildwahl_Click
            Dim Lostxt As New Button
            With Lostxt
                .Text = "Ausführen"
                .AutoSize = True
                .ForeColor = Color.Black
                .BackColor = Color.White
            End With
            TableLayoutPanel1.Controls.Add(Lostxt)
            AddHandler Lostxt.Click, AddressOf Lostxt_Click
            ' Checked only when the panel is built; an image copied later gets its button only
            ' after the menu item is chosen again.
            If Clipboard.ContainsImage Then
                Dim Zwischenablageinsert As New Button
                With Zwischenablageinsert
                    .Text = "Bild aus" + vbCrLf + "Zwischenablage"
                    .AutoSize = True
                    .BackColor = Color.White
                    .ForeColor = Color.Black
                End With
                TableLayoutPanel1.Controls.Add(Zwischenablageinsert)
                AddHandler Zwischenablageinsert.Click, AddressOf Einfügen_Click
            End If
        End If
    End Sub
    ''' <summary>
    ''' Copies the clipboard image into a new bitmap of the same size, so Texturebild stays usable
    ''' after the Using block disposes clipmap.
    ''' </summary>
    Private Sub Einfügen_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        'die Zwischenablage nutzen
        Using clipmap As Bitmap = Clipboard.GetImage()
            Texturebild = New Bitmap(clipmap.Width, clipmap.Height)

            Dim gr As Graphics = Graphics.FromImage(Texturebild)
            ' Drawing with explicit width and height keeps the copy at the source's pixel size
            ' whatever its resolution setting.
            gr.DrawImage(clipmap, 0, 0, clipmap.Width, clipmap.Height)
            gr.Dispose()

        End Using

    End Sub
#Region "Seitenverhältnisse anpassen"
    ''' <summary>
    ''' Die Anpassung findet nur über Seitenverhältnisse statt. Ist das Bild höher als breit,
    ''' wird die Höhe angepasst, sonst wird die breite genutzt.
    ''' </summary>
    ''' <param name="sender">standard</param>
    ''' <param name="e">standard</param>
    Private Sub Bildhöhe_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Anpassung = "Bildhöhe"
    End Sub
    Private Sub Bildbreite_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Anpassung = "Bildbreite"
    End Sub
#End Region
    ''' <summary>
    ''' Fits the loaded image to the preview, keeping its aspect ratio, and makes it the texture
    ''' brush. If no image has been loaded, nothing happens.
    ''' </summary>
    Private Sub Lostxt_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim zielgröße As Size
        If Texturebild IsNot Nothing Then
            ' Height fit applies only to a taller-than-preview image. For example, a 400x300 image
            ' with a preview height of 120 gives vf 0.4 and a 160x120 copy.
            If Anpassung = "Bildhöhe" And Texturebild.Height > Beispieltext.Height Then
                Dim z As Integer = Beispieltext.Height
                Dim vf As Single = z / (Texturebild.Height)
                zielgröße.Width = Texturebild.Width * vf
                zielgröße.Height = z
                Texturebild1 = New Bitmap(Texturebild, zielgröße)

            Else
                ' Width fit. For example, a 1200x300 image with a preview width of 600 gives vf
                ' 0.5 and a 600x150 copy. This branch is also reached under "Bildhöhe" when the
                ' image is not taller than the preview.
                If Texturebild.Width > Beispieltext.Width Then
                    Dim z As Integer = Beispieltext.Width
                    Dim vf As Single = z / (Texturebild.Width)
                    zielgröße.Width = z
                    zielgröße.Height = vf * Texturebild.Height
                    Texturebild1 = New Bitmap(Texturebild, zielgröße)

                Else
                    ' The image fits as it is, so it is used unscaled.
                    Texturebild1 = Texturebild.Clone
                End If

            End If
            ' The brush tiles Texturebild1. The refresh reruns the paint, which passes the image
            ' on to PubBrush through übernehme_design.
            Pinsel = New TextureBrush(Texturebild1)
            Beispieltext.Refresh()
        End If

    End Sub
    ''' <summary>
    ''' Lets the user pick a file and loads it into Texturebild. The packed formats are split into a
    ''' header and image bytes, and the common formats load directly.
    ''' </summary>
    Private Sub Bildwahl_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        'hier kommt das bild:
        'Hier soviel wie möglich von den "geladen..." Routinen übernehmen
        Dim header As pczheader
        OpenFileDialog1.Filter = "Alle Bilder|*.pcz;*.ppz;*.bmp;*.jpg;*.jpeg;*.tif;*.tiff;*.png;*.gif;*.ico|Cydanor PCZ|*.pcz|Cydanor PPZ|*.ppz|Bitmap|*.bmp|Jpeg|*.jpg;*.jpeg|Tiff|*.tif;*.tiff|PNG|*.png|Gif|*.gif|Icon|*.ico"
        Dim DR As DialogResult
        DR = OpenFileDialog1.ShowDialog
        If DR = Windows.Forms.DialogResult.OK And OpenFileDialog1.FileName.Length > 0 Then
            Dim fname As String
            Dim quelle As IO.FileInfo

            fname = OpenFileDialog1.FileName

            quelle = New IO.FileInfo(fname)
            Dim ext As String
            ext = quelle.Extension
            ' Drops the leading dot, so ".Png" becomes "Png"; UCase then makes the match
            ' case-insensitive.
            ext = ext.Substring(1, ext.Length - 1)
            Select Case UCase(ext)

                Case "PCZ", "PPZ"
                    'diesemal PCZ aus einem FileStream öffnen.
                    Dim b() As Byte

                    Using Datei As New IO.FileStream(fname, IO.FileMode.Open, IO.FileAccess.Read)
                        Using dateileser As New IO.BinaryReader(Datei)

                            With dateileser
                                'die Grafik-informationen ausserhalb der Grafik herauspulen
                                header.druckmasstab = Math.Abs(.ReadSingle()) : If header.druckmasstab = 0 Then header.druckmasstab = 100
                                header.ansicht = .ReadSingle()
                                header.auflösungx = .ReadInt32()
                                header.auflösungy = .ReadInt32()
                                header.realmass = .ReadSingle()
                                header.nully = .ReadSingle()
                                header.breite = .ReadSingle()
                                header.höhe = .ReadSingle()
                                ' Checked before the image bytes are read: a declared width times
                                ' height above 49,000,000 aborts the load with an exception.
                                If header.breite * header.höhe > 49000000 Then Throw New Exception("Kein ausreichender Arbeitsspeicher für diese Grafik!")
                                header.startx = .ReadSingle()
                                header.starty = .ReadSingle()


                                header.zuordnung = .ReadInt32()
                                header.schirm = .ReadInt32()
                                header.hintergrund = .ReadInt32()
                                ' A zero background value is replaced by opaque white.
                                If header.hintergrund = 0 Then header.hintergrund = Color.White.ToArgb
                                header.transparente_farbe = .ReadInt32()
                                header.transparent = .ReadSingle()
                                header.halbtransparenz = .ReadSingle()

                                ' Requests the rest of the file as image data.
                                ' BinaryReader.ReadBytes returns fewer bytes if the stream ends
                                ' first.
                                Dim dlänge As Integer = Datei.Length - Len(header) + 4
                                b = .ReadBytes(dlänge)
                                .Close()

                            End With

                        End Using
                        Datei.Close()
                    End Using
                    'als Alternative für hier den Bildklon als Byte-Array abspeichern:
                    Using Myoutputfile As New IO.FileStream(tempfile, IO.FileMode.Create)
                        Using MyBinaryWriter As New IO.BinaryWriter(Myoutputfile)
                            ' The image bytes go through a temporary file so that Bitmap.FromFile
                            ' can decode them.
                            MyBinaryWriter.Write(b)
                        End Using
                        Myoutputfile.Close()
                    End Using
                    ' The decoded bitmap is copied and disposed before the delete below, because a
                    ' bitmap loaded from a file keeps that file open while it exists.
                    Using tempBmp As Bitmap = Bitmap.FromFile(tempfile)
                        Texturebild = New Bitmap(tempBmp.Width, tempBmp.Height)
                        Dim G As Graphics = Graphics.FromImage(Texturebild)
                        G.DrawImage(tempBmp, 0, 0, tempBmp.Width, tempBmp.Height)
                        G.Dispose()
                    End Using
                    IO.File.Delete(tempfile)

                Case "BMP", "JPG", "JPEG", "TIF", "TIFF", "GIF", "PNG", "ICO"

                    Dim tempgrafik As Bitmap
                    tempgrafik = Bitmap.FromFile(fname)
                    ' A pixel count above 33,000,000 offers to shrink the image. For example, 8000
                    ' x 5000 is 40,000,000 and triggers the prompt, while smaller images skip it.
                    Select Case tempgrafik.Width * tempgrafik.Height
                        Case Is > 33000000 'es wird Arbeitsspeicherprobleme geben!
                            Dim antwort As MsgBoxResult
                            antwort = MsgBox("Für dieses Bild reicht der Arbeitsspeicher nicht aus, wollen Sie es in einer kleineren Größe laden?", MsgBoxStyle.YesNo, "Kein ausreichender Arbeitsspeicher")
                            If antwort = MsgBoxResult.Yes Then
                                ' The helper program gets the quoted file name and is awaited. Its
                                ' result is then loaded from tempbmp in place of the large image.
                                Using appaufruf As New Process
                                    appaufruf.StartInfo.FileName = Application.StartupPath + "\Kleiner_machen.exe"
                                    appaufruf.StartInfo.Arguments = ControlChars.Quote & fname & ControlChars.Quote
                                    appaufruf.Start()
                                    appaufruf.WaitForExit()
                                    tempgrafik.Dispose()
                                    tempgrafik = Bitmap.FromFile(tempbmp)
                                End Using

                            Else
                                ' Declining leaves Texturebild as it was and resets the main
                                ' window's cursor.
                                Hauptfenster.Cursor = Cursors.Default
                                Exit Sub
                            End If

                    End Select
                    ' As with the other sources, the pixels are copied so the file is released
                    ' once tempgrafik is disposed.
                    Texturebild = New Bitmap(tempgrafik.Width, tempgrafik.Height)
                    Dim G As Graphics = Graphics.FromImage(Texturebild)
                    G.DrawImage(tempgrafik, 0, 0, tempgrafik.Width, tempgrafik.Height)
                    G.Dispose()
                    tempgrafik.Dispose()
            End Select
        End If
    End Sub
#End Region


#Region "Muster aussuchen (Schraffur)"
    ''' <summary>
    ''' Each pattern handler only stores a HatchStyle in Hst; the brush is built when
    ''' Ausführen_Click runs.
    ''' </summary>
    Private Sub Trellis_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Hst = Drawing2D.HatchStyle.Trellis
    End Sub

    Private Sub Rasen_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Hst = Drawing2D.HatchStyle.Divot
    End Sub

    Private Sub Schach_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Hst = Drawing2D.HatchStyle.LargeCheckerBoard
    End Sub

    Private Sub Schindeln_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Hst = Drawing2D.HatchStyle.Shingle
    End Sub

    Private Sub Prozent25_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Hst = Drawing2D.HatchStyle.Percent25
    End Sub

    Private Sub Prozent_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Hst = Drawing2D.HatchStyle.Percent50
    End Sub

    Private Sub Ranken_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Hst = Drawing2D.HatchStyle.Trellis
    End Sub

    Private Sub Confetti_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Hst = Drawing2D.HatchStyle.LargeConfetti
    End Sub

    Private Sub Brick_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Hst = Drawing2D.HatchStyle.HorizontalBrick
    End Sub

    Private Sub Wave_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Hst = Drawing2D.HatchStyle.Wave
    End Sub

    Private Sub Sphere_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Hst = Drawing2D.HatchStyle.Sphere
    End Sub

    Private Sub Raute_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Hst = Drawing2D.HatchStyle.DiagonalCross
    End Sub


    Private Sub Sver_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Hst = Drawing2D.HatchStyle.Vertical
    End Sub


    Private Sub Shor_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Hst = Drawing2D.HatchStyle.Horizontal
    End Sub


    Private Sub Srolu_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Hst = Drawing2D.HatchStyle.BackwardDiagonal
    End Sub


    Private Sub Sloru_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Hst = Drawing2D.HatchStyle.ForwardDiagonal
    End Sub

#End Region

#Region "Farben setzen"
    ''' <summary>
    ''' Builds the hatch brush from Hst with foreground Controls(0) and background Controls(1), as
    ''' laid out by the Schraffur panel. The colours also become colstart and colend for PubBrush.
    ''' </summary>
    Private Sub Ausführen_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim Efarbe As Color = TableLayoutPanel1.Controls(0).BackColor
        Dim zfarbe As Color = TableLayoutPanel1.Controls(1).BackColor
        colstart = Efarbe
        colend = zfarbe
        Pinsel = New Drawing2D.HatchBrush(Hst, colstart, colend)


        Beispieltext.Refresh()
    End Sub
    ''' <summary>
    ''' Each opening starts from black rather than the button's current colour. The dialog's colour
    ''' is written back without checking how the dialog was closed.
    ''' </summary>
    Private Sub Efarbh_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ColorDialog1.Color = Color.Black
        ColorDialog1.ShowDialog()
        TableLayoutPanel1.Controls(0).BackColor = ColorDialog1.Color
    End Sub


    ''' <summary>
    ''' Each opening starts from white; the result is stored only as the button's BackColor until
    ''' Ausführen_Click reads it.
    ''' </summary>
    Private Sub Zfarbh_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ColorDialog1.Color = Color.White
        ColorDialog1.ShowDialog()
        TableLayoutPanel1.Controls(1).BackColor = ColorDialog1.Color
    End Sub
    ''' <summary>
    ''' The gradient spans the rectangle from the last paint's tw and th, so the colours run across
    ''' the whole sample text in direction Lgm.
    ''' </summary>
    Private Sub LosFv_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Efarbe As Color = TableLayoutPanel1.Controls(0).BackColor
        Dim zfarbe As Color = TableLayoutPanel1.Controls(1).BackColor
        colstart = Efarbe
        colend = zfarbe
        Pinsel = New Drawing2D.LinearGradientBrush(New Rectangle(0, 0, tw, th), Efarbe, zfarbe, Lgm)
        Beispieltext.Refresh()

    End Sub

    ''' <summary>
    ''' Direction handlers only store the mode; it takes effect on the next LosFv click.
    ''' </summary>
    Private Sub Horizontal_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Lgm = Drawing2D.LinearGradientMode.Horizontal
    End Sub

    Private Sub Vertikal_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Lgm = Drawing2D.LinearGradientMode.Vertical
    End Sub

    Private Sub FwDiagonal_click(ByVal sender As Object, ByVal e As System.EventArgs)
        Lgm = Drawing2D.LinearGradientMode.ForwardDiagonal
    End Sub

    Private Sub BwDiagonal_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Lgm = Drawing2D.LinearGradientMode.BackwardDiagonal
    End Sub

    ''' <summary>
    ''' Opens on the button's current colour. The choice lives only in the button's BackColor until
    ''' LosFv_Click reads Controls(1).
    ''' </summary>
    Private Sub ZweiteFarbe_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ColorDialog1.Color = TableLayoutPanel1.Controls(1).BackColor

        ColorDialog1.ShowDialog()

        TableLayoutPanel1.Controls(1).BackColor = ColorDialog1.Color


    End Sub

    ''' <summary>
    ''' Same as ZweiteFarbe_Click, but for the start colour at Controls(0).
    ''' </summary>
    Private Sub Erstefarbe_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ColorDialog1.Color = TableLayoutPanel1.Controls(0).BackColor

        ColorDialog1.ShowDialog()

        TableLayoutPanel1.Controls(0).BackColor = ColorDialog1.Color

    End Sub
#End Region

#Region "Die Letzt Runden"
    ''' <summary>
    ''' Releases the form's brush, font and texture bitmaps. After Übernehmen with a texture brush,
    ''' the two bitmaps reach this point already disposed.
    ''' </summary>
    Private Sub Brushmaker_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Pinsel.Dispose()
        Fo.Dispose()
        If Texturebild1 IsNot Nothing Then Texturebild1.Dispose()
        If Texturebild IsNot Nothing Then Texturebild.Dispose()
        ' The last clone stays with PubBrush.
        vorschaufoto = Nothing
    End Sub

    ''' <summary>
    ''' Commits the brush: it fills PubBrush as übernehme_design does, sets the flags and closes.
    ''' For textures it makes no new clone, because PubBrush.Foto keeps the clone from the last
    ''' paint; that is why both source bitmaps can be released here.
    ''' </summary>
    Private Sub Übernehmen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Übernehmen.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        'das zu manipulierende brush-objekt
        With PubBrush
            .art = Pinsel.GetType.ToString
            'der Ausschnitt, in dem der Verlauf gelten soll
            .ausschnitt.X = 0
            .ausschnitt.Y = 0
            .ausschnitt.Width = tw
            .ausschnitt.Height = th
            ' start- und ende-farbe belegen
            .startcolor = colstart
            .endcolor = colend
            'rahmen
            .outlined = Outlined.Checked
            .textrand = Math.Max(1, Val(Textrand.Text))
            ' Outline settings go back to the main window only when the text was not taken from a
            ' layout.
            If Text_Aus_Layout_Gewählt = False Then
                Hauptfenster.Textart_outlined.Checked = Me.Outlined.Checked
                Hauptfenster.Randdicke.Text = Me.Textrand.Text
            End If
            'jetzt noch individuelle Parameter
            Select Case .art
                Case "System.Drawing.Drawing2D.LinearGradientBrush"
                    .unterart = Lgm
                Case "System.Drawing.Drawing2D.HatchBrush"
                    .unterart_hatch = Hst
                Case "System.Drawing.TextureBrush"
                    Aktuelle_texturebrush = Anpassung
                    Texturebild1.Dispose()
                    Texturebild.Dispose()
                Case Else

            End Select

        End With
        ' Clearing the layout flag means the next Load does not copy the layout's outline
        ' settings.
        Pbgewählt = True
        Text_Aus_Layout_Gewählt = False
        Me.Close()

    End Sub
    Private Sub Outlined_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Outlined.CheckedChanged
        ' The border thickness can be edited only while outlining is on.
        Textrand.Enabled = Outlined.Checked
    End Sub

    Private Sub Textrand_DropDownItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles Textrand.DropDownItemClicked
        ' The picked entry's text becomes the thickness, which the paint and commit code read
        ' through Val.
        Me.Textrand.Text = e.ClickedItem.Text
    End Sub

    Private Sub Aus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Aus.Click
        ' Closes without setting DialogResult to OK. PubBrush still holds the values written by
        ' the last preview paint.
        Me.Close()
    End Sub
#End Region

End Class
