Public Class bildtext

    ''' <summary>
    ''' Looked up once when the form is created. FormClosing looks the window up again instead of
    ''' using this field.
    ''' </summary>
    Dim bf As Bildfenster = fensterobjekt(aktuelles_fenster)

    'Prozedur für das Ereignis, das mit dem Klicken auf "schließen" eintritt.
    Private Sub cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cancel.Click
        Me.Close()
    End Sub

    'Prozedur für das Ereignis, das mit dem Schließen des Formulares eintritt.
    Private Sub bildtext_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Dim wert As Boolean = True
        Dim i As Integer
        Dim eb As Integer
        Dim aktbf As Bildfenster
        aktbf = fensterobjekt(aktuelles_fenster)
        Dim einfügebild As PictureBox
        einfügebild = aktbf.inhalt
        Using zeichner As Graphics = Graphics.FromImage(einfügebild.Image)

            'Ebenen wieder einfügen
            For i = 0 To Hauptfenster.ebenenmanager.Items.Count - 1
                ' Column 1 of each layer-manager row holds the layer index, and Val gives 0 for
                ' non-numeric text.
                eb = Val(Hauptfenster.ebenenmanager.Items(i).SubItems(1).Text)
                If ebenen(eb).check Then


                    zeichner.DrawImage(ebenen(eb).bild, 0, 0, einfügebild.Width, einfügebild.Height)

                Else
                    'der Effekt der hintersten Ebene muss immer einegfügt werden
                    If i = 0 Then
                        ' Only the first row clears the image. Unchecked layers further up are
                        ' simply skipped.
                        zeichner.Clear(einfügebild.BackColor)
                    End If
                End If
            Next
        End Using
        ' Shows the redrawn layers right away.
        einfügebild.Refresh()
        einfügebild = Nothing
        ' Reverses the lock set in Load. Both lists must name the same controls, or a tool stays
        ' disabled.
        With Hauptfenster
            .malwerkzeug.Enabled = wert
            .wkzg.Enabled = wert
            .ebenenmanager.Enabled = wert
            .einbinden_oben.Enabled = wert
            .einbinden_unten.Enabled = wert
            .ebene_hoch.Enabled = wert
            .ebene_runter.Enabled = wert
            .basisbild_bearbeiten.Enabled = wert
            .einbinden.Enabled = wert
            .ebenelöschen.Enabled = wert
            .neueebene.Enabled = wert
            .ebenelöschen.Enabled = wert
            .neues_bild.Enabled = wert
            ' Switches the main window back from the text tool to freehand.
            .textangabe.Checked = False
            .freihand.Checked = True
            .freihand.Select()
        End With
        With prini
            .bildtext1_art = font_style()
            .bildtext1_farbe = bildtext_eingabe.ForeColor
            .bildtext1_groesse = fontgrösse.Value
            ' Stores the list position, not the font name, so Load depends on the same font order.
            .bildtext1_name = ComboBox1.SelectedIndex
            .bildtext1_winkel = textwinkel.Value
            ' Stores the menu text itself, which neufont and Load match by string.
            .bildtext1_einheit = texteinheit.Text
        End With
    End Sub

    'Prozedur für das Ereignis, das mit dem Laden des Formulares eintritt.
    Private Sub bildtext_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim fonts() As FontFamily
        Dim installierte_fonts As New Drawing.Text.InstalledFontCollection
        Dim schleife As Integer


        fonts = installierte_fonts.Families
        For schleife = 0 To fonts.Count - 1
            ComboBox1.Items.Add(fonts(schleife))
            If fonts(schleife).Name = "Arial" Then
                ComboBox1.SelectedIndex = schleife
            End If
        Next

        Dim wert As Boolean = False
        With Hauptfenster
            .malwerkzeug.Enabled = wert
            .wkzg.Enabled = wert
            .ebenenmanager.Enabled = wert
            .einbinden_oben.Enabled = wert
            .einbinden_unten.Enabled = wert
            .ebene_hoch.Enabled = wert
            .ebene_runter.Enabled = wert
            .basisbild_bearbeiten.Enabled = wert
            .einbinden.Enabled = wert
            .ebenelöschen.Enabled = wert
            .neueebene.Enabled = wert
            .ebenelöschen.Enabled = wert
            .neues_bild.Enabled = wert
        End With
        letztes_aktuelles_fenster = aktuelles_fenster
        With prini
            'hier die aktuellen werte, die in der ini gespeichert wurden, setzen.
            ComboBox1.SelectedIndex = .bildtext1_name
            Dim stil As FontStyle = .bildtext1_art
            ' A nonzero And result converts to True.
            fett.Checked = stil And FontStyle.Bold
            italic.Checked = stil And FontStyle.Italic
            underlined.Checked = stil And FontStyle.Underline
            ' The saved angle must lie within 0 to 360, the range of textwinkel, or the setter
            ' throws.
            textwinkel.Value = .bildtext1_winkel
            If .bildtext1_einheit > "" Then
                texteinheit.Text = .bildtext1_einheit
            Else
                texteinheit.Text = "Pixel (incl. Unterlänge)"

            End If
            If texteinheit.Text.Contains("Pixel") Then
                ' Value is raised before Minimum, so it never falls below the new lower bound, and
                ' the Max calls keep a small saved size from going under it. Pixel units get 10,
                ' mm units 3. The designer Maximum of 800 still applies, and a saved size above it
                ' makes the setter throw.
                fontgrösse.Value = Math.Max(10, .bildtext1_groesse)
                fontgrösse.Minimum = 10
            Else
                fontgrösse.Value = Math.Max(3, .bildtext1_groesse)
                fontgrösse.Minimum = 3
            End If
            fontgrösse.Value = Math.Max(fontgrösse.Minimum, .bildtext1_groesse)
            bildtext_eingabe.ForeColor = Hauptfenster.linienfarbe.BackColor
            bildtext_eingabe.Font = neufont()
        End With
        bf.nachricht.Text = "Text"
    End Sub

    ''' <summary>
    ''' gibt den aktuell ausgewählten Schriftstil zurück
    ''' </summary>
    ''' <returns>FontStyle</returns>
    Private Function font_style() As FontStyle
        Dim art As FontStyle
        art = FontStyle.Regular
        If fett.Checked Then
            art = art Or FontStyle.Bold
        End If
        If italic.Checked Then
            art = art Or FontStyle.Italic
        End If
        If underlined.Checked Then
            art = art Or FontStyle.Underline
        End If
        Return art
    End Function


    ''' <summary>
    ''' die ComboBox1 wird verwendet, um in ihren Items das Objekt aufzunehmen, daher
    ''' muss auch hier <code>ComboBox1.SelectedItem.Name</code>
    ''' geschrieben werden, um den Namen des gewählten Fonts zu erfahren.
    ''' Die Schriftgröße wird je nach gewählter Einheit umgerechnet.
    ''' </summary>
    Private Function neufont() As Font
        If ComboBox1.Items.Count > 0 Then

            Dim grösser As Single
            Dim kvb As Single = info(aktuelles_fenster).fe_druckmass / 100
            Dim schrift As Font
            ' The items hold FontFamily objects, read late-bound here. An item must be selected,
            ' because SelectedItem is Nothing at index -1.
            Dim Name As String = ComboBox1.SelectedItem.Name
            Dim bildschriftfont As New FontFamily(Name)
            ' If the form is not visible, this font is returned as is, with the raw size taken as
            ' pixels and no unit conversion.
            schrift = New Font(bildschriftfont.Name, fontgrösse.Value, _
                neustil(bildschriftfont, font_style), GraphicsUnit.Pixel)
            If Me.Visible Then

                Dim bildmass_oben As Single = 0
                Dim bildmass_unten As Single = 0
                ' These cases must match the designer menu texts exactly, including the missing
                ' space in "mm (incl.Unterlänge)". Any other text, such as an old saved unit,
                ' falls to Case Else.
                Select Case texteinheit.Text
                    Case "Pixel (incl. Unterlänge)"
                        schrift.Dispose()
                        grösser = fontgrösse.Value
                        schrift = _
                            New Font(bildschriftfont.Name, grösser, _
                                         neustil(bildschriftfont, font_style), GraphicsUnit.Pixel)
                        ' "Mg" spans a descender and "M" does not, which matches the "incl.
                        ' Unterlänge" and "nur Oberlänge" menu labels.
                        grösser = bildmass("Mg", schrift, grösser, fontgrösse.Value)
                        schrift.Dispose()
                        schrift = _
                            New Font(bildschriftfont.Name, grösser, _
                                         neustil(bildschriftfont, font_style), GraphicsUnit.Pixel)

                    Case "Pixel (nur Oberlänge)"
                        schrift.Dispose()
                        grösser = fontgrösse.Value
                        schrift = _
                            New Font(bildschriftfont.Name, grösser, _
                                         neustil(bildschriftfont, font_style), GraphicsUnit.Pixel)
                        grösser = bildmass("M", schrift, grösser, fontgrösse.Value)
                        schrift.Dispose()
                        schrift = _
                            New Font(bildschriftfont.Name, grösser, _
                                         neustil(bildschriftfont, font_style), GraphicsUnit.Pixel)

                    Case "mm (incl.Unterlänge)"
                        schrift.Dispose()
                        ' Converts mm to pixels at the current vertical resolution, for example 10
                        ' mm at 300 dpi gives 10 / 25.4 * 300 ≈ 118.1 px.
                        grösser = fontgrösse.Value / 25.4 * momentane_auflösungy
                        schrift = _
                            New Font(bildschriftfont.Name, grösser, _
                                         neustil(bildschriftfont, font_style), GraphicsUnit.Pixel)
                        grösser = bildmass("Mg", schrift, grösser, fontgrösse.Value)
                        schrift.Dispose()
                        schrift = _
                            New Font(bildschriftfont.Name, grösser, _
                                         neustil(bildschriftfont, font_style), GraphicsUnit.Pixel)

                    Case "mm (nur Oberlänge)"
                        schrift.Dispose()
                        grösser = fontgrösse.Value / 25.4 * momentane_auflösungy
                        schrift = _
                            New Font(bildschriftfont.Name, grösser, _
                                         neustil(bildschriftfont, font_style), GraphicsUnit.Pixel)
                        grösser = bildmass("M", schrift, grösser, fontgrösse.Value)
                        schrift.Dispose()
                        schrift = _
                            New Font(bildschriftfont.Name, grösser, _
                                         neustil(bildschriftfont, font_style), GraphicsUnit.Pixel)


                    Case Else
                        schrift.Dispose()
                        schrift = _
                            New Font(bildschriftfont.Name, fontgrösse.Value, _
                                         neustil(bildschriftfont, font_style), GraphicsUnit.Pixel)
                        ' kvb is fe_druckmass / 100, so with fe_druckmass 200 and size 20 this
                        ' stores 10.
                        momentane_ebenenfontgröße = fontgrösse.Value / kvb
                End Select

                ' Resyncs the buttons with the style the created font carries, which comes from
                ' neustil rather than straight from the buttons.
                fett.Checked = schrift.Style And FontStyle.Bold
                italic.Checked = schrift.Style And FontStyle.Italic
                underlined.Checked = schrift.Style And FontStyle.Underline

            End If
            ' The Font was built from the family name, not from this object, so disposing the
            ' family leaves the returned font usable.
            bildschriftfont.Dispose()
            Return schrift
        Else
            ' With an empty font list the text box gets Nothing, which makes it fall back to its
            ' parent's font.
            Return Nothing
        End If
    End Function

    'Prozedur für das Ereignis, dass der Wert im Schriftgrößenfeld geändert wurde.
    Private Sub fontgrösse_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fontgrösse.ValueChanged
        bildtext_eingabe.Font = neufont()
        If Not firststart Then
            bf.nachricht.Text = "Änderung"
        End If
    End Sub

    'Prozedur für das Ereignis, dass die Fettschrift angeklickt wurde.
    Private Sub fett_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fett.Click
        bildtext_eingabe.Font = neufont()
        bf.nachricht.Text = "Änderung"
    End Sub

    'Prozedur für das Ereignis, dass die schräge Schrift angeklickt wurde.
    Private Sub italic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles italic.Click
        bildtext_eingabe.Font = neufont()
        bf.nachricht.Text = "Änderung"
    End Sub

    'Prozedur für das Ereignis, dass die unterstrichene Schrift angeklickt wurde.
    Private Sub underlined_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles underlined.Click
        bildtext_eingabe.Font = neufont()
        bf.nachricht.Text = "Änderung"
    End Sub

    'Prozedur für das Ereignis, dass der Textfarben-Button angeklickt wurde.
    Private Sub farbe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles farbe.Click
        ColorDialog1.Color = Hauptfenster.linienfarbe.BackColor
        aktuelles_Fenster_nach_Dialog = aktuelles_fenster
        'Aufruf, um die Scanfunktion zu sperren
        scan_aus(False)
        ' The dialog result is ignored. Because Color was preset to the current line colour,
        ' Cancel keeps the old colour.
        ColorDialog1.ShowDialog()
        'Aufruf, um die Scanfunktion zu reaktivieren
        scan_aus(True)
        bildtext_eingabe.ForeColor = ColorDialog1.Color
        ' White text gets a blue background so it stays readable. The line colour then becomes R
        ' 254 instead of pure white, while the text box keeps pure white.
        If ColorDialog1.Color = Color.White Then
            ColorDialog1.Color = Color.FromArgb(255, 254, 255, 255)
            bildtext_eingabe.BackColor = Color.Blue
        Else
            bildtext_eingabe.BackColor = Color.White
        End If

        Hauptfenster.linienfarbe.BackColor = ColorDialog1.Color

        bf.nachricht.Text = "Änderung"
    End Sub

    ''' <summary>
    ''' Stays True until Shown, so value changes set during Load do not report "Änderung".
    ''' </summary>
    Dim firststart As Boolean = True
    'Prozedur für das Ereignis, das mit dem Anzeigen des Formulares eintritt.
    Private Sub bildtext_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        firststart = False

    End Sub

    'Prozedur für das Ereignis, bei dem Textwinkel-Feld geändert wurde.
    Private Sub textwinkel_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles textwinkel.ValueChanged
        If Not firststart Then
            bf.nachricht.Text = "Änderung"
        End If
    End Sub

    'Prozedur für das Ereignis, das eintritt, wenn der im Textfeld angezeigte Text verändert wurde.
    Private Sub bildtext_eingabe_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bildtext_eingabe.TextChanged
        If Not firststart Then
            bf.nachricht.Text = "Änderung"
        End If

    End Sub

    'Prozedur für das Ereignis, das eintritt, wenn auf den Undo-Button geklickt wurde.
    Private Sub undo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles undo.Click
        ' Restores the text kept in the hidden rettung box and puts the caret at the end.
        bildtext_eingabe.Text = rettung.Text
        bildtext_eingabe.SelectionStart = bildtext_eingabe.TextLength
        bildtext_eingabe.SelectionLength = 1
    End Sub

    'Prozedur für das Ereignis, dass der Text-Einheiten-Button angeklickt wurde.
    Private Sub texteinheit_DropDownItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles texteinheit.DropDownItemClicked
        texteinheit.Text = e.ClickedItem.Text
        bildtext_eingabe.Font = neufont()
        If texteinheit.Text.Contains("Pixel") Then
            ' Raising Minimum above the current Value pulls Value up, which fires ValueChanged and
            ' rebuilds the font a second time.
            fontgrösse.Minimum = 8
        Else
            fontgrösse.Minimum = 3
        End If
        If Not firststart Then
            bf.nachricht.Text = "Änderung"
        End If
    End Sub

    'Prozedur um das Item zu zeichnen, das im Dropdown-Fenster angeklickt werden kann.
    'in der ComboBox1 steht im Item das Zeichensatzobjekt. Daher braucht die ComboBox letztlich
    'den Text nicht, aber das Bild macht sich besser, wenn auch in der Combobox das Wort mit seiner 
    'Schriftart und der Größe ComboBox1.font.size gezeigt wird.
    Private Sub ComboBox1_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles ComboBox1.DrawItem
        'schließt den Fall aus, dass der Index -1 ist
        If e.Index > -1 Then

            ' Item and Name are resolved late-bound, which needs Option Strict Off.
            Dim Name As String = ComboBox1.Items(e.Index).Name
            Dim fnt As Font
            Dim font1 As FontFamily = DirectCast(ComboBox1.Items(e.Index), FontFamily)
            Dim fntstyle As FontStyle = neustil(font1, FontStyle.Regular)
            ' Each entry is drawn in its own face at the combo's font size. Font and brush are
            ' disposed on every call.
            fnt = New Font(Name, ComboBox1.Font.Size, fntstyle)
            Dim br1 As System.Drawing.Brush = New SolidBrush(e.ForeColor)
            e.DrawBackground()
            e.Graphics.DrawString(Name, fnt, br1, e.Bounds.X, e.Bounds.Y)
            br1.Dispose()

            fnt.Dispose()
        End If
    End Sub


    'Wird verwendet, wenn der User im ComboBox-Dropdown einen Zeichensatz angeklickt hat;
    'der Text in der Eingabe erhält dann die neue Schriftart.
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        bildtext_eingabe.Font = neufont()
        If Not firststart Then
            bf.nachricht.Text = "Änderung"
        End If
    End Sub

End Class
