' Recolors a copy of the selected layer's bitmap. Clicking a pixel in the preview picks a
' reference color. Each pixel whose R, G and B all lie within the trackbar tolerance of that color
' gets the target color and keeps its own alpha. With the checkbox set, every pixel with nonzero
' alpha is recolored instead. OK writes the result back into the layer and records an undo step,
' and closing restores the pick swatch.
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports System.Math
Public Class farbaenderung

    ''' <summary>
    ''' Working copy shown in PictureBox1 and edited in place by colorchange; reset, CheckBox1_Click
    ''' and TrackBar1_MouseUp replace it with fresh copies.
    ''' </summary>
    Dim bit As Bitmap
    ''' <summary>
    ''' Snapshot of bit taken at the last pixel pick, before recoloring; Nothing until the first
    ''' pick and again after reset.
    ''' </summary>
    Dim rettebit As Bitmap
    Dim geklickt As Boolean
    ''' <summary>
    ''' Swatch color at load, so reset and closing can undo the change a pick makes to farbwahl.
    ''' </summary>
    Dim oldcolor As Color

    Private Sub farbaenderung_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Picks overwrite farbwahl's color, so the original is put back whatever way the dialog
        ' closes.
        farbwahl.BackColor = oldcolor
        If IsNothing(bit) = False Then bit.Dispose()
        If IsNothing(rettebit) = False Then rettebit.Dispose()
    End Sub

    Private Sub farbaenderung_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If (CheckBox1.Checked = True) Then
            PictureBox1.Cursor = Cursors.Default
        Else
            ' Picking is active, so the pipette cursor is loaded from the resource stored with
            ' this form's type.
            PictureBox1.Cursor = New Cursor(Me.GetType(), "pipette.cur")
        End If

        Dim lw As ListView.SelectedListViewItemCollection
        With Hauptfenster
            lw = .ebenenmanager.SelectedItems()
        End With

        PictureBox1.BackColor = info(aktuelles_fenster).fe_hintergrundfarbe

        If lw.Count > 0 Then
            ' The layer's index into ebenen is read from the second column's text and converted
            ' implicitly to Integer.
            Dim index As Integer = lw.Item(0).SubItems(1).Text
            ' A copy is edited so the layer itself stays untouched until OK.
            bit = New Bitmap(ebenen(index).bild)
            PictureBox1.Image = bit
            CheckBox1.CheckState = CheckState.Unchecked

            oldcolor = farbwahl.BackColor
        End If

    End Sub

    Private Sub Abbruch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Abbruch.Click
        Me.Close()
    End Sub

    Private Sub farbdialog_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles farbdialog.Click
        ColorDialog1.Color = farbdialog.BackColor
        ColorDialog1.ShowDialog()
        farbdialog.BackColor = ColorDialog1.Color
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        farbwahl.Enabled = Not CheckBox1.Checked
        TrackBar1.Enabled = Not CheckBox1.Checked

        Dim altcursor As Cursor = PictureBox1.Cursor
        If (CheckBox1.Checked = True) Then
            PictureBox1.Cursor = Cursors.Default
        Else
            PictureBox1.Cursor = New Cursor(Me.GetType(), "pipette.cur")
        End If
        ' Only a pipette cursor created here is disposed; the shared default cursor and the one
        ' now in use are kept.
        If altcursor IsNot Cursors.Default AndAlso altcursor IsNot PictureBox1.Cursor Then altcursor.Dispose()

    End Sub

    Private Sub colorchange()
        Dim farbe, gewählt As Color
        Dim x, y As Int32

        farbe = farbdialog.BackColor
        gewählt = farbwahl.BackColor

        Me.Cursor = Cursors.WaitCursor 'Mauszeiger zu Sanduhr

        Dim rn, gn, bn As Integer
        rn = farbe.R
        gn = farbe.G
        bn = farbe.B

        Dim rrmin, ggmin, bbmin, rrmax, ggmax, bbmax As Byte
        ' Tolerance box per channel, clamped to 0..255: gewählt.R = 200 with TrackBar1.Value = 70
        ' gives rrmin 130 and rrmax Min(255, 270) = 255.
        rrmin = Max(0, gewählt.R - TrackBar1.Value)
        rrmax = Min(255, gewählt.R + TrackBar1.Value)
        ggmin = Max(0, gewählt.G - TrackBar1.Value)
        ggmax = Min(255, gewählt.G + TrackBar1.Value)
        bbmin = Max(0, gewählt.B - TrackBar1.Value)
        bbmax = Min(255, gewählt.B + TrackBar1.Value)

        If CheckBox1.CheckState = CheckState.Unchecked Then 'checkbox nicht gecheckt

            For y = 0 To bit.Height - 1
                For x = 0 To bit.Width - 1
                    Dim c As Color = bit.GetPixel(x, y) 'entnehme Farbe des x,y punktes
                    Dim ax As Integer = c.A
                    ' A pixel matches only if all three channels fall inside the box; alpha is not
                    ' tested.
                    If c.R >= rrmin And c.R <= rrmax And c.G >= ggmin And c.G <= ggmax And c.B >= bbmin And c.B <= bbmax Then 'wenn passt
                        ' The pixel's own alpha is kept, so semi-transparent edges stay
                        ' semi-transparent.
                        bit.SetPixel(x, y, Color.FromArgb(ax, rn, gn, bn)) 'setz die passende farbe
                    End If
                Next
            Next

        Else 'egal welcher Farbwert, alle werden geändert ( auch weiße flächen wo vorher gewählte war, nicht in vorheriger farbe weiß, sondern direkt in neuer farbe.

            For y = 0 To bit.Height - 1
                For x = 0 To bit.Width - 1
                    Dim c As Color = bit.GetPixel(x, y) 'entnehme Farbe des x,y punktes
                    Dim ax As Integer = c.A
                    ' Fully transparent pixels are skipped, so only visible areas take the new
                    ' color.
                    If ax > 0 Then
                        bit.SetPixel(x, y, Color.FromArgb(ax, rn, gn, bn))
                    End If
                Next
            Next

        End If ' abfrage ob alles andere geändert werden soll

        Me.Cursor = Cursors.Default 'standardmauszeiger
    End Sub  '--colorchange--

    Private Sub PictureBox1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseClick

        ' With the checkbox set, the preview ignores clicks because every visible pixel is
        ' recolored anyway.
        If CheckBox1.Checked = False Then
            Dim c As Color = bit.GetPixel(e.X, e.Y)
            farbwahl.BackColor = c
            geklickt = True

            ' Tolerance starts at 0 for a new pick, so the first pass changes only exact matches.
            TrackBar1.Value = 0

            If IsNothing(rettebit) = False Then rettebit.Dispose()
            ' Snapshot is taken before recoloring so a later tolerance change can redo the pass
            ' from this state.
            rettebit = New Bitmap(bit)

            colorchange()
            PictureBox1.Refresh()

        End If

    End Sub

    Private Sub reset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles reset.Click
        Dim lw As ListView.SelectedListViewItemCollection
        With Hauptfenster
            lw = .ebenenmanager.SelectedItems()
        End With

        If lw.Count > 0 Then
            Dim index As Integer = lw.Item(0).SubItems(1).Text

            bit = New Bitmap(ebenen(index).bild)

            PictureBox1.Image = bit
            PictureBox1.Refresh()
            farbwahl.BackColor = oldcolor
            geklickt = False
            If IsNothing(rettebit) = False Then rettebit.Dispose()
            rettebit = Nothing

            CheckBox1.CheckState = CheckState.Unchecked

        End If

    End Sub

    Private Sub TrackBar1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TrackBar1.MouseUp
        ' Without a pick there is no snapshot and no reference color to apply.
        If IsNothing(rettebit) Then Exit Sub
        Dim altbit As Bitmap = bit
        ' Recoloring starts from the snapshot, not the current result, so changing the tolerance
        ' replaces the earlier pass instead of stacking on it.
        bit = New Bitmap(rettebit)
        colorchange()
        PictureBox1.Image = bit
        ' The previous bitmap is disposed only after PictureBox1 shows the new one.
        If IsNothing(altbit) = False Then altbit.Dispose()
        PictureBox1.Refresh()
    End Sub

    Private Sub CheckBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.Click

        Dim lw As ListView.SelectedListViewItemCollection
        With Hauptfenster
            lw = .ebenenmanager.SelectedItems()
        End With

        If lw.Count > 0 Then
            Dim index As Integer = lw.Item(0).SubItems(1).Text
            ' Each toggle restarts from the layer's original image.
            bit = New Bitmap(ebenen(index).bild)
        End If

        ' Checked: recolor every visible pixel of the original. Unchecked: show the snapshot from
        ' the last pick, or the original if there was none.
        If CheckBox1.Checked = True Then
            colorchange()
            PictureBox1.Image = bit
            PictureBox1.Refresh()
        Else
            If IsNothing(rettebit) = False Then bit = New Bitmap(rettebit)
            PictureBox1.Image = bit
            PictureBox1.Refresh()
        End If

    End Sub

    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        Dim lw As ListView.SelectedListViewItemCollection
        Dim fenster As Bildfenster

        With Hauptfenster
            lw = .ebenenmanager.SelectedItems()
        End With

        If lw.Count > 0 Then
            Dim index As Integer = lw.Item(0).SubItems(1).Text
            ' The layer gets its own copy because bit is disposed when the dialog closes.
            ebenen(index).bild = New Bitmap(bit)
        End If

        fenster = fensterobjekt(aktuelles_fenster)
        erneuert = True
        fenster.Refresh()

        ' The undo snapshot is stored under the next counter value after the layer change.
        rette_fenster(aktuelles_fenster, info(aktuelles_fenster).fe_undozaehler + 1)
        info(aktuelles_fenster).fe_geändert = True

        Me.Close()
    End Sub

    Private Sub farbe_übernehmen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles farbe_übernehmen.Click
        ' The current line color of the main window becomes the target color.
        farbdialog.BackColor = Hauptfenster.linienfarbe.BackColor
    End Sub
End Class
