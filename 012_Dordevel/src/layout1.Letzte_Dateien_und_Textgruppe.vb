' Keeps the six recent-layout menu entries in step with last_layouts and loads or removes an entry
' on a left or right click. Every text-option control on the draggable textgruppe panel feeds into
' richte_text_ein, and into text_editor_einrichten when the editor is open. Font sizes are found
' by rendering sample text and measuring the height of its ink. Layouts are saved back to the last
' file, elements are deleted from layout_feld (slots 0 to 5000) with an undo snapshot via
' rette_layout(layoutstand + 1), and the layout can be copied into a new image window or snapped
' to the grid. Whenever last_layouts changes, mache_lastfiles_sichtbar must run again so the menu
' matches the array.
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D


Partial Public Class layout1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Walks slots 0 to 5 in order and shows a non-empty slot's menu item with the file name as its
    ''' text. It then blanks every later slot holding the same name, ignoring case, so when that
    ''' slot's turn comes its item is hidden. Gaps are left in place, not closed up. Example:
    ''' {"a.pcv", "b.pcv", "A.PCV", "", "", ""} shows File1 and File2, sets slot 2 to "" and hides
    ''' File3 to File6. A Nothing slot compares like "" in VB, so it counts as empty.
    ''' </summary>
    Private Sub mache_lastfiles_sichtbar()
        'macht das Layout erst erreichbar
        Dim merker As Integer
        For chef As Integer = 0 To 5
            Select Case chef
                Case 0
                    If last_layouts(chef) > "" Then
                        File1ToolStripMenuItem.Visible = True
                        File1ToolStripMenuItem.Text = last_layouts(chef)
                        For merker = 1 To 5
                            ' Only slots after the current one are checked, so the earliest entry
                            ' of a duplicate is the one kept.
                            If last_layouts(merker) > "" AndAlso last_layouts(chef).ToUpper = last_layouts(merker).ToUpper Then last_layouts(merker) = ""
                        Next
                    Else
                        File1ToolStripMenuItem.Text = ""
                        File1ToolStripMenuItem.Visible = False
                    End If
                Case 1
                    If last_layouts(chef) > "" Then
                        File2ToolStripMenuItem.Visible = True
                        File2ToolStripMenuItem.Text = last_layouts(chef)
                        For merker = 2 To 5
                            If last_layouts(merker) > "" AndAlso last_layouts(chef).ToUpper = last_layouts(merker).ToUpper Then last_layouts(merker) = ""
                        Next
                    Else
                        File2ToolStripMenuItem.Text = ""
                        File2ToolStripMenuItem.Visible = False
                    End If
                Case 2
                    If last_layouts(chef) > "" Then
                        File3ToolStripMenuItem.Visible = True
                        File3ToolStripMenuItem.Text = last_layouts(chef)
                        For merker = 3 To 5
                            If last_layouts(merker) > "" AndAlso last_layouts(chef).ToUpper = last_layouts(merker).ToUpper Then last_layouts(merker) = ""
                        Next
                    Else
                        File3ToolStripMenuItem.Text = ""
                        File3ToolStripMenuItem.Visible = False
                    End If
                Case 3
                    If last_layouts(chef) > "" Then
                        File4ToolStripMenuItem.Visible = True
                        File4ToolStripMenuItem.Text = last_layouts(chef)
                        For merker = 4 To 5
                            If last_layouts(merker) > "" AndAlso last_layouts(chef).ToUpper = last_layouts(merker).ToUpper Then last_layouts(merker) = ""
                        Next
                    Else
                        File4ToolStripMenuItem.Text = ""
                        File4ToolStripMenuItem.Visible = False
                    End If
                Case 4
                    If last_layouts(chef) > "" Then
                        File5ToolStripMenuItem.Visible = True
                        File5ToolStripMenuItem.Text = last_layouts(chef)
                        ' Slot 4 has only slot 5 after it, so a single comparison replaces the
                        ' loop.
                        If last_layouts(5) > "" AndAlso last_layouts(chef).ToUpper = last_layouts(5).ToUpper Then last_layouts(5) = ""
                    Else
                        File5ToolStripMenuItem.Text = ""
                        File5ToolStripMenuItem.Visible = False
                    End If
                Case 5
                    ' The last slot has nothing after it, so no duplicates need clearing.
                    If last_layouts(chef) > "" Then
                        File6ToolStripMenuItem.Visible = True
                        File6ToolStripMenuItem.Text = last_layouts(chef)
                    Else
                        File6ToolStripMenuItem.Text = ""
                        File6ToolStripMenuItem.Visible = False
                    End If
            End Select

        Next
    End Sub

    ''' <summary>
    ''' Each left click passes the item's text and its zero-based slot index, which
    ''' lösche_files_menü needs to remove the right array element.
    ''' </summary>
    Private Sub File1ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles File1ToolStripMenuItem.Click
        lösche_files_menü(File1ToolStripMenuItem.Text, 0)
    End Sub
    ''' <summary>
    ''' Despite its name, this loads the layout when the file exists. Only when the file is missing
    ''' does it offer to remove the slot. Setting letzter_layoutfile lets KorrigiertesLayout later
    ''' save back to the same path.
    ''' </summary>
    Private Sub lösche_files_menü(ByVal text As String, ByVal Nummer As Integer)
        If IO.File.Exists(text) Then
            layout_laden(text)
            'wieder das neu geladene Layout als letz5tes merken
            letzter_layoutfile = text
            ' Both actions are enabled only when the loaded layout has its first element slot in
            ' use.
            LayoutKomplettAlsBild.Enabled = layout_feld(0).art > ""
            AlleImLayoutEnthalteneBilderInFensternAnzeigenToolStripMenuItem.Enabled = layout_feld(0).art > ""
        Else
            Dim antwort As MsgBoxResult = MsgBox("Dieses Layout befindet sich nicht mehr an der angegebenen Stelle. Soll es aus der Liste gelöscht werden?", MsgBoxStyle.YesNo, "Datei nicht mehr vorhanden?")
            If antwort = MsgBoxResult.Yes Then
                ' The slot is removed by index, then the menu is rebuilt so the items match the
                ' shortened array.
                lösche_array_element(last_layouts, Nummer)
                mache_lastfiles_sichtbar()
            End If
        End If
    End Sub

    Private Sub File2ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles File2ToolStripMenuItem.Click
        lösche_files_menü(File2ToolStripMenuItem.Text, 1)
    End Sub

    Private Sub File3ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles File3ToolStripMenuItem.Click
        lösche_files_menü(File3ToolStripMenuItem.Text, 2)
    End Sub

    Private Sub File4ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles File4ToolStripMenuItem.Click
        lösche_files_menü(File4ToolStripMenuItem.Text, 3)
    End Sub

    Private Sub File5ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles File5ToolStripMenuItem.Click
        lösche_files_menü(File5ToolStripMenuItem.Text, 4)
    End Sub

    Private Sub File6ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles File6ToolStripMenuItem.Click
        lösche_files_menü(File6ToolStripMenuItem.Text, 5)
    End Sub
    ''' <summary>
    ''' Right-click path: after a confirmation it removes the slot without checking whether the file
    ''' exists, then rebuilds the menu.
    ''' </summary>
    Private Sub lösche_dateinamen(ByVal nummer As Integer)
        Dim antwort As MsgBoxResult = MsgBox("Soll die Datei aus der Liste entfernt werden?", MsgBoxStyle.YesNo, "Dateinamen entfernen")
        If antwort = MsgBoxResult.Yes Then
            lösche_array_element(last_layouts, nummer)
            mache_lastfiles_sichtbar()
        End If
    End Sub


    ''' <summary>
    ''' Only the right button is handled here. A left press goes on to the Click handler and loads
    ''' the file.
    ''' </summary>
    Private Sub File1ToolStripMenuItem_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles File1ToolStripMenuItem.MouseDown
        If e.Button = MouseButtons.Right Then
            lösche_dateinamen(0)
        End If
    End Sub

    Private Sub File2ToolStripMenuItem_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles File2ToolStripMenuItem.MouseDown
        If e.Button = MouseButtons.Right Then
            lösche_dateinamen(1)
        End If
    End Sub

    Private Sub File3ToolStripMenuItem_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles File3ToolStripMenuItem.MouseDown
        If e.Button = MouseButtons.Right Then
            lösche_dateinamen(2)
        End If
    End Sub

    Private Sub File4ToolStripMenuItem_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles File4ToolStripMenuItem.MouseDown
        If e.Button = MouseButtons.Right Then
            lösche_dateinamen(3)
        End If
    End Sub

    Private Sub File5ToolStripMenuItem_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles File5ToolStripMenuItem.MouseDown
        If e.Button = MouseButtons.Right Then
            lösche_dateinamen(4)
        End If
    End Sub

    Private Sub File6ToolStripMenuItem_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles File6ToolStripMenuItem.MouseDown
        If e.Button = MouseButtons.Right Then
            lösche_dateinamen(5)
        End If
    End Sub

    'Textfahrn
    Private Sub textgruppe_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles textgruppe.MouseDown
        ' Stores the grab point in textgruppe's own client coordinates. MouseMove measures how far
        ' the cursor has moved from that point.
        textx = e.X
        texty = e.Y
        If e.Button = Windows.Forms.MouseButtons.Left Then
            textgruppe.Cursor = Cursors.Hand
        End If
    End Sub

    ''' <summary>
    ''' While the left button is held, the panel follows the mouse by the offset from the grab point
    ''' and is kept inside Panel1. Example: Panel1 is 800 wide, textgruppe is 200 wide, Left is 590
    ''' and gleitx is 30, so Min(600, 620) gives 600.
    ''' </summary>
    Private Sub textgruppe_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles textgruppe.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim gleitx As Single = e.X - textx
            Dim gleity As Single = e.Y - texty
            Dim neuleft As Single = Math.Min(Panel1.Width - textgruppe.Width, textgruppe.Left + gleitx)
            ' The Max is applied after the Min. If textgruppe is wider or taller than Panel1, the
            ' negative limit loses and the panel is pinned at 0.
            neuleft = Math.Max(0, neuleft)
            Dim neutop As Single = Math.Min(Panel1.Height - textgruppe.Height, textgruppe.Top + gleity)
            neutop = Math.Max(0, neutop)
            textgruppe.Left = CInt(neuleft)
            textgruppe.Top = CInt(neutop)
        End If
    End Sub

    ''' <summary>
    ''' Owner-draws each ComboBox1 entry as a FontFamily name written in that family at the combo's
    ''' font size, with the style chosen by neustil. Index -1 occurs when there is no item to draw
    ''' and is skipped.
    ''' </summary>
    Private Sub ComboBox1_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles ComboBox1.DrawItem
        If e.Index > -1 Then
            Dim name As String = ComboBox1.Items(e.Index).Name
            Dim neufont As Font
            Dim familie As FontFamily = CType(ComboBox1.Items(e.Index), FontFamily)
            Dim fsi As FontStyle = neustil(familie, FontStyle.Regular)
            neufont = New Font(name, ComboBox1.Font.Size, fsi)
            Dim bucha As Brush = New SolidBrush(e.ForeColor)
            e.DrawBackground()
            e.Graphics.DrawString(name, neufont, bucha, e.Bounds.X, e.Bounds.Y)
            ' A new brush and font are created for every item drawn, so they are disposed right
            ' away.
            bucha.Dispose()
            neufont.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Combines the chosen RGB with the alpha from the transparenzgruppe slider. The same colour
    ''' goes into the text brush, ti_temp and the button background, and transparenzgruppe_Scroll
    ''' later reads the RGB back from that background.
    ''' </summary>
    Private Sub farbegruppe_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles farbegruppe.Click
        Dim ergebnis As DialogResult = ColorDialog1.ShowDialog
        If ergebnis = Windows.Forms.DialogResult.OK Then
            Dim farbe As Color
            farbe = ColorDialog1.Color
            temp_fontfarbe = New SolidBrush(Color.FromArgb(transparenzgruppe.Value, farbe))
            ti_temp.fontfarbe = temp_fontfarbe
            farbegruppe.BackColor = Color.FromArgb(transparenzgruppe.Value, farbe)

            richte_text_ein()
        End If
        ' menü_aus is reset even when the dialog is cancelled.
        menü_aus = False
    End Sub

    ''' <summary>
    ''' This and the other style controls below share one pattern: recompute the text element,
    ''' refresh the text editor only if it is open, and reset menü_aus.
    ''' </summary>
    Private Sub fettgruppe_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles fettgruppe.Click
        richte_text_ein()
        If Layout_Texteditor.Visible Then text_editor_einrichten()
        menü_aus = False
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        richte_text_ein()
        If Layout_Texteditor.Visible Then text_editor_einrichten()
        menü_aus = False
    End Sub

    Private Sub italicgruppe_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles italicgruppe.Click
        richte_text_ein()
        If Layout_Texteditor.Visible Then text_editor_einrichten()
        menü_aus = False
    End Sub

    Private Sub underlinegruppe_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles underlinegruppe.Click
        richte_text_ein()
        If Layout_Texteditor.Visible Then text_editor_einrichten()
        menü_aus = False
    End Sub

    Private Sub winkelgruppe_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles winkelgruppe.TextChanged
        richte_text_ein()
        If Layout_Texteditor.Visible Then text_editor_einrichten()
        menü_aus = False
    End Sub

    Private Sub grössegruppe_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grössegruppe.TextChanged
        richte_text_ein()
        If Layout_Texteditor.Visible Then text_editor_einrichten()
        menü_aus = False
    End Sub

    Private Sub grafikfarbe_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grafikfarbe.Click
    End Sub

    ''' <summary>
    ''' Opens the text editor without blocking and disables ToolStrip1 while it is shown.
    ''' editorbearbeitung is cleared before the editor becomes visible.
    ''' </summary>
    Private Sub editorgruppe_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles editorgruppe.Click
        editorbearbeitung = False
        menü_aus = False
        Layout_Texteditor.Show()
        ToolStrip1.Enabled = False
    End Sub

    Private Sub textgruppe_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles textgruppe.MouseUp
        textgruppe.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' The unit index is stored before richte_text_ein runs, so the recompute already uses the new
    ''' unit.
    ''' </summary>
    Private Sub einheitengruppe_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles einheitengruppe.SelectedIndexChanged
        layout_einheit = einheitengruppe.SelectedIndex
        richte_text_ein()
    End Sub


    ''' <summary>
    ''' Searches for a pixel font size whose rendered ink height reaches h and returns it scaled by
    ''' momentane_auflösungy / 300. The search starts at Max(6, fsize / schr) and aims at h / schr.
    ''' Each pass renders te black on white and finds the first and last rows containing a non-white
    ''' pixel. It then grows the size by Max(0.7, gap / 1.25). Example: at 600 dpi schr is 2, h = 40
    ''' gives a target of 20, and fsize = 10 starts at 6. If the ink heights measured are 8, 19 and
    ''' 21, the size goes 6 → 15.6 → 16.4 → 17.1 and the result is 34.2.
    ''' </summary>
    Private Function bildmass1(ByVal te As String, ByVal fo As Font, ByVal h As Single, ByVal fsize As Single) As Single
        'te= Text, fo=Font
        Dim fontbreite As Single = 0
        Dim schr As Single
        Dim bo As SizeF
        Dim Bcolor As Color
        Dim gefunden As Boolean = False
        Dim ang, an, en, sbis, ehoch As Integer
        Dim abm As Bitmap
        Dim test2 As Font
        Dim merker1 As Single
        schr = momentane_auflösungy / 300
        'Startfontgröße=Mindestens 6
        fontbreite = Math.Max(6, fsize / schr)
        merker1 = h / schr
        ' The check runs before each pass, so the size is raised once more after the pass that
        ' reaches the target. If h is zero or negative, no pass runs and the start size times schr
        ' is returned.
        Do Until ehoch >= merker1
            test2 = New Font(fo.FontFamily.Name, fontbreite, neustil(fo.FontFamily, CType(fo.Style, FontStyle)), GraphicsUnit.Pixel)
            ' A throwaway 10 x 10 bitmap only provides a Graphics to measure the string. The real
            ' bitmap is then sized to the measured box.
            abm = New Bitmap(10, 10)
            Using gr As Graphics = Graphics.FromImage(abm)
                bo = gr.MeasureString(te, test2)
            End Using
            abm.Dispose()
            abm = New Bitmap(CInt(bo.Width), CInt(bo.Height))
            Using gr As Graphics = Graphics.FromImage(abm)
                gr.Clear(Color.White)
                gr.DrawString(te, test2, Brushes.Black, 0, 0)
            End Using
            For an = 0 To abm.Height - 1
                For ang = 0 To abm.Width - 1
                    Bcolor = abm.GetPixel(ang, an)
                    ' Any pixel not exactly opaque white counts as ink, so antialiased grey edges
                    ' count as well.
                    gefunden = Bcolor <> Color.FromArgb(255, 255, 255, 255)
                    If gefunden Then Exit For
                Next
                If gefunden Then Exit For
            Next
            ' After Exit For the loop variable keeps the row where ink was found, giving the top
            ' ink row.
            en = an
            For an = abm.Height - 1 To 0 Step -1
                For ang = 0 To abm.Width - 1
                    Bcolor = abm.GetPixel(ang, an)
                    gefunden = Bcolor <> Color.FromArgb(255, 255, 255, 255)
                    If gefunden Then Exit For
                Next
                If gefunden Then Exit For
            Next
            ' The bottom-up scan leaves an at the lowest ink row.
            sbis = an
            abm.Dispose()
            ' This is the row difference, one less than the number of inked rows.
            ehoch = sbis - en
            ' The 0.7 floor keeps the size growing even when the gap is small or negative. A large
            ' gap gives a proportionally larger step.
            fontbreite += Math.Max(0.7, (merker1 - ehoch) / 1.25)
            '500 raus weil gegen 300 dpi!
            test2.Dispose()
        Loop
        ' Converts back from the 300 dpi working scale to the current resolution.
        Return fontbreite * schr
    End Function

    ''' <summary>
    ''' Turns the size typed in grössegruppe (10 when empty) into a font size by asking bildmass1
    ''' for the ink height in the selected unit. A non-numeric entry makes CSng throw. The raw value
    ''' is passed as the starting hint.
    ''' </summary>
    Private Function neue_fontgröße1(ByVal fo As Font) As Single
        'fest eingestellte Rechnereinheiten
        Dim schrift, merker As Single
        If grössegruppe.Text > "" Then
            merker = CSng(grössegruppe.Text)
        Else
            merker = 10
        End If

        Select Case einheitengruppe.Text
            ' "Llg" includes the descender of g, so the whole height from cap top to descender
            ' bottom is matched. "Ll" matches cap height only.
            Case "Pix mit Unterlängen"
                schrift = merker
                merker = bildmass1("Llg", fo, schrift, merker)
            Case "Pix ohne Unterlängen"
                schrift = merker
                merker = bildmass1("Ll", fo, schrift, merker)
            Case "mm mit Unterlängen"
                ' Millimetres become device pixels: 5 mm at 300 dpi gives 5 / 25.4 * 300 ≈ 59.06
                ' pixels.
                schrift = CSng(merker / 25.4 * momentane_auflösungy)
                merker = bildmass1("Llg", fo, schrift, merker)
            Case "mm ohne Unterlängen"
                schrift = CSng(merker / 25.4 * momentane_auflösungy)
                merker = bildmass1("Ll", fo, schrift, merker)
            ' An unknown unit text falls back to pixels with descenders.
            Case Else
                schrift = merker
                merker = bildmass1("Llg", fo, schrift, merker)
        End Select


        Return merker
    End Function


    ''' <summary>
    ''' Switches to the bewegen tool by setting its button state first and then running its click
    ''' handler.
    ''' </summary>
    Private Sub schluss_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles schluss.Click
        buttons_activate(bewegen.Name)
        bewegen.PerformClick()
    End Sub

    ''' <summary>
    ''' neulay is set before the clear-all item's handler runs, so that handler sees it during the
    ''' same call.
    ''' </summary>
    Private Sub NeuesLayoutErstellenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NeuesLayoutErstellenToolStripMenuItem.Click
        neulay = True
        DenGanzenLayoutInhaltLöschenToolStripMenuItem.PerformClick()
    End Sub
    ''' <summary>
    ''' Saves back to letzter_layoutfile in the PCV format. The extension is taken from the last dot
    ''' and upper-cased; for example "plan.pcv" becomes ".PCV", and a name with no dot gives "". If
    ''' the file no longer exists, the Save dialog opens instead.
    ''' </summary>
    Private Sub KorrigiertesLayout_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles KorrigiertesLayout.Click
        If IO.File.Exists(letzter_layoutfile) Then
            Dim Attribute As String
            Dim merk As Integer = letzter_layoutfile.LastIndexOf(".")
            If merk >= 0 Then
                Attribute = letzter_layoutfile.Substring(merk)
                If Attribute > "" Then
                    Attribute = Attribute.ToUpper
                End If
            Else
                Attribute = ""
            End If
            'speichern im cydanorlayout!
            'muss hier stehen, da man sonst beim Holen die Warnungen nicht sieht
            If Attribute = ".PCV" Or Attribute = ".PPV" Then
                ' For .PCV or .PPV the save goes straight through and the file moves to the front
                ' of the recent list.
                speichere_cydanorlayout(letzter_layoutfile)
                ' Inserting at slot 0 puts the file first. mache_lastfiles_sichtbar then blanks
                ' any older copy of the same name further down.
                insert_array_element(last_layouts, 0, letzter_layoutfile)
                mache_lastfiles_sichtbar()
            Else
                'Warnung für alle, die ein loadiertes Layout im falschen Format wollen
                Dim antwort As MsgBoxResult = MsgBox("Das Layout wird im Cydanoreigenen Format 'PCV' gespeichert. Wenn Sie es als " & Attribute & " oder in einem anderen Format speichern wollen, wählen Sie 'Speichern unter'." & vbCrLf & "Soll das Layout als 'PCV' gespeichert werden?", MsgBoxStyle.YesNo, "Speicherinfo")
                If antwort = MsgBoxResult.Yes Then
                    ' In this branch the file keeps its old path and extension but receives PCV
                    ' content, and the recent list is not updated.
                    speichere_cydanorlayout(letzter_layoutfile)
                Else 'legt das Speicherfenster offen
                    LayoutSpeichernToolStripMenuItem.PerformClick()
                End If
            End If
        Else
            LayoutSpeichernToolStripMenuItem.PerformClick()
        End If
    End Sub

    Private Sub BildLöschenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BildLöschenToolStripMenuItem.Click
        lösche_layout_element()
    End Sub

    Private Sub ElementLöschenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ElementLöschenToolStripMenuItem.Click
        lösche_layout_element()
    End Sub
    ''' <summary>
    ''' Deletes the element at platz after a confirmation, with scan_aus(False) in effect while the
    ''' dialog is shown. It redraws the preview, marks the layout unsaved and records an undo step.
    ''' </summary>
    Private Sub lösche_layout_element()
        scan_aus(False)
        Dim antwort As DialogResult = MsgBox("Wollen Sie das Element wirklich löschen?", MsgBoxStyle.YesNo, "Löschen?")
        scan_aus(True)
        If antwort = Windows.Forms.DialogResult.Yes Then
            ' Picture elements own two bitmaps, which are disposed before the slot is cleared.
            If layout_feld(platz).art = "bild" Then
                layout_feld(platz).bild.Dispose()
                layout_feld(platz).kleines_bild.Dispose()
            End If
            lösche_element(platz)
            male_vorschau()
            vorschau.Refresh()
            layout_gespeichert = False
            KorrigiertesLayout.Enabled = letzter_layoutfile > ""
            rette_layout(layoutstand + 1)
            'wenn keine Bilder mehr enthalten sind, alles gleich wieder ausschalten
            Dim merker As Integer = 0
            ' Finds the first used slot. If all 5001 are empty, merker ends at 5001.
            Do While merker <= 5000
                If layout_feld(merker).art > "" Then Exit Do
                merker += 1
            Loop
            ' With nothing left, the layout actions are disabled and the layout counts as saved,
            ' since there is nothing to lose.
            If merker > 5000 Then
                LayoutSpeichernToolStripMenuItem.Enabled = False
                LayoutPerEMailVerschickenToolStripMenuItem.Enabled = False
                AlleImLayoutEnthalteneBilderInFensternAnzeigenToolStripMenuItem.Enabled = False
                DenGanzenLayoutInhaltLöschenToolStripMenuItem.Enabled = False
                LayoutSpeichernUndInEineMappeEinfügenToolStripMenuItem.Enabled = False
                prozentzoom.Enabled = False
                layout_gespeichert = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Saves the preview as a BMP to tempfile and opens it in a new image window through
    ''' frischer_file. frischer_file must be set before neues_fenster and cleared after it. The new
    ''' window is marked changed and unsaved, and the temp file is then deleted.
    ''' </summary>
    Private Sub LayoutKomplettAlsBild_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LayoutKomplettAlsBild.Click
        momentane_art = "BMP"
        speicher_vorschau()
        frischer_file = tempfile
        neues_fenster("Cydanorlayout_Kopie")
        frischer_file = ""

        'bei Kopie immer auf 32 setzen
        info(aktuelles_fenster).fe_druckmass = 32
        info(aktuelles_fenster).fe_geändert = True
        info(aktuelles_fenster).fe_gespeichert = False
        If IO.File.Exists(tempfile) Then
            'Tempfile löschen
            IO.File.Delete(tempfile)
        End If
    End Sub

    ''' <summary>
    ''' Uses the typed number as the alpha of temp_grafikfarbe and keeps its RGB. A value outside 0
    ''' to 255 makes FromArgb throw, so the text is reset to "255" and full opacity is applied.
    ''' Empty text is replaced by "0".
    ''' </summary>
    Private Sub ToolStripTransparentbox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripTransparentbox.TextChanged
        Dim neufarbe As Color
        Dim testfarbe As SolidBrush
        If ToolStripTransparentbox.Text > "" Then
            Try
                testfarbe = CType(temp_grafikfarbe, SolidBrush)
                neufarbe = Color.FromArgb(CInt(ToolStripTransparentbox.Text), testfarbe.Color.R, testfarbe.Color.G, testfarbe.Color.B)
                testfarbe = New SolidBrush(neufarbe)
                temp_grafikfarbe = testfarbe
            Catch ex As Exception
                ToolStripTransparentbox.Text = "255"
                testfarbe = CType(temp_grafikfarbe, SolidBrush)
                neufarbe = Color.FromArgb(CInt(ToolStripTransparentbox.Text), testfarbe.Color.R, testfarbe.Color.G, testfarbe.Color.B)
                testfarbe = New SolidBrush(neufarbe)
                temp_grafikfarbe = testfarbe
            End Try
        Else
            ToolStripTransparentbox.Text = "0"
        End If
    End Sub
    Private Sub ToolStripTransparentbox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ToolStripTransparentbox.KeyDown
        ' Keys rejected by nurinteger are swallowed before they reach the box.
        If Not nurinteger(e.KeyValue) Then e.SuppressKeyPress = True

    End Sub

    ''' <summary>
    ''' Takes the RGB from the button background, dropping its old alpha, and applies the slider
    ''' value as the new alpha. Only the brush is updated while dragging; the text is recomputed
    ''' once on MouseUp.
    ''' </summary>
    Private Sub transparenzgruppe_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles transparenzgruppe.Scroll
        Dim unt As Color = Color.FromArgb(255, farbegruppe.BackColor.R, farbegruppe.BackColor.G, farbegruppe.BackColor.B)
        temp_fontfarbe = New SolidBrush(Color.FromArgb(transparenzgruppe.Value, unt))
        ti_temp.fontfarbe = temp_fontfarbe
        farbegruppe.BackColor = Color.FromArgb(transparenzgruppe.Value, unt)
    End Sub

    Private Sub transparenzgruppe_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles transparenzgruppe.MouseUp
        richte_text_ein()
        menü_aus = False
    End Sub
    '2012-9-1 verkrüppelte Elemente zurückholen
    Private Sub AusDemLayoutfensterHerausgefalleneElementeBehandelnToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AusDemLayoutfensterHerausgefalleneElementeBehandelnToolStripMenuItem.Click
        ' einfangen runs modally with scan_aus(False). An undo step is recorded only if it set
        ' layout_eingesammelt, and the flag is cleared so the next run starts fresh.
        scan_aus(False)
        einfangen.ShowDialog()
        If layout_eingesammelt Then
            rette_layout(layoutstand + 1)
            layout_eingesammelt = False
        End If
        scan_aus(True)
    End Sub

    '2008-3-21 Layout am Gitter ausrichten;
    Private Sub AlleElementeAnDasGitterAnpassenToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AlleElementeAnDasGitterAnpassenToolStripMenuItem.Click
        ' The grid spacing is in millimetres and is converted to device pixels with mm * dpi /
        ' 25.4. Each position is then floored to a grid multiple. Example: 5 mm at 300 dpi gives
        ' about 59.06, and x = 130 becomes Int(2.2) * 59.06 ≈ 118.11. Int floors negative values
        ' downwards, so x = -10 becomes about -59.06.
        Dim gitterbreitedrucken, gitterhöhedrucken, alteX, alteY As Single
        gitterbreitedrucken = CSng(gitterbreite * momentane_auflösungx / 25.4)
        gitterhöhedrucken = CSng(gitterhoehe * momentane_auflösungy / 25.4)
        For element As Integer = 0 To 5000
            With layout_feld(element)
                If .art > "" Then
                    Select Case .art
                        Case "linie", "text"
                            alteX = .x
                            alteY = .y
                            .x = Int(.x / gitterbreitedrucken) * gitterbreitedrucken
                            .y = Int(.y / gitterhöhedrucken) * gitterhöhedrucken
                            ' For lines, breite and höhe are reduced by the same amount x and y
                            ' moved.
                            If .art = "linie" Then
                                'da die Linie anders behandelt wird
                                .breite -= (alteX - .x)
                                .höhe -= (alteY - .y)
                            End If
                            ' For text, the r_x / r_y corner is set to the snapped point, and r_x1
                            ' / r_y1 are reduced by the shift.
                            If .art = "text" Then
                                .r_x = .x
                                .r_y = .y
                                .r_x1 -= (alteX - .r_x)
                                .r_y1 -= (alteY - .r_y)
                            End If
                        ' These kinds only have their x and y snapped. Their sizes stay unchanged,
                        ' and kinds not listed are left alone.
                        Case "bild", "rechteck", "gefülltes rechteck", "rechteck mit muster", "gefüllte ellipse", "ellipse", "ellipse mit muster", "gefüllter kreis", "kreis mit muster"
                            'alle mit x uund y´Werten belegten Elemente in diesen Bereich nehmen!
                            .x = Int(.x / gitterbreitedrucken) * gitterbreitedrucken
                            .y = Int(.y / gitterhöhedrucken) * gitterhöhedrucken
                    End Select
                End If
            End With
        Next
        'das Refresh geht noch nicht richtig!!!
        vorschau.Refresh()
        vorschau.Refresh()
        ' The snap counts as an edit, so the layout is marked unsaved and an undo step is
        ' recorded.
        layout_gespeichert = False
        rette_layout(layoutstand + 1)
    End Sub
End Class
