' Lets the user pick one of 52 hatch patterns and set a foreground and background colour, each
' with its own opacity, then builds a HatchBrush from them and stores copies as the fill for every
' shape checked in Hauptfenster or layout1. Showing the form creates the pattern buttons, and
' ClickHandler records the chosen pattern number. Ausführen_Click builds the brush and hands
' clones to Muster, then PictureBox1 previews it. Abbruch closes the form and, when no fill was
' assigned, clicks freihand and bewegen.
Option Explicit On
Imports System.Windows.Forms
Imports System
Imports System.Drawing
Imports System.Drawing.Drawing2D

Public Class Musterwahl
    ''' <summary>
    ''' Holds the Name of the clicked button, which is its index as text and also the HatchStyle
    ''' value it shows.
    ''' </summary>
    Dim Auswahlnummer As String
    Dim neubru As HatchBrush
    ''' <summary>
    ''' Set once at least one fill has been assigned; it controls the preview and what Abbruch does
    ''' on close.
    ''' </summary>
    Dim Erzeugt As Boolean = False
    Private Sub Musterwahl_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim value As Integer = 0
        ' Eine Menge von 52 RadioButtons erzeugen und platzieren'
        Dim RadioButtonArray(52) As RadioButton
        ' Each index from 0 to 51 is cast directly to HatchStyle, and the button's Name keeps that
        ' index so ClickHandler can recover the pattern.
        For index As Integer = 0 To 51
            RadioButtonArray(index) = New RadioButton
            With RadioButtonArray(index)
                .Width = 50
                .Height = 50
                .Name = index.ToString
                .BackColor = Color.White
                .Appearance = Appearance.Button
                .TextAlign = ContentAlignment.MiddleCenter

                ' Image erzeugen und darin zeichnen '
                Dim bild As New Bitmap(50, 50)
                Using canvas1 As Graphics = Graphics.FromImage(bild)
                    canvas1.Clear(Color.White)
                    Using mybrush As New Drawing2D.HatchBrush(CType(index, HatchStyle), Color.Black, Color.White)
                        ' Rechteck zeichnen '
                        canvas1.FillRectangle(mybrush, New Rectangle(0, 0, 50, 50))
                    End Using
                End Using
                ' Bitmap dem Button zuweisen '
                .Image = bild
            End With
        Next index
        ' The grid has 7 rows of 10 places, 70 in all, but the counter stops at 52, so the last
        ' row receives only buttons 50 and 51.
        value = 0
        For i As Integer = 0 To 6
            For I1 As Integer = 0 To 9
                RadioButtonArray(value).Left = I1 * 60
                RadioButtonArray(value).Top = i * 60
                Dim Drawbutton As RadioButton
                Drawbutton = RadioButtonArray(value)
                Me.TableLayoutPanel1.Controls.Add(Drawbutton)
                ' To associate an event handler with a button, use the AddHandler statement.
                AddHandler RadioButtonArray(value).Click, AddressOf ClickHandler

                value = value + 1
                ' Exit For leaves only the inner loop, so the same test is repeated after it to
                ' end the outer loop as well.
                If value = 52 Then Exit For
            Next I1
            If value = 52 Then Exit For
        Next i
        Abbruch.Text = "Abbruch"
        ' The opacity trackbars start at the current alpha of the two colour buttons.
        Hintergrund_t.Value = Hintergrund.BackColor.A
        Vordergrund_t.Value = Vordergrund.BackColor.A
        PictureBox1.Refresh()
    End Sub

    Public Sub ClickHandler(ByVal sender As Object, _
       ByVal e As System.EventArgs)
        ' Feststellen der Nummer des Musters'
        Auswahlnummer = (CType(sender, Windows.Forms.RadioButton).Name)
        ' Text in andere Buttons löschen'
        For Each knopf As RadioButton In TableLayoutPanel1.Controls
            ' The clicked button is already checked when Click fires, so only the other buttons
            ' lose their "X".
            If Not knopf.Checked Then knopf.Text = ""
        Next
        ' Angeklickten Button kennzeichnen'
        CType(sender, Windows.Forms.RadioButton).ForeColor = Color.Red
        CType(sender, Windows.Forms.RadioButton).Text = "X"
        CType(sender, Windows.Forms.RadioButton).Refresh()
    End Sub

    Private Sub Vordergrund_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Vordergrund.Click
        ' Vordergrund belegen'
        If ColorDialog1.ShowDialog() = DialogResult.OK Then
            ' The RGB comes from the dialog and the alpha from the trackbar; for example, trackbar
            ' 128 with red gives half-transparent red.
            Vordergrund.BackColor = Color.FromArgb(Vordergrund_t.Value, ColorDialog1.Color)
        End If
    End Sub

    Private Sub Hintergrund_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Hintergrund.Click
        ' Hintergrund belegen'
        If ColorDialog1.ShowDialog() = DialogResult.OK Then
            Hintergrund.BackColor = Color.FromArgb(Hintergrund_t.Value, ColorDialog1.Color)
        End If
    End Sub

    Private Sub Ausführen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ausführen.Click
        ' Farben bestimmen, weiße-Transparent wird zu Pseudo-White'
        Dim t_vor As Integer = Vordergrund_t.Value
        Dim t_hin As Integer = Hintergrund_t.Value
        ' Only a colour equal to Color.White is replaced, and it becomes 255,254,255 at full
        ' alpha.
        If Vordergrund.BackColor = Color.White Then
            Vordergrund.BackColor = Color.FromArgb(255, 255, 254, 255)
        End If
        If Hintergrund.BackColor = Color.White Then
            Hintergrund.BackColor = Color.FromArgb(255, 255, 254, 255)
        End If
        ' Pinsel erzeugen'
        neubru = New HatchBrush(CType(CInt(Auswahlnummer), HatchStyle), Color.FromArgb(t_vor, Vordergrund.BackColor), Color.FromArgb(t_hin, Hintergrund.BackColor))

        ' Pinsel den Mustern zuweisen'
        If Hauptfenster.Polygon_s.Checked Then
            ' Every target gets its own Clone, so no two fills share one brush object or share it
            ' with neubru.
            Muster.Polifüll = DirectCast(neubru.Clone, HatchBrush)
            Erzeugt = True
        End If

        If Hauptfenster.Rechteck_s.Checked Then
            Muster.Rectfüll = DirectCast(neubru.Clone, HatchBrush)
            Erzeugt = True
        End If

        If Hauptfenster.Ellipse_s.Checked Then
            Muster.Ellipsfüll = DirectCast(neubru.Clone, HatchBrush)
            Erzeugt = True
        End If
        If Hauptfenster.Kurve_S.Checked Then
            Muster.Curvefüll = DirectCast(neubru.Clone, HatchBrush)
            Erzeugt = True
        End If

        ' The layout fills are assigned only while layout1 is visible.
        If layout1.Visible = True Then
            If layout1.RechteckMitMusterToolStripMenuItem.Checked Then
                Muster.Layout_Rectfüll = DirectCast(neubru.Clone, HatchBrush)
                Erzeugt = True
            End If

            If layout1.EllipseMitMusterToolStripMenuItem.Checked Then
                Muster.layout_Ellipsfüll = DirectCast(neubru.Clone, HatchBrush)
                Erzeugt = True
            End If
            If layout1.KreisMitMusterToolStripMenuItem.Checked Then
                Muster.layout_Kreisfüll = DirectCast(neubru.Clone, HatchBrush)
                Erzeugt = True
            End If
        End If

        ' Once a brush has been built, the closing button is relabelled to accept.
        Abbruch.Text = "Übernehmen"
        PictureBox1.Refresh()
    End Sub

    Private Sub PictureBox1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint
        ' Without an assigned brush the preview is just cleared to white.
        If neubru IsNot Nothing And Erzeugt = True Then
            Dim g As Graphics = e.Graphics
            g.Clear(Color.White)

            ' The brush covers the whole picture box, so the preview shows the finished pattern at
            ' full size.
            g.FillRectangle(neubru, New Rectangle(0, 0, PictureBox1.Width, PictureBox1.Height))
        Else
            Dim g As Graphics = e.Graphics
            g.Clear(Color.White)

        End If
    End Sub

    Private Sub Abbruch_Click(ByVal sender As System.Object, _
                              ByVal e As System.EventArgs) Handles Abbruch.Click
        ' When nothing was assigned, the main window switches to freihand and a visible layout1
        ' switches to bewegen.
        If Erzeugt = False Then
            Hauptfenster.freihand.PerformClick()
            If layout1.Visible = True Then layout1.bewegen.PerformClick()
        End If
        ' Reset so that the next build starts again with no fill assigned.
        Erzeugt = False
        Close()
    End Sub

    Private Sub Hintergrund_t_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles Hintergrund_t.Scroll
        ' Keeps the RGB and applies only the new alpha, so the button shows the chosen opacity at
        ' once.
        Hintergrund.BackColor = Color.FromArgb(Hintergrund_t.Value, Hintergrund.BackColor)
    End Sub

    Private Sub Vordergrund_t_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Vordergrund_t.Scroll
        ' Same as for the background: the foreground button takes the trackbar's alpha and keeps
        ' its colour.
        Vordergrund.BackColor = Color.FromArgb(Vordergrund_t.Value, Vordergrund.BackColor)
    End Sub
End Class
