Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Reflection
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports System.Math
Imports System.Drawing.Imaging
Imports System.IO
Imports Microsoft.Win32
Imports System.Runtime.CompilerServices
Imports System.Runtime.Serialization.Formatters.Binary

Partial Module allgemeines
    ''' <summary>
    ''' Compares dot-separated version strings part by part as integers, so "10" counts as larger
    ''' than "9". It returns True only if v1 is strictly newer. Parts are walked by the length of
    ''' v1. A part that is not a number makes CInt throw to the caller.
    ''' </summary>
    Public Function version1_groesser(v1 As String, v2 As String) As Boolean
        Dim a, b As String()
        Dim i As Integer
        a = v1.Split(New Char() {"."c})
        b = v2.Split(New Char() {"."c})
        For i = 0 To a.Length - 1 'nach dem punkt abschnitte
            ' Example: "2.1.0" against "2.0.9" is decided at the second part, where 1 > 0 gives
            ' True. Equal parts fall through to the next part.
            If CInt(a(i)) > CInt(b(i)) Then Return True 'ist der Abschnitt größer? Dann True!
            If CInt(a(i)) < CInt(b(i)) Then Return False 'ist der Abschnitt kleiner? Dann false!
        Next
        'wenn beide Versionsangaben gleich sind, dann war keine der vorherigen möglichkeiten eingetreten -> False
        Return False
    End Function
    ''' <summary>
    ''' Checks the server for a newer program version and, if the user agrees, first refreshes the
    ''' updater executable and then starts it. amstart True suppresses the "no update" message and
    ''' ends the program after the updater is launched. Any failure outside the inner updater block
    ''' is reported in a message box.
    ''' </summary>
    Sub pic_update(amstart As Boolean)
        Dim a As MsgBoxResult
        Dim strFileSize As String = ""
        ' The program directory is passed to the updater as its first argument.
        Dim t As String = My.Application.Info.DirectoryPath
        'Überprüfung auf Updater-Version
        If File.Exists(tempfolder & "\Cydanor_updater.exe") Then
            Dim versionInfo As FileVersionInfo = FileVersionInfo.GetVersionInfo(tempfolder & "\Cydanor_updater.exe")
            strFileSize = versionInfo.ProductVersion
        Else
            strFileSize = "0.0.0.0"
        End If
        Try
            ' DownloadFile without an overwrite flag throws if the target exists, so the old copy
            ' is deleted first.
            If File.Exists(tempfolder & "\update_version.txt") Then File.Delete(tempfolder & "\update_version.txt")
            My.Computer.Network.DownloadFile(My.Settings.Serveradresse & "cydanor/update.txt", tempfolder & "\update_version.txt")
            Dim sr As New StreamReader(tempfolder & "\update_version.txt")
            Dim l As String = sr.ReadToEnd
            sr.Close()
            sr.Dispose()
            ' update.txt holds the server's version string in the same dotted form that
            ' version1_groesser expects.
            If version1_groesser(l, My.Application.Info.Version.ToString) Then
                a = MsgBox("Es ist eine neuere Version von Cydanor 2 verfügbar." & Chr(13) & Chr(10) & l & Chr(13) & Chr(10) & "Wollen Sie Cydanor 2 updaten?", MsgBoxStyle.YesNo, "Neue Version!")
                If a = MsgBoxResult.Yes Then
                    ' A non-empty startbilder value is written to a file in tempfolder before the
                    ' updater starts.
                    If startbilder > "" Then
                        Using schreiber As New StreamWriter(tempfolder & "\neustartbild_oder_neustartlayout.txt", False)
                            schreiber.Write(startbilder)
                        End Using
                    End If
                    'NeueUpdaterFunktion --------------------------------------------------------------------------------------
                    If strFileSize > "" Then
                        ' Same delete-before-download rule as for update_version.txt.
                        If File.Exists(tempfolder & "\uplader_version.txt") Then File.Delete(tempfolder & "\uplader_version.txt")
                        ' Errors in the updater refresh are swallowed, so the launch below still
                        ' runs with whatever Cydanor_updater.exe exists.
                        Try
                            My.Computer.Network.DownloadFile(My.Settings.Serveradresse & "cydanor/updater_text.txt", tempfolder & "\uplader_version.txt")
                            Using blase As New StreamReader(tempfolder & "\uplader_version.txt")
                                l = blase.ReadToEnd
                            End Using
                            If version1_groesser(l, strFileSize) Then
                                ' The new updater is downloaded to .tmp first, so a failed
                                ' download leaves the current exe in place. The .bak is deleted
                                ' first because File.Move throws if its target exists. The old exe
                                ' is then moved aside before the .tmp takes its name.
                                My.Computer.Network.DownloadFile(My.Settings.Serveradresse & "cydanor/Cydanor_updater.exe", tempfolder & "\Cydanor_updater.tmp")
                                If File.Exists(tempfolder & "\Cydanor_updater.bak") Then File.Delete(tempfolder & "\Cydanor_updater.bak")
                                If File.Exists(tempfolder & "\Cydanor_updater.exe") Then File.Move(tempfolder & "\Cydanor_updater.exe", tempfolder & "\Cydanor_updater.bak")
                                File.Move(tempfolder & "\Cydanor_updater.tmp", tempfolder & "\Cydanor_updater.exe")
                            End If
                        Catch
                        End Try
                    End If
                    '----------------------------------------------------------------------------------------------------------
                    Dim adf As New Process
                    adf.StartInfo.FileName = tempfolder & "\Cydanor_updater.exe"
                    ' The arguments are the program directory and amstart as "True" or "False",
                    ' separated by a space.
                    adf.StartInfo.Arguments = t & " " & amstart.ToString
                    adf.Start()
                    ' With amstart, End terminates the whole application right after the updater
                    ' process starts.
                    If amstart Then End
                    adf.Close()
                End If
            ElseIf amstart = False Then
                ' The "no newer version" notice appears only for a manual check, when amstart is
                ' False.
                a = MsgBox("Es ist keine neuere Version von Cydanor 2 verfügbar.", MsgBoxStyle.OkOnly, "Update")
            End If
        Catch ex As Exception
            ' Download, file or version-parse errors all land here and are shown together with the
            ' exception text.
            a = MsgBox(ex.Message & Chr(13) & Chr(10) & "Es wurde versucht, nach Updates für Cydanor 2 zu suchen. Der Versuch ist leider fehlgeschlagen.", MsgBoxStyle.OkOnly, "Automatische Updates")
        End Try
    End Sub
    ''' <summary>
    ''' Rotates the point (x1, y1) around the origin by winkel degrees. Example: (1, 0) rotated by
    ''' 90 gives about (0, 1). With screen coordinates, where y grows downward, a positive angle
    ''' turns clockwise on screen.
    ''' </summary>
    Public Function drehe_punkt(x1 As Single, y1 As Single, winkel As Single) As PointF
        Dim ret As New PointF
        Dim f, rad As Single
        f = winkel
        rad = f * Math.PI / 180.0#
        ret.X = x1 * Math.Cos(rad) - y1 * Math.Sin(rad)
        ret.Y = y1 * Math.Cos(rad) + x1 * Math.Sin(rad)
        Return ret
    End Function
    ''' <summary>
    ''' Fills feld with the paths in pfad, searched only at the top level, that match any of the
    ''' ";"-separated patterns, in pattern order. A file that matches two patterns appears twice. A
    ''' missing pfad makes GetFiles throw to the caller.
    ''' </summary>
    Public Sub sammle_files(ByRef feld() As String, ByVal pfad As String, muster As String) 'muster = zb. "*.jpg" erweiterung durch einstellungenVersionierung
        Dim msr As String()
        Dim ag As String()
        Dim zaehler, a, b As Integer
        zaehler = 0
        ' Example: "*.jpg;*.png" becomes two patterns, each searched separately.
        msr = muster.Split(New String() {";"}, StringSplitOptions.None)
        ' feld is emptied first, so earlier contents never survive.
        Array.Resize(feld, 0)
        For a = 0 To msr.Length - 1
            ag = Directory.GetFiles(pfad, msr(a))
            If ag.Length > 0 Then
                ' zaehler marks where the next block starts. With 3 jpgs and then 2 pngs, the
                ' array grows to 3 and then to 5, and the pngs fill indices 3 and 4.
                Array.Resize(feld, feld.Length + ag.Length)
                For b = zaehler To feld.Length - 1
                    feld(b) = ag(b - zaehler)
                Next b
                zaehler = feld.Length
            End If
        Next a
    End Sub
    ''' <summary>
    ''' Creates a Windows shortcut through the Shell32 COM objects. It returns True on success. On
    ''' any exception it returns False and deletes whatever file exists at sLinkFile.
    ''' </summary>
    Function CreateShortcut( _
    ByVal sLinkFile As String, _
    ByVal sTargetFile As String, _
    Optional ByVal sArguments As String = "", _
    Optional ByVal sDescription As String = "", _
    Optional ByVal sWorkingDir As String = "" _
    ) As Boolean
        'das ist zum erstellen von Verknüpfungen z.B. im send to ordner.
        'bindet aber Shell32-Bibliothek (siehe Verweise) ein
        Try
            Dim oShell As Shell32.Shell
            Dim folder As Shell32.Folder
            Dim li As Shell32.ShellLinkObject
            oShell = New Shell32.Shell
            ' sLinkFile must contain a backslash. Without one, nSplitPos is -1, Substring throws,
            ' and the Catch returns False.
            Dim nSplitPos As Integer = _
            sLinkFile.LastIndexOf("\")
            Dim sPath As String = sLinkFile.Substring(0, nSplitPos)
            Dim sName As String = sLinkFile.Substring(nSplitPos + 1)
            ' An empty file is created at the link path first, so the shell folder can find it by
            ' name and GetLink can be called on it.
            Dim ff As Short = FreeFile()
            FileOpen(ff, sLinkFile, OpenMode.Output)
            FileClose(ff)
            folder = oShell.NameSpace(sPath)
            li = folder.Items.Item(sName).GetLink
            With li
                If sArguments.Length > 0 Then
                    .Arguments = sArguments
                End If
                If sDescription.Length > 0 Then
                    .Description = sDescription
                End If
                If sWorkingDir.Length > 0 Then
                    .WorkingDirectory = sWorkingDir
                End If
                ' Path is always set, while arguments, description and working directory are set
                ' only when non-empty. Save writes the link data into the file.
                .Path = sTargetFile
                .Save()
            End With
            li = Nothing
            folder = Nothing
            oShell = Nothing
            Return True
        Catch ex As Exception
            If File.Exists(sLinkFile) Then Kill(sLinkFile)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Gives every pixel that is not fully transparent the alpha wert and keeps its RGB. Pixels
    ''' with alpha 0 stay invisible. Example: (255,10,20,30) with wert 128 becomes (128,10,20,30).
    ''' </summary>
    Public Sub mache_alle_farben_transparent(bild As Bitmap, wert As Byte)
        Dim y, x As Integer
        Dim farble, farbln As Color
        For y = 0 To bild.Height - 1
            For x = 0 To bild.Width - 1
                farble = bild.GetPixel(x, y)
                If farble.A > 0 Then
                    farbln = Color.FromArgb(wert, farble.R, farble.G, farble.B)
                    bild.SetPixel(x, y, farbln)
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Makes every pixel whose colour differs from farbe fully transparent, so only exact matches
    ''' stay visible. With ansicht, the transparente_farbe form shows a wait cursor and one progress
    ''' step per row.
    ''' </summary>
    Public Sub mache_eine_farbe_nicht_transparent(ByRef bild As Bitmap, farbe As Color, ansicht As Boolean)
        Dim y, x As Integer
        Dim farble, farbln As Color
        With transparente_farbe
            If ansicht Then
                .Cursor = Cursors.WaitCursor
                ' The progress maximum is Height-1 because the value is set to the row index y
                ' after each row.
                .ProgressBar1.Maximum = bild.Height - 1
                .ProgressBar1.Value = 0
            End If
            For y = 0 To bild.Height - 1
                For x = 0 To bild.Width - 1
                    farble = bild.GetPixel(x, y)
                    ' Color equality compares the full ARGB value, so a pixel that differs only in
                    ' alpha also becomes transparent.
                    If farble <> farbe Then
                        farbln = Color.FromArgb(0, farble.R, farble.G, farble.B)
                        bild.SetPixel(x, y, farbln)
                    End If
                Next
                If ansicht Then .ProgressBar1.Value = y
            Next
            If ansicht Then .Cursor = Cursors.Default
        End With
    End Sub
    ''' <summary>
    ''' Returns a new opaque copy. Transparent areas become white, and semi-transparent pixels are
    ''' blended with white. The source bitmap is not changed.
    ''' </summary>
    Public Function hebe_transparenz_auf(bild As Bitmap) As Bitmap
        Dim breite As Integer = bild.Width
        Dim Höhe As Integer = bild.Height
        Dim neubild As New Bitmap(breite, Höhe)
        Using g As Graphics = Graphics.FromImage(neubild)
            g.Clear(Color.White)
            ' The explicit width and height keep DrawImage from scaling the source by its
            ' resolution.
            g.DrawImage(bild, 0, 0, breite, Höhe)
        End Using
        Return neubild
    End Function
    ''' <summary>
    ''' Turns the ellipse inscribed in rec into a lasso string of alternating x and y values
    ''' separated by "|". It uses 361 points, from 0 to 360 degrees, so the last point repeats the
    ''' first and closes the outline.
    ''' </summary>
    Public Function ellipse_zu_lasso(rec As Rectangle) As String
        Dim ret As String = ""
        Dim i As Integer
        Dim x, y, w, h As Single
        Dim a As Single
        Dim doku As fe_info
        x = rec.X
        y = rec.Y
        w = rec.Width
        h = rec.Height
        doku = info(aktuelles_fenster)
        For i = 0 To 360
            a = i * Math.PI / 180.0#
            ' The centre is (x + w/2, y + h/2) with radii w/2 and h/2. Each value is divided by
            ' fe_ansicht and multiplied by 100, so with fe_ansicht 200 a value of 100 becomes 50.
            ' ToString follows the current culture's decimal separator.
            ret &= ((((w / 2) * Cos(a) + x + (w / 2)) / doku.fe_ansicht) * 100).ToString & "|"
            ret &= ((((h / 2) * Sin(a) + y + (h / 2)) / doku.fe_ansicht) * 100).ToString & "|"
        Next
        ' Removing the trailing separator leaves 722 numbers and 721 separators.
        ret = ret.Substring(0, ret.Length - 1) ''letzes'|'entfernen
        Return ret
    End Function
    ''' <summary>
    ''' Turns a rectangular selection of the current window into an elliptical lasso when ellipse
    ''' selection or the "Ellipse" vignette type is active. It then clears the rectangle, redraws,
    ''' and stores an undo step.
    ''' </summary>
    Public Sub tausche_auswahl_zu_lasso()
        Dim bild As Bildfenster
        With Hauptfenster
            If .ellipsenauswahl.Checked Or info(aktuelles_fenster).fe_vignettenart = "Ellipse" Then
                With info(aktuelles_fenster)
                    ' The conversion runs only when the selection has a width or a height.
                    If .fe_auswahl.Width > 0 Or .fe_auswahl.Height > 0 Then
                        .fe_lassodaten = ellipse_zu_lasso(.fe_auswahl)
                        ' The counter is set to 360 while the lasso string holds 361 points.
                        .fe_lassodatenzaehler = 360
                        .fe_auswahl.Width = 0
                        ' Zeroing the rectangle means the window now holds only the lasso
                        ' selection.
                        .fe_auswahl.Height = 0 : .fe_auswahl.X = 0 : .fe_auswahl.Y = 0
                        bild = fensterobjekt(aktuelles_fenster)
                        restauriert = True
                        bild.inhalt.Refresh()
                        ' The undo snapshot is taken after the change, with the undo counter one
                        ' higher.
                        rette_fenster(aktuelles_fenster, .fe_undozaehler + 1)
                    End If
                End With
            End If
        End With
    End Sub
    ''' <summary>
    ''' Rebuilds the part of the window image in zielrechteck from all checked layers. It runs only
    ''' while malgruppe is visible and the layer list has more than one entry. Layers are painted in
    ''' list order, so later items cover earlier ones.
    ''' </summary>
    Public Sub kopiere_ebenenausschnitt(fensternummer As Integer, quellrechteck As RectangleF, zielrechteck As RectangleF)
        Dim ziffer As Integer
        Dim bild As Bildfenster = fensterobjekt(fensternummer)
        With Hauptfenster
            If .malgruppe.Visible Then
                If .ebenenmanager.Items.Count > 1 Then
                    Using g = Graphics.FromImage(bild.inhalt.Image)
                        g.InterpolationMode = InterpolationMode.HighQualityBicubic
                        ' The white fill clears old content so transparent layer areas don't show
                        ' stale pixels.
                        g.FillRectangle(Brushes.White, zielrechteck)
                        Dim i As Integer
                        For i = 0 To .ebenenmanager.Items.Count - 1
                            If .ebenenmanager.Items(i).Checked Then
                                ' The second column of a list item holds the index into ebenen.
                                ' Val turns a non-numeric text into 0.
                                ziffer = Val(.ebenenmanager.Items(i).SubItems(1).Text)
                                ' If the source and target rectangles differ in size, the layer
                                ' region is scaled with bicubic interpolation.
                                g.DrawImage(ebenen(ziffer).bild, zielrechteck, quellrechteck, GraphicsUnit.Pixel)
                            Else
                                If i = 0 Then
                                    g.FillRectangle(Brushes.White, zielrechteck)
                                End If
                            End If
                        Next
                    End Using
                End If
            End If
        End With
    End Sub
    ''' <summary>
    ''' Sets the alpha of every visible pixel in rec to transp. The rectangle is clamped to the
    ''' bitmap first. Pixels with alpha 0 stay transparent.
    ''' </summary>
    Public Sub mache_rechteck_transparent(ByRef bild As Bitmap, rec As RectangleF, transp As Integer)
        Dim farbe, farbln As Color
        ' Single-to-Integer conversion rounds to the nearest whole number, with ties going to the
        ' even one. X = 10.4 gives 10.
        Dim xunten As Integer = rec.X
        xunten = Math.Max(0, xunten)
        xunten = Math.Min(bild.Width - 1, xunten)
        Dim yunten As Integer = rec.Y
        yunten = Math.Max(0, yunten)
        yunten = Math.Min(yunten, bild.Height - 1)
        ' The end is derived from the clamped start. With X = 10 and Width = 20, columns 10 to 29
        ' are handled. A width of 0 makes the end smaller than the start, so no pixel is touched.
        Dim xoben As Integer = xunten + rec.Width - 1
        xoben = Math.Max(0, xoben)
        xoben = Math.Min(xoben, bild.Width - 1)
        Dim yoben As Integer = yunten + rec.Height - 1
        yoben = Math.Max(0, yoben)
        yoben = Math.Min(yoben, bild.Height - 1)
        Dim y, x As Integer
        For y = yunten To yoben
            For x = xunten To xoben
                ' A transp outside 0 to 255 makes FromArgb throw. The empty Catch then skips that
                ' pixel silently.
                Try
                    farbe = bild.GetPixel(x, y)
                    If farbe.A > 0 Then
                        farbln = Color.FromArgb(transp, farbe.R, farbe.G, farbe.B)
                        bild.SetPixel(x, y, farbln)
                    End If
                Catch ex As Exception
                End Try
            Next
        Next
    End Sub
    ''' <summary>
    ''' Within the clamped rectangle, every pixel whose colour is not transp becomes fully
    ''' transparent, so only exact matches of transp stay visible there. Pixels outside rec are
    ''' untouched.
    ''' </summary>
    Public Sub mache_rechteckfarben_transparent(ByRef bild As Bitmap, rec As RectangleF, transp As Color)
        Dim farbe, farbln As Color
        Dim xunten As Integer = rec.X
        xunten = Math.Max(0, xunten) : xunten = Math.Min(bild.Width - 1, xunten)
        Dim yunten As Integer = rec.Y
        yunten = Math.Max(0, yunten) : yunten = Math.Min(yunten, bild.Height - 1)
        Dim xoben As Integer = xunten + rec.Width - 1
        xoben = Math.Max(0, xoben) : xoben = Math.Min(xoben, bild.Width - 1)
        Dim yoben As Integer = yunten + rec.Height - 1
        yoben = Math.Max(0, yoben) : yoben = Math.Min(yoben, bild.Height - 1)
        Dim y, x As Integer
        For y = yunten To yoben
            For x = xunten To xoben
                Try
                    farbe = bild.GetPixel(x, y)
                    If farbe <> transp Then
                        farbln = Color.FromArgb(0, farbe.R, farbe.G, farbe.B)
                        bild.SetPixel(x, y, farbln)
                    End If
                Catch ex As Exception
                End Try
            Next
        Next
    End Sub
    ''' <summary>
    ''' Copies the pixels of vonrec, including their alpha, from vonbild to the top-left corner of
    ''' zubild. Source pixel (xvon, yvon) goes to (0, 0), so zubild may be smaller than vonbild but
    ''' must hold the clamped region.
    ''' </summary>
    Public Sub uebertrage_transparenz(vonbild As Bitmap, ByRef zubild As Bitmap, vonrec As RectangleF)
        'bei den Angaben wird locker bleibe hier nach dem komma gerechnet, entsprechend  muss mann sich also ggf. bis auf den pixel runterkalibrieren
        Dim xvon As Integer = vonrec.X
        Dim yvon As Integer = vonrec.Y
        ' The end is computed from the unclamped start. Example: X = -3 and Width = 10 give
        ' columns 0 to 6 after clamping.
        Dim xbis As Integer = xvon + vonrec.Width - 1
        Dim ybis As Integer = yvon + vonrec.Height - 1
        'dann fläche  auf Bildgröße begrenzen
        xvon = Math.Max(0, xvon)
        xvon = Math.Min(xvon, vonbild.Width - 1)
        yvon = Math.Max(0, yvon)
        yvon = Math.Min(yvon, vonbild.Height - 1)
        xbis = Math.Max(0, xbis)
        xbis = Math.Min(xbis, vonbild.Width - 1)
        ybis = Math.Max(0, ybis)
        ybis = Math.Min(ybis, vonbild.Height - 1)
        'Bild abpixeln und in neuem bild schreiben.
        'den pixelunterschied ermöglicht auch die übetragung von einem großen auf ein kleines bild
        Dim x, y As Integer
        Dim xmin, ymin As Integer
        Dim f As Color
        For y = yvon To ybis
            For x = xvon To xbis
                xmin = x - xvon
                ymin = y - yvon

                f = vonbild.GetPixel(x, y)
                ' SetPixel is not guarded here. A zubild smaller than the region throws to the
                ' caller.
                zubild.SetPixel(xmin, ymin, f)
            Next
        Next
    End Sub
    ''' <summary>
    ''' Searches step by step for a pixel font size at which te, drawn black on white, has an ink
    ''' height of at least h. The ink height runs from the first to the last non-white row. It
    ''' returns that size multiplied by the print factor and stores the unscaled size in
    ''' momentane_ebenenfontgröße.
    ''' </summary>
    Public Function bildmass(ByVal te As String, ByVal fo As Font, ByVal h As Single, ByVal fsize As Single) As Single 'fsize wird gegen millimeterfehler verwendet. in the past warne immer der Text 'umiapkAg' verwendet worden
        Dim bi As Bitmap
        Dim s As SizeF
        Dim farbe As Color
        Dim aktu_Fontgröße As Single = 0    'pixel
        Dim txta As String = te
        Dim farbfund As Boolean = False
        Dim ux As Integer
        Dim uy As Integer
        Dim oy As Integer
        Dim unten As Integer
        Dim oben As Integer
        Dim höhe As Single
        Dim doku As fe_info = info(aktuelles_fenster)
        Dim schrift As Font
        Dim i As Integer
        ' fe_druckmass is read as a percentage, so 150 gives dm = 1.5. The start size and the
        ' target height are divided by it.
        Dim dm As Single = doku.fe_druckmass / 100
        ' The search starts at fsize/dm, but never below 6 pixels. The loop can only make the font
        ' larger.
        aktu_Fontgröße = Math.Max(6, fsize / dm)
        höhe = h / dm
        If Hauptfenster.malgruppe.Visible Then
            bildtext.ToolStripProgressBar1.Maximum = höhe + 100
        End If
        Hauptfenster.Cursor = Cursors.WaitCursor
        Do While i < höhe
            schrift = New Font(fo.FontFamily.Name, aktu_Fontgröße, neustil(fo.FontFamily, fo.Style), GraphicsUnit.Pixel)    'neues Fontobjekt bilden
            bi = New Bitmap(10, 10)
            Using g As Graphics = Graphics.FromImage(bi)
                ' A throwaway 10x10 bitmap is used just to get a Graphics for measuring. The real
                ' canvas is sized from the result.
                s = g.MeasureString(txta, schrift) 'größe des strings
            End Using
            bi.Dispose()
            bi = New Bitmap(CInt(s.Width), CInt(s.Height))   'Bild passend zu dem string bilden
            Using g As Graphics = Graphics.FromImage(bi)
                g.Clear(Color.White)
                g.DrawString(txta, schrift, Brushes.Black, 0, 0) 'string zeichnen
            End Using
            'nun Bild abscannem
            For uy = 0 To bi.Height - 1   'Ränder abtasten
                For ux = 0 To bi.Width - 1
                    farbe = bi.GetPixel(ux, uy)
                    farbfund = farbe <> Color.FromArgb(255, 255, 255, 255)
                    If farbfund Then Exit For
                Next
                If farbfund Then Exit For
            Next
            unten = uy 'Rand gesetzt
            ' The bottom scan runs upward, so oben is the lowest ink row and oben - unten is the
            ' ink height in pixels.
            For oy = bi.Height - 1 To 0 Step -1
                For ux = 0 To bi.Width - 1
                    farbe = bi.GetPixel(ux, oy)
                    farbfund = farbe <> Color.FromArgb(255, 255, 255, 255)
                    If farbfund Then Exit For
                Next
                If farbfund Then Exit For
            Next
            oben = oy
            bi.Dispose()
            'anpassung der Fontgröße erfolgt iterativ
            i = oben - unten
            ' The step is half the remaining gap, but at least 0.7. Example: target 40 and
            ' measured 30 add 5, while measured 39 adds 0.7. The size is raised after every
            ' measurement, including the one that ends the loop.
            aktu_Fontgröße += Math.Max(0.7, (höhe - i) / 2)
            schrift.Dispose()
            If Hauptfenster.malgruppe.Visible Then
                bildtext.ToolStripProgressBar1.Value = i
            End If
        Loop

        Hauptfenster.Cursor = Cursors.Default
        If Hauptfenster.malgruppe.Visible Then bildtext.ToolStripProgressBar1.Value = 0

        momentane_ebenenfontgröße = aktu_Fontgröße
        ' Multiplying by dm undoes the division at the start, so the result is in the same scale
        ' as fsize.
        Return (aktu_Fontgröße * dm)
    End Function
    ''' <summary>
    ''' Looks for a style that lets a font named fn be created. It tries fos first, then the styles
    ''' numbered 0 upward, covering the Bold, Italic, Underline and Strikeout flag combinations.
    ''' </summary>
    Public Function stilkorrektur(fn As String, fos As FontStyle) As FontStyle
        Dim retfos As FontStyle = fos
        Dim t As Integer
        Dim ok As Boolean = False
        Dim ff As Font
        t = 0
        While Not (ok Or t = 16)
            Try
                ff = New Font(fn, 20, retfos, GraphicsUnit.Pixel)
                ff.Dispose()
                ok = True
            Catch ex As Exception
                ' After a failure, the next attempt uses style t. A failing fos is followed by
                ' Regular (0), then Bold (1), and so on. Once t reaches 16 the loop stops and
                ' returns the last assigned style.
                retfos = t
            End Try
            t += 1
        End While
        Return retfos
    End Function
    ''' <summary>
    ''' Reads the size and unit from the main window and turns them into a target height in pixels.
    ''' That height goes to bildmass, which returns the matching font size.
    ''' </summary>
    Public Function neue_fontgröße(fo As Font) As Single
        Dim ges, fu As Single
        Dim szwert As Single
        Dim einheit As String
        Dim fg As Single
        With Hauptfenster
            ' A non-numeric size text makes the String-to-Single conversion throw to the caller.
            ' An empty text means 10.
            If .textgroessen.Text > "" Then
                szwert = .textgroessen.Text
            Else
                szwert = 10
            End If
            einheit = .texteinheit.Text
            Select Case einheit
                ' "Llg" includes the descender of g in the measured height, while "Ll" measures
                ' only up to the baseline.
                Case "Pixel (incl. Unterlänge)"
                    ges = szwert
                    fg = bildmass("Llg", fo, ges, szwert) 'hier wird fg nämlich in pixel benötigt und nicht um millimeterfehler zu umgehen wiedie rs integerzahl
                Case "Pixel (nur Oberlänge)"
                    ges = szwert
                    fg = bildmass("Ll", fo, ges, szwert)
                Case "mm (incl.Unterlänge)"
                    ' Millimetres become pixels through 25.4 mm per inch and the vertical
                    ' resolution. For example, 10 mm at 300 dpi gives about 118.1 pixels.
                    ges = szwert / 25.4 * momentane_auflösungy
                    fg = bildmass("Llg", fo, ges, szwert) 'die errechnung der Anzahl Pixel muss immer aus einem Vielfachen erfolgen. (in der vergangenheit lautete literal 'umiapkAg') jetzt als var text.
                Case "mm (nur Oberlänge)"
                    ges = szwert / 25.4 * momentane_auflösungy
                    fg = bildmass("Ll", fo, ges, szwert) 'die errechnung der Anzahl Pixel muss immer aus einem Vielfachen erfolgen. (in der vergangenheit lautete literal 'umiapkAg') jetzt als var text.
                ' An unknown unit is treated like pixels including the descender.
                Case Else
                    ges = szwert
                    fg = bildmass("Llg", fo, ges, szwert) 'hier wird fg nämlich in pixel benötigt und nicht um millimeterfehler zu umgehen wiedie rs integerzahl
            End Select
        End With
        Return fg
    End Function
    ''' <summary>
    ''' Draws the text ti onto bild with its opacity set to alpha, optionally with a black shadow
    ''' offset by schatten pixels. It renders into a white scratch bitmap, turns white into
    ''' transparency, sets the alpha of all remaining pixels, and then draws the scratch onto bild.
    ''' </summary>
    Public Sub schreibe_text_transparent(ByRef bild As Bitmap, ti As textinfo, alpha As Integer, schatten As Integer)
        Dim schrift As Font
        Dim s As SizeF
        Dim u As rechteckf
        Dim ti2 As textinfo = ti
        Dim ti_schatten As textinfo = ti
        Dim scbild As Bitmap
        Dim pfa As Color

        ' If the font cannot be created with the requested style, Regular, Bold, Italic and
        ' Underline are tried in that order. A failure of the last one throws to the caller.
        Try
            schrift = New Font(ti.fontname, ti.fontgrösse, ti.fontdarstellung, GraphicsUnit.Pixel)   'neues Fontobjekt bilden
        Catch
            Try
                schrift = New Font(ti.fontname, ti.fontgrösse, FontStyle.Regular, GraphicsUnit.Pixel)
            Catch
                Try
                    schrift = New Font(ti.fontname, ti.fontgrösse, FontStyle.Bold, GraphicsUnit.Pixel)
                Catch
                    Try
                        schrift = New Font(ti.fontname, ti.fontgrösse, FontStyle.Italic, GraphicsUnit.Pixel)
                    Catch
                        schrift = New Font(ti.fontname, ti.fontgrösse, FontStyle.Underline, GraphicsUnit.Pixel)
                    End Try
                End Try
            End Try
        End Try
        Using g As Graphics = Graphics.FromImage(bild)
            s = g.MeasureString(ti.inhalt, schrift)
            ' The measured box is enlarged by 10 percent in each direction. umhüllung then returns
            ' the rectangle used to size the scratch for ti.winkel.
            s.Width = s.Width + s.Width * 0.1
            s.Height = s.Height + s.Height * 0.1
            u = umhüllung(0, 0, s.Width, s.Height, ti.winkel)
        End Using
        schrift.Dispose()
        scbild = New Bitmap(CInt(u.right - u.left), CInt(u.bottom - u.top))
        Using g As Graphics = Graphics.FromImage(scbild)
            g.Clear(Color.White)
        End Using
        ' Shifting by -left and -top puts the rectangle's corner at the scratch origin. The later
        ' draw at ti.x + u.left and ti.y + u.top undoes this shift.
        ti2.x = -u.left : ti2.y = -u.top
        ' The shadow is drawn before the text, so the text covers it where they overlap.
        If schatten > 0 Then
            ti_schatten.x = -u.left + schatten : ti_schatten.y = -u.top + schatten : ti_schatten.fontfarbe = New SolidBrush(Color.FromArgb(255, 0, 0, 0))
            schreibe_text_neu(ti_schatten, scbild, 1, 1)
        End If
        schreibe_text_neu(ti2, scbild, 1, 1)
        ' Pure white pixels in the text or shadow also become transparent here, because they match
        ' the background.
        scbild.MakeTransparent(Color.White)
        Dim ox, oy As Integer
        For oy = 0 To scbild.Height - 1
            For ox = 0 To scbild.Width - 1
                pfa = scbild.GetPixel(ox, oy)
                If pfa.A <> 0 Then scbild.SetPixel(ox, oy, Color.FromArgb(alpha, pfa.R, pfa.G, pfa.B))
            Next
        Next
        Using g As Graphics = Graphics.FromImage(bild)
            g.DrawImage(scbild, ti.x + u.left, ti.y + u.top, scbild.Width, scbild.Height)
        End Using
        scbild.Dispose()
    End Sub
    ''' <summary>
    ''' Returns sty if the family supports it. Otherwise it returns the first supported style among
    ''' Regular, Italic, Bold and Underline, and finally Strikeout without a check.
    ''' </summary>
    Public Function neustil(f As FontFamily, sty As FontStyle) As FontStyle
        If f.IsStyleAvailable(sty) Then Return sty
        If f.IsStyleAvailable(FontStyle.Regular) Then Return FontStyle.Regular
        If f.IsStyleAvailable(FontStyle.Italic) Then Return FontStyle.Italic
        If f.IsStyleAvailable(FontStyle.Bold) Then Return FontStyle.Bold
        If f.IsStyleAvailable(FontStyle.Underline) Then Return FontStyle.Underline
        Return FontStyle.Strikeout
    End Function
    ''' <summary>
    ''' Replaces the bitmap of the first ebenen entry that belongs to aktuelles_fenster with a copy
    ''' of btm. The search stops at index 5000, and if nothing matches, nothing changes.
    ''' </summary>
    Public Sub übertrage_bild_in_ebene_0(fensternummer As Integer, btm As Bitmap)
        Dim i As Integer = 0
        While Not (ebenen(i).fensternummer = aktuelles_fenster Or i = 5000)
            i += 1
        End While
        If i < 5000 Then
            Dim altbild As Bitmap = ebenen(i).bild
            ' The layer stores its own copy, so the caller keeps owning btm and may dispose it.
            ebenen(i).bild = New Bitmap(btm)
            ' The old bitmap is disposed only when it is not btm itself, so the caller's bitmap
            ' stays usable.
            If altbild IsNot Nothing AndAlso altbild IsNot btm Then altbild.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Forces a full garbage collection and runs pending finalizers. On NT-based Windows it then
    ''' asks the system to trim the process working set.
    ''' </summary>
    Public Sub FlushMemory()
        GC.Collect()
        GC.WaitForPendingFinalizers()
        If (Environment.OSVersion.Platform = PlatformID.Win32NT) Then
            ' Passing -1 for both sizes to SetProcessWorkingSetSize asks Windows to remove as many
            ' pages as possible from the working set.
            SetProcessWorkingSetSize(Process.GetCurrentProcess().Handle, -1, -1)
        End If
    End Sub
End Module
