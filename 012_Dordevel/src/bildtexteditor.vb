''' <summary>
''' Mirrors typed text into the current image window's text box, styled after the main window's text
''' settings. Load sets the color, font family, style and a size computed from a 12-unit base font,
''' and closing re-enables that window's editor menu entry.
''' </summary>
Public Class bildtexteditor

  Private Sub bildtexteditor_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    DirectCast(allgemeines.fensterobjekt(allgemeines.aktuelles_fenster), Bildfenster).EditorZeigenToolStripMenuItem.Enabled = True
  End Sub

  Private Sub bildtexteditor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    'Einstellungen aus Hauptfenster holen:
    With Me.TextBox1
      .ForeColor = Hauptfenster.textart_farbe.BackColor

      'Textart in editor darstellen:
      Dim fontname As String = Hauptfenster.ComboBox1.SelectedItem.Name

      Dim schrift_groesse As Single = 12

      Using f As New Font(fontname, schrift_groesse)
        ' CInt of True is -1, so each product is negated and Abs restores the flag; bold plus
        ' underline gives 1 Or 4 = 5.
        Dim fs As FontStyle = CType(Math.Abs(1 * CInt(Hauptfenster.textart_fett.Checked = True)) _
                              Or Math.Abs(2 * CInt(Hauptfenster.textart_italic.Checked = True)) _
                              Or Math.Abs(4 * CInt(Hauptfenster.textart_underline.Checked = True)), FontStyle)
        'Schriftgröße:
        Dim neue_groesse As Single = allgemeines.neue_fontgröße(f)

        'Schriftart/stil
        ' The TextBox keeps its font: Mono measures it again later and throws on a disposed one.
        .Font = New Font(fontname, neue_groesse, fs, GraphicsUnit.Pixel)
      End Using

    End With

  End Sub

  Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
    With DirectCast(allgemeines.fensterobjekt(allgemeines.aktuelles_fenster), Bildfenster)
      ' Each change copies the whole text to whichever window aktuelles_fenster indexes at that
      ' moment.
      .TextBox1.Text = Me.TextBox1.Text
    End With
  End Sub

End Class
