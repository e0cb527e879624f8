' Runs a slideshow over every file found under a chosen folder. The array a holds the paths,
' bcount is the position in it, and bildzähler is its last index. fototimer, nächster and before
' move bcount and call hole_bild, which loads a picture by its extension and hands it to
' passe_bild_an to fit a copy into PictureBox1. PCZ and PPZ files first go through lade_picformat,
' which keeps their header in actualpcz and writes the image body to a temp file; drehe_bild
' writes a turned picture back, using schreibe_header for those two formats. Every exit path
' writes a "Beendet" line to uebernahmebildpfad.txt, and übernehmen writes the shown path there
' and waits until that file is gone.
Imports System.IO
Public Class diashow
    ''' <summary>
    ''' Loaded bitmap of the shown picture. FromFile keeps its file locked while it lives, which is
    ''' why löschen and drehe_bild dispose it before touching actualpath.
    ''' </summary>
    Dim bild As Bitmap
    Dim bild_angepasst As Bitmap

    ''' <summary>
    ''' Set by the first passe_bild_an call, so a resize before any picture is shown does not try to
    ''' fit a missing image.
    ''' </summary>
    Dim fertig As Boolean = False
    ''' <summary>
    ''' Last valid index of a, i.e. a.Length - 1; 0 for the one-entry arrays set after a failed
    ''' folder read.
    ''' </summary>
    Dim bildzähler As Integer = 0
    ''' <summary>
    ''' All files under the chosen folder, pictures or not; the loops skip entries for which
    ''' hole_bild returns False.
    ''' </summary>
    Dim a() As String

    ''' <summary>
    ''' Position in a. After a fototimer tick it points one past the shown picture; nächster and
    ''' before leave it on the shown picture. 0 disables before, and bildzähler disables nächster.
    ''' </summary>
    Dim bcount As Integer = 0
    ''' <summary>
    ''' Temp file that lade_picformat wrote the image body to; hole_bild loads it and deletes it
    ''' again.
    ''' </summary>
    Dim tfile As String

    ''' <summary>
    ''' Path of the file on screen, used by saving, deleting, turning, übernehmen and as the start
    ''' folder in öffnen. For PCZ/PPZ it is the original file, not the temp copy.
    ''' </summary>
    Dim actualpath As String
    ''' <summary>
    ''' First path loaded since nullstart was last set; the end-of-run restart and anfang go back to
    ''' it.
    ''' </summary>
    Dim nullpfad As String
    Dim bildnamen As String
    ''' <summary>
    ''' True until hole_bild loads something; öffnen sets it again so a new folder gets a new
    ''' nullpfad.
    ''' </summary>
    Dim nullstart As Boolean = True
    ''' <summary>
    ''' Set by each path that already wrote the "Beendet" line, so diashow_FormClosing does not
    ''' write it a second time.
    ''' </summary>
    Dim startstart As Boolean

    ''' <summary>
    ''' Stops übernehmen from handing over the same picture twice; every move to another picture
    ''' clears it.
    ''' </summary>
    Dim übernommen As Boolean
    ''' <summary>
    ''' Body of a PCZ file is written here as a bitmap, and a PPZ body goes to tempfile1 as JPEG;
    ''' diashow_FormClosed deletes both.
    ''' </summary>
    Dim tempfile As String = FileIO.SpecialDirectories.MyDocuments & "\cydanor_ini\diashow.bmp"
    Dim tempfile1 As String = FileIO.SpecialDirectories.MyDocuments & "\cydanor_ini\diashow.jpg"
    ''' <summary>
    ''' Loads pfad by its extension and returns True only if a picture is now shown; callers loop on
    ''' False to skip non-picture files. Nothing compares equal to an empty string in VB, so a
    ''' Nothing path also returns False.
    ''' </summary>
    Private Function hole_bild(ByVal pfad As String) As Boolean
        If pfad > "" Then
            Dim typ As Integer = pfad.LastIndexOf(".")
            ' The buttons follow bcount before the load, so they are set even when this call
            ' fails.
            If bcount = 0 Then
                before.Enabled = False
            Else
                before.Enabled = True
            End If
            If bcount = bildzähler Then
                nächster.Enabled = False
            Else
                nächster.Enabled = True
            End If
            Dim t As String
            If typ >= 0 Then
                ' Text after the last dot, uppercased, e.g. "C:\b\foto.Jpeg" gives "JPEG". A path
                ' without a dot has typ = -1 and returns False.
                t = pfad.Substring(typ + 1, pfad.Length - typ - 1)
                t = t.ToUpper
                Select Case t
                    Case "PCZ", "PPZ"

                        Try
                            ' Fills tfile with the image body; FromFile below reads that temp
                            ' file, not pfad.
                            lade_picformat(pfad)

                            Dim bild1 As System.Drawing.Bitmap
                            bild1 = System.Drawing.Image.FromFile(tfile)
                            ' The shown picture is released only once the new one has loaded.
                            If Not bild Is Nothing Then
                                bild.Dispose()
                            End If
                            ' A copy is kept so bild1 can be disposed, which releases tfile and
                            ' lets it be deleted next.
                            bild = New System.Drawing.Bitmap(bild1)
                            passe_bild_an(bild)
                            bild1.Dispose()
                            If File.Exists(tfile) Then
                                File.Delete(tfile)
                            End If
                            actualpath = pfad
                            If nullstart Then
                                nullpfad = pfad
                                nullstart = False
                            End If
                            Me.Text = "Diashow (" & actualpath & ")"
                            ' File name after the last backslash; with no backslash LastIndexOf
                            ' gives -1 and the whole path is used.
                            bildnamen = pfad.Substring(pfad.LastIndexOf("\") + 1)
                            foto.Text = bildnamen
                            Return True
                        Catch
                            Return False
                        End Try
                    Case "BMP", "JPG", "JPEG", "TIF", "TIFF", "WMF", "PNG", "GIF"

                        Try
                            ' The file stays locked by bild until it is disposed.
                            Dim geladen As Bitmap = System.Drawing.Image.FromFile(pfad)
                            ' The shown picture is released only once the new one has loaded.
                            If Not bild Is Nothing Then
                                bild.Dispose()
                            End If
                            bild = geladen
                            passe_bild_an(bild)
                            actualpath = pfad
                            If nullstart Then
                                nullpfad = pfad
                                nullstart = False
                            End If
                            Me.Text = "Diashow (" & actualpath & ")"
                            bildnamen = pfad.Substring(pfad.LastIndexOf("\") + 1)
                            foto.Text = bildnamen
                            Return True
                        Catch
                            Return False
                        End Try

                    Case Else
                        Return False
                End Select

            Else
                Return False

            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Final cleanup: frees the picture, deletes both temp files and the handoff file. A handoff
    ''' file that cannot be deleted is left in place without an error.
    ''' </summary>
    Private Sub diashow_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If Not bild Is Nothing Then
            bild.Dispose()
        End If

        If File.Exists(tempfile) Then
            File.Delete(tempfile)
        End If

        If File.Exists(tempfile1) Then
            File.Delete(tempfile1)
        End If

        If File.Exists(FileIO.SpecialDirectories.MyDocuments & "\cydanor_ini\uebernahmebildpfad.txt") Then
            Try
                File.Delete(FileIO.SpecialDirectories.MyDocuments & "\cydanor_ini\uebernahmebildpfad.txt")
            Catch

            End Try

        End If
    End Sub

    ''' <summary>
    ''' Writes the "Beendet" line only when no other exit path has done so already (startstart still
    ''' False).
    ''' </summary>
    Private Sub diashow_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Not startstart Then
            If Directory.Exists(FileIO.SpecialDirectories.MyDocuments & "\cydanor_ini") Then

                Dim f As FileStream
                Dim s As StreamWriter

                f = New FileStream(FileIO.SpecialDirectories.MyDocuments & "\cydanor_ini\uebernahmebildpfad.txt", FileMode.Create)
                s = New StreamWriter(f)
                s.WriteLine("Beendet")
                s.Close()
                f.Close()
            End If
        End If
        abschluss()

    End Sub

    ''' <summary>
    ''' übernehmen is only usable when the temp_malebenen folder exists; anfangen then restores the
    ''' window size and the pause value from the XML file.
    ''' </summary>
    Private Sub diashow_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        übernehmen.Enabled = Directory.Exists(FileIO.SpecialDirectories.MyDocuments & "\cydanor_ini\temp_malebenen")
        anfangen()
    End Sub


    ''' <summary>
    ''' Fits the shown copy again for the new client size.
    ''' </summary>
    Private Sub show_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If fertig = True Then
            passe_bild_an(PictureBox1.Image)
        End If
    End Sub

    ''' <summary>
    ''' On first display, asks for a folder and starts the show. It collects files from all
    ''' subfolders and, if that throws, offers the top folder alone. Cancel, refusal or a second
    ''' failure writes the "Beendet" line and lets austimer close the form.
    ''' </summary>
    Private Sub show_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim dr As DialogResult
        dr = FolderBrowserDialog1.ShowDialog()
        If dr = Windows.Forms.DialogResult.OK Then

            If Directory.Exists(FolderBrowserDialog1.SelectedPath) Then

                Try
                    a = Directory.GetFiles(FolderBrowserDialog1.SelectedPath, "*.*", SearchOption.AllDirectories)
                    ' An empty folder makes a(0) on the next line throw, which also lands in the
                    ' access-denied handler below.
                    bildzähler = a.Length - 1
                    hole_bild(a(0))
                    ' a(0) is already shown, so the first tick starts at a(1).
                    bcount = 1
                    fototimer.Interval = pause
                    fototimer.Enabled = True
                    ' Same bound as bildzähler; the ticks clamp the progress value to it.
                    ToolStripProgressBar1.Maximum = a.Length - 1
                    stopp.Enabled = True
                    los.Enabled = False
                Catch ex As Exception
                    Try
                        Dim vbmsb As MsgBoxResult
                        vbmsb = MsgBox(ex.Message & vbNewLine & "Wahrscheinlich wurde der Zugriff auf einen Unterordner verweigert." & vbNewLine & _
                                       "Wollen Sie es mit den Hauptverzeichnis alleine versuchen?", MsgBoxStyle.YesNo, _
                                       "Zugriffsverweigerung")
                        If vbmsb = MsgBoxResult.Yes Then
                            a = Directory.GetFiles(FolderBrowserDialog1.SelectedPath, "*.*", SearchOption.TopDirectoryOnly)
                            bildzähler = a.Length - 1
                            hole_bild(a(0))
                            bcount = 1
                            fototimer.Interval = pause
                            fototimer.Enabled = True
                            ToolStripProgressBar1.Maximum = a.Length - 1
                            stopp.Enabled = True
                            los.Enabled = False
                        Else
                            If Directory.Exists(FileIO.SpecialDirectories.MyDocuments & "\cydanor_ini") Then

                                Dim f As FileStream
                                Dim s As StreamWriter

                                f = New FileStream(FileIO.SpecialDirectories.MyDocuments & "\cydanor_ini\uebernahmebildpfad.txt", FileMode.Create)
                                s = New StreamWriter(f)
                                s.WriteLine("Beendet")
                                s.Close()
                                f.Close()
                            End If
                            startstart = True
                            austimer.Enabled = True
                        End If
                    Catch ex2 As Exception
                        MsgBox(ex2.Message & vbNewLine & "Beseitigen Sie die Zugriffssperre über ein Dateiverwaltungsprogramm!", , "Zugriffsverweigerung")
                        If Directory.Exists(FileIO.SpecialDirectories.MyDocuments & "\cydanor_ini") Then

                            Dim f As FileStream
                            Dim s As StreamWriter

                            f = New FileStream(FileIO.SpecialDirectories.MyDocuments & "\cydanor_ini\uebernahmebildpfad.txt", FileMode.Create)
                            s = New StreamWriter(f)
                            s.WriteLine("Beendet")
                            s.Close()
                            f.Close()
                        End If
                        startstart = True
                        austimer.Enabled = True
                    End Try
                End Try
            End If
        Else
            If Directory.Exists(FileIO.SpecialDirectories.MyDocuments & "\cydanor_ini") Then

                Dim f As FileStream
                Dim s As StreamWriter

                f = New FileStream(FileIO.SpecialDirectories.MyDocuments & "\cydanor_ini\uebernahmebildpfad.txt", FileMode.Create)
                s = New StreamWriter(f)
                s.WriteLine("Beendet")
                s.Close()
                f.Close()
            End If
            startstart = True
            austimer.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Shows a copy of bild in PictureBox1. It is scaled down to fit the client area above
    ''' ToolStrip1's height and keeps its aspect ratio, while smaller pictures are centred at full
    ''' size. Example: 2000x1000 in an 800 by 575 area gives ratios 0.4 and 0.575; the smaller one
    ''' wins, so the box is 800x400 with Left 0 and Top (575 - 400) / 2 = 87.5, stored as 88.
    ''' </summary>
    Private Sub passe_bild_an(ByVal bild As Bitmap)
        ' Hidden while position, size and image change, and shown again at the end.
        PictureBox1.Visible = False
        Dim x, y, newx, newy As Integer
        Dim breite As Single
        x = bild.Width
        y = bild.Height
        newx = ClientRectangle.Width
        newy = ClientRectangle.Height - ToolStrip1.Height
        ' Scales only when at least one side is too big; a picture that fits in both directions is
        ' never enlarged.
        If x > newx Or y > newy Then
            Dim bilder, bilder2 As Single
            bilder = newx / x
            bilder2 = newy / y
            Dim bildx, bildy As Integer
            ' The smaller ratio is the tighter side: that side fills the area and the other side
            ' is centred.
            If bilder < bilder2 Then
                ' Single to Integer assignment rounds to the nearest integer, with .5 going to the
                ' even one.
                bildy = y * bilder
                bildx = x * bilder
                PictureBox1.Left = 0
                PictureBox1.Width = bildx
                PictureBox1.Top = (newy - bildy) / 2
                PictureBox1.Height = bildy
            Else
                bildy = y * bilder2
                bildx = x * bilder2
                PictureBox1.Left = (newx - bildx) / 2
                PictureBox1.Width = bildx
                PictureBox1.Top = 0
                PictureBox1.Height = bildy

            End If
        Else
            PictureBox1.Left = ((newx - x) / 2)
            PictureBox1.Top = ((newy - y) / 2)

            PictureBox1.Width = x
            PictureBox1.Height = y

        End If
        ' libgdiplus draws a loaded 24-bit picture blank when it is not scaled; a copy shows on
        ' every system. The previous copy is freed once replaced.
        Dim altbild As Image = PictureBox1.Image
        PictureBox1.Image = New Bitmap(bild)
        If Not altbild Is Nothing Then altbild.Dispose()
        PictureBox1.Visible = True
        fertig = True

    End Sub

    ''' <summary>
    ''' Each tick shows the next loadable picture from bcount on and leaves bcount one past it. Past
    ''' the last index it goes back to nullpfad, and the timer stops unless schleife is checked.
    ''' Example with 3 files: Shown loads a(0) with bcount 1, the ticks load a(1) and a(2), and the
    ''' next tick finds bcount 3 &gt; 2, reloads nullpfad and sets bcount to 1.
    ''' </summary>
    Private Sub fototimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fototimer.Tick
        If bcount <= bildzähler Then
            ' Or evaluates both sides, so hole_bild is always tried; the loop stops at the last
            ' index even if that file fails to load.
            Do Until hole_bild(a(bcount)) Or bcount >= bildzähler
                bcount += 1
            Loop

            ' Math.Min keeps the value within the progress bar Maximum, which is a.Length - 1; a
            ' larger value would throw.
            ToolStripProgressBar1.Value = Math.Min(a.Length - 1, bcount)
            bcount += 1


        Else
            ' With schleife checked the timer keeps running, so the show starts over from
            ' nullpfad.
            If schleife.CheckState = CheckState.Unchecked Then
                fototimer.Enabled = False
            End If

            bcount = 0
            hole_bild(nullpfad)
            ToolStripProgressBar1.Value = Math.Min(a.Length - 1, bcount)
            If schleife.CheckState = CheckState.Unchecked Then
                los.Enabled = True
                stopp.Enabled = False
            End If
            bcount = 1
        End If
        If bcount = 0 Then
            before.Enabled = False
        Else
            before.Enabled = True
        End If
        If bcount = bildzähler Then
            nächster.Enabled = False
        Else
            nächster.Enabled = True
        End If
        übernommen = False

    End Sub

    ''' <summary>
    ''' Splits a PCZ/PPZ file into its header and its image body. The header fields are read in the
    ''' order schreibe_header writes them, and the header is stored in actualpcz for drehe_bild. The
    ''' rest is written to tempfile for PCZ or to tempfile1 for PPZ, and tfile is set to that path
    ''' for hole_bild.
    ''' </summary>
    Private Sub lade_picformat(ByVal pfad As String)
        Dim bilddata As pczheader
        Dim btyp As Integer
        Dim bildtyp As String
        Dim breite, höhe, größe, farb As Integer
        Dim pczbild() As Byte

        btyp = pfad.LastIndexOf(".")
        bildtyp = pfad.Substring(btyp + 1, pfad.Length - btyp - 1)
        bildtyp = bildtyp.ToUpper
        Using fs As New FileStream(pfad, FileMode.Open, FileAccess.Read)

            Using br As New BinaryReader(fs)
                With br

                    ' A negative print scale becomes positive, and 0 is replaced by 100.
                    bilddata.druckmasstab = Math.Abs(.ReadSingle)
                    If bilddata.druckmasstab = 0 Then
                        bilddata.druckmasstab = 100
                    End If

                    bilddata.ansicht = .ReadSingle
                    bilddata.auflösungx = .ReadInt32
                    bilddata.auflösungy = .ReadInt32
                    bilddata.nullx = .ReadSingle
                    bilddata.nully = .ReadSingle
                    bilddata.breite = .ReadSingle
                    bilddata.höhe = .ReadSingle
                    bilddata.startx = .ReadSingle
                    bilddata.starty = .ReadSingle
                    bilddata.zuordnung = .ReadInt32
                    bilddata.schirm = .ReadInt32
                    bilddata.hintergrund = .ReadInt32
                    bilddata.dummy2 = .ReadInt32
                    bilddata.dummy3 = .ReadSingle
                    bilddata.dummy4 = .ReadSingle
                    actualpcz = bilddata
                    größe = fs.Length - Len(bilddata) + 4
                    ' ReadBytes stops at the end of the stream, so it returns at most the bytes
                    ' left after the header.
                    pczbild = .ReadBytes(größe)

                    .Close()
                End With

            End Using
            fs.Close()

        End Using
        If bildtyp = "PCZ" Then
            tfile = tempfile
        Else
            tfile = tempfile1
        End If
        Using fss As New FileStream(tfile, FileMode.Create)
            Using binw As New BinaryWriter(fss)
                With binw
                    .Write(pczbild)
                End With
            End Using
            fss.Close()
        End Using

    End Sub


    ''' <summary>
    ''' Resumes from the current bcount with the current interval.
    ''' </summary>
    Private Sub los_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles los.Click
        fototimer.Enabled = True
        los.Enabled = False
        stopp.Enabled = True
    End Sub

    Private Sub stopp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles stopp.Click
        fototimer.Enabled = False
        stopp.Enabled = False
        los.Enabled = True
    End Sub

    ''' <summary>
    ''' Steps forward one entry and skips files that won't load, stopping the timer. And evaluates
    ''' both operands, so when bcount reaches bildzähler hole_bild is still called once for the last
    ''' entry. Example: bcount 0, a(1) a text file, a(2) a JPEG: bcount becomes 1, that load fails,
    ''' then 2 loads.
    ''' </summary>
    Private Sub nächster_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nächster.Click
        If bcount < bildzähler Then
            fototimer.Enabled = False
            bcount += 1
            Do While bcount < bildzähler And Not hole_bild(a(bcount))
                bcount += 1
            Loop

            stopp.Enabled = False
            los.Enabled = True
            übernommen = False
        End If
        ' Progress is set even when already at the end, so it always matches bcount.
        ToolStripProgressBar1.Value = Math.Min(a.Length - 1, bcount)

        If bcount = 0 Then
            before.Enabled = False
        Else
            before.Enabled = True
        End If
        If bcount = bildzähler Then
            nächster.Enabled = False
        Else
            nächster.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Steps back one entry and skips unloadable files; because Or evaluates both sides, the loop
    ''' ends at index 0 even if a(0) fails.
    ''' </summary>
    Private Sub before_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles before.Click
        If bcount > 0 Then
            fototimer.Enabled = False
            bcount -= 1
            Do Until hole_bild(a(bcount)) Or bcount <= 0
                bcount -= 1
            Loop

            stopp.Enabled = False
            los.Enabled = True
            übernommen = False
        End If
        ToolStripProgressBar1.Value = Math.Min(a.Length - 1, bcount)

        If bcount = 0 Then
            before.Enabled = False
        Else
            before.Enabled = True
        End If
        If bcount = bildzähler Then
            nächster.Enabled = False
        Else
            nächster.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Pauses during the speed dialog and restarts only if the timer was running before.
    ''' </summary>
    Private Sub geschwindigkeit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles geschwindigkeit.Click
        Dim b_start As Boolean
        b_start = fototimer.Enabled
        fototimer.Enabled = False
        geschwingkeit_einstellen.ShowDialog()
        If b_start Then
            fototimer.Enabled = True
            fototimer.Start()
        Else
            los.Enabled = True
            stopp.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Copies the original file unchanged to the chosen name, overwriting any existing file. The
    ''' filter choice converts nothing, so the bytes keep their format whatever extension is picked.
    ''' The timer runs afterwards whether or not it ran before.
    ''' </summary>
    Private Sub save_under_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles save_under.Click
        Dim ordner As String
        fototimer.Stop()
        los.Enabled = False
        stopp.Enabled = False
        SaveFileDialog1.Filter = "Cydanorformat|*.pcz|Gepacktes Cydanorformat|*.ppz|Bitmap|*.bmp|Jpeg|*.jpeg|JPG|*.jpg|Tiff|*.tif|Gif|*.gif|PNG|*.png"
        SaveFileDialog1.Title = "Bild in anderen Pfad kopieren"
        Dim dr As DialogResult = SaveFileDialog1.ShowDialog()
        If dr = Windows.Forms.DialogResult.OK Then
            If SaveFileDialog1.FileName > "" Then
                ordner = SaveFileDialog1.FileName
                File.Copy(actualpath, ordner, True)

            End If
        End If
        fototimer.Start()
        los.Enabled = False
        stopp.Enabled = True
    End Sub

    ''' <summary>
    ''' Picks a new folder, starting the dialog in the folder of the shown picture. On success the
    ''' index, the list and nullpfad restart; a cancelled dialog simply resumes the timer.
    ''' </summary>
    Private Sub öffnen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles öffnen.Click
        fototimer.Enabled = False
        Dim ordner As String
        If actualpath > "" Then
            Dim xx As Integer = actualpath.LastIndexOf("\")
            ' xx > 0 leaves out a path whose only backslash is its first character.
            If xx > 0 Then
                ordner = actualpath.Substring(0, xx)
            Else
                ordner = ""
            End If
        Else
            ordner = ""
        End If
        FolderBrowserDialog1.SelectedPath = ordner
        Dim dr As DialogResult

        dr = FolderBrowserDialog1.ShowDialog()

        If FolderBrowserDialog1.SelectedPath > "" And dr = Windows.Forms.DialogResult.OK Then
            bcount = 0
            ' One entry holding Nothing, so hole_bild on it returns False if the read below fails.
            a = New String(0) {}

            Try
                a = Directory.GetFiles(FolderBrowserDialog1.SelectedPath, "*.*", SearchOption.AllDirectories)
                bildzähler = a.Length - 1
                ToolStripProgressBar1.Maximum = bildzähler
                nullstart = True
                ' bcount stays 0 here, so the first tick loads a(0) again.
                hole_bild(a(0))
                fototimer.Enabled = True

            Catch ex As Exception
                ' An unreadable subfolder or an empty folder leaves that one entry as the whole list.
                a = New String(0) {}
                bildzähler = 0
                Dim vbmsb As MsgBoxResult
                vbmsb = MsgBox(ex.Message & vbNewLine & "Wahrscheinlich wurde der Zugriff auf einen Unterordner verweigert." & vbNewLine & _
                               "Wollen Sie es mit den Hauptverzeichnis alleine versuchen?", MsgBoxStyle.YesNo, "Zugriffsverweigerung")
                If vbmsb = MsgBoxResult.Yes Then
                    Try
                        a = Directory.GetFiles(FolderBrowserDialog1.SelectedPath, "*.*", SearchOption.TopDirectoryOnly)
                        bildzähler = a.Length - 1
                        nullstart = True
                        hole_bild(a(0))
                        fototimer.Interval = pause
                        fototimer.Enabled = True
                        ToolStripProgressBar1.Maximum = a.Length - 1
                        stopp.Enabled = True
                        los.Enabled = False
                    Catch ex2 As Exception
                        ' The same for the top folder alone.
                        MsgBox(ex2.Message, MsgBoxStyle.OkOnly, "Zugriffsverweigerung")
                        a = New String(0) {}
                        bildzähler = 0
                    End Try
                End If
            End Try
        Else
            fototimer.Enabled = True


        End If

    End Sub

    Private Sub löschen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles löschen.Click
        ' After deletion PictureBox1 keeps showing its own copy of the picture.
        If File.Exists(actualpath) Then
            Dim m As Boolean
            m = fototimer.Enabled
            fototimer.Enabled = False

            Dim vbmsb As MsgBoxResult
            vbmsb = MsgBox("Wollen Sie das Bild unwiederbringlich von Ihrer Festplatte löschen?", MsgBoxStyle.YesNo, "LÖSCHEN??")
            If vbmsb = MsgBoxResult.Yes Then
                ' Releases the lock FromFile holds on actualpath. A file that can't be deleted is
                ' loaded again, and the timer goes back to its previous state.
                bild.Dispose()
                Try
                    File.Delete(actualpath)
                Catch
                    hole_bild(actualpath)
                End Try

            End If
            fototimer.Enabled = m
        End If
    End Sub

    ''' <summary>
    ''' Writes the "Beendet" line and closes the form on austimer's next tick.
    ''' </summary>
    Private Sub ende_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ende.Click
        fototimer.Enabled = False
        If Directory.Exists(FileIO.SpecialDirectories.MyDocuments & "\cydanor_ini") Then

            Dim f As FileStream
            Dim s As StreamWriter

            f = New FileStream(FileIO.SpecialDirectories.MyDocuments & "\cydanor_ini\uebernahmebildpfad.txt", FileMode.Create)
            s = New StreamWriter(f)
            s.WriteLine("Beendet")
            s.Close()
            f.Close()
        End If
        startstart = True
        austimer.Enabled = True
    End Sub

    ''' <summary>
    ''' Disabled first so the close runs once.
    ''' </summary>
    Private Sub austimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles austimer.Tick
        austimer.Enabled = False
        Me.Close()
    End Sub


    ''' <summary>
    ''' Back to nullpfad, stopped. bcount 0 disables before, and the progress bar is reset to 0.
    ''' </summary>
    Private Sub anfang_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles anfang.Click
        bcount = 0
        hole_bild(nullpfad)
        fototimer.Enabled = False
        stopp.Enabled = False
        los.Enabled = True
        before.Enabled = False
        ToolStripProgressBar1.Value = 0
        übernommen = False
    End Sub

    ''' <summary>
    ''' Rewrites pfad as a PCZ/PPZ file: the header fields in the same order lade_picformat reads
    ''' them, then the image bytes. FileMode.Create truncates an existing file first.
    ''' </summary>
    Private Sub schreibe_header(ByVal pfad As String, ByVal pczh As allgemein.pczheader, ByVal bild() As Byte)
        Using ds As New FileStream(pfad, FileMode.Create)
            Using br As New BinaryWriter(ds)
                With br
                    .Write(pczh.druckmasstab)
                    .Write(pczh.ansicht)
                    .Write(pczh.auflösungx)
                    .Write(pczh.auflösungy)
                    .Write(pczh.nullx)
                    .Write(pczh.nully)
                    .Write(pczh.breite)
                    .Write(pczh.höhe)
                    .Write(pczh.startx)
                    .Write(pczh.starty)
                    .Write(pczh.zuordnung)
                    .Write(pczh.schirm)
                    .Write(pczh.hintergrund)
                    .Write(pczh.dummy2)
                    .Write(pczh.dummy3)
                    .Write(pczh.dummy4)
                    .Write(bild)
                End With
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Turns the shown picture by 90 degrees and saves it over actualpath in its own format, then
    ''' reloads it. A path without a dot, or a file that no longer exists, does nothing.
    ''' </summary>
    Private Sub drehe_bild(ByVal richtung As String)
        Dim typ As Integer
        typ = actualpath.LastIndexOf(".")
        If Not typ < 0 Then
            Dim t As String
            t = actualpath.Substring(typ + 1, actualpath.Length - typ - 1)
            t = t.ToUpper

            fototimer.Enabled = False
            If File.Exists(actualpath) Then
                ' The copy lets bild be disposed, which releases the lock on actualpath before
                ' the save. The copy is turned: libgdiplus crashes turning a shown 24-bit picture.
                Dim bild1 As New Bitmap(bild)
                ' "links" gives a quarter turn to the left; any other value turns right.
                If richtung = "links" Then
                    bild1.RotateFlip(RotateFlipType.Rotate270FlipNone)
                Else
                    bild1.RotateFlip(RotateFlipType.Rotate90FlipNone)
                End If
                Try
                    bild.Dispose()
                    ' Extensions not listed here, such as WMF, save nothing, but the picture is
                    ' still reloaded below.
                    Select Case t
                        Case "PCZ", "PPZ"
                            Dim dummy As String = ""
                            ' Width and height in the header are swapped to the turned size before
                            ' it is written.
                            actualpcz.breite = bild1.Width
                            actualpcz.höhe = bild1.Height
                            If t = "PCZ" Then
                                bild1.Save(tempfile, Imaging.ImageFormat.Bmp)
                                dummy = tempfile
                            Else

                                bild1.Save(tempfile1, Imaging.ImageFormat.Jpeg)
                                dummy = tempfile1
                            End If

                            Using fs As New FileStream(dummy, FileMode.Open)
                                ' Array size fs.Length - 1 gives exactly fs.Length bytes for the
                                ' whole encoded body.
                                Dim bild_b(fs.Length - 1) As Byte
                                Dim v As Long
                                v = fs.Read(bild_b, 0, fs.Length)
                                fs.Close()

                                schreibe_header(actualpath, actualpcz, bild_b)
                            End Using

                            ' Only the PCZ temp file is removed here; tempfile1 stays until
                            ' diashow_FormClosed.
                            File.Delete(tempfile)

                        Case "BMP"
                            bild1.Save(actualpath, Imaging.ImageFormat.Bmp)
                        Case "JPG", "JPEG"

                            bild1.Save(actualpath, Imaging.ImageFormat.Jpeg)
                        Case "PNG"
                            bild1.Save(actualpath, Imaging.ImageFormat.Png)
                        Case "GIF"
                            bild1.Save(actualpath, Imaging.ImageFormat.Gif)
                        Case "TIFF", "TIF"
                            bild1.Save(actualpath, Imaging.ImageFormat.Tiff)

                    End Select
                    bild1.Dispose()
                    ' Reloading shows the turned picture and gives bild a new lock on the file.
                    hole_bild(actualpath)
                    los.Enabled = True
                    stopp.Enabled = False
                Catch
                    MsgBox("Drehen des Bildes nicht möglich, da kein Schreibzugriff erlaubt. (z.B. von CD-ROM)", , "Fehler")
                    fototimer.Enabled = True
                End Try
            End If
        End If
    End Sub

    Private Sub linksherum_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles linksherum.Click
        drehe_bild("links")
    End Sub

    Private Sub rechtsherum_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rechtsherum.Click
        drehe_bild("rechts")
    End Sub

    ''' <summary>
    ''' Hands the shown path to uebernahmebildpfad.txt, then blocks until that file no longer
    ''' exists. The loop runs on the UI thread and this form doesn't delete the file meanwhile, so
    ''' the wait ends only when another process or thread removes it.
    ''' </summary>
    Private Sub übernehmen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles übernehmen.Click
        If Directory.Exists(FileIO.SpecialDirectories.MyDocuments & "\cydanor_ini\temp_malebenen") And Not übernommen Then
            übernommen = True
            fototimer.Enabled = False
            Dim fs As FileStream
            Dim fsw As StreamWriter
            fs = New FileStream(FileIO.SpecialDirectories.MyDocuments & "\cydanor_ini\uebernahmebildpfad.txt", IO.FileMode.Create)
            fsw = New StreamWriter(fs)
            fsw.WriteLine(actualpath)
            fsw.Close()
            fs.Close()
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor


            Do Until Not File.Exists(FileIO.SpecialDirectories.MyDocuments & "\cydanor_ini\uebernahmebildpfad.txt")
            Loop
            Me.Cursor = System.Windows.Forms.Cursors.Default
            fototimer.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Reads diashow_inf.xml from tempfolder if it exists. A Fenstermasse element either maximises
    ''' the window or sets left, top, width and height, and a diashow element with attributes sets
    ''' pause from zeit. The values are strings converted to numbers, and a non-numeric value
    ''' throws.
    ''' </summary>
    Private Sub anfangen()
        If File.Exists(tempfolder & "\diashow_inf.xml") Then
            Dim binw As System.Xml.XmlReader
            ' XmlResolver = Nothing stops the reader from fetching any external resource named in
            ' the file.
            binw = New System.Xml.XmlTextReader(File.OpenRead(tempfolder & "\diashow_inf.xml")) With {.XmlResolver = Nothing}
            With binw

                Do While .Read
                    Select Case .NodeType
                        Case Xml.XmlNodeType.Element
                            Select Case .Name
                                Case "Fenstermasse"
                                    binw.MoveToAttribute("Fensterstatus")
                                    Dim istatus As String = binw.Value
                                    Select Case istatus
                                        Case "Maximized"
                                            Me.WindowState = FormWindowState.Maximized
                                        Case "Normal"
                                            binw.MoveToAttribute("left")

                                            Me.Left = binw.Value
                                            binw.MoveToAttribute("top")

                                            Me.Top = binw.Value
                                            binw.MoveToAttribute("width")

                                            Me.Width = binw.Value
                                            binw.MoveToAttribute("height")

                                            Me.Height = binw.Value
                                    End Select

                                Case "diashow"
                                    If .AttributeCount > 0 Then
                                        binw.MoveToAttribute("zeit")
                                        pause = binw.Value
                                    End If
                            End Select
                    End Select
                Loop
                binw.Close()

            End With

        End If

    End Sub

    ''' <summary>
    ''' Writes the "Beendet" line when the form starts closing and marks it written with startstart,
    ''' so diashow_FormClosing skips its own write.
    ''' </summary>
    Private Sub diashow_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        fototimer.Enabled = False
        If Directory.Exists(FileIO.SpecialDirectories.MyDocuments & "\cydanor_ini") Then

            Dim f As FileStream
            Dim s As StreamWriter

            f = New FileStream(FileIO.SpecialDirectories.MyDocuments & "\cydanor_ini\uebernahmebildpfad.txt", FileMode.Create)
            s = New StreamWriter(f)
            s.WriteLine("Beendet")
            s.Close()
            f.Close()
        End If
        startstart = True
        austimer.Enabled = True
    End Sub
End Class
