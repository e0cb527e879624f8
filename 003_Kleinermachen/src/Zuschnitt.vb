' Lets the user drag a selection rectangle over the picture in PictureBox1, reshape or move it,
' crop the picture to it and save the result. MouseDown asks Rand which part of the current
' rectangle Ausschnitt was hit and stores that in Getroffen with the grab offsets. MouseMove then
' grows, resizes or moves Ausschnitt accordingly, scrolls Panel1 near its edges, sets the hover
' cursor and repaints, and Paint draws the frame. MouseUp clears Getroffen and enables cropping,
' Zuschneiden_Click replaces the picture and enables saving, and Gespeichert decides whether
' closing asks to save.
Imports System.IO
Imports Microsoft.VisualBasic.FileIO

Public Class Zuschnitt
    ''' <summary>
    ''' Selection in mouse coordinates of PictureBox1, which Zuschneiden_Click also uses directly as
    ''' the pixel source rectangle of the image.
    ''' </summary>
    Private Ausschnitt As Rectangle
    ''' <summary>
    ''' Part of Ausschnitt grabbed on the last left press, as returned by Rand; starts as Nothing,
    ''' which equals "" in the MouseMove test and so counts as drawing a new rectangle.
    ''' </summary>
    Private Getroffen As String
    ''' <summary>
    ''' Resolution of the loaded picture, passed on to the cropped bitmap so its DPI carries over.
    ''' </summary>
    Private auflösungx, auflösungy As Single
    ''' <summary>
    ''' Offset of the press point from the rectangle's top-left corner, so an "Innen" drag moves the
    ''' rectangle without jumping it under the cursor.
    ''' </summary>
    Private deltax, deltay As Integer
    Private Gespeichert As Boolean
    Private ReadOnly tempbild As String = SpecialDirectories.MyDocuments & "\cydanor_ini\temp_bmp.bmp"
    ''' <summary>
    ''' PictureBox1.Image must already be set before the form is shown, because its resolution is
    ''' read here.
    ''' </summary>
    Private Sub Zuschnitt_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown

        PictureBox1.Left = 0
        PictureBox1.Top = 0
        Form1.Visible = False
        auflösungx = PictureBox1.Image.HorizontalResolution
        auflösungy = PictureBox1.Image.VerticalResolution

    End Sub

    ''' <summary>
    ''' The Closing handler runs for Me.Close and may ask to save before Form1 is closed.
    ''' </summary>
    Private Sub Schluss_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Schluss.Click
        Me.Close()
        Form1.Close()
    End Sub


    Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
        ' A press that hits no part of Ausschnitt makes the press point the new top-left anchor,
        ' and MouseMove then sizes from it because Getroffen is still "Keiner" from the last
        ' MouseUp.
        If e.Button = MouseButtons.Left And Rand(e.X, e.Y) = "Keiner" Then

            Ausschnitt.X = e.X
            Ausschnitt.Y = e.Y
        ElseIf e.Button = MouseButtons.Left Then
            Getroffen = Rand(e.X, e.Y)
            ' Example: Left 100 and press at X 130 give deltax 30.
            deltax = e.X - Ausschnitt.Left
            deltay = e.Y - Ausschnitt.Top

        End If
    End Sub

    Private Sub PictureBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove
        If e.Button = MouseButtons.Left Then

            ' e.X minus the scroll value is the cursor position inside the visible area; within 50
            ' pixels of an edge Panel1 scrolls by 20, clamped to 0 or Maximum. Example: client
            ' width 800, scroll 0, e.X 760 > 750 scrolls to 20.
            If e.X - Panel1.HorizontalScroll.Value > Me.ClientSize.Width - 50 Then
                With Panel1
                    Dim sp As Integer = .HorizontalScroll.Value + 20
                    sp = Math.Min(.HorizontalScroll.Maximum, sp)
                    .HorizontalScroll.Value = sp
                End With
            End If

            If e.X - Panel1.HorizontalScroll.Value < 50 Then
                With Panel1
                    Dim sp As Integer = .HorizontalScroll.Value - 20
                    sp = Math.Max(0, sp)
                    .HorizontalScroll.Value = sp
                End With
            End If

            ' The toolbar height is taken off because it occupies part of the client height above
            ' the panel's visible bottom.
            If e.Y - Panel1.VerticalScroll.Value > Me.ClientSize.Height - 50 - ToolStrip1.Height Then

                With Panel1
                    Dim sp As Integer = .VerticalScroll.Value + 20
                    sp = Math.Min(.VerticalScroll.Maximum, sp)
                    .VerticalScroll.Value = sp
                End With
            End If

            If e.Y - Panel1.VerticalScroll.Value < 50 Then
                With Panel1
                    Dim sp As Integer = .VerticalScroll.Value - 20
                    sp = Math.Max(0, sp)
                    .VerticalScroll.Value = sp
                End With
            End If
            Panel1.Update()

        End If

        ' New rectangle: size is the distance from the anchor, at least 22 each way, then cut so
        ' it ends inside the image. Example: anchor (100,50), mouse (110,300) on a 640-wide image
        ' gives width 10 raised to 22, height 250.
        If e.Button = MouseButtons.Left And (Getroffen = "Keiner" Or Getroffen = "") Then
            With Ausschnitt
                .Width = Math.Abs(e.X - .X)
                .Height = Math.Abs(e.Y - .Y)
                .Height = Math.Max(22, .Height)
                .Width = Math.Max(22, .Width)
                .Width = Math.Min(.Width, PictureBox1.Image.Width - .Left)
                .Height = Math.Min(.Height, PictureBox1.Image.Height - .Top)
            End With

        ElseIf e.Button = MouseButtons.Left Then
            With Ausschnitt

                Select Case Getroffen

                    ' Right stays fixed: width is taken from the old Right before X moves. A
                    ' cursor left of the image skips the width change, and X clamps to 0. Example:
                    ' Right 300, e.X 120 gives width 180 and X 120.
                    Case "Links"
                        If Not e.X < 0 Then .Width = .Right - e.X
                        .X = Math.Max(0, e.X)
                        .Width = Math.Min(PictureBox1.Image.Width, .Width)
                    Case "Rechts"
                        ' The opposite edge moves only the size, kept at least 21 and within the
                        ' image.
                        .Width = Math.Max(e.X - .Left, 21)
                        .Width = Math.Min(PictureBox1.Image.Width - .Left, .Width)
                    Case "Oben"
                        If Not e.Y < 0 Then .Height = .Bottom - e.Y
                        .Y = e.Y
                        .Y = Math.Max(.Y, 0)
                        .Height = Math.Min(.Height, PictureBox1.Image.Height - .Top)
                    Case "Unten"
                        .Height = Math.Max(e.Y - .Top, 21)
                        .Height = Math.Min(.Height, PictureBox1.Image.Height - .Top)
                    Case "Linke obere Ecke"
                        If Not e.X < 0 Then .Width = .Right - e.X
                        .Width = Math.Min(.Width, PictureBox1.Image.Width)
                        If Not e.Y < 0 Then .Height = .Bottom - e.Y
                        .Height = Math.Min(.Height, PictureBox1.Image.Height)
                        .X = e.X
                        .Y = e.Y
                        .X = Math.Max(.X, 0)
                        .Y = Math.Max(0, .Y)

                    Case "Rechte untere Ecke"
                        .Width = Math.Max(e.X - .Left, 21)
                        .Height = Math.Max(e.Y - .Top, 21)
                        .Width = Math.Min(.Width, PictureBox1.Image.Width - .Left)
                        .Height = Math.Min(.Height, PictureBox1.Image.Height - .Top)

                    Case "Rechte obere Ecke"
                        .Width = Math.Max(21, e.X - .Left)
                        .Height = .Bottom - e.Y
                        .Width = Math.Min(.Width, PictureBox1.Image.Width - .Left)
                        .Height = Math.Min(.Height, PictureBox1.Image.Height - .Top)
                        .Y = e.Y
                        .Y = Math.Max(0, .Y)


                    Case "Linke untere Ecke"
                        If Not e.X < 0 Then .Width = .Right - e.X
                        .Height = Math.Max(e.Y - .Top, 21)
                        .Width = Math.Min(.Width, PictureBox1.Image.Width)
                        .Height = Math.Min(.Height, PictureBox1.Image.Height)
                        .X = e.X
                        .X = Math.Max(0, .X)

                    ' Moves the whole rectangle with the grab offset, then clamps it to lie fully
                    ' inside the image. Example: image 640 wide, width 200, e.X 600, deltax 30
                    ' gives X 570, clamped to 440.
                    Case "Innen"
                        .X = e.X - deltax
                        .Y = e.Y - deltay
                        .X = Math.Max(0, .X)
                        .X = Math.Min(.X, PictureBox1.Image.Width - .Width)
                        .Y = Math.Max(.Y, 0)
                        .Y = Math.Min(.Y, PictureBox1.Image.Height - .Height)

                    Case Else

                End Select
            End With

        ElseIf Ausschnitt.Width > 20 Or Ausschnitt.Height > 20 Then

            ' With no button held and a selection present, the cursor shape follows the part Rand
            ' reports under the mouse.
            With PictureBox1
                Select Case Rand(e.X, e.Y)
                    Case "Links"
                        .Cursor = Cursors.SizeWE
                    Case "Rechts"
                        .Cursor = Cursors.SizeWE
                    Case "Oben"
                        .Cursor = Cursors.SizeNS
                    Case "Unten"
                        .Cursor = Cursors.SizeNS
                    Case "Linke obere Ecke"
                        .Cursor = Cursors.SizeNWSE
                    Case "Rechte untere Ecke"
                        .Cursor = Cursors.SizeNWSE
                    Case "Rechte obere Ecke"
                        .Cursor = Cursors.SizeNESW
                    Case "Linke untere Ecke"
                        .Cursor = Cursors.SizeNESW
                    Case "Keiner"
                        .Cursor = Cursors.Default
                    Case "Innen"
                        .Cursor = Cursors.SizeAll
                End Select
            End With
        End If

        ' Repaints on every move, so Paint redraws the frame at its new place.
        PictureBox1.Refresh()
    End Sub

    Private Sub PictureBox1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint
        ' After cropping the size is 0, so the frame is no longer drawn; the translucent fill
        ' (alpha 100) is painted over the outline.
        If PictureBox1.Image Is Nothing = False And Ausschnitt.Width > 0 And Ausschnitt.Height > 0 Then
            With e.Graphics
                Dim Rahmen As New Pen(Color.LightPink, 2)
                .DrawRectangle(Rahmen, Ausschnitt)
                Dim Fuellung As New SolidBrush(Color.FromArgb(100, Color.LightGray))
                .FillRectangle(Fuellung, Ausschnitt)
                Fuellung.Dispose()
                Rahmen.Dispose()
            End With
        End If
    End Sub

    Private Sub PictureBox1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseUp
        Getroffen = "Keiner"
        ' Drawing keeps both sides at least 22, while edge drags allow 21, so an edge drag can
        ' leave Zuschneiden disabled.
        Zuschneiden.Enabled = Ausschnitt.Width > 20 And Ausschnitt.Height > 20
    End Sub


    Private Sub Zuschneiden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Zuschneiden.Click
        ' DrawImage copies the Ausschnitt source region into the whole new bitmap at 1:1 pixel
        ' scale.
        Dim Image1 As New Bitmap(Ausschnitt.Width, Ausschnitt.Height)

        ' The resolution is set only when a positive value was read in Shown.
        If auflösungx > 0 Then Image1.SetResolution(auflösungx, auflösungy)
        With Graphics.FromImage(Image1)
            .DrawImage(PictureBox1.Image, New Rectangle(0, 0, Image1.Width,
                                                        Image1.Height), Ausschnitt, GraphicsUnit.Pixel)
            .Dispose()
        End With
        ' Later selections and crops work on this cropped picture.
        PictureBox1.Image = Image1
        ' A zero size hides the frame and forces a fresh selection before the next crop.
        Ausschnitt.Width = 0
        Ausschnitt.Height = 0
        PictureBox1.Refresh()
        Zuschneiden.Enabled = False
        Speichern.Enabled = True
    End Sub

    ''' <summary>
    ''' Order of tests matters: edges win inside the rectangle's span with a 3-pixel band, corners
    ''' catch points just outside it within 5 pixels, and "Innen" needs 5 pixels of inset. Example:
    ''' for Left 100 and Top 50, point (104,70) matches nothing and returns "Keiner", so a press
    ''' there starts a new rectangle.
    ''' </summary>
    Private Function Rand(ByVal x As Integer, ByVal y As Integer) As String
        Dim Punkt As New Point(x, y)
        With Ausschnitt
            If Punkt.X > .Left - 3 And Punkt.X < .Left + 3 And Punkt.Y > .Top And Punkt.Y < .Bottom Then
                Return "Links"
            ElseIf Punkt.X > .Right - 3 And Punkt.X < .Right + 3 And Punkt.Y > .Top And Punkt.Y < .Bottom Then
                Return "Rechts"
            ElseIf Punkt.X > .Left And Punkt.X < .Right And Punkt.Y > .Top - 3 And Punkt.Y < .Top + 3 Then
                Return "Oben"
            ElseIf Punkt.X > .Left And Punkt.X < .Right And Punkt.Y > .Bottom - 3 And Punkt.Y < .Bottom + 3 Then
                Return "Unten"
            ElseIf Punkt.X > .Left - 5 And Punkt.X < .Left + 5 And Punkt.Y > .Top - 5 And Punkt.Y < .Top + 5 Then
                Return "Linke obere Ecke"
            ElseIf Punkt.X > .Right - 5 And Punkt.X < .Right + 5 And Punkt.Y > .Top - 5 And Punkt.Y < .Top + 5 Then
                Return "Rechte obere Ecke"
            ElseIf Punkt.X > .Left - 5 And Punkt.X < .Left + 5 And Punkt.Y > .Bottom - 5 And Punkt.Y < .Bottom + 5 Then
                Return "Linke untere Ecke"
            ElseIf Punkt.X > .Right - 5 And Punkt.X < .Right + 5 And Punkt.Y > .Bottom - 5 And Punkt.Y < .Bottom + 5 Then
                Return "Rechte untere Ecke"
            ElseIf Punkt.X > .Left + 5 And Punkt.X < .Right - 5 And Punkt.Y > .Top + 5 And Punkt.Y < .Bottom - 5 Then
                Return "Innen"
            Else
                Return "Keiner"
            End If
        End With
    End Function
    ''' <summary>
    ''' When Von_Aussen is true the user picks a file, otherwise the picture goes to tempbild and
    ''' Form1 closes.
    ''' </summary>
    Private Sub speichere(ByVal Bild1 As Bitmap)

        If Von_Aussen Then
            With SaveFileDialog1
                .Filter = "Windows Bitmap|*.bmp|Jpeg|*.jpg|Tiff|*.tif"
                Dim Dr As DialogResult = .ShowDialog()
                ' FileName > "" is a string comparison that is true only for a non-empty name.
                If Dr = Windows.Forms.DialogResult.OK And .FileName > "" Then

                    Dim Endung As String = Path.GetExtension(.FileName)
                    ' The extension picks the format; any other extension writes no file and leaves the picture unsaved.
                    Select Case Endung.ToUpper
                        Case ".BMP"
                            Bild1.Save(.FileName, Imaging.ImageFormat.Bmp)
                        Case ".JPG", ".JPEG"
                            Bild1.Save(.FileName, Imaging.ImageFormat.Jpeg)
                        Case ".TIFF", ".TIF"
                            Bild1.Save(.FileName, Imaging.ImageFormat.Tiff)
                        Case Else
                            Return
                    End Select
                    ' Reached only after one of the three Save calls, so a cancelled dialog keeps
                    ' saving possible.
                    Speichern.Enabled = False
                    Gespeichert = True
                End If
            End With
        Else
            ' The cydanor_ini folder must already exist, because Save does not create it.
            Bild1.Save(tempbild)
            MsgBox("Das Bild wurde bearbeitet an Cydanor übergeben.")
            Gespeichert = True
            Form1.Close()
        End If

    End Sub

    ''' <summary>
    ''' Choosing Yes and then cancelling the dialog still closes, since the close is never cancelled
    ''' here.
    ''' </summary>
    Private Sub Zuschnitt_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If Gespeichert = False Then
            Dim Ergebnis As MsgBoxResult = MsgBox("Das Bild wurde nicht gespeichert, wollen Sie es speichern?", MsgBoxStyle.YesNo, "Speichern?")
            If Ergebnis = MsgBoxResult.Yes Then
                speichere(PictureBox1.Image)
            End If
        End If
        Form1.Close()
    End Sub

    ''' <summary>
    ''' Speichern is enabled only after a crop and disabled again after a dialog save.
    ''' </summary>
    Private Sub Speichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Speichern.Click
        speichere(PictureBox1.Image)

    End Sub
End Class
