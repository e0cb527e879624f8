Imports Microsoft.Win32
''' <summary>
''' The main window: its menus and tool strips open, save, print and edit the picture of the current
''' child window, fensterobjekt(aktuelles_fenster), whose data sits in info(aktuelles_fenster) and
''' whose base picture is bilder(info(aktuelles_fenster).fe_bild).
''' </summary>
Public Class Hauptfenster
    ' Program settings (prini, the default save format and the recent files), one "name=value" line each.
    Private einstellungsdatei As String = tempfolder & "\cydanor2_einstellungen.txt"

#Region "Start und Ende"
    Private Sub Hauptfenster_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The folder is made first because the settings file, the watcher and tempfile all live in
        ' it or beside it.
        If Not IO.Directory.Exists(tempfolder) Then IO.Directory.CreateDirectory(tempfolder)
        ' Settings come before zeige_lastfiles, since lade_einstellungen fills the lastfiles that
        ' the menu is built from.
        lade_einstellungen()
        zeige_lastfiles()
        ' A layer slot belongs to no window while its window number is negative.
        For i As Integer = 0 To 5000
            ebenen(i).fensternummer = -1
        Next

        ' OpenSubKey gives Nothing when the key is missing, so on a first start register stays as
        ' it was.
        Dim key As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\CYDANOR")
        If key IsNot Nothing Then
            register = CStr(key.GetValue("seriennummer", ""))
            key.Close()
        End If
        ' AndAlso keeps checke_registrierung from running on an empty serial number. The result
        ' also gates SpeichernUnterToolStripMenuItem_Click.
        registriert = register > "" AndAlso checke_registrierung(register)
        RegistrierungToolStripMenuItem.Enabled = Not registriert
        SpeichernUnterAktuellesBildToolStripMenuItem.Enabled = registriert
        If Not registriert Then Text = "Cydanor 2 (nicht registriert)"

        ' Helper programs hand files back into tempfolder. Under Mono the names joined with "\"
        ' land beside it, so the folder of a full file name is watched.
        FileSystemWatcher1.Path = IO.Path.GetDirectoryName(tempfile)
        ' Events are switched on only after the path is set.
        FileSystemWatcher1.EnableRaisingEvents = True

        ComboBox1.Items.AddRange(FontFamily.Families)
        ComboBox1.ComboBox.DisplayMember = "Name"
        ComboBox1.SelectedItem = FontFamily.GenericSansSerif
        textgroessen.Items.AddRange(New String() {"8", "10", "12", "16", "24", "36", "48", "72"})
        textgroessen.Text = "24"
        texteinheit.Items.AddRange(New String() {"Pixel", "mm"})
        texteinheit.Text = "Pixel"
        textart_winkel.Text = "0"
        Randdicke.Text = "1"
        linienfarbe.BackColor = Color.Black
        ' The layout editor's drawing colour; its transparency box reads it while the editor is made.
        temp_grafikfarbe = New SolidBrush(Color.Black)
        textart_farbe.BackColor = Color.Black
        randfarbe.BackColor = Color.White

        ' GetCommandLineArgs puts the program path at index 0, so the loop starts at 1.
        ' startbilder keeps only the first argument.
        Dim args() As String = Environment.GetCommandLineArgs()
        If args.Length > 1 Then startbilder = args(1)
        For i As Integer = 1 To args.Length - 1
            Dim erw As String = IO.Path.GetExtension(args(i)).ToLower
            ' Layout files (.pcv, .ppv) go to the layout editor through kommandozeile and
            ' per_kommandozeile, which are set before layout1.Show. Any other existing file opens
            ' as a picture, and a missing one is skipped.
            If erw = ".pcv" Or erw = ".ppv" Then
                kommandozeile = args(i)
                per_kommandozeile = True
                layout1.Show()
            ElseIf IO.File.Exists(args(i)) Then
                oeffne_bild(args(i))
            End If
        Next
        ' The update check runs last, after any pictures from the command line are open.
        If prini.nach_updates_suchen Then pic_update(True)
    End Sub

    Private Sub Hauptfenster_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Settings are written on every close, so changes made in dialogs survive even where they
        ' were not saved at once.
        speichere_einstellungen()
    End Sub

    Private Sub BeendenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BeendenToolStripMenuItem.Click
        Close()
    End Sub

    ''' <summary>
    ''' Reads every simple field of prini that the file names. Without a file the defaults stay.
    ''' </summary>
    Private Sub lade_einstellungen()
        ' These defaults hold when the file is missing or lacks these names; lines in the file
        ' override them.
        prini.anzahl_undos = 10
        prini.jpgquality = 90
        allgemeines_bildformat = 1
        If Not IO.File.Exists(einstellungsdatei) Then Exit Sub
        ' A ValueType variable keeps one box; VB copies a boxed structure held in an Object.
        Dim kasten As ValueType = prini
        For Each zeile As String In IO.File.ReadAllLines(einstellungsdatei)
            ' A split count of 2 keeps any "=" inside the value, so "x=y=z" gives "x" and "y=z".
            ' Lines without "=" are skipped.
            Dim teil() As String = zeile.Split(New Char() {"="c}, 2)
            If teil.Length < 2 Then Continue For
            If teil(0) = "bildformat" Then
                allgemeines_bildformat = CInt(teil(1))
            ElseIf teil(0).StartsWith("lastfile") Then
                ' The index follows the eight letters of "lastfile": "lastfile3" gives
                ' Substring(8) = "3" and slot 3. speichere_einstellungen writes slots 0 to 10.
                lastfiles(CInt(teil(0).Substring(8))) = teil(1)
            Else
                ' GetField finds only a public field of programm_ini by that name, so unknown
                ' names in the file are skipped.
                Dim feld As Reflection.FieldInfo = GetType(programm_ini).GetField(teil(0))
                If feld Is Nothing Then Continue For
                If feld.FieldType Is GetType(Color) Then
                    ' Colours are stored as their ToArgb integer, the form that
                    ' speichere_einstellungen writes.
                    feld.SetValue(kasten, Color.FromArgb(CInt(teil(1))))
                ElseIf feld.FieldType.IsEnum Then
                    ' Enums are stored by member name, as Convert.ToString writes them.
                    feld.SetValue(kasten, [Enum].Parse(feld.FieldType, teil(1)))
                Else
                    ' The invariant culture matches the writing side, so "0.5" reads the same
                    ' under a culture that writes decimals with a comma.
                    feld.SetValue(kasten, Convert.ChangeType(teil(1), feld.FieldType, Globalization.CultureInfo.InvariantCulture))
                End If
            End If
        Next
        ' The changed box goes back into prini only at the end, so an exception while reading
        ' leaves prini untouched.
        prini = CType(kasten, programm_ini)
    End Sub

    Friend Sub speichere_einstellungen()
        Dim zeilen As New List(Of String)
        ' Fields that are neither Color nor IConvertible are not written, so they are not restored
        ' on the next load.
        For Each feld As Reflection.FieldInfo In GetType(programm_ini).GetFields()
            Dim wert As Object = feld.GetValue(prini)
            ' Color is not IConvertible, so it needs its own branch.
            If TypeOf wert Is Color Then
                zeilen.Add(feld.Name & "=" & CType(wert, Color).ToArgb)
            ElseIf TypeOf wert Is IConvertible Then
                zeilen.Add(feld.Name & "=" & Convert.ToString(wert, Globalization.CultureInfo.InvariantCulture))
            End If
        Next
        ' bildformat and the lastfile lines are not fields of programm_ini, so they are added by
        ' hand and read by name in lade_einstellungen.
        zeilen.Add("bildformat=" & allgemeines_bildformat)
        For i As Integer = 0 To 10
            ' Empty slots are left out, and on load they stay empty.
            If lastfiles(i) > "" Then zeilen.Add("lastfile" & i & "=" & lastfiles(i))
        Next
        IO.File.WriteAllLines(einstellungsdatei, zeilen.ToArray)
    End Sub
#End Region

#Region "Bilder öffnen, speichern, drucken"
    ''' <summary>
    ''' Opens a picture in a new window: the own work files through restauriere_arbeit, the formats
    ''' GDI+ reads as they are, any other format FreeImage reads as a bitmap.
    ''' </summary>
    Friend Sub oeffne_bild(ByVal pfad As String)
        Dim erw As String = IO.Path.GetExtension(pfad).ToLower
        ' Work files go straight to restauriere_arbeit. The path is then kept as the window's file
        ' name, so Speichern writes back to it.
        If erw = ".pcz" Or erw = ".ppz" Then
            restauriere_arbeit(pfad)
            info(aktuelles_fenster).fe_file = pfad
        Else
            Dim zw As bildinfo = GetInfoFromFile(pfad)
            ' A resolution of zero or less from GetInfoFromFile falls back to 96 dpi.
            momentane_auflösungx = If(zw.xaufl > 0, zw.xaufl, 96)
            momentane_auflösungy = If(zw.yaufl > 0, zw.yaufl, 96)
            If ".bmp.jpg.jpeg.gif.png.tif.tiff".Contains(erw) Then
                ' These formats are copied unchanged into tempfile, where neues_fenster takes its
                ' picture from; the other callers in this class also fill tempfile before calling
                ' it.
                IO.File.Copy(pfad, tempfile, True)
            Else
                ' FreeImage picks the decoder from the file name. The conversion to 24 bits gives
                ' a BMP that GDI+ can read.
                Dim fi As FIBITMAP = FreeImage_Load(FreeImage_GetFIFFromFilename(pfad), pfad, 0)
                FreeImage_Save(FIF.Fif_BMP, FreeImage_ConvertTo24Bits(fi), tempfile, 0)
                FreeImage_Unload(fi)
            End If
            ' A file that is no picture gets the picture window's message and no window.
            Try
                ' Loading once and disposing at once checks that tempfile is readable without
                ' keeping the file locked.
                Image.FromFile(tempfile).Dispose()
            Catch ex As Exception
                IO.File.Delete(tempfile)
                MsgBox("Konnte das Bild nicht laden. " & ex.Message & vbCrLf & "Das Laden wird abgebrochen")
                Exit Sub
            End Try
            frischer_file = pfad
            ' neues_fenster names the window after the file. rette_fenster with 0 stores the
            ' opened picture as the first undo state.
            neues_fenster(IO.Path.GetFileName(pfad))
            rette_fenster(aktuelles_fenster, 0)
        End If
        ' Both branches add the path to the recent files and rebuild that menu.
        merke_files(pfad)
        zeige_lastfiles()
        If prini.an_fenster_anpassen Then AnFensterAnpassenToolStripMenuItem.PerformClick()
    End Sub

    Private Sub zeige_lastfiles()
        ZuletztGeöffnetToolStripMenuItem.DropDownItems.Clear()
        ' Slots are listed from 10 down to 0, and empty ones are skipped. Each item's text is the
        ' path that lastfile_Click opens.
        For i As Integer = 10 To 0 Step -1
            If lastfiles(i) > "" Then ZuletztGeöffnetToolStripMenuItem.DropDownItems.Add(lastfiles(i), Nothing, AddressOf lastfile_Click)
        Next
    End Sub

    Private Sub lastfile_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' A file deleted in the meantime is ignored without a message.
        If IO.File.Exists(CType(sender, ToolStripItem).Text) Then oeffne_bild(CType(sender, ToolStripItem).Text)
    End Sub

    Private Sub ÖffnenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ÖffnenToolStripMenuItem.Click
        OpenFileDialog1.Filter = "Bilder|*.pcz;*.ppz;*.bmp;*.jpg;*.jpeg;*.gif;*.png;*.tif;*.tiff;*.tga;*.psd;*.pcx;*.ico|Alle Dateien|*.*"
        ' scan_aus(False) before the dialog and scan_aus(True) after it bracket the dialog, as
        ' around the other dialogs here; keep them paired.
        scan_aus(False)
        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then oeffne_bild(OpenFileDialog1.FileName)
        scan_aus(True)
    End Sub

    Private Sub neues_bild_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles neues_bild.Click, NeuToolStripMenuItem.Click
        scan_aus(False)
        neuesbild.ShowDialog()
        ' Once a picture was made, neuesbild offers its entries again (in this run and the next).
        If prini.neuesbild_width > 0 Then prini.neubild_einheit = neuesbild.einheiten.Text
        scan_aus(True)
    End Sub

    ''' <summary>
    ''' Saves the current window under its file name: .pcz/.ppz with layers and texts, JPG through
    ''' jpeg_quality, GIF and PNG through transparenz, any other extension as that format.
    ''' </summary>
    Friend Sub speichere_bild(ByVal nr As Integer, ByVal pfad As String)
        Dim erw As String = IO.Path.GetExtension(pfad).ToLower
        ' The window's own resolution goes into momentane_auflösungx/y before saving, for the save
        ' paths and dialogs that read them.
        momentane_auflösungx = info(nr).fe_xaufl
        momentane_auflösungy = info(nr).fe_yaufl
        Select Case erw
            Case ".pcz", ".ppz"
                speichere_arbeit(nr, pfad)
            Case ".jpg", ".jpeg"
                ' For JPEG, the jpeg_quality dialog does the writing from temporaires_bild and
                ' aktfilename.
                temporaires_bild = bilder(info(nr).fe_bild)
                aktfilename = pfad
                jpeg_quality.ShowDialog()
            Case ".gif", ".png"
                ' momentane_art comes from the extension, so ".png" gives "PNG". The picture is
                ' handed over as a GIF in tempgif, and transparenz writes the file.
                momentane_art = erw.Substring(1).ToUpper
                aktfilename = pfad
                bilder(info(nr).fe_bild).Save(tempgif, Imaging.ImageFormat.Gif)
                transparenz.ShowDialog()
            Case ".jng"
                ' JNG goes through FreeImage: the picture is saved as BMP to tempfile, loaded
                ' again and written as JNG.
                bilder(info(nr).fe_bild).Save(tempfile, Imaging.ImageFormat.Bmp)
                Dim fi As FIBITMAP = FreeImage_Load(FIF.Fif_BMP, tempfile, 0)
                FreeImage_Save(FIF.Fif_JNG, fi, pfad, 0)
                FreeImage_Unload(fi)
            Case ".tif", ".tiff"
                bilder(info(nr).fe_bild).Save(pfad, Imaging.ImageFormat.Tiff)
            Case Else
                ' Any other extension, .bmp included, is written as BMP data.
                bilder(info(nr).fe_bild).Save(pfad, Imaging.ImageFormat.Bmp)
        End Select
        ' Whatever the branch, the window is then marked saved and unchanged, and its title shows
        ' the file name.
        With info(nr)
            .fe_file = pfad
            .fe_gespeichert = True
            .fe_geändert = False
        End With
        fensterobjekt(nr).Text = IO.Path.GetFileName(pfad)
        merke_files(pfad)
        zeige_lastfiles()
    End Sub

    Private Sub speichernToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles speichernToolStripMenuItem.Click, speichern.Click
        ' A window that has a file name saves there at once. One without goes through Save As,
        ' unless that item is disabled.
        If info(aktuelles_fenster).fe_file > "" Then
            speichere_bild(aktuelles_fenster, info(aktuelles_fenster).fe_file)
        ElseIf SpeichernUnterToolStripMenuItem.Enabled Then
            SpeichernUnterToolStripMenuItem.PerformClick()
        End If
    End Sub

    Private Sub SpeichernUnterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpeichernUnterToolStripMenuItem.Click, SpeichernUnterAktuellesBildToolStripMenuItem.Click
        ' Save As does nothing when the program is unregistered or no picture window is open.
        If Not registriert Or MdiChildren.Length = 0 Then Exit Sub
        SaveFileDialog1.Filter = "Cydanor (*.pcz)|*.pcz|Cydanor gepackt (*.ppz)|*.ppz|Bitmap (*.bmp)|*.bmp|JPEG (*.jpg)|*.jpg|PNG (*.png)|*.png|TIFF (*.tif)|*.tif|GIF (*.gif)|*.gif|JNG (*.jng)|*.jng"
        ' FilterIndex counts from 1 in filter order, so allgemeines_bildformat 1 selects .pcz and
        ' 4 selects JPEG. Values above 8 are capped to the last entry, JNG.
        SaveFileDialog1.FilterIndex = Math.Min(allgemeines_bildformat, 8)
        scan_aus(False)
        If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then speichere_bild(aktuelles_fenster, SaveFileDialog1.FileName)
        scan_aus(True)
    End Sub

    Private Sub SpeicherformatToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpeicherformatToolStripMenuItem.Click
        ' The chosen format is saved straight away.
        speicherformate.ShowDialog()
        speichere_einstellungen()
    End Sub

    ' Printing: the picture at its print size; larger than the page, it is fitted to the page or,
    ' with prini.mehrseiten, split over several pages.
    Private druckteil As Integer

    Private Sub BildDruckenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BildDruckenToolStripMenuItem.Click, bild_drucken.Click
        ' druckteil counts the pages of one print job and PrintPage advances it, so it is reset
        ' before each job.
        druckteil = 0
        scan_aus(False)
        If PrintDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then PrintDocument1.Print()
        scan_aus(True)
    End Sub

    Friend Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Printing uses the base picture in bilder and the window's resolution and print scale.
        Dim b As Bitmap = bilder(info(aktuelles_fenster).fe_bild)
        Dim rand As Rectangle = e.MarginBounds
        ' Hundredths of an inch: pixels / dpi * print scale.
        Dim breite As Single = b.Width / Math.Max(1, info(aktuelles_fenster).fe_xaufl) * info(aktuelles_fenster).fe_druckmass
        Dim höhe As Single = b.Height / Math.Max(1, info(aktuelles_fenster).fe_yaufl) * info(aktuelles_fenster).fe_druckmass
        If breite <= rand.Width And höhe <= rand.Height Then
            ' A picture that fits prints at its own size in the top left of the margins.
            e.Graphics.DrawImage(b, rand.X, rand.Y, breite, höhe)
        ElseIf Not prini.mehrseiten Then
            ' The smaller ratio keeps the aspect: 1000 × 1500 on a 650 × 900 margin gives
            ' Min(0.65, 0.6) = 0.6, so it prints at 600 × 900.
            Dim f As Single = Math.Min(rand.Width / breite, rand.Height / höhe)
            e.Graphics.DrawImage(b, rand.X, rand.Y, breite * f, höhe * f)
        Else
            ' The picture is cut into margin-sized tiles, and a partial tile counts as a whole
            ' one: 1000 × 1500 on 650 × 900 needs 2 columns and 2 rows, which makes four pages.
            Dim spalten As Integer = CInt(Math.Ceiling(breite / rand.Width))
            Dim zeilen As Integer = CInt(Math.Ceiling(höhe / rand.Height))
            e.Graphics.SetClip(rand)
            ' Each page shifts the picture left by its column and up by its row inside the clip.
            ' With 2 columns, druckteil 3 is column 1, row 1, drawn at X − 650 and Y − 900.
            e.Graphics.DrawImage(b, rand.X - (druckteil Mod spalten) * rand.Width, rand.Y - (druckteil \ spalten) * rand.Height, breite, höhe)
            druckteil += 1
            ' HasMorePages keeps PrintPage coming until every tile is printed.
            e.HasMorePages = druckteil < spalten * zeilen
        End If
    End Sub

    Private Sub scanner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles scanner.Click, ScannenToolStripMenuItem.Click
        scannerunterlage.ShowDialog()
    End Sub

    Private Sub SchließenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SchließenToolStripMenuItem.Click
        ' ActiveMdiChild is checked because no child may be open.
        If ActiveMdiChild IsNot Nothing Then ActiveMdiChild.Close()
    End Sub
#End Region

#Region "Bearbeiten"
    Private Sub undo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles undo.Click, RückgängigToolStripMenuItem.Click
        ' Undo and redo restore the state one below or above the current undo counter, and then
        ' call bild_geändert with False.
        restauriere_fenster(aktuelles_fenster, info(aktuelles_fenster).fe_undozaehler - 1)
        malfenster().bild_geändert(False)
    End Sub

    Private Sub redo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles redo.Click, WiederholenToolStripMenuItem.Click
        restauriere_fenster(aktuelles_fenster, info(aktuelles_fenster).fe_undozaehler + 1)
        malfenster().bild_geändert(False)
    End Sub

    ' Edit commands that the picture window's own menu also has run that window's item.
    Private Sub KopierenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KopierenToolStripMenuItem.Click, kopieren_button.Click
        CType(fensterobjekt(aktuelles_fenster), Bildfenster).InDieZwischenablageToolStripMenuItem.PerformClick()
    End Sub

    Private Sub AusschneidenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AusschneidenToolStripMenuItem.Click, ausschneiden_button.Click
        If MdiChildren.Length = 0 Then Exit Sub
        CType(fensterobjekt(aktuelles_fenster), Bildfenster).InDieZwischenablageToolStripMenuItem1.PerformClick()
    End Sub

    Private Sub LöschenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LöschenToolStripMenuItem.Click
        CType(fensterobjekt(aktuelles_fenster), Bildfenster).LöschenToolStripMenuItem.PerformClick()
    End Sub

    Private Sub AllesAuswählenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllesAuswählenToolStripMenuItem.Click
        CType(fensterobjekt(aktuelles_fenster), Bildfenster).allesauswählen.PerformClick()
    End Sub

    Private Sub auswahl_aufheben_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles auswahl_aufheben.Click, AuswahlAufhebenToolStripMenuItem.Click
        If MdiChildren.Length > 0 Then CType(fensterobjekt(aktuelles_fenster), Bildfenster).KeineAuswahl.PerformClick()
    End Sub

    ''' <summary>
    ''' Pastes the clipboard picture into the current window, to be placed with the mouse. Under
    ''' Mono the clipboard can report a picture that GetImage doesn't give; then nothing happens.
    ''' </summary>
    Private Sub EinfügenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EinfügenToolStripMenuItem.Click
        If Clipboard.GetImage Is Nothing Or MdiChildren.Length = 0 Then Exit Sub
        ' New Bitmap copies the clipboard picture into zwischenausschnitt. The two flags mark a
        ' picture waiting to be placed, and checking normal switches that tool on, which turns the
        ' others off through werkzeug_CheckedChanged.
        zwischenausschnitt = New Bitmap(Clipboard.GetImage)
        neubild_geholt = True
        zwischenablage_geholt = True
        normal.Checked = True
    End Sub

    Private Sub EinfügenAlsNeuesBildToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EinfügenAlsNeuesBildToolStripMenuItem.Click
        If Clipboard.GetImage Is Nothing Then Exit Sub
        ' The clipboard picture is saved into tempfile for neues_fenster. rette_fenster with 0
        ' makes it the first undo state.
        Clipboard.GetImage.Save(tempfile, Imaging.ImageFormat.Bmp)
        neues_fenster("")
        rette_fenster(aktuelles_fenster, 0)
    End Sub

    Private Sub ZuschneidenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZuschneidenToolStripMenuItem.Click
        With info(aktuelles_fenster)
            ' Intersect clamps the selection to the picture: 50,50,200,200 on a 100 × 100 picture
            ' becomes 50,50,50,50. A selection fully outside becomes empty and ends the crop.
            Dim auswahl As Rectangle = Rectangle.Intersect(.fe_auswahl, New Rectangle(0, 0, .fe_width, .fe_height))
            If auswahl.Width < 1 Or auswahl.Height < 1 Then Exit Sub
            ' The 32bpp ARGB clone is made before the old picture is disposed.
            Dim neu As Bitmap = bilder(.fe_bild).Clone(auswahl, Imaging.PixelFormat.Format32bppArgb)
            bilder(.fe_bild).Dispose()
            bilder(.fe_bild) = neu
            .fe_width = neu.Width
            .fe_height = neu.Height
            .fe_auswahl = Rectangle.Empty
            .fe_geändert = True
            ' erneuere_layer gets the crop rectangle scaled by fe_ansicht / 100, so at a view of
            ' 200 an X of 50 becomes 100.
            Dim f As Single = .fe_ansicht / 100
            erneuere_layer(aktuelles_fenster, New Rectangle(CInt(auswahl.X * f), CInt(auswahl.Y * f), CInt(auswahl.Width * f), CInt(auswahl.Height * f)), "zuschneiden")
            malfenster().bild_geändert()
        End With
        ' Outside the With block, and after bild_geändert, the window is restored at the current
        ' undo counter.
        restauriere_fenster(aktuelles_fenster, info(aktuelles_fenster).fe_undozaehler)
    End Sub

    Private Sub noaction_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles noaction.Click, KeinWerkzeugToolStripMenuItem.Click
        ' Unchecks every check-on-click button on the four tool strips, strecke included, as well
        ' as the rotate-to-reference-line mode.
        For Each leiste As ToolStrip In New ToolStrip() {auswahlwerkzeug, malwerkzeug, wkzg, strecke}
            For Each knopf As ToolStripItem In leiste.Items
                If TypeOf knopf Is ToolStripButton AndAlso CType(knopf, ToolStripButton).CheckOnClick Then CType(knopf, ToolStripButton).Checked = False
            Next
        Next
        DrehenNachBezugslinieToolStripMenuItem.Checked = False
    End Sub

    ''' <summary>
    ''' One tool at a time: a tool switched on switches the other tools off. Parallele and
    ''' Radiergummi change how the chosen painting tool draws, so they stay as they are.
    ''' </summary>
    Private Sub werkzeug_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles auswahltool.CheckedChanged, feste_auswahl_ok.CheckedChanged, ellipsenauswahl.CheckedChanged, lasso1.CheckedChanged, normal.CheckedChanged, heften.CheckedChanged, texteingabe.CheckedChanged, masstabbutton.CheckedChanged, Zickzack.CheckedChanged, bemassung.CheckedChanged, farbtest.CheckedChanged, Vignette_E.CheckedChanged, Vignette_R.CheckedChanged, freihand.CheckedChanged, pinsel.CheckedChanged, Sprühdoose.CheckedChanged, linienzug.CheckedChanged, kurve.CheckedChanged, kurve_gefüllt.CheckedChanged, Kurve_S.CheckedChanged, auswählen.CheckedChanged, lasso.CheckedChanged, textangabe.CheckedChanged, eimer.CheckedChanged, kreis.CheckedChanged, Ellipse_s.CheckedChanged, gefüllte_ellipse.CheckedChanged, rechteck.CheckedChanged, Rechteck_s.CheckedChanged, gefülltes_rechteck.CheckedChanged, Poli.CheckedChanged, Polygon_s.CheckedChanged, farbprobe.CheckedChanged, ebene_verschieben.CheckedChanged, klonpinsel.CheckedChanged
        ' Turning a button off calls this handler again. It stops here, so unchecking the other
        ' buttons does not recurse.
        If Not CType(sender, ToolStripButton).Checked Then Exit Sub
        ' Only these three strips are exclusive; buttons on strecke are left as they are.
        For Each leiste As ToolStrip In New ToolStrip() {auswahlwerkzeug, malwerkzeug, wkzg}
            For Each knopf As ToolStripItem In leiste.Items
                If knopf IsNot sender And knopf IsNot parallele And knopf IsNot radiergummi And TypeOf knopf Is ToolStripButton Then CType(knopf, ToolStripButton).Checked = False
            Next
        Next
    End Sub

    ''' <summary>
    ''' Zoomen: the view size in percent, handed to the current window through its neuegröße.
    ''' </summary>
    Private Sub zoomen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles zoomen.Click
        If MdiChildren.Length = 0 Then Exit Sub
        zahleingabe.Text = "Ansicht zoomen"
        zahleingabe.überschrift.Text = "Ansichtsgröße"
        zahleingabe.wert.Text = info(aktuelles_fenster).fe_ansicht.ToString
        zahleingabe.einheit.Text = "%"
        If zahleingabe.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
        ' Clearing first makes the second assignment a change of text even when the value equals
        ' the current text.
        CType(fensterobjekt(aktuelles_fenster), Bildfenster).neuegröße.Text = ""
        CType(fensterobjekt(aktuelles_fenster), Bildfenster).neuegröße.Text = zahleingabe.wert.Text
    End Sub

    ''' <summary>
    ''' Fits the current picture into its window: the view percentage that shows it whole.
    ''' </summary>
    Private Sub AnFensterAnpassenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnFensterAnpassenToolStripMenuItem.Click
        If MdiChildren.Length = 0 Then Exit Sub
        Dim f As Bildfenster = fensterobjekt(aktuelles_fenster)
        With info(aktuelles_fenster)
            ' Integer division rounds down, so the picture fits whole: a client area of 800 × 600
            ' and a picture of 1600 × 900 give Min(50, 66) = 50%. Max keeps the view at 1% or
            ' more.
            .fe_ansicht = Math.Max(1, Math.Min(f.ClientSize.Width * 100 \ .fe_width, f.ClientSize.Height * 100 \ .fe_height))
        End With
        f.Button1.Visible = True
        f.Button1.PerformClick()
        f.Button1.Visible = False
        Ansichtsgröße.Text = "Ansicht: " & info(aktuelles_fenster).fe_ansicht.ToString & "%"
    End Sub

    Private Sub MalmodusToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MalmodusToolStripMenuItem.Click
        malgruppe.Visible = Not malgruppe.Visible
        MalmodusToolStripMenuItem.Checked = malgruppe.Visible
        ' Showing the paint group rebuilds the layer list of the current window, which needs an
        ' open window.
        If malgruppe.Visible And MdiChildren.Length > 0 Then suche_layer(aktuelles_fenster)
    End Sub
#End Region

#Region "Fenster, Einstellungen, Registrierung, Update"
    Private Sub FensterToolStripMenuItem_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles FensterToolStripMenuItem.DropDownItemClicked
        ' Window items are named "fenster-" plus the window number: "fenster-3" gives Substring(8)
        ' = "3" and activates window 3. Other items in the menu are ignored.
        If e.ClickedItem.Name.StartsWith("fenster-") Then fensterobjekt(CInt(e.ClickedItem.Name.Substring(8))).Activate()
    End Sub

    Private Sub EinstellungenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EinstellungenToolStripMenuItem.Click
        Einstellungen.ShowDialog()
        ' Settings changed in the dialog are saved as soon as it closes.
        speichere_einstellungen()
    End Sub

    Private Sub RegistrierungToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RegistrierungToolStripMenuItem.Click
        registrierung.ShowDialog()
    End Sub

    Private Sub UpdateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdateToolStripMenuItem.Click
        pic_update(False)
    End Sub

    ''' <summary>
    ''' Files the helper programs write into tempfolder: a picture path from Diashow, the end of
    ''' the catalogue tool.
    ''' </summary>
    Private Sub FileSystemWatcher1_Changed(ByVal sender As Object, ByVal e As System.IO.FileSystemEventArgs) Handles FileSystemWatcher1.Changed, FileSystemWatcher1.Created
        ' Each helper file is matched by name alone. The name is taken from the same joined path
        ' the helpers use, so it matches on either platform.
        If e.Name = IO.Path.GetFileName(tempfolder & "\uebernahmebildpfad.txt") Then
            Dim pfad As String
            ' Changed and Created can both fire for one write, and reading fails while the file is
            ' still open. An IOException ends this event, and a later event reads the file.
            Try
                pfad = IO.File.ReadAllText(e.FullPath).Trim
            Catch ex As IO.IOException
                Exit Sub
            End Try
            ' Empty content and "Beendet" are ignored. The file is deleted only once a path has
            ' been read.
            If pfad = "" Or pfad = "Beendet" Then Exit Sub
            IO.File.Delete(e.FullPath)
            If IO.File.Exists(pfad) Then oeffne_bild(pfad)
        ElseIf e.Name = IO.Path.GetFileName(Rückgabe_bmp) Then
            ' Flächenberechnung's picture opens as a new picture; while it is still being
            ' written it can't be read yet, and the next event takes it.
            Dim bild As Bitmap
            Try
                bild = New Bitmap(e.FullPath)
            Catch ex As Exception
                Exit Sub
            End Try
            ' The picture is copied to tempfile and released before the file is deleted, because a
            ' Bitmap made from a file keeps that file open while it lives.
            bild.Save(tempfile, Imaging.ImageFormat.Bmp)
            bild.Dispose()
            IO.File.Delete(e.FullPath)
            neues_fenster("")
            rette_fenster(aktuelles_fenster, 0)
        ElseIf e.Name = IO.Path.GetFileName(tempfolder & "\katalogdruck_beendet.txt") Then
            ' This is the catalogue tool's end signal. The file is deleted, the flags are reset,
            ' and the layout editor's two binder items are enabled again. That happens only if the
            ' form already exists, so none is created here.
            IO.File.Delete(e.FullPath)
            katalogdruck_gestartet = False
            layout_katalog = False
            If My.Forms.m_layout1 IsNot Nothing Then
                layout1.MehrereLayoutseitenZuEinerMappeVerbindenToolStripMenuItem.Enabled = True
                layout1.LayoutSpeichernUndInEineMappeEinfügenToolStripMenuItem.Enabled = True
            End If
        End If
    End Sub
#End Region
End Class
