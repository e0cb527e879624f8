''' <summary>
''' Form for entering four edge values (oben, unten, links, rechts) for the entry in info selected
''' by aktuelles_fenster. On load, any blank field is set to "0" and the entry's original size is
''' shown. The four KeyDown handlers pass each key code to nurinteger and discard keystrokes it
''' rejects.
''' </summary>
Public Class arbeitsunterlage

    Private Sub arbeitsunterlage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Each blank field becomes "0", so every field starts with a number.
        If oben.Text = "" Then
            oben.Text = "0"
        End If
        If unten.Text = "" Then
            unten.Text = "0"
        End If
        If links.Text = "" Then
            links.Text = "0"
        End If
        If rechts.Text = "" Then
            rechts.Text = "0"
        End If

        ' If fe_width is 800 and fe_height is 600, this shows "Originalmaße: 800 x 600 Pixel".
        Label6.Text = "Originalmaße: " & info(aktuelles_fenster).fe_width.ToString & " x " & info(aktuelles_fenster).fe_height.ToString & " Pixel"

    End Sub

    Private Sub links_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles links.KeyDown
        ' SuppressKeyPress drops the keystroke before the text box receives it.
        If Not nurinteger(e.KeyValue) Then
            e.SuppressKeyPress = True
        End If
    End Sub
    Private Sub oben_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles oben.KeyDown
        If Not nurinteger(e.KeyValue) Then
            e.SuppressKeyPress = True
        End If
    End Sub

    Private Sub rechts_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles rechts.KeyDown
        If Not nurinteger(e.KeyValue) Then
            e.SuppressKeyPress = True
        End If
    End Sub
    Private Sub unten_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles unten.KeyDown
        If Not nurinteger(e.KeyValue) Then
            e.SuppressKeyPress = True
        End If
    End Sub

    Private Sub abbruch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles abbruch.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' OK closes the form just as Abbruch does.
    ''' </summary>
    Private Sub ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ok.Click
        Me.Close()
    End Sub
End Class
