''' <summary>
''' Batch conversion dialog: every picture of the chosen source type in one folder is written in the
''' chosen target format to another folder. PCZ and PPZ files are a 64-byte header followed by a BMP
''' or a JPEG picture respectively. Existing files are never overwritten.
''' </summary>
Public Class umwandeln

#Region "Ereignisse"
    ''' <summary>
    ''' abbruch also carries DialogResult Cancel, so closing here ends the dialog with Cancel.
    ''' </summary>
    Private Sub abbruch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles abbruch.Click
        ' While start_Click runs, this button is disabled, so this handler only closes the dialog
        ' before a start, after a run has ended, or after Cancel was chosen in an error box.
        ' Closing does not undo files already written to the target folder.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Checks both folders and collects the source files of the chosen type. Each file is then
    ''' handled once for the chosen target: its name is split up, a file whose target path is its
    ''' own path is skipped, a free target name is chosen, and the conversion follows the source
    ''' extension. A failing file shows an error with the choice to skip it or stop.
    ''' </summary>
    Private Sub start_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles start.Click
        ' xx is the index shared by every target loop below, and it also names the failing file in
        ' the error box. dateiname receives the part of the path after the last directory
        ' separator.
        Dim xx As Integer, dateiname As String, quellverzeichnis As String
        ' pczheader1 is filled by every PCZ or PPZ read and read by every header write during one
        ' click. fibild receives a FreeImage handle only in the black-and-white branch, where it
        ' is loaded and unloaded once per file.
        Dim pczheader1 As pczheader, fibild As FreeImage.FIBITMAP
        ' The field must be filled in before the folder is checked. On either failure, focus goes
        ' back to the field and the run does not start.
        If quellordnertext.Text > "" Then
            ' Directory.Exists returns False for a missing folder, for a path that names a file,
            ' and for a path that cannot be accessed, so all of these show the same message.
            If System.IO.Directory.Exists(quellordnertext.Text) = False Then
                ' Focus and selection are set before the message box opens, so when the box closes
                ' the rejected path is already highlighted and typing replaces it.
                quellordnertext.Focus()
                quellordnertext.SelectAll()
                MsgBox("Dieser Quellordner existiert nicht, bitte bestimmen Sie ihn mit der Suchfunktion!", , "Quellordner")
                ' Leaving here happens before abbruch is disabled and before any file is
                ' collected, so nothing has to be restored.
                Exit Sub
            End If
        Else
            ' An empty field has nothing to select, so unlike the branch above only the focus is
            ' moved.
            quellordnertext.Focus()
            MsgBox("Bitte geben Sie ein Quellverzeichnis an!", , "Quellverzeichnis")
            Exit Sub
        End If

        ' The target folder is checked only after the source has passed, using the same two steps.
        ' A valid source with a missing target still stops before any file is collected.
        If zielordnertext.Text > "" Then
            If System.IO.Directory.Exists(zielordnertext.Text) = False Then
                zielordnertext.Focus()
                zielordnertext.SelectAll()
                MsgBox("Dieser Zielordner existiert nicht, bitte geben Sie ihn mithilfe der Suchfunktion an!", , "Zielodrner")
                Exit Sub
            End If
        Else
            ' As with the source, an empty target field only gets the focus back.
            zielordnertext.Focus()
            MsgBox("Bitte geben Sie einen Zielordner an!", , "Zielordner")
            Exit Sub
        End If

        ' ffile is passed to sammle_files together with the folder text and the filter. Afterwards
        ' every loop reads its elements as full paths and cuts each one at the last directory
        ' separator. ffilter becomes the semicolon-separated pattern list chosen next.
        Dim ffile(0) As String, ffilter As String = "*.*"
        ' The dialog has no control box, and abbruch is its only close button. Disabling it keeps
        ' the form open while files are written. Both the cancel choice in the error dialog and
        ' the end of the run enable it again.
        abbruch.Enabled = False
        ' These case texts must match the quellart items in the designer exactly, including
        ' "TIF,TIFF" without a space. A text that matches no case leaves the filter at *.*.
        Select Case quellart.Text
            ' The combined list covers the extensions that the target branches below know. Each
            ' target branch then decides per extension whether a file is copied, converted or left
            ' alone.
            Case "Alle Bilder, die Cydanor bearbeiten kann"
                ffilter = "*.pcz;*.ppz;*.bmp;*.jpg;*.jpeg;*.tif;*.gif;*.png;*.wmf;*.ico"
            Case "PCZ"
                ffilter = "*.pcz"
            Case "PPZ"
                ffilter = "*.ppz"
            Case "BMP (Windows Bitmap)"
                ffilter = "*.bmp"
            ' Both spellings are collected. Every target branch treats a .jpg and a .jpeg source
            ' the same way, and the JPG target writes both under .jpg.
            Case "JPG, JPEG"
                ffilter = "*.jpg;*.jpeg"
            Case "TIF,TIFF"
                ' Both TIFF spellings are collected here, and the TIF target writes both under
                ' .tif.
                ffilter = "*.tif;*.tiff"
            Case "GIF"
                ffilter = "*.gif"
            Case "PNG"
                ffilter = "*.png"
            Case "WMF"
                ffilter = "*.wmf"
            Case "ICO"
                ffilter = "*.ico"
        End Select

        quellverzeichnis = quellordnertext.Text & IO.Path.DirectorySeparatorChar
        Call sammle_files(ffile, quellordnertext.Text, ffilter)
        ' Only a non-empty list prepares the bar and runs a target branch. With an empty list, the
        ' Else branch names the filter that found nothing.
        If ffile.Length > 0 Then
            ' Value runs from 0 to Length-1, so the last file fills the bar. With 5 files, Maximum
            ' is 4 and the fifth file sets Value to 4.
            ProgressBar1.Maximum = ffile.Length - 1
            ' Value is set back to 0 because every click on start reuses the same bar. Without
            ' this, a second run would start where the first one ended.
            ProgressBar1.Value = 0

            ' The separator is appended once, so every target name below is built as
            ' zielverzeichnis, then the base name, then the extension, with no further separator
            ' handling.
            Dim zielverzeichnis As String = zielordnertext.Text & IO.Path.DirectorySeparatorChar
            ' dateinendung is the upper-cased source extension that selects the conversion.
            ' neuname is the output path, and dateinamenlänge is the number of characters after
            ' the last separator.
            Dim neuname As String, dateinendung As String, dateinamenlänge As Integer
            ' restdateiname is the file name without its last extension. It is the base for every
            ' candidate output name of the current file.
            Dim restdateiname As String, indexd As Integer

            ' These case texts must match the zielart items in the designer exactly. A text that
            ' matches no case converts nothing, but the run still ends with FERTIG.
            Select Case zielart.Text
                ' PCZ target: every output is a 64-byte header followed by BMP bytes. A PCZ source
                ' is copied, a PPZ source keeps its header while its JPEG picture is re-encoded,
                ' and a plain picture gets a newly built header.
                Case "PCZ"
                    ' Files written earlier in the run can push later files with the same base
                    ' name onto numbered names. Example: foto.jpg and then foto.png in the list
                    ' become foto.pcz and foto_0.pcz.
                    For xx = 0 To ffile.Length - 1
                        ' The Try covers parsing, reading, decoding and writing of this one file.
                        ' Any exception in those steps goes to the skip-or-stop box below instead
                        ' of ending the loop.
                        Try
                            ' Worked example for C:\bilder\foto.neu.jpg: indexd is 10, dateiname
                            ' is foto.neu.jpg, dateinendung is JPG (the text after the last dot,
                            ' upper-cased) and restdateiname is foto.neu. A name without a dot
                            ' gives a Substring length of -1 for restdateiname, which throws and
                            ' ends in the error dialog for that file.
                            indexd = ffile(xx).LastIndexOf(IO.Path.DirectorySeparatorChar) + 1
                            ' For C:\bilder\foto.neu.jpg, which has 22 characters, this gives 22 -
                            ' 10 = 12, the length of foto.neu.jpg.
                            dateinamenlänge = ffile(xx).Length - indexd
                            dateiname = ffile(xx).Substring(indexd, dateinamenlänge)
                            ' The extension length is the name length minus the position one past
                            ' the last dot: 12 - 8 - 1 = 3 for foto.neu.jpg. A name ending in a
                            ' dot gives an empty extension, which matches no case below, so
                            ' nothing is written for it.
                            dateinendung = dateiname.Substring(dateiname.LastIndexOf(".") + 1, dateiname.Length - dateiname.LastIndexOf(".") - 1).ToUpper
                            restdateiname = dateiname.Substring(0, dateiname.LastIndexOf("."))
                            ' The new extension is always lower case, whatever case the source
                            ' used. For example, FOTO.JPG becomes FOTO.pcz.
                            neuname = zielverzeichnis & restdateiname & ".pcz"
                            ' When source and target folder are the same and the source already
                            ' has the target extension, the target name equals the source path.
                            ' Windows file names ignore case, so this comparison does too. Such a
                            ' file is skipped entirely rather than being copied onto itself.
                            If ffile(xx).ToUpper <> neuname.ToUpper Then
                                indexd = 0
                                ' Existing files are never overwritten. If the plain name is
                                ' taken, numbered names are tried from _0 upward. Example: with
                                ' foto.pcz and foto_0.pcz present, the output becomes foto_1.pcz.
                                ' indexd is reused here as the counter because its earlier value
                                ' is no longer needed.
                                Do Until IO.File.Exists(neuname) = False
                                    ' Every candidate is built from the same restdateiname, so
                                    ' numbers never stack: after foto_0.pcz comes foto_1.pcz, not
                                    ' foto_0_0.pcz.
                                    neuname = zielverzeichnis & restdateiname & "_" & indexd.ToString & ".pcz"
                                    ' The counter is raised after it is used, so the first
                                    ' numbered name ends in _0.
                                    indexd = indexd + 1
                                Loop
                                ' The upper-cased extension alone selects the conversion. An
                                ' extension found in no case, which can happen when the filter
                                ' stayed at *.*, writes nothing here but still moves the bar.
                                Select Case dateinendung
                                    ' A PCZ source is copied as it is. Its stored header therefore
                                    ' reaches the target unchanged, without the Abs and 0-to-100
                                    ' rules that the converting paths apply to the scale.
                                    Case "PCZ"
                                        ' CopyFile is called without overwrite, and the loop above
                                        ' has already made sure the target name is free.
                                        My.Computer.FileSystem.CopyFile(ffile(xx), neuname)
                                    ' PPZ to PCZ: the source is read completely and its streams
                                    ' are closed before the target is opened, so in this case the
                                    ' source and target files are not open at the same time.
                                    Case "PPZ"
                                        ' pczbyte receives the bytes after the header, which for a
                                        ' PPZ are the JPEG picture.
                                        Dim pczbyte() As Byte
                                        With pczheader1
                                            Dim realmassBinaryWriter As System.IO.BinaryReader
                                            ' FileAccess.Read opens the source for reading only.
                                            Using fs As New System.IO.FileStream(ffile(xx), System.IO.FileMode.Open, System.IO.FileAccess.Read)
                                                Using streamReader As New System.IO.BinaryReader(fs)
                                                    ' realmassBinaryWriter is a second reference to the
                                                    ' reader of this Using block. All reads below go
                                                    ' through it, and End Using disposes the one object
                                                    ' that both names point to.
                                                    realmassBinaryWriter = streamReader
                                                    ' A stored negative scale is taken as positive, and
                                                    ' a scale of 0 becomes 100, so a zero or negative
                                                    ' stored scale is not passed on to the written
                                                    ' header.
                                                    .druckmasstab = Math.Abs(realmassBinaryWriter.ReadSingle())
                                                    If .druckmasstab = 0 Then .druckmasstab = 100
                                                    .ansicht = realmassBinaryWriter.ReadSingle()
                                                    ' The two resolution fields are read as Int32, while
                                                    ' their neighbours are Single. Both types take four
                                                    ' bytes, so swapping them would not shift later
                                                    ' fields but would give wrong values.
                                                    .auflösungx = realmassBinaryWriter.ReadInt32()
                                                    .auflösungy = realmassBinaryWriter.ReadInt32()
                                                    .realmass = realmassBinaryWriter.ReadSingle()
                                                    .nully = realmassBinaryWriter.ReadSingle()
                                                    .breite = realmassBinaryWriter.ReadSingle()
                                                    .höhe = realmassBinaryWriter.ReadSingle()
                                                    .startx = realmassBinaryWriter.ReadSingle()
                                                    .starty = realmassBinaryWriter.ReadSingle()
                                                    .zuordnung = realmassBinaryWriter.ReadInt32()
                                                    .schirm = realmassBinaryWriter.ReadInt32()
                                                    .hintergrund = realmassBinaryWriter.ReadInt32()
                                                    .transparente_farbe = realmassBinaryWriter.ReadInt32()
                                                    .transparent = realmassBinaryWriter.ReadSingle()
                                                    .halbtransparenz = realmassBinaryWriter.ReadSingle()
                                                    ' The header fields read above take 64 bytes:
                                                    ' sixteen 4-byte values (two Single, two Integer,
                                                    ' six Single, four Integer, two Single). The length
                                                    ' asked for is the file length minus Len(pczheader1)
                                                    ' plus 4. ReadBytes returns fewer bytes when the
                                                    ' stream ends first, so the array never runs past
                                                    ' the file. For a 10,064-byte file the picture is
                                                    ' the last 10,000 bytes.
                                                    Dim BildLaenge1 As Integer = CInt(fs.Length - Len(pczheader1) + 4)
                                                    ' Reading continues at the stream position after the
                                                    ' sixteen header values, so pczbyte starts at the
                                                    ' first picture byte.
                                                    pczbyte = realmassBinaryWriter.ReadBytes(BildLaenge1)
                                                    realmassBinaryWriter = Nothing
                                                End Using
                                            End Using
                                            ' dasbild1 is declared outside the Using blocks so it
                                            ' can be released after the target file is written.
                                            Dim dasbild1 As Bitmap
                                            Dim bildbyte1() As Byte
                                            ' Bitmap.FromStream needs its stream open for as long
                                            ' as the image is used. The re-encode to BMP therefore
                                            ' happens inside this Using block, before the
                                            ' MemoryStream is disposed.
                                            Using bildmemorystream1 As New IO.MemoryStream(pczbyte)
                                                ' FromStream is inherited from Image and returns an
                                                ' Image, which CType narrows to Bitmap. The decoder
                                                ' is chosen from the bytes themselves, not from any
                                                ' extension.
                                                dasbild1 = CType(Drawing.Bitmap.FromStream(bildmemorystream1), Bitmap)
                                                ' A second MemoryStream collects the BMP encoding,
                                                ' so the whole picture can be written after the
                                                ' header in a single call.
                                                Using msWrite1 As New IO.MemoryStream
                                                    ' A PCZ carries a BMP payload, so the JPEG picture
                                                    ' of the PPZ is decoded and written out again as
                                                    ' BMP. The header fields are carried over unchanged.
                                                    dasbild1.Save(msWrite1, System.Drawing.Imaging.ImageFormat.Bmp)
                                                    ' ToArray copies the encoded bytes out of msWrite1,
                                                    ' so bildbyte1 stays valid after the Using block
                                                    ' disposes the stream.
                                                    bildbyte1 = msWrite1.ToArray()
                                                End Using
                                            End Using
                                            ' FileMode.Create would replace an existing file, but
                                            ' neuname is the name that the numbering loop found
                                            ' free.
                                            Using fs As New System.IO.FileStream(neuname, System.IO.FileMode.Create)
                                                Using binw As New System.IO.BinaryWriter(fs)
                                                    ' The write order must match the read order field
                                                    ' for field, because the file holds only positions
                                                    ' and no field names. BinaryReader and BinaryWriter
                                                    ' both use little-endian, so a header read and
                                                    ' written back keeps the same layout.
                                                    binw.Write(.druckmasstab)
                                                    binw.Write(.ansicht)
                                                    binw.Write(.auflösungx)
                                                    binw.Write(.auflösungy)
                                                    binw.Write(.realmass)
                                                    binw.Write(.nully)
                                                    binw.Write(.breite)
                                                    binw.Write(.höhe)
                                                    binw.Write(.startx)
                                                    binw.Write(.starty)
                                                    binw.Write(.zuordnung)
                                                    binw.Write(.schirm)
                                                    binw.Write(.hintergrund)
                                                    binw.Write(.transparente_farbe)
                                                    binw.Write(.transparent)
                                                    binw.Write(.halbtransparenz)
                                                    ' Write with a byte array writes the raw bytes with
                                                    ' no length prefix. The picture therefore follows
                                                    ' the last header field directly, and a reader finds
                                                    ' it by reading to the end of the file.
                                                    binw.Write(bildbyte1)
                                                End Using
                                            End Using
                                            ' dasbild1 is released only here, after both
                                            ' MemoryStreams are gone. Its BMP bytes were already
                                            ' copied into bildbyte1 and written.
                                            dasbild1.Dispose()

                                        End With
                                    ' Plain pictures are decoded with the Bitmap constructor, and
                                    ' their header is built from defaults instead of being read.
                                    Case "BMP", "JPG", "JPEG", "GIF", "PNG", "TIF", "TIFF", "WMF", "ICO"
                                        ' The Bitmap keeps the source file open until the Dispose
                                        ' after the header is written.
                                        Dim dasbild As New Bitmap(ffile(xx))
                                        ' bildbyte0 receives the BMP encoding that is written
                                        ' after the header.
                                        Dim bildbyte0() As Byte
                                        Using msWrite As New IO.MemoryStream
                                            ' A PCZ always stores the BMP encoding of the picture
                                            ' after the header, whatever the source format was.
                                            dasbild.Save(msWrite, System.Drawing.Imaging.ImageFormat.Bmp)
                                            bildbyte0 = msWrite.ToArray()
                                        End Using
                                        ' The target file is created only after the picture has
                                        ' been decoded and encoded, so a source that cannot be
                                        ' read leaves no empty file in the target folder.
                                        Using fs As New System.IO.FileStream(neuname, System.IO.FileMode.Create)
                                            Using binw As New System.IO.BinaryWriter(fs)
                                                With pczheader1
                                                    ' 100 is the same value the readers substitute for a
                                                    ' stored scale of 0.
                                                    .druckmasstab = 100

                                                    ' Header defaults for a plain picture: print scale
                                                    ' and view 100, screen DPI, real size from the
                                                    ' active window, zero origin, picture size, no
                                                    ' assignment and a white background. The order is
                                                    ' the same as in the reader.
                                                    binw.Write(.druckmasstab)

                                                    ' Each field is written right after it is set, so
                                                    ' the order of these set-and-write pairs defines the
                                                    ' header layout.
                                                    .ansicht = 100
                                                    binw.Write(.ansicht)
                                                    ' The resolution fields take the DPI of the display
                                                    ' showing this dialog. On a 96 DPI screen,
                                                    ' auflösungx and auflösungy are 96, and schirm below
                                                    ' is set to the same 96.
                                                    Using grafix As Graphics = Graphics.FromHwnd(Me.Handle)
                                                        ' CInt rounds the Single DPI values, so a 120 DPI
                                                        ' display gives 120 for both fields. The Using block
                                                        ' releases the Graphics before writing continues.
                                                        .auflösungx = CInt(grafix.DpiX)
                                                        .auflösungy = CInt(grafix.DpiY)
                                                    End Using
                                                    binw.Write(.auflösungx)
                                                    binw.Write(.auflösungy)
                                                    '-----------------------------------------
                                                    .realmass = info(aktuelles_fenster).fe_realmass
                                                    ' nully is 0 for every plain picture. Only sources
                                                    ' that already carry a header keep a stored value.
                                                    .nully = 0
                                                    ' realmass comes from the info entry at index
                                                    ' aktuelles_fenster, not from the picture. It is the
                                                    ' same for every plain picture unless that entry
                                                    ' changes during the run.
                                                    binw.Write(.realmass)
                                                    binw.Write(.nully)
                                                    '-------------------------------
                                                    .breite = dasbild.Width
                                                    .höhe = dasbild.Height
                                                    binw.Write(.breite)
                                                    binw.Write(.höhe)
                                                    ' A new header always places the picture at the
                                                    ' origin 0,0.
                                                    .startx = 0
                                                    .starty = 0
                                                    binw.Write(.startx)
                                                    binw.Write(.starty)
                                                    ' zuordnung is written as 0 for every plain picture.
                                                    .zuordnung = 0
                                                    binw.Write(.zuordnung)
                                                    .schirm = .auflösungx
                                                    binw.Write(.schirm)
                                                    ' Color.White.ToArgb is &HFFFFFFFF, stored as the
                                                    ' Integer -1.
                                                    .hintergrund = Color.White.ToArgb
                                                    binw.Write(.hintergrund)
                                                    ' transparente_farbe, transparent and
                                                    ' halbtransparenz are not assigned in this branch.
                                                    ' They are written with whatever pczheader1 holds at
                                                    ' this point, which can be values read from an
                                                    ' earlier PCZ or PPZ file of the same run.
                                                    binw.Write(.transparente_farbe)
                                                    binw.Write(.transparent)
                                                    binw.Write(.halbtransparenz)
                                                    ' The BMP bytes follow the 64 header bytes, so the
                                                    ' file is 64 bytes longer than the BMP encoding.
                                                    binw.Write(bildbyte0)
                                                End With
                                            End Using
                                        End Using
                                        dasbild.Dispose()

                                End Select

                                ' In this branch only copied or converted files advance the bar. A
                                ' file skipped because its target path equals its source leaves
                                ' the bar where it was.
                                ProgressBar1.Value = xx
                            End If
                        Catch ex As Exception
                            ' OK skips this file and continues with the next one; Cancel stops the
                            ' whole run. Files already written stay in the target folder. The
                            ' button keeps the text ABBRUCH, because FERTIG is only set at the end
                            ' of a full run. Chr(13) starts the exception text on a new line.
                            Dim antwort As MsgBoxResult = MsgBox("file: " & ffile(xx) & " konnte nicht kopiert werden!" & Chr(13) & ex.ToString, MsgBoxStyle.OkCancel, "Kopierfehler")
                            ' abbruch is enabled here because Exit Sub skips the lines at the end
                            ' of the method that would otherwise enable it.
                            If antwort = MsgBoxResult.Cancel Then
                                abbruch.Enabled = True
                                Exit Sub
                            End If
                        End Try
                    Next
                ' PPZ target: this mirrors the PCZ target with JPEG as the payload. A PPZ source
                ' is copied, a PCZ source keeps its header while its BMP picture becomes JPEG, and
                ' a plain picture gets a newly built header.
                Case "PPZ"
                    ' Example with the same source and target folder holding both foto.pcz and
                    ' foto.ppz. foto.ppz maps onto itself and is skipped, while foto.pcz finds
                    ' foto.ppz taken and is written as foto_0.ppz.
                    For xx = 0 To ffile.Length - 1
                        Try
                            indexd = ffile(xx).LastIndexOf(IO.Path.DirectorySeparatorChar) + 1
                            dateinamenlänge = ffile(xx).Length - indexd
                            dateiname = ffile(xx).Substring(indexd, dateinamenlänge)
                            ' For BILD.JPEG this gives JPEG as the extension and BILD as the base
                            ' name, so the output is BILD.ppz.
                            dateinendung = dateiname.Substring(dateiname.LastIndexOf(".") + 1, dateiname.Length - dateiname.LastIndexOf(".") - 1).ToUpper
                            restdateiname = dateiname.Substring(0, dateiname.LastIndexOf("."))
                            neuname = zielverzeichnis & restdateiname & ".ppz"
                            If ffile(xx).ToUpper <> neuname.ToUpper Then
                                indexd = 0
                                Do Until IO.File.Exists(neuname) = False
                                    neuname = zielverzeichnis & restdateiname & "_" & indexd.ToString & ".ppz"
                                    indexd = indexd + 1
                                Loop
                                Select Case dateinendung
                                    Case "PPZ"
                                        ' A PPZ source is duplicated byte for byte, including any
                                        ' header values that the converting paths would adjust.
                                        My.Computer.FileSystem.CopyFile(ffile(xx), neuname)
                                    ' PCZ to PPZ: the header is read and written back, and only
                                    ' the picture bytes change encoding.
                                    Case "PCZ"
                                        ' dasbild1 is declared together with the buffer so that
                                        ' the Dispose after writing can reach it.
                                        Dim pczbyte() As Byte, dasbild1 As Bitmap
                                        With pczheader1
                                            Dim realmassBinaryWriter As System.IO.BinaryReader
                                            Using fs As New System.IO.FileStream(ffile(xx), System.IO.FileMode.Open, System.IO.FileAccess.Read)
                                                Using streamReader As New System.IO.BinaryReader(fs)
                                                    realmassBinaryWriter = streamReader
                                                    .druckmasstab = Math.Abs(realmassBinaryWriter.ReadSingle())
                                                    If .druckmasstab = 0 Then .druckmasstab = 100
                                                    .ansicht = realmassBinaryWriter.ReadSingle()
                                                    .auflösungx = realmassBinaryWriter.ReadInt32()
                                                    .auflösungy = realmassBinaryWriter.ReadInt32()
                                                    .realmass = realmassBinaryWriter.ReadSingle()
                                                    .nully = realmassBinaryWriter.ReadSingle()
                                                    .breite = realmassBinaryWriter.ReadSingle()
                                                    .höhe = realmassBinaryWriter.ReadSingle()
                                                    .startx = realmassBinaryWriter.ReadSingle()
                                                    .starty = realmassBinaryWriter.ReadSingle()
                                                    .zuordnung = realmassBinaryWriter.ReadInt32()
                                                    .schirm = realmassBinaryWriter.ReadInt32()
                                                    .hintergrund = realmassBinaryWriter.ReadInt32()
                                                    .transparente_farbe = realmassBinaryWriter.ReadInt32()
                                                    .transparent = realmassBinaryWriter.ReadSingle()
                                                    .halbtransparenz = realmassBinaryWriter.ReadSingle()
                                                    ' Same 64-byte header as in every other PCZ/PPZ
                                                    ' read; whatever follows it is the picture.
                                                    Dim BildLaenge1 As Integer = CInt(fs.Length - Len(pczheader1) + 4)
                                                    ' As in the PCZ target, the picture starts right
                                                    ' after the sixteen header values.
                                                    pczbyte = realmassBinaryWriter.ReadBytes(BildLaenge1)
                                                    realmassBinaryWriter = Nothing
                                                End Using
                                            End Using
                                            Dim bildbyte1() As Byte
                                            Using bildmemorystream1 As New IO.MemoryStream(pczbyte)
                                                ' The Bitmap is used only inside this Using block,
                                                ' while the MemoryStream it was decoded from is
                                                ' still open.
                                                dasbild1 = CType(Drawing.Bitmap.FromStream(bildmemorystream1), Bitmap)
                                                Using msWrite1 As New IO.MemoryStream
                                                    ' A PPZ carries a JPEG payload, so the BMP picture
                                                    ' of a PCZ is re-encoded as JPEG. JPEG is lossy, so
                                                    ' converting back to PCZ does not restore the
                                                    ' original pixels.
                                                    dasbild1.Save(msWrite1, System.Drawing.Imaging.ImageFormat.Jpeg)
                                                    bildbyte1 = msWrite1.ToArray()
                                                End Using
                                            End Using
                                            ' The target file is opened after the JPEG bytes are
                                            ' ready, and the source streams are already closed.
                                            Using fs As New System.IO.FileStream(neuname, System.IO.FileMode.Create)
                                                Using binw As New System.IO.BinaryWriter(fs)
                                                    ' The header is written in read order, so the PPZ
                                                    ' carries the source PCZ's header, apart from the
                                                    ' scale adjustment made while reading.
                                                    binw.Write(.druckmasstab)
                                                    binw.Write(.ansicht)
                                                    binw.Write(.auflösungx)
                                                    binw.Write(.auflösungy)
                                                    binw.Write(.realmass)
                                                    binw.Write(.nully)
                                                    binw.Write(.breite)
                                                    binw.Write(.höhe)
                                                    binw.Write(.startx)
                                                    binw.Write(.starty)
                                                    binw.Write(.zuordnung)
                                                    binw.Write(.schirm)
                                                    binw.Write(.hintergrund)
                                                    binw.Write(.transparente_farbe)
                                                    binw.Write(.transparent)
                                                    binw.Write(.halbtransparenz)
                                                    ' bildbyte1 holds the JPEG encoding from above and
                                                    ' is written directly after the header.
                                                    binw.Write(bildbyte1)
                                                End Using
                                            End Using
                                            ' dasbild1 is released after the target has been
                                            ' written.
                                            dasbild1.Dispose()
                                        End With
                                    ' Plain pictures get a fresh header with the same defaults as
                                    ' in the PCZ target; only the payload encoding differs.
                                    Case "BMP", "JPG", "JPEG", "GIF", "PNG", "TIF", "TIFF", "WMF", "ICO"
                                        ' The source is decoded first, so a picture that fails to
                                        ' load stops this file before the target is created.
                                        Dim dasbild As New Bitmap(ffile(xx))
                                        Dim bildbyte0() As Byte
                                        Using msWrite As New IO.MemoryStream
                                            ' A PPZ always stores JPEG bytes after the header,
                                            ' whatever the source format was. This re-encoding is
                                            ' lossy.
                                            dasbild.Save(msWrite, System.Drawing.Imaging.ImageFormat.Jpeg)
                                            bildbyte0 = msWrite.ToArray()
                                        End Using
                                        Using fs As New System.IO.FileStream(neuname, System.IO.FileMode.Create)
                                            Using binw As New System.IO.BinaryWriter(fs)
                                                With pczheader1
                                                    .druckmasstab = 100
                                                    ' This is the same fixed print scale of 100 as for a
                                                    ' new PCZ header.
                                                    binw.Write(.druckmasstab)

                                                    .ansicht = 100
                                                    binw.Write(.ansicht)
                                                    ' The DPI of the display showing this dialog goes
                                                    ' into both resolution fields, as in the PCZ target.
                                                    Using grafix As Graphics = Graphics.FromHwnd(Me.Handle)
                                                        .auflösungx = CInt(grafix.DpiX)
                                                        .auflösungy = CInt(grafix.DpiY)
                                                    End Using
                                                    binw.Write(.auflösungx)
                                                    binw.Write(.auflösungy)
                                                    '-----------------------------------------
                                                    .realmass = info(aktuelles_fenster).fe_realmass
                                                    .nully = 0
                                                    binw.Write(.realmass)
                                                    binw.Write(.nully)
                                                    '-------------------------------

                                                    .breite = dasbild.Width
                                                    ' breite and höhe come from the decoded picture.
                                                    ' JPEG encoding keeps the pixel size, so they also
                                                    ' describe the stored picture.
                                                    .höhe = dasbild.Height
                                                    binw.Write(.breite)
                                                    binw.Write(.höhe)
                                                    .startx = 0
                                                    .starty = 0
                                                    binw.Write(.startx)
                                                    binw.Write(.starty)
                                                    .zuordnung = 0
                                                    binw.Write(.zuordnung)
                                                    ' schirm equals auflösungx here as well.
                                                    .schirm = .auflösungx
                                                    binw.Write(.schirm)
                                                    ' White is stored as ARGB. The colour and
                                                    ' transparency fields written after it are not set
                                                    ' in this branch either.
                                                    .hintergrund = Color.White.ToArgb
                                                    binw.Write(.hintergrund)
                                                    binw.Write(.transparente_farbe)
                                                    binw.Write(.transparent)
                                                    binw.Write(.halbtransparenz)
                                                    ' The JPEG bytes follow the header directly, with no
                                                    ' length prefix.
                                                    binw.Write(bildbyte0)
                                                End With
                                            End Using
                                        End Using
                                        dasbild.Dispose()

                                End Select

                                ' As with the PCZ target, a skipped file does not move the bar.
                                ProgressBar1.Value = xx
                            End If
                        Catch ex As Exception
                            Dim antwort As MsgBoxResult = MsgBox("file: " & ffile(xx) & " konnte nicht kopiert werden!" & Chr(13) & ex.ToString, MsgBoxStyle.OkCancel, "Kopierfehler")
                            ' Any answer other than Cancel falls through to Next, so the following
                            ' file is processed.
                            If antwort = MsgBoxResult.Cancel Then
                                abbruch.Enabled = True
                                Exit Sub
                            End If
                        End Try
                    Next
                ' BMP target: a BMP source is copied, and a PCZ payload, which is already BMP, is
                ' written out as it is. A PPZ payload and every other picture are decoded and
                ' saved as BMP. The header of PCZ and PPZ sources is dropped.
                Case "BMP (Windows Bitmap)"
                    For xx = 0 To ffile.Length - 1
                        Try
                            indexd = ffile(xx).LastIndexOf(IO.Path.DirectorySeparatorChar) + 1
                            dateinamenlänge = ffile(xx).Length - indexd
                            dateiname = ffile(xx).Substring(indexd, dateinamenlänge)
                            dateinendung = dateiname.Substring(dateiname.LastIndexOf(".") + 1, dateiname.Length - dateiname.LastIndexOf(".") - 1).ToUpper
                            restdateiname = dateiname.Substring(0, dateiname.LastIndexOf("."))
                            ' A source foto.bmp inside the target folder maps onto itself here and
                            ' is skipped by the check below.
                            neuname = zielverzeichnis & restdateiname & ".bmp"
                            If ffile(xx).ToUpper <> neuname.ToUpper Then
                                indexd = 0
                                Do Until IO.File.Exists(neuname) = False
                                    neuname = zielverzeichnis & restdateiname & "_" & indexd.ToString & ".bmp"
                                    indexd = indexd + 1
                                Loop
                                Select Case dateinendung
                                    Case "BMP"
                                        ' The copy keeps the BMP bytes exactly.
                                        My.Computer.FileSystem.CopyFile(ffile(xx), neuname)
                                    ' The sixteen header values are read even though the output
                                    ' uses only the picture, because reading them moves the stream
                                    ' to the first picture byte.
                                    Case "PCZ", "PPZ" 'Hier wird es etwas schwieriger, denn der PCZ-Header muss abgezogen werden und wenn es ein komprimiertes PCZ ist, muss auch noch 'rekonstruiert' werden
                                        Dim pczbyte() As Byte
                                        With pczheader1
                                            Dim realmassBinaryWriter As System.IO.BinaryReader
                                            Using fs As New System.IO.FileStream(ffile(xx), System.IO.FileMode.Open, System.IO.FileAccess.Read)
                                                Using streamReader As New System.IO.BinaryReader(fs)
                                                    realmassBinaryWriter = streamReader
                                                    .druckmasstab = Math.Abs(realmassBinaryWriter.ReadSingle())
                                                    If .druckmasstab = 0 Then .druckmasstab = 100
                                                    .ansicht = realmassBinaryWriter.ReadSingle()
                                                    .auflösungx = realmassBinaryWriter.ReadInt32()
                                                    .auflösungy = realmassBinaryWriter.ReadInt32()
                                                    .realmass = realmassBinaryWriter.ReadSingle()
                                                    .nully = realmassBinaryWriter.ReadSingle()
                                                    .breite = realmassBinaryWriter.ReadSingle()
                                                    .höhe = realmassBinaryWriter.ReadSingle()
                                                    .startx = realmassBinaryWriter.ReadSingle()
                                                    .starty = realmassBinaryWriter.ReadSingle()
                                                    .zuordnung = realmassBinaryWriter.ReadInt32()
                                                    .schirm = realmassBinaryWriter.ReadInt32()
                                                    .hintergrund = realmassBinaryWriter.ReadInt32()
                                                    .transparente_farbe = realmassBinaryWriter.ReadInt32()
                                                    .transparent = realmassBinaryWriter.ReadSingle()
                                                    .halbtransparenz = realmassBinaryWriter.ReadSingle()
                                                    Dim BildLaenge1 As Integer = CInt(fs.Length - Len(pczheader1) + 4)
                                                    pczbyte = realmassBinaryWriter.ReadBytes(BildLaenge1)
                                                    realmassBinaryWriter = Nothing
                                                End Using
                                            End Using
                                            ' A PCZ payload is written out byte for byte, because
                                            ' the PCZ writers in this dialog store BMP-encoded
                                            ' bytes after the header. A PPZ payload is decoded and
                                            ' saved again as BMP.
                                            If dateinendung = "PCZ" Then
                                                ' The output holds only the payload; the 64-byte
                                                ' header is left out.
                                                Using fs As New System.IO.FileStream(neuname, System.IO.FileMode.Create)
                                                    Using binw As New System.IO.BinaryWriter(fs)
                                                        ' With no length prefix, the BMP data starts at the
                                                        ' first byte of the output file.
                                                        binw.Write(pczbyte)
                                                    End Using
                                                End Using
                                            Else
                                                Dim dasbild1 As Bitmap
                                                ' The PPZ payload is JPEG, so it has to be decoded
                                                ' before it can be saved as BMP.
                                                Using bildmemorystream1 As New IO.MemoryStream(pczbyte)
                                                    ' The save to disk happens inside the Using block,
                                                    ' because the bitmap still depends on the open
                                                    ' MemoryStream.
                                                    dasbild1 = CType(Drawing.Bitmap.FromStream(bildmemorystream1), Bitmap)
                                                    dasbild1.Save(neuname, System.Drawing.Imaging.ImageFormat.Bmp)
                                                End Using
                                                ' dasbild1 is released after the Using block has
                                                ' closed the MemoryStream.
                                                dasbild1.Dispose()
                                            End If
                                        End With
                                    ' WMF sources get their own case with an Image variable,
                                    ' because Image.FromFile returns a Metafile for them, which is
                                    ' not a Bitmap.
                                    Case "WMF"
                                        Dim dasbild As Image = Image.FromFile(ffile(xx))
                                        dasbild.Save(neuname, System.Drawing.Imaging.ImageFormat.Bmp)
                                        dasbild.Dispose()
                                    Case "JPG", "JPEG", "GIF", "TIF", "TIFF", "PNG", "ICO"
                                        ' Image.FromFile keeps the source file open until Dispose,
                                        ' so the image is disposed right after saving.
                                        Dim dasbild As Bitmap = Image.FromFile(ffile(xx))
                                        ' The ImageFormat argument, not the .bmp extension of
                                        ' neuname, decides which encoding is written.
                                        dasbild.Save(neuname, System.Drawing.Imaging.ImageFormat.Bmp)
                                        dasbild.Dispose()
                                End Select

                            End If

                            ' This update sits outside the same-path check, so a file skipped
                            ' because it would overwrite itself still moves the bar.
                            ProgressBar1.Value = xx
                        Catch ex As Exception
                            Dim antwort As MsgBoxResult = MsgBox("file: " & ffile(xx) & " konnte nicht kopiert werden!" & Chr(13) & ex.ToString, MsgBoxStyle.OkCancel, "Kopierfehler")
                            If antwort = MsgBoxResult.Cancel Then
                                abbruch.Enabled = True
                                Exit Sub
                            End If
                        End Try
                    Next
                ' JPG target: JPG and JPEG sources are copied, and a PPZ payload, which is already
                ' JPEG, goes out as it is. A PCZ payload and every other picture are re-encoded as
                ' JPEG.
                Case "JPG, JPEG"
                    For xx = 0 To ffile.Length - 1
                        Try
                            indexd = ffile(xx).LastIndexOf(IO.Path.DirectorySeparatorChar) + 1
                            dateinamenlänge = ffile(xx).Length - indexd
                            dateiname = ffile(xx).Substring(indexd, dateinamenlänge)
                            dateinendung = dateiname.Substring(dateiname.LastIndexOf(".") + 1, dateiname.Length - dateiname.LastIndexOf(".") - 1).ToUpper
                            restdateiname = dateiname.Substring(0, dateiname.LastIndexOf("."))
                            ' Every output ends in .jpg, so a source foto.jpeg in the target
                            ' folder does not map onto itself. It is copied to foto.jpg, or to
                            ' foto_0.jpg if foto.jpg exists.
                            neuname = zielverzeichnis & restdateiname & ".jpg"
                            If ffile(xx).ToUpper <> neuname.ToUpper Then
                                indexd = 0
                                Do Until IO.File.Exists(neuname) = False
                                    neuname = zielverzeichnis & restdateiname & "_" & indexd.ToString & ".jpg"
                                    indexd = indexd + 1
                                Loop
                                Select Case dateinendung
                                    Case "JPG"
                                        My.Computer.FileSystem.CopyFile(ffile(xx), neuname)
                                    ' A JPEG source is copied unchanged; only its name takes the
                                    ' .jpg extension.
                                    Case "JPEG"
                                        My.Computer.FileSystem.CopyFile(ffile(xx), neuname)
                                    Case "PCZ", "PPZ"
                                        Dim pczbyte() As Byte
                                        With pczheader1
                                            Dim realmassBinaryWriter As System.IO.BinaryReader
                                            Using fs As New System.IO.FileStream(ffile(xx), System.IO.FileMode.Open, System.IO.FileAccess.Read)
                                                Using streamReader As New System.IO.BinaryReader(fs)
                                                    realmassBinaryWriter = streamReader
                                                    .druckmasstab = Math.Abs(realmassBinaryWriter.ReadSingle())
                                                    If .druckmasstab = 0 Then .druckmasstab = 100
                                                    .ansicht = realmassBinaryWriter.ReadSingle()
                                                    .auflösungx = realmassBinaryWriter.ReadInt32()
                                                    .auflösungy = realmassBinaryWriter.ReadInt32()
                                                    .realmass = realmassBinaryWriter.ReadSingle()
                                                    .nully = realmassBinaryWriter.ReadSingle()
                                                    .breite = realmassBinaryWriter.ReadSingle()
                                                    .höhe = realmassBinaryWriter.ReadSingle()
                                                    .startx = realmassBinaryWriter.ReadSingle()
                                                    .starty = realmassBinaryWriter.ReadSingle()
                                                    .zuordnung = realmassBinaryWriter.ReadInt32()
                                                    .schirm = realmassBinaryWriter.ReadInt32()
                                                    .hintergrund = realmassBinaryWriter.ReadInt32()
                                                    .transparente_farbe = realmassBinaryWriter.ReadInt32()
                                                    .transparent = realmassBinaryWriter.ReadSingle()
                                                    .halbtransparenz = realmassBinaryWriter.ReadSingle()
                                                    Dim BildLaenge1 As Integer = CInt(fs.Length - Len(pczheader1) + 4)
                                                    pczbyte = realmassBinaryWriter.ReadBytes(BildLaenge1)
                                                    realmassBinaryWriter = Nothing
                                                End Using
                                            End Using
                                            ' This mirrors the BMP target. The PPZ writers in this
                                            ' dialog store JPEG bytes, so a PPZ payload goes out
                                            ' unchanged and only a PCZ payload is re-encoded.
                                            If dateinendung = "PPZ" Then
                                                Using fs As New System.IO.FileStream(neuname, System.IO.FileMode.Create)
                                                    Using binw As New System.IO.BinaryWriter(fs)
                                                        ' The JPEG bytes of the PPZ become the whole output
                                                        ' file.
                                                        binw.Write(pczbyte)
                                                    End Using
                                                End Using
                                            Else
                                                Dim dasbild1 As Bitmap
                                                Using bildmemorystream1 As New IO.MemoryStream(pczbyte)
                                                    ' The PCZ payload is BMP, so it is decoded before it
                                                    ' can be encoded as JPEG.
                                                    dasbild1 = CType(Drawing.Bitmap.FromStream(bildmemorystream1), Bitmap)
                                                    ' Save with a format and no encoder parameters uses
                                                    ' the default JPEG quality.
                                                    dasbild1.Save(neuname, System.Drawing.Imaging.ImageFormat.Jpeg)
                                                End Using
                                                dasbild1.Dispose()
                                            End If
                                        End With
                                    Case "WMF"
                                        Dim dasbild As Image = Image.FromFile(ffile(xx))
                                        ' WMF again needs an Image variable, as in the BMP target.
                                        dasbild.Save(neuname, System.Drawing.Imaging.ImageFormat.Jpeg)
                                        dasbild.Dispose()
                                    Case "BMP", "GIF", "TIF", "TIFF", "PNG", "ICO" ' die übrigen Bilddateien
                                        Dim dasbild As Bitmap = Image.FromFile(ffile(xx))
                                        ' Re-encoding as JPEG is lossy for every source here,
                                        ' including PNG and BMP.
                                        dasbild.Save(neuname, System.Drawing.Imaging.ImageFormat.Jpeg)
                                        dasbild.Dispose()
                                End Select

                            End If
                            ' As in the BMP target, files skipped by the path check still move the
                            ' bar.
                            ProgressBar1.Value = xx
                        Catch ex As Exception
                            Dim antwort As MsgBoxResult = MsgBox("file: " & ffile(xx) & " konnte nicht kopiert werden!" & Chr(13) & ex.ToString, MsgBoxStyle.OkCancel, "Kopierfehler")
                            If antwort = MsgBoxResult.Cancel Then
                                abbruch.Enabled = True
                                Exit Sub
                            End If
                        End Try
                    Next
                ' TIF target: TIF and TIFF sources are copied under .tif. Every other source,
                ' including PCZ and PPZ payloads, is decoded and saved as TIFF without its header.
                Case "TIF,TIFF"
                    For xx = 0 To ffile.Length - 1
                        Try
                            indexd = ffile(xx).LastIndexOf(IO.Path.DirectorySeparatorChar) + 1
                            dateinamenlänge = ffile(xx).Length - indexd
                            dateiname = ffile(xx).Substring(indexd, dateinamenlänge)
                            dateinendung = dateiname.Substring(dateiname.LastIndexOf(".") + 1, dateiname.Length - dateiname.LastIndexOf(".") - 1).ToUpper
                            restdateiname = dateiname.Substring(0, dateiname.LastIndexOf("."))
                            ' All outputs end in .tif, so foto.tiff is written as foto.tif and is
                            ' not skipped by the path check, even in its own folder.
                            neuname = zielverzeichnis & restdateiname & ".tif"
                            If ffile(xx).ToUpper <> neuname.ToUpper Then
                                indexd = 0
                                Do Until IO.File.Exists(neuname) = False
                                    neuname = zielverzeichnis & restdateiname & "_" & indexd.ToString & ".tif"
                                    indexd = indexd + 1
                                Loop
                                Select Case dateinendung
                                    Case "TIF"
                                        My.Computer.FileSystem.CopyFile(ffile(xx), neuname)
                                    Case "TIFF"
                                        ' A TIFF source is copied unchanged under the shorter
                                        ' extension.
                                        My.Computer.FileSystem.CopyFile(ffile(xx), neuname)
                                    Case "PCZ", "PPZ"
                                        ' No payload can pass through unchanged here, because
                                        ' neither the BMP nor the JPEG payload is TIFF.
                                        Dim pczbyte() As Byte
                                        With pczheader1
                                            Dim realmassBinaryWriter As System.IO.BinaryReader
                                            Using fs As New System.IO.FileStream(ffile(xx), System.IO.FileMode.Open, System.IO.FileAccess.Read)
                                                Using streamReader As New System.IO.BinaryReader(fs)
                                                    realmassBinaryWriter = streamReader
                                                    .druckmasstab = Math.Abs(realmassBinaryWriter.ReadSingle())
                                                    If .druckmasstab = 0 Then .druckmasstab = 100
                                                    .ansicht = realmassBinaryWriter.ReadSingle()
                                                    .auflösungx = realmassBinaryWriter.ReadInt32()
                                                    .auflösungy = realmassBinaryWriter.ReadInt32()
                                                    .realmass = realmassBinaryWriter.ReadSingle()
                                                    .nully = realmassBinaryWriter.ReadSingle()
                                                    .breite = realmassBinaryWriter.ReadSingle()
                                                    .höhe = realmassBinaryWriter.ReadSingle()
                                                    .startx = realmassBinaryWriter.ReadSingle()
                                                    .starty = realmassBinaryWriter.ReadSingle()
                                                    .zuordnung = realmassBinaryWriter.ReadInt32()
                                                    .schirm = realmassBinaryWriter.ReadInt32()
                                                    .hintergrund = realmassBinaryWriter.ReadInt32()
                                                    .transparente_farbe = realmassBinaryWriter.ReadInt32()
                                                    .transparent = realmassBinaryWriter.ReadSingle()
                                                    .halbtransparenz = realmassBinaryWriter.ReadSingle()
                                                    Dim BildLaenge1 As Integer = CInt(fs.Length - Len(pczheader1) + 4)
                                                    pczbyte = realmassBinaryWriter.ReadBytes(BildLaenge1)
                                                    realmassBinaryWriter = Nothing
                                                End Using
                                            End Using
                                            Dim dasbild1 As Bitmap
                                            Using bildmemorystream1 As New IO.MemoryStream(pczbyte)
                                                dasbild1 = CType(Drawing.Bitmap.FromStream(bildmemorystream1), Bitmap)
                                                ' Saving happens while the MemoryStream is still
                                                ' open, because the decoded picture depends on it.
                                                dasbild1.Save(neuname, System.Drawing.Imaging.ImageFormat.Tiff)
                                            End Using
                                            dasbild1.Dispose()
                                        End With
                                    Case "WMF"
                                        Dim dasbild As Image = Image.FromFile(ffile(xx))
                                        dasbild.Save(neuname, System.Drawing.Imaging.ImageFormat.Tiff)
                                        dasbild.Dispose()
                                    Case "BMP", "JPG", "JPEG", "GIF", "PNG", "ICO" ' Die anderen Dateien aus dem Ordner
                                        Dim dasbild As Bitmap = Image.FromFile(ffile(xx))
                                        dasbild.Save(neuname, System.Drawing.Imaging.ImageFormat.Tiff)
                                        dasbild.Dispose()
                                End Select

                            End If
                            ' The bar moves for every file that did not throw, including skipped
                            ' ones.
                            ProgressBar1.Value = xx
                        Catch ex As Exception
                            Dim antwort As MsgBoxResult = MsgBox("file: " & ffile(xx) & " konnte nicht kopiert werden!" & Chr(13) & ex.ToString, MsgBoxStyle.OkCancel, "Kopierfehler")
                            If antwort = MsgBoxResult.Cancel Then
                                abbruch.Enabled = True
                                Exit Sub
                            End If
                        End Try
                    Next
                ' GIF target: GIF sources are copied, and every other source is decoded and saved
                ' as GIF, without any PCZ or PPZ header.
                Case "GIF"
                    For xx = 0 To ffile.Length - 1
                        Try
                            indexd = ffile(xx).LastIndexOf(IO.Path.DirectorySeparatorChar) + 1
                            dateinamenlänge = ffile(xx).Length - indexd
                            dateiname = ffile(xx).Substring(indexd, dateinamenlänge)
                            dateinendung = dateiname.Substring(dateiname.LastIndexOf(".") + 1, dateiname.Length - dateiname.LastIndexOf(".") - 1).ToUpper
                            restdateiname = dateiname.Substring(0, dateiname.LastIndexOf("."))
                            ' Output names always end in .gif, so a source foto.gif in the target
                            ' folder maps onto itself and is skipped.
                            neuname = zielverzeichnis & restdateiname & ".gif"
                            If ffile(xx).ToUpper <> neuname.ToUpper Then
                                indexd = 0
                                Do Until IO.File.Exists(neuname) = False
                                    neuname = zielverzeichnis & restdateiname & "_" & indexd.ToString & ".gif"
                                    indexd = indexd + 1
                                Loop
                                Select Case dateinendung
                                    Case "GIF"
                                        My.Computer.FileSystem.CopyFile(ffile(xx), neuname)
                                    Case "PCZ", "PPZ"
                                        ' dasbild is declared before the With block so that the
                                        ' Dispose after End With can still reach it.
                                        Dim pczbyte() As Byte, dasbild As Bitmap
                                        With pczheader1
                                            Dim realmassBinaryWriter As System.IO.BinaryReader
                                            Using fs As New System.IO.FileStream(ffile(xx), System.IO.FileMode.Open, System.IO.FileAccess.Read)
                                                Using streamReader As New System.IO.BinaryReader(fs)
                                                    realmassBinaryWriter = streamReader
                                                    .druckmasstab = Math.Abs(realmassBinaryWriter.ReadSingle())
                                                    If .druckmasstab = 0 Then .druckmasstab = 100
                                                    .ansicht = realmassBinaryWriter.ReadSingle()
                                                    .auflösungx = realmassBinaryWriter.ReadInt32()
                                                    .auflösungy = realmassBinaryWriter.ReadInt32()
                                                    .realmass = realmassBinaryWriter.ReadSingle()
                                                    .nully = realmassBinaryWriter.ReadSingle()
                                                    .breite = realmassBinaryWriter.ReadSingle()
                                                    .höhe = realmassBinaryWriter.ReadSingle()
                                                    .startx = realmassBinaryWriter.ReadSingle()
                                                    .starty = realmassBinaryWriter.ReadSingle()
                                                    .zuordnung = realmassBinaryWriter.ReadInt32()
                                                    .schirm = realmassBinaryWriter.ReadInt32()
                                                    .hintergrund = realmassBinaryWriter.ReadInt32()
                                                    .transparente_farbe = realmassBinaryWriter.ReadInt32()
                                                    .transparent = realmassBinaryWriter.ReadSingle()
                                                    .halbtransparenz = realmassBinaryWriter.ReadSingle()
                                                    Dim BildLaenge1 As Integer = CInt(fs.Length - Len(pczheader1) + 4)
                                                    pczbyte = realmassBinaryWriter.ReadBytes(BildLaenge1)
                                                    realmassBinaryWriter = Nothing
                                                End Using
                                            End Using
                                            Using bildmemorystream1 As New IO.MemoryStream(pczbyte)
                                                dasbild = CType(Drawing.Bitmap.FromStream(bildmemorystream1), Bitmap)
                                                ' GIF holds at most 256 colours per image, so
                                                ' pictures with more colours lose colour depth here.
                                                dasbild.Save(neuname, System.Drawing.Imaging.ImageFormat.Gif)
                                            End Using
                                        End With
                                        ' The Bitmap is released only after the With block. The
                                        ' MemoryStream it came from is already closed at this
                                        ' point.
                                        dasbild.Dispose()
                                    Case "WMF"
                                        Dim dasbild As Image = Image.FromFile(ffile(xx))
                                        dasbild.Save(neuname, System.Drawing.Imaging.ImageFormat.Gif)
                                        dasbild.Dispose()
                                    Case "BMP", "JPG", "JPEG", "TIF", "TIFF", "PNG", "ICO"
                                        Dim dasbild As Bitmap = Image.FromFile(ffile(xx))
                                        dasbild.Save(neuname, System.Drawing.Imaging.ImageFormat.Gif)
                                        dasbild.Dispose()
                                End Select

                            End If
                            ProgressBar1.Value = xx
                        Catch ex As Exception
                            Dim antwort As MsgBoxResult = MsgBox("file: " & ffile(xx) & " konnte nicht kopiert werden!" & Chr(13) & ex.ToString, MsgBoxStyle.OkCancel, "Kopierfehler")
                            If antwort = MsgBoxResult.Cancel Then
                                abbruch.Enabled = True
                                Exit Sub
                            End If
                        End Try
                    Next
                ' PNG target: PNG sources are copied, and every other source is decoded and saved
                ' with the PNG encoder. PNG is lossless, so a BMP payload keeps its pixels, while
                ' a JPEG source keeps the losses it already had.
                Case "PNG"
                    For xx = 0 To ffile.Length - 1
                        Try
                            indexd = ffile(xx).LastIndexOf(IO.Path.DirectorySeparatorChar) + 1
                            dateinamenlänge = ffile(xx).Length - indexd
                            dateiname = ffile(xx).Substring(indexd, dateinamenlänge)
                            dateinendung = dateiname.Substring(dateiname.LastIndexOf(".") + 1, dateiname.Length - dateiname.LastIndexOf(".") - 1).ToUpper
                            restdateiname = dateiname.Substring(0, dateiname.LastIndexOf("."))
                            neuname = zielverzeichnis & restdateiname & ".png"
                            If ffile(xx).ToUpper <> neuname.ToUpper Then
                                indexd = 0
                                Do Until IO.File.Exists(neuname) = False
                                    neuname = zielverzeichnis & restdateiname & "_" & indexd.ToString & ".png"
                                    indexd = indexd + 1
                                Loop
                                Select Case dateinendung
                                    Case "PNG"
                                        My.Computer.FileSystem.CopyFile(ffile(xx), neuname)
                                    Case "PCZ", "PPZ"
                                        Dim pczbyte() As Byte, dasbild As Bitmap
                                        With pczheader1
                                            Dim realmassBinaryWriter As System.IO.BinaryReader
                                            Using fs As New System.IO.FileStream(ffile(xx), System.IO.FileMode.Open, System.IO.FileAccess.Read)
                                                Using streamReader As New System.IO.BinaryReader(fs)
                                                    realmassBinaryWriter = streamReader
                                                    .druckmasstab = Math.Abs(realmassBinaryWriter.ReadSingle())
                                                    If .druckmasstab = 0 Then .druckmasstab = 100
                                                    .ansicht = realmassBinaryWriter.ReadSingle()
                                                    .auflösungx = realmassBinaryWriter.ReadInt32()
                                                    .auflösungy = realmassBinaryWriter.ReadInt32()
                                                    .realmass = realmassBinaryWriter.ReadSingle()
                                                    .nully = realmassBinaryWriter.ReadSingle()
                                                    .breite = realmassBinaryWriter.ReadSingle()
                                                    .höhe = realmassBinaryWriter.ReadSingle()
                                                    .startx = realmassBinaryWriter.ReadSingle()
                                                    .starty = realmassBinaryWriter.ReadSingle()
                                                    .zuordnung = realmassBinaryWriter.ReadInt32()
                                                    .schirm = realmassBinaryWriter.ReadInt32()
                                                    .hintergrund = realmassBinaryWriter.ReadInt32()
                                                    .transparente_farbe = realmassBinaryWriter.ReadInt32()
                                                    .transparent = realmassBinaryWriter.ReadSingle()
                                                    .halbtransparenz = realmassBinaryWriter.ReadSingle()
                                                    Dim BildLaenge1 As Integer = CInt(fs.Length - Len(pczheader1) + 4)
                                                    pczbyte = realmassBinaryWriter.ReadBytes(BildLaenge1)
                                                    realmassBinaryWriter = Nothing
                                                End Using
                                            End Using
                                            Using bildmemorystream1 As New IO.MemoryStream(pczbyte)
                                                dasbild = CType(Drawing.Bitmap.FromStream(bildmemorystream1), Bitmap)
                                                ' Saving inside the Using block keeps the
                                                ' MemoryStream open while the picture is encoded.
                                                dasbild.Save(neuname, System.Drawing.Imaging.ImageFormat.Png)
                                            End Using
                                        End With
                                        dasbild.Dispose()
                                    Case "WMF"
                                        Dim dasbild As Image = Image.FromFile(ffile(xx))
                                        dasbild.Save(neuname, System.Drawing.Imaging.ImageFormat.Png)
                                        dasbild.Dispose()
                                    Case "BMP", "JPG", "JPEG", "TIF", "TIFF", "GIF", "ICO"
                                        ' The Bitmap-typed variable is used for every raster
                                        ' source, while WMF keeps its own case above with an Image
                                        ' variable.
                                        Dim dasbild As Bitmap = Image.FromFile(ffile(xx))
                                        dasbild.Save(neuname, System.Drawing.Imaging.ImageFormat.Png)
                                        dasbild.Dispose()
                                End Select

                            End If
                            ProgressBar1.Value = xx
                        Catch ex As Exception
                            Dim antwort As MsgBoxResult = MsgBox("file: " & ffile(xx) & " konnte nicht kopiert werden!" & Chr(13) & ex.ToString, MsgBoxStyle.OkCancel, "Kopierfehler")
                            If antwort = MsgBoxResult.Cancel Then
                                abbruch.Enabled = True
                                Exit Sub
                            End If
                        End Try
                    Next
                ' WMF target: WMF sources are copied, and every other source is decoded and passed
                ' to Save with ImageFormat.Wmf.
                Case "WMF"
                    For xx = 0 To ffile.Length - 1
                        Try
                            indexd = ffile(xx).LastIndexOf(IO.Path.DirectorySeparatorChar) + 1
                            dateinamenlänge = ffile(xx).Length - indexd
                            dateiname = ffile(xx).Substring(indexd, dateinamenlänge)
                            dateinendung = dateiname.Substring(dateiname.LastIndexOf(".") + 1, dateiname.Length - dateiname.LastIndexOf(".") - 1).ToUpper
                            restdateiname = dateiname.Substring(0, dateiname.LastIndexOf("."))
                            neuname = zielverzeichnis & restdateiname & ".wmf"
                            If ffile(xx).ToUpper <> neuname.ToUpper Then
                                indexd = 0
                                Do Until IO.File.Exists(neuname) = False
                                    neuname = zielverzeichnis & restdateiname & "_" & indexd.ToString & ".wmf"
                                    indexd = indexd + 1
                                Loop
                                Select Case dateinendung
                                    Case "WMF"
                                        My.Computer.FileSystem.CopyFile(ffile(xx), neuname)
                                    Case "PCZ", "PPZ"
                                        Dim pczbyte() As Byte, dasbild As Bitmap
                                        With pczheader1
                                            Dim realmassBinaryWriter As System.IO.BinaryReader
                                            Using fs As New System.IO.FileStream(ffile(xx), System.IO.FileMode.Open, System.IO.FileAccess.Read)
                                                Using streamReader As New System.IO.BinaryReader(fs)
                                                    realmassBinaryWriter = streamReader
                                                    .druckmasstab = Math.Abs(realmassBinaryWriter.ReadSingle())
                                                    If .druckmasstab = 0 Then .druckmasstab = 100
                                                    .ansicht = realmassBinaryWriter.ReadSingle()
                                                    .auflösungx = realmassBinaryWriter.ReadInt32()
                                                    .auflösungy = realmassBinaryWriter.ReadInt32()
                                                    .realmass = realmassBinaryWriter.ReadSingle()
                                                    .nully = realmassBinaryWriter.ReadSingle()
                                                    .breite = realmassBinaryWriter.ReadSingle()
                                                    .höhe = realmassBinaryWriter.ReadSingle()
                                                    .startx = realmassBinaryWriter.ReadSingle()
                                                    .starty = realmassBinaryWriter.ReadSingle()
                                                    .zuordnung = realmassBinaryWriter.ReadInt32()
                                                    .schirm = realmassBinaryWriter.ReadInt32()
                                                    .hintergrund = realmassBinaryWriter.ReadInt32()
                                                    .transparente_farbe = realmassBinaryWriter.ReadInt32()
                                                    .transparent = realmassBinaryWriter.ReadSingle()
                                                    .halbtransparenz = realmassBinaryWriter.ReadSingle()
                                                    Dim BildLaenge1 As Integer = CInt(fs.Length - Len(pczheader1) + 4)
                                                    pczbyte = realmassBinaryWriter.ReadBytes(BildLaenge1)
                                                    realmassBinaryWriter = Nothing
                                                End Using
                                            End Using
                                            Using bildmemorystream1 As New IO.MemoryStream(pczbyte)
                                                dasbild = CType(Drawing.Bitmap.FromStream(bildmemorystream1), Bitmap)
                                                dasbild.Save(neuname, System.Drawing.Imaging.ImageFormat.Wmf)
                                            End Using
                                        End With
                                        dasbild.Dispose()
                                    ' Here ICO is handled together with the raster formats,
                                    ' through the Bitmap-typed variable.
                                    Case "BMP", "JPG", "JPEG", "TIF", "TIFF", "PNG", "GIF", "ICO"
                                        Dim dasbild As Bitmap = Image.FromFile(ffile(xx))
                                        dasbild.Save(neuname, System.Drawing.Imaging.ImageFormat.Wmf)
                                        dasbild.Dispose()
                                End Select

                            End If
                            ProgressBar1.Value = xx
                        Catch ex As Exception
                            Dim antwort As MsgBoxResult = MsgBox("file: " & ffile(xx) & " konnte nicht kopiert werden!" & Chr(13) & ex.ToString, MsgBoxStyle.OkCancel, "Kopierfehler")
                            If antwort = MsgBoxResult.Cancel Then
                                abbruch.Enabled = True
                                Exit Sub
                            End If
                        End Try
                    Next
                ' ICO target: ICO sources are copied, and every other source is decoded and passed
                ' to Save with ImageFormat.Icon.
                Case "ICO"
                    For xx = 0 To ffile.Length - 1
                        Try
                            indexd = ffile(xx).LastIndexOf(IO.Path.DirectorySeparatorChar) + 1
                            dateinamenlänge = ffile(xx).Length - indexd
                            dateiname = ffile(xx).Substring(indexd, dateinamenlänge)
                            dateinendung = dateiname.Substring(dateiname.LastIndexOf(".") + 1, dateiname.Length - dateiname.LastIndexOf(".") - 1).ToUpper
                            restdateiname = dateiname.Substring(0, dateiname.LastIndexOf("."))
                            neuname = zielverzeichnis & restdateiname & ".ico"
                            If ffile(xx).ToUpper <> neuname.ToUpper Then
                                indexd = 0
                                Do Until IO.File.Exists(neuname) = False
                                    neuname = zielverzeichnis & restdateiname & "_" & indexd.ToString & ".ico"
                                    indexd = indexd + 1
                                Loop
                                Select Case dateinendung
                                    Case "ICO"
                                        My.Computer.FileSystem.CopyFile(ffile(xx), neuname)
                                    Case "PCZ", "PPZ"
                                        Dim pczbyte() As Byte, dasbild As Bitmap
                                        With pczheader1
                                            Dim realmassBinaryWriter As System.IO.BinaryReader
                                            Using fs As New System.IO.FileStream(ffile(xx), System.IO.FileMode.Open, System.IO.FileAccess.Read)
                                                Using streamReader As New System.IO.BinaryReader(fs)
                                                    realmassBinaryWriter = streamReader
                                                    .druckmasstab = Math.Abs(realmassBinaryWriter.ReadSingle())
                                                    If .druckmasstab = 0 Then .druckmasstab = 100
                                                    .ansicht = realmassBinaryWriter.ReadSingle()
                                                    .auflösungx = realmassBinaryWriter.ReadInt32()
                                                    .auflösungy = realmassBinaryWriter.ReadInt32()
                                                    .realmass = realmassBinaryWriter.ReadSingle()
                                                    .nully = realmassBinaryWriter.ReadSingle()
                                                    .breite = realmassBinaryWriter.ReadSingle()
                                                    .höhe = realmassBinaryWriter.ReadSingle()
                                                    .startx = realmassBinaryWriter.ReadSingle()
                                                    .starty = realmassBinaryWriter.ReadSingle()
                                                    .zuordnung = realmassBinaryWriter.ReadInt32()
                                                    .schirm = realmassBinaryWriter.ReadInt32()
                                                    .hintergrund = realmassBinaryWriter.ReadInt32()
                                                    .transparente_farbe = realmassBinaryWriter.ReadInt32()
                                                    .transparent = realmassBinaryWriter.ReadSingle()
                                                    .halbtransparenz = realmassBinaryWriter.ReadSingle()
                                                    Dim BildLaenge1 As Integer = CInt(fs.Length - Len(pczheader1) + 4)
                                                    pczbyte = realmassBinaryWriter.ReadBytes(BildLaenge1)
                                                    realmassBinaryWriter = Nothing
                                                End Using
                                            End Using
                                            Using bildmemorystream1 As New IO.MemoryStream(pczbyte)
                                                dasbild = CType(Drawing.Bitmap.FromStream(bildmemorystream1), Bitmap)
                                                dasbild.Save(neuname, System.Drawing.Imaging.ImageFormat.Icon)
                                            End Using
                                        End With
                                        dasbild.Dispose()
                                    Case "WMF"
                                        Dim dasbild As Image = Image.FromFile(ffile(xx))
                                        dasbild.Save(neuname, System.Drawing.Imaging.ImageFormat.Icon)
                                        dasbild.Dispose()
                                    Case "BMP", "JPG", "JPEG", "TIF", "TIFF", "PNG", "GIF"
                                        Dim dasbild As Bitmap = Image.FromFile(ffile(xx))
                                        dasbild.Save(neuname, System.Drawing.Imaging.ImageFormat.Icon)
                                        dasbild.Dispose()
                                End Select

                            End If
                            ProgressBar1.Value = xx
                        Catch ex As Exception
                            Dim antwort As MsgBoxResult = MsgBox("file: " & ffile(xx) & " konnte nicht kopiert werden!" & Chr(13) & ex.ToString, MsgBoxStyle.OkCancel, "Kopierfehler")
                            If antwort = MsgBoxResult.Cancel Then
                                abbruch.Enabled = True
                                Exit Sub
                            End If
                        End Try
                    Next


                ' Each accepted source ends up as a 1-bit .bmp, using the same numbered-name rule
                ' as the other targets.
                Case "Schwarz-Weiss Bild"
                    ' gespeichert receives the success flag of FreeImage_Save. fischwarzweiss
                    ' receives the 1-bit copy made from fibild for each file.
                    Dim fischwarzweiss As FreeImage.FIBITMAP, gespeichert As Boolean
                    For xx = 0 To ffile.Length - 1
                        Try
                            indexd = ffile(xx).LastIndexOf(IO.Path.DirectorySeparatorChar) + 1
                            dateinamenlänge = ffile(xx).Length - indexd
                            dateiname = ffile(xx).Substring(indexd, dateinamenlänge)
                            dateinendung = dateiname.Substring(dateiname.LastIndexOf(".") + 1, dateiname.Length - dateiname.LastIndexOf(".") - 1).ToUpper
                            restdateiname = dateiname.Substring(0, dateiname.LastIndexOf("."))
                            ' Every black-and-white output ends in .bmp, whatever the source type.
                            neuname = zielverzeichnis & restdateiname & ".bmp"
                            ' Only these extensions are turned into black and white; WMF and ICO
                            ' files produce no output. There is no same-path check here. When
                            ' source and target folder are the same, an existing source foto.bmp
                            ' makes the loop below pick foto_0.bmp, so the source file is left as
                            ' it was.
                            If dateinendung = "BMP" Or dateinendung = "JPG" Or dateinendung = "JPEG" Or dateinendung = "TIF" Or dateinendung = "TIFF" Or dateinendung = "PNG" Or dateinendung = "GIF" Or dateinendung = "PCZ" Or dateinendung = "PPZ" Then
                                indexd = 0
                                ' Same numbering rule as the other targets: if foto.bmp is taken,
                                ' the output becomes foto_0.bmp.
                                Do Until IO.File.Exists(neuname) = False
                                    neuname = zielverzeichnis & restdateiname & "_" & indexd.ToString & ".bmp"
                                    indexd = indexd + 1
                                Loop
                                ' Every extension that the check above lets through has a case
                                ' here, so fibild is set for each accepted file before the
                                ' threshold step.
                                Select Case dateinendung
                                    Case "PCZ", "PPZ"
                                        ' For PCZ and PPZ, the picture must first be taken out of
                                        ' the payload, because the file as a whole starts with the
                                        ' header.
                                        Dim pczbyte() As Byte
                                        With pczheader1
                                            Dim realmassBinaryWriter As System.IO.BinaryReader
                                            Using fs As New System.IO.FileStream(ffile(xx), System.IO.FileMode.Open, System.IO.FileAccess.Read)
                                                Using streamReader As New System.IO.BinaryReader(fs)
                                                    realmassBinaryWriter = streamReader
                                                    .druckmasstab = Math.Abs(realmassBinaryWriter.ReadSingle())
                                                    If .druckmasstab = 0 Then .druckmasstab = 100
                                                    .ansicht = realmassBinaryWriter.ReadSingle()
                                                    .auflösungx = realmassBinaryWriter.ReadInt32()
                                                    .auflösungy = realmassBinaryWriter.ReadInt32()
                                                    .realmass = realmassBinaryWriter.ReadSingle()
                                                    .nully = realmassBinaryWriter.ReadSingle()
                                                    .breite = realmassBinaryWriter.ReadSingle()
                                                    .höhe = realmassBinaryWriter.ReadSingle()
                                                    .startx = realmassBinaryWriter.ReadSingle()
                                                    .starty = realmassBinaryWriter.ReadSingle()
                                                    .zuordnung = realmassBinaryWriter.ReadInt32()
                                                    .schirm = realmassBinaryWriter.ReadInt32()
                                                    .hintergrund = realmassBinaryWriter.ReadInt32()
                                                    .transparente_farbe = realmassBinaryWriter.ReadInt32()
                                                    .transparent = realmassBinaryWriter.ReadSingle()
                                                    .halbtransparenz = realmassBinaryWriter.ReadSingle()
                                                    Dim BildLaenge1 As Integer = CInt(fs.Length - Len(pczheader1) + 4)
                                                    pczbyte = realmassBinaryWriter.ReadBytes(BildLaenge1)
                                                    realmassBinaryWriter = Nothing
                                                End Using
                                            End Using
                                            ' dasbild is declared outside the Using block so it
                                            ' can be disposed after FreeImage has loaded the file.
                                            Dim dasbild As Bitmap
                                            Using bildmemorystream1 As New IO.MemoryStream(pczbyte)
                                                dasbild = CType(Drawing.Bitmap.FromStream(bildmemorystream1), Bitmap)
                                                ' The decoded picture is first saved under the
                                                ' target name as a plain BMP so FreeImage can load
                                                ' it from disk. FreeImage_Save further down writes
                                                ' the thresholded result over this same file, so the
                                                ' save, load and threshold steps must stay in this
                                                ' order.
                                                dasbild.Save(neuname, System.Drawing.Imaging.ImageFormat.Bmp)
                                                ' Flag 0 loads with FreeImage's default options.
                                                fibild = FreeImage.FreeImage_Load(FreeImage.FIF.Fif_BMP, neuname, 0)
                                            End Using
                                            ' dasbild can be released here because FreeImage
                                            ' loaded the picture from the file on disk, not from
                                            ' this Bitmap.
                                            dasbild.Dispose()
                                        End With
                                    ' The FreeImage format is chosen from the extension, not from
                                    ' the file content.
                                    Case "BMP"
                                        ' Plain sources are loaded straight from their own path,
                                        ' and nothing is written to the source file.
                                        fibild = FreeImage.FreeImage_Load(FreeImage.FIF.Fif_BMP, ffile(xx), 0)
                                    Case "JPG", "JPEG"
                                        ' Both JPEG spellings use the JPEG loader.
                                        fibild = FreeImage.FreeImage_Load(FreeImage.FIF.Fif_JPEG, ffile(xx), 0)
                                    Case "TIF", "TIFF"
                                        ' Both TIFF spellings use the TIFF loader.
                                        fibild = FreeImage.FreeImage_Load(FreeImage.FIF.Fif_TIFF, ffile(xx), 0)
                                    Case "PNG"
                                        fibild = FreeImage.FreeImage_Load(FreeImage.FIF.Fif_PNG, ffile(xx), 0)
                                    Case "GIF"
                                        fibild = FreeImage.FreeImage_Load(FreeImage.FIF.Fif_GIF, ffile(xx), 0)
                                End Select
                                ' FreeImage_Threshold returns a new 1-bit bitmap. Brightness below
                                ' 180 on the 0 to 255 scale becomes black, and 180 and above
                                ' becomes white. A higher value turns more pixels black. fibild
                                ' stays allocated alongside the result.
                                fischwarzweiss = FreeImage.FreeImage_Threshold(fibild, 180)
                                ' Saving as BMP under neuname replaces the temporary BMP that a
                                ' PCZ or PPZ source left there.
                                gespeichert = FreeImage.FreeImage_Save(FreeImage.FIF.Fif_BMP, fischwarzweiss, neuname, 0)
                                ' Both handles refer to separate native bitmaps, and the garbage
                                ' collector does not free FreeImage memory. Each one is therefore
                                ' unloaded after every file.
                                FreeImage.FreeImage_Unload(fibild)
                                FreeImage.FreeImage_Unload(fischwarzweiss)
                                ' The check comes after both unloads, so native memory is freed
                                ' even when saving failed. The exception then goes to the Catch
                                ' below.
                                If gespeichert = False Then Throw New IO.IOException("Schwarz-Weiss Bild " & neuname & " konnte nicht erstellt werden!")

                            End If
                            ' Every file that did not throw moves the bar, including WMF and ICO
                            ' files that the extension check passes over.
                            ProgressBar1.Value = xx
                        Catch ex As Exception
                            ' Same skip-or-stop choice as in every other target branch.
                            Dim antwort As MsgBoxResult = MsgBox("file: " & ffile(xx) & " konnte nicht kopiert werden!" & Chr(13) & ex.ToString, MsgBoxStyle.OkCancel, "Kopierfehler")
                            If antwort = MsgBoxResult.Cancel Then
                                abbruch.Enabled = True
                                Exit Sub
                            End If
                        End Try
                    Next
            End Select

        Else
            ' The message lists the filter that found nothing, e.g. *.jpg;*.jpeg for "JPG, JPEG".
            MsgBox("Es wurden im Quellordner keine Bilder des/r Formats/e: " & ffilter & " gefunden!", MsgBoxStyle.OkOnly, "Keine Dateien")
        End If
        ' Reached after a full run and after the no-files message. The button now closes a
        ' finished dialog.
        abbruch.Text = "FERTIG"
        abbruch.Enabled = True
    End Sub

    ''' <summary>
    ''' Selects the first entry of each list when nothing is selected, so start_Click always gets
    ''' one of the known texts. start stays disabled while registriert is False.
    ''' </summary>
    Private Sub umwandeln_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Only an empty text is replaced by index 0; a text already present when the form loads is
        ' kept.
        If quellart.Text = "" Then quellart.SelectedIndex = 0
        If zielart.Text = "" Then zielart.SelectedIndex = 0
        ' The label is set here because start_Click changes it to FERTIG at the end of a run.
        abbruch.Text = "ABBRUCH"
        ' registriert is only read here. When it is False, start stays disabled, while the folder
        ' buttons and abbruch remain usable.
        If registriert = False Then start.Enabled = False
    End Sub

    ''' <summary>
    ''' Opens the folder browser for the source folder and preselects the typed path when that
    ''' folder exists.
    ''' </summary>
    Private Sub quellordner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles quellordner.Click
        ' The source browser offers no new-folder button; the target browser at zielordner does.
        FolderBrowserDialog1.ShowNewFolderButton = False
        ' With AndAlso, Directory.Exists is not called for an empty field.
        If quellordnertext.Text > "" AndAlso System.IO.Directory.Exists(quellordnertext.Text) = True Then
            Try
                ' RootFolder takes a special-folder value, so the desktop stays the root and the
                ' typed path is preselected within it.
                FolderBrowserDialog1.RootFolder = Environment.SpecialFolder.Desktop
                FolderBrowserDialog1.SelectedPath = quellordnertext.Text
            Catch
                ' If either assignment above throws, the desktop root is set again.
                FolderBrowserDialog1.RootFolder = Environment.SpecialFolder.Desktop
            End Try
        Else
            ' FolderBrowserDialog1 is shared with the target button, so when there is no usable
            ' path, SelectedPath still holds whatever the last browsing left in it.
            FolderBrowserDialog1.RootFolder = Environment.SpecialFolder.Desktop
        End If
        ' SelectedPath is copied into the text field only when OK closed the browser.
        If FolderBrowserDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            quellordnertext.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub

    ''' <summary>
    ''' Opens the same folder browser for the target folder, this time with the new-folder button
    ''' shown.
    ''' </summary>
    Private Sub zielordner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles zielordner.Click
        ' This is set on every click because the source button turns the option off on the same
        ' dialog.
        FolderBrowserDialog1.ShowNewFolderButton = True
        If zielordnertext.Text > "" AndAlso System.IO.Directory.Exists(zielordnertext.Text) = True Then
            Try
                FolderBrowserDialog1.RootFolder = zielordnertext.Text
            Catch
                FolderBrowserDialog1.RootFolder = Environment.SpecialFolder.Desktop
            End Try
        Else
            ' With an empty field or a missing folder, the browser starts at the desktop.
            FolderBrowserDialog1.RootFolder = Environment.SpecialFolder.Desktop
        End If
        FolderBrowserDialog1.ShowDialog()
        zielordnertext.Text = FolderBrowserDialog1.SelectedPath
    End Sub

#End Region

End Class
