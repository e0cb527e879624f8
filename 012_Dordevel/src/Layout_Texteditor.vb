''' <summary>
''' A text editor form that feeds text into the layout. On load it fills the box from the layout
''' element being edited when editorbearbeitung is set, or else from the pending ti_temp text with
''' its font and color. OK writes the box back to the same target. For an element it measures the
''' text, sets its size and stores its umhüllung rectangle; otherwise it copies text, font, color, a
''' fixed start position and the current angle into ti_temp. Copy, paste, save and load move text
''' between the box, the clipboard and text files.
''' </summary>
Public Class Layout_Texteditor
    ''' <summary>
    ''' The ti_temp text the box last took, so only a text changed in the layout replaces it.
    ''' </summary>
    Dim übernommener_text As String
    Private Sub Layout_Texteditor_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        layout1.ToolStrip1.Enabled = True
    End Sub

    Private Sub Layout_Texteditor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' ti_temp.inhalt > "" holds for any non-empty string, and VB compares Nothing as empty.
        ' VB's And evaluates both sides.
        If Not editorbearbeitung And ti_temp.inhalt > "" Then
            TextBox1.Text = ti_temp.inhalt
            übernommener_text = ti_temp.inhalt
            ' If the font cannot be built with the stored style, the Catch rebuilds it with the
            ' same name and pixel size in the default style.
            Try
                Dim f As New Font(ti_temp.fontname, ti_temp.fontgrösse, ti_temp.fontdarstellung, GraphicsUnit.Pixel)
                ' The box gets a clone so the local font can be disposed at once.
                TextBox1.Font = f.Clone
                f.Dispose()
                ' fontfarbe holds a SolidBrush clone (see OK_Click), so a pen built from it
                ' reports that brush's color. The pen is only used to read that color.
                Dim p As New Pen(ti_temp.fontfarbe)
                TextBox1.ForeColor = p.Color
                p.Dispose()
            Catch
                Dim f As New Font(ti_temp.fontname, ti_temp.fontgrösse, GraphicsUnit.Pixel)
                TextBox1.Font = f.Clone
                f.Dispose()
                Dim p As New Pen(ti_temp.fontfarbe)
                TextBox1.ForeColor = p.Color
                p.Dispose()
            End Try
        Else
            If editorbearbeitung Then
                layout_zu_textbox(element_im_editor)
            Else
                text_editor_einrichten()
            End If
        End If
        ' The button states are set once here; TextBox1_TextChanged keeps copy and save in step
        ' afterwards.
        paste.Enabled = Clipboard.ContainsText()
        copy.Enabled = TextBox1.Text > ""
        speichern.Enabled = TextBox1.Text > ""
    End Sub

    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        If editorbearbeitung Then
            ' An empty box leaves the element unchanged, but the tool switching below still runs.
            If TextBox1.Text > "" Then
                With layout_feld(element_im_editor)
                    layout_feld(element_im_editor).textinhalt = TextBox1.Text
                    ' Only the family is taken from the box; size and style stay those of the
                    ' element.
                    Dim fo As New FontFamily(TextBox1.Font.Name)
                    Dim f As Font
                    Try
                        f = New Font(fo, .font_size, .font_style, GraphicsUnit.Pixel)
                    Catch
                        f = New Font(fo, .font_size, GraphicsUnit.Pixel)
                    End Try
                    ' The text is measured against the preview image, so vorschau.Image must be
                    ' set.
                    Using g As Graphics = Graphics.FromImage(layout1.vorschau.Image)
                        Dim gr As SizeF = g.MeasureString(TextBox1.Text, f)
                        Dim w As Object = gr.Width
                        Dim h As Object = gr.Height
                        .breite = w
                        .höhe = h
                        ' The rectangle umhüllung returns for the position, measured size and
                        ' angle is stored in r_x, r_x1, r_y and r_y1.
                        Dim r As rechteckf = umhüllung(.x, .y, w, h, .drehwinkel)
                        .r_x = r.left
                        .r_x1 = r.right
                        .r_y = r.top
                        .r_y1 = r.bottom
                    End Using
                    aktuelles_layoutelement = element_im_editor
                    fo.Dispose()
                    f.Dispose()
                End With
            End If
        Else
            If TextBox1.Text > "" Then
                ' f = Nothing only drops the local reference; the box keeps its font.
                Dim f As Font = TextBox1.Font
                ti_temp.inhalt = TextBox1.Text
                ti_temp.fontname = f.Name
                ti_temp.fontgrösse = f.Size
                ti_temp.fontdarstellung = f.Style
                Dim fb As Brush = New SolidBrush(TextBox1.ForeColor)
                ti_temp.fontfarbe = fb.Clone
                fb.Dispose()
                f = Nothing
                ' New text always starts at 10,10. CSng throws if winkelgruppe's text is not a
                ' number.
                ti_temp.x = 10
                ti_temp.y = 10
                ti_temp.winkel = CSng(layout1.winkelgruppe.Text)
            End If
        End If
        ' Text selection is switched off and moving is switched on. The preview gets focus and is
        ' redrawn before focus returns to the editor.
        layout1.textauswahl.Checked = False
        layout1.bewegen.Checked = True
        layout1.vorschau.Focus()
        layout1.vorschau.Refresh()
        layout1.vorschau.Refresh()
        Me.Focus()
    End Sub

    Private Sub TextBox1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.MouseEnter
        Me.Focus()
        ' When the mouse enters while not editing, a text typed in the layout since then
        ' replaces the box's text.
        If ti_temp.inhalt > "" And editorbearbeitung = False And ti_temp.inhalt <> übernommener_text Then
            TextBox1.Text = ti_temp.inhalt
            übernommener_text = ti_temp.inhalt
            Call text_editor_einrichten()
            TextBox1.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' .farbe is cast to Brush, so it must hold a Brush for the pen to report its color.
    ''' </summary>
    Private Sub layout_zu_textbox(ByVal nummer As Integer)
        With layout_feld(nummer)
            TextBox1.Text = .textinhalt
            Dim f As New Font(.font_name, .font_size, .font_style, GraphicsUnit.Pixel)
            TextBox1.Font = f.Clone
            f.Dispose()
            Dim p As New Pen(CType(.farbe, Brush))
            TextBox1.ForeColor = p.Color
            p.Dispose()
        End With
    End Sub

    Private Sub copy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles copy.Click
        If TextBox1.Text > "" Then
            ' Copies the selection if there is one, else the whole text. Nothing is copied from an
            ' empty box, since Clipboard.SetText rejects an empty string.
            If TextBox1.SelectionLength > 0 Then
                Clipboard.SetText(TextBox1.SelectedText)
            Else
                Clipboard.SetText(TextBox1.Text)
            End If
        End If
    End Sub

    Private Sub paste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles paste.Click
        If Clipboard.ContainsText() Then
            ' Replaces the selection, or inserts at the caret when nothing is selected.
            TextBox1.SelectedText = Clipboard.GetText()
        End If
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        copy.Enabled = TextBox1.Text > ""
        speichern.Enabled = TextBox1.Text > ""
    End Sub

    Private Sub speichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles speichern.Click
        Dim dresult As DialogResult
        Dim Datei As String
        SaveFileDialog1.DefaultExt = "txt"
        SaveFileDialog1.AddExtension = True
        SaveFileDialog1.Filter = "Text|*.txt"
        ' scan_aus(False) and scan_aus(True) bracket the modal dialog, and the current window is
        ' recorded before it opens.
        aktuelles_Fenster_nach_Dialog = aktuelles_fenster
        scan_aus(False)
        dresult = SaveFileDialog1.ShowDialog()
        scan_aus(True)
        Datei = SaveFileDialog1.FileName
        ' A cancelled dialog leaves the name empty; any name must be longer than three characters.
        If dresult = DialogResult.OK And Datei.Length > 3 Then
            Dim fs As New System.IO.FileStream(Datei, System.IO.FileMode.Create)
            Dim bw As New System.IO.StreamWriter(fs, System.Text.Encoding.Default)
            bw.Write(TextBox1.Text)
            ' Disposing the writer flushes it and closes fs as well. The Close and Dispose calls
            ' after it then have no further effect.
            bw.Dispose()
            fs.Close()
            fs.Dispose()
        End If
    End Sub

    Private Sub laden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles laden.Click
        Dim Datei As String
        Dim dresult As DialogResult
        Dim i As Integer
        OpenFileDialog1.Filter = "Text|*.txt|Alle Dateien|*.*"
        aktuelles_Fenster_nach_Dialog = aktuelles_fenster
        scan_aus(False)
        dresult = OpenFileDialog1.ShowDialog()
        scan_aus(True)
        Datei = OpenFileDialog1.FileName
        If dresult = DialogResult.OK And Datei.Length > 3 Then
            Dim fs As New System.IO.FileStream(Datei, System.IO.FileMode.Open, System.IO.FileAccess.Read)
            Dim br As New System.IO.BinaryReader(fs)
            ' The upper bound Length - 1 gives exactly Length bytes; an empty file gives an empty
            ' array and the loop does not run. CInt throws for lengths beyond the Integer range.
            Dim bytDaten(CInt(fs.Length - 1)) As Byte
            Dim strBuffer As String

            br.Read(bytDaten, 0, CInt(fs.Length))

            strBuffer = ""
            For i = 0 To CInt(fs.Length - 1)
                ' Each byte becomes one character via Chr, so bytes 72 and 105 give "Hi". Values
                ' above 127 map through the system's ANSI code page.
                strBuffer = strBuffer & Chr(bytDaten(i))
            Next
            ' The loaded text is inserted at the caret or replaces the selection; it does not
            ' replace the whole box.
            TextBox1.SelectedText = strBuffer
            fs.Close()
            fs.Dispose()
        End If
    End Sub
End Class
