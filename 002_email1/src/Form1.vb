' Implements the main window of a tool that mails an image file, named on the command line, to
' addresses picked from a stored address book. Two list views hold the same entries: ListView2 is
' the full list, and ListView1 is the displayed one, which the search replaces with clones of
' matching ListView2 items and which is rebuilt from ListView2 before saving. At load the form
' previews the image and reads the address list and a copy flag from a folder under My Documents,
' plus SMTP and last-entry values from the current user's registry. At close it writes these back
' and deletes both command-line files. Sending runs on a worker thread that reports through two
' Boolean fields, which a timer polls.
Imports System.Net.Mail
Imports Microsoft.Win32
Imports System.IO
Imports System.Text.RegularExpressions

Public Class Form1

    ''' <summary>
    ''' Worker thread that runs sende_message, so the form keeps painting the progress animation
    ''' while the SMTP send blocks.
    ''' </summary>
    Dim thr As Threading.Thread
    ''' <summary>
    ''' Animated progress image created anew on each send click and hidden by Timer1_Tick once the
    ''' send has finished or failed.
    ''' </summary>
    Dim ladebalken As gifanimator
    ''' <summary>
    ''' Set to True by sende_message only after smtp.Send returns without an exception.
    ''' </summary>
    Dim allesok As Boolean
    ''' <summary>
    ''' Set to True when sende_message starts, and set to False on any validation or send failure.
    ''' Timer1_Tick reads this together with allesok.
    ''' </summary>
    Dim gelungen As Boolean

    ''' <summary>
    ''' True once the command-line image has been drawn into the preview. The send button is enabled
    ''' from the registry branch of Form1_Load only when this flag is set.
    ''' </summary>
    Dim bild_geladen As Boolean
    ''' <summary>
    ''' pfad1 is the file attached to the mail and pfad2 is the image shown in the preview, taken
    ''' from command-line arguments 1 and 2. Both files are deleted when the form closes.
    ''' </summary>
    Dim pfad1 As String = ""
    Dim pfad2 As String = ""

    ''' <summary>
    ''' Marks that the address list was imported, added to or shortened, so FormClosing rewrites
    ''' emailadressen.csv only when something changed.
    ''' </summary>
    Dim geändert As Boolean = False
    ''' <summary>
    ''' Folder holding emailadressen.csv (one "name;email" per line, lines separated by CR) and
    ''' anabsender.mfs (the text True or False for the copy-to-sender box).
    ''' </summary>
    Dim tempfolder As String = FileIO.SpecialDirectories.MyDocuments & "\emprg_adressen"

    Private Sub suchwort_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles suchwort.KeyPress
        ' Pressing Enter (character 13) in the search box runs the same filter as clicking the
        ' magnifier button.
        If e.KeyChar = Chr(13) Then
            lupe.PerformClick()
        End If
    End Sub

    Private Sub schliessen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles schliessen.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Imports an address file. The first line is treated as a header and used only to guess the
    ''' delimiter. Each later line adds an entry to both lists when it has a valid address, and
    ''' invalid addresses are collected and shown in the fehler form.
    ''' </summary>
    Private Sub adressen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles adressen.Click
        OpenFileDialog1.Filter = "Alle Dateien|*.txt;*.csv|Textdateien|*.txt|CSV-Dateien|*.csv"
        Dim dialogue_result As DialogResult = OpenFileDialog1.ShowDialog
        If dialogue_result = Windows.Forms.DialogResult.OK Then
            ' Encoding.Default reads the file in the system ANSI code page, which matches the
            ' byte-per-character format used when the list is saved at close.
            Using emailListe As New StreamReader(OpenFileDialog1.FileName, System.Text.Encoding.[Default])
                Dim alles As String = emailListe.ReadToEnd
                ' Lines are split on CR only; the LF left at the start of each line by CRLF files
                ' is removed later by reg1.
                Dim zeilen() As String = alles.Split(vbCr)
                Dim i, k, l, m As Integer
                Dim feldanzahl As Integer = -1
                Dim trennzeichen As Char
                Dim spalten() As String
                Dim chr34() As Char = {Chr(34)}
                Dim chr39() As Char = {Chr(39)}
                ' Both patterns are character classes, so the "|" inside them is matched as a
                ' literal character. pattern removes spaces, CR and LF from the address field, and
                ' pattern1 removes only CR and LF from a whole line.
                Dim pattern As String = "[ |\r|\n]"
                Dim pattern1 As String = "[\r|\n]"

                Dim reg As Regex
                Dim reg1 As Regex
                Dim fehltext As String = ""

                reg = New Regex(pattern)
                reg1 = New Regex(pattern1)

                If zeilen.Length > 1 Then
                    ' Picks the delimiter that splits the header into the most fields, trying tab,
                    ' then comma, then semicolon; a later one must give strictly more fields to
                    ' win. Example: for the header "Name;Vorname;Mail", tab and comma each give 1
                    ' field and semicolon gives 3, so ";" is chosen.
                    spalten = zeilen(0).Split(vbTab)
                    trennzeichen = vbTab
                    feldanzahl = spalten.Length
                    spalten = zeilen(0).Split(",")
                    If spalten.Length > feldanzahl Then
                        feldanzahl = spalten.Length
                        trennzeichen = ","
                    End If
                    spalten = zeilen(0).Split(";")
                    If spalten.Length > feldanzahl Then
                        trennzeichen = ";"
                    End If
                    ListView1.Items.Clear()
                    ListView2.Items.Clear()
                    For i = 1 To zeilen.Length - 1
                        zeilen(i) = reg1.Replace(zeilen(i), "")
                        spalten = zeilen(i).Split(trennzeichen)
                        ' The address column is the first field that contains "@" after its first
                        ' character; l stays -1 when no field qualifies, and the line is then
                        ' skipped silently.
                        l = -1
                        For k = 0 To spalten.Length - 1
                            If spalten(k).IndexOf("@") > 0 Then
                                l = k
                                Exit For
                            End If

                        Next
                        If l >= 0 Then
                            spalten(l) = reg.Replace(spalten(l), "")
                            If IsValidEmail(spalten(l)) = True Then
                                ' The display name is made from the first two fields joined by a
                                ' space, then trimmed of spaces, double quotes and single quotes,
                                ' in that order. When the result is empty, the address itself is
                                ' used as the name.
                                Dim name As String = spalten(0) & " " & spalten(1)
                                name = name.Trim
                                name = name.Trim(chr34)
                                name = name.Trim(chr39)
                                Dim email As String = spalten(l)
                                If name = "" Then
                                    name = email
                                End If
                                ListView1.Items.Add(name)
                                ' m counts the accepted entries, so it indexes the item just
                                ' added, because both lists were cleared above. The Tag keeps that
                                ' import position.
                                ListView1.Items(m).SubItems.Add(email)
                                ListView1.Items(m).Tag = m
                                ListView2.Items.Add(name)
                                ListView2.Items(m).SubItems.Add(email)
                                ListView2.Items(m).Tag = m

                                m += 1
                            Else
                                fehltext += spalten(l) & vbCrLf
                            End If
                        End If
                    Next
                    ' Sorting happens once after all items are added, so the index-based access by
                    ' m above still refers to insertion order.
                    ListView1.Sort()
                    ListView2.Sort()
                    lupe_enable()
                    geändert = True
                End If
                ' String comparison with > "" means the text is non-empty.
                If fehltext > "" Then
                    fehler.TextBox1.Text = fehltext
                    fehler.Show()
                End If
            End Using
        End If
    End Sub

    Private Sub lupe_enable()
        ' The search button is usable only when there are entries to search and a search word has
        ' been typed.
        If ListView1.Items.Count > 0 And suchwort.Text > "" Then
            lupe.Enabled = True
        Else
            lupe.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The remove, To, CC and BCC buttons all act on the selected entries, so they are enabled only
    ''' while ListView1 has a selection.
    ''' </summary>
    Private Sub ListView1_ItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles ListView1.ItemSelectionChanged
        If ListView1.SelectedItems.Count > 0 Then
            löschen.Enabled = True
            adresse.Enabled = True
            cc.Enabled = True
            bcc.Enabled = True
        Else
            löschen.Enabled = False
            adresse.Enabled = False
            cc.Enabled = False
            bcc.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Case-insensitive substring search over "name email" of every entry in the full list. The
    ''' Checked state of ListView2 items marks the matches. ListView1 is replaced by clones of the
    ''' matches, and it is left as it was when nothing matches.
    ''' </summary>
    Private Sub lupe_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lupe.Click
        If ListView1.Items.Count > 0 Then
            Dim aktik, wort As String
            Dim item As ListViewItem
            wort = suchwort.Text.ToUpper

            For Each item In ListView2.Items
                item.Checked = False
            Next
            For Each item In ListView2.Items
                aktik = item.SubItems(0).Text & " " & item.SubItems(1).Text
                aktik = aktik.ToUpper
                If aktik.IndexOf(wort) <> -1 Then
                    item.Checked = True
                End If
            Next
            If ListView2.CheckedItems.Count > 0 Then
                ListView1.Items.Clear()
                For Each item In ListView2.CheckedItems
                    ListView1.Items.Add(item.Clone)
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' On close, saves the address list if it changed, the copy-to-sender flag, and the last
    ''' To/subject values and close option. It also deletes the two files passed on the command
    ''' line.
    ''' </summary>
    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim i As Integer
        Dim wort As String
        Dim j, cnt As Integer
        Dim reg As RegistryKey

        If geändert = True Then 'Liste der Emailadressen auf Platte speichern, nur wenn sie geändert wurde
            ' ListView1 may hold only a filtered subset, so it is rebuilt from the full ListView2
            ' before being written out.
            ListView1.Items.Clear()
            If ListView2.Items.Count > 0 Then
                For i = 0 To ListView2.Items.Count - 1
                    ListView1.Items.Add(ListView2.Items(i).Clone)
                Next
            End If
            If ListView1.Items.Count > 0 Then
                If System.IO.Directory.Exists(tempfolder) = False Then
                    System.IO.Directory.CreateDirectory(tempfolder)
                End If
                Using FileStream As New FileStream(tempfolder & "\emailadressen.csv", FileMode.Create)
                    wort = ""
                    For j = 0 To ListView1.Items.Count - 1
                        ' Each entry becomes "name;email" followed by CR; the final CR is cut off
                        ' below. Form1_Load splits on CR and ";" to read this back.
                        wort += ListView1.Items(j).SubItems(0).Text & ";" & ListView1.Items(j).SubItems(1).Text & vbCr
                    Next
                    wort = wort.Substring(0, wort.Length - 1)
                    ' Each character is stored as one byte holding its Asc value. cnt counts the
                    ' bytes actually kept, and the array is shrunk to that length after skipping
                    ' null characters.
                    Dim bstring() As Byte = New Byte(wort.Length - 1) {}
                    For j = 0 To bstring.Length - 1
                        If Asc(wort.Substring(j, 1)) <> 0 Then 'Null-Byte nicht übernehmen
                            bstring(cnt) = Asc(wort.Substring(j, 1))
                            cnt += 1
                        End If
                    Next
                    ReDim Preserve bstring(cnt - 1)
                    Using BinaryWriter As New BinaryWriter(FileStream)
                        BinaryWriter.Write(bstring)
                    End Using
                    FileStream.Close()
                End Using
            End If
        End If

        If Not System.IO.Directory.Exists(tempfolder) Then
            System.IO.Directory.CreateDirectory(tempfolder)
        End If
        ' The flag is written as the ASCII text of Boolean.ToString, "True" or "False". Form1_Load
        ' restores the checkbox by comparing the text read back with "True".
        Using FileStream1 As New FileStream(tempfolder & "\anabsender.mfs", FileMode.Create)
            Dim dummy As String
            dummy = kopie.Checked.ToString
            Dim dc() As Char = dummy.ToArray()
            Dim i1 As Integer
            ' The array has one byte more than the text, but only dc.Length bytes are written.
            Dim data(dc.Length) As Byte
            For i1 = 0 To dc.Length - 1
                data(i1) = Asc(dc(i1))
            Next
            FileStream1.Write(data, 0, dc.Length)
            FileStream1.Close()
        End Using

        If System.IO.File.Exists(pfad1) = True Then
            System.IO.File.Delete(pfad1)
        End If
        If System.IO.File.Exists(pfad2) = True Then
            System.IO.File.Delete(pfad2)
        End If

        reg = Registry.CurrentUser.CreateSubKey("Software\CYDANOR\last_entry", RegistryKeyPermissionCheck.ReadWriteSubTree)
        reg.SetValue("schliessen", gleichschließen.Checked)
        ' The last To value is kept only when it is one valid address. A list joined with ";" or
        ' an invalid entry removes any stored value instead.
        If an.Text > "" And IsValidEmail(an.Text.Trim) Then
            reg.SetValue("lastaddress", an.Text.Trim)
        Else
            If reg.GetValue("lastaddress") IsNot Nothing Then
                reg.DeleteValue("lastaddress")
            End If
        End If
        If betreff.Text > "" Then
            reg = Registry.CurrentUser.CreateSubKey("Software\CYDANOR\last_entry", RegistryKeyPermissionCheck.ReadWriteSubTree)
            reg.SetValue("lastbetreff", betreff.Text.Trim)
        Else
            reg = Registry.CurrentUser.CreateSubKey("Software\CYDANOR\last_entry", RegistryKeyPermissionCheck.ReadWriteSubTree)
            If reg.GetValue("lastbetreff") IsNot Nothing Then
                reg.DeleteValue("lastbetreff")
            End If
        End If

    End Sub

    ''' <summary>
    ''' The preview image is drawn before the stored data is read, because the registry branch below
    ''' enables the send button only when bild_geladen is already True.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim args() As String = Environment.GetCommandLineArgs

        ' When there is at least one argument, arguments 1 and 2 are both read as file paths.
        If args.Length > 1 Then
            pfad1 = args(1)
            pfad2 = args(2)
            Dim bild1 As Bitmap
            bild1 = New Bitmap(pfad2)
            Dim b_w, b_h As Integer
            b_w = bild1.Width
            b_h = bild1.Height
            Dim x, y As Single
            Dim seitenverh As Single

            seitenverh = b_w / b_h

            ' The preview is composed on a bitmap the size of the picture box with an AntiqueWhite
            ' background, then assigned to bild.
            Dim bm As New Bitmap(bild.Width, bild.Height)
            Using gra As Graphics = Graphics.FromImage(bm)
                gra.Clear(Color.AntiqueWhite)
                If b_w > bild.Width Or b_h > bild.Height Then 'Bild darstellen, allerdings muss die Größe entsprechend des Seitenverhältnisses angepasst werden.
                    ' Oversized images are shrunk by the larger of the two width and height
                    ' ratios, so both sides fit. Example: an 800x600 image in a 400x400 box gives
                    ' a factor of max(2, 1.5) = 2 and is drawn at 400x300 at x = 0, y = 0.
                    Dim scalefactor As Single = Math.Max(b_w / bild.Width, b_h / bild.Height)
                    If b_w / scalefactor <= bild.Width Then
                        x = (bild.Width - b_w / scalefactor) / 2
                        y = 0
                        gra.DrawImage(bild1, x, y, b_w / scalefactor, b_h / scalefactor)
                    Else
                        x = 0
                        y = (bild.Height - b_h / scalefactor) / 2
                        gra.DrawImage(bild1, x, y, b_w / scalefactor, b_h / scalefactor)
                    End If
                Else
                    ' An image that already fits is drawn at its own size and centred. Example:
                    ' 200x100 in a 400x300 box is drawn at x = 100, y = 100.
                    x = (bild.Width - b_w) / 2
                    y = (bild.Height - b_h) / 2
                    gra.DrawImage(bild1, x, y, b_w, b_h)
                End If
                bild.Image = bm
                bild.Refresh()
                bild1.Dispose()
            End Using
            bild_geladen = True
        End If

        If System.IO.Directory.Exists(tempfolder) Then
            If System.IO.File.Exists(tempfolder & "\emailadressen.csv") Then
                Using FileStream As New FileStream(tempfolder.Trim & "\emailadressen.csv", FileMode.Open)
                    ' The saved list is read back byte by byte with Chr, matching the
                    ' one-byte-per-character form written in FormClosing.
                    Dim data(FileStream.Length - 1) As Byte
                    Dim BinaryReader As New BinaryReader(FileStream)
                    BinaryReader.Read(data, 0, FileStream.Length)
                    Dim dummy As String = ""
                    Dim i As Integer
                    Dim pattern As String = "[ |\r|\n]"
                    Dim regausdruck As Regex
                    regausdruck = New Regex(pattern)
                    For i = 0 To data.Length - 1
                        dummy += Chr(data(i))
                    Next
                    Dim stringarr() As String
                    stringarr = dummy.Split(vbCr)
                    If stringarr.Length > 0 Then
                        ' Lines are sorted as plain strings, so the order follows the name field
                        ' that starts each line. Tags are then set to the sorted position in both
                        ' lists.
                        Array.Sort(stringarr)
                        Dim k As Integer
                        Dim teilarr() As String
                        For k = 0 To stringarr.Length - 1
                            ' The regex removes spaces, CR and LF from the whole line, so names
                            ' are loaded without their spaces.
                            stringarr(k) = regausdruck.Replace(stringarr(k), "")
                            teilarr = stringarr(k).Split(";")
                            ListView1.Items.Add(teilarr(0))
                            ListView1.Items(k).SubItems.Add(teilarr(1))
                            ListView2.Items.Add(teilarr(0))
                            ListView2.Items(k).SubItems.Add(teilarr(1))
                        Next
                        For k = 0 To ListView1.Items.Count - 1
                            ListView1.Items(k).Tag = k
                            ListView2.Items(k).Tag = k
                        Next
                    End If
                End Using
            End If

            If System.IO.File.Exists(tempfolder & "\anabsender.mfs") Then
                Using FileStream As New FileStream(tempfolder & "\anabsender.mfs", FileMode.Open)
                    Dim data(FileStream.Length - 1) As Byte
                    Dim i As Integer
                    Dim dummy As String = ""
                    FileStream.Read(data, 0, FileStream.Length)
                    For i = 0 To data.Length - 1
                        dummy += Chr(data(i))
                    Next
                    kopie.Checked = (dummy = "True")
                End Using
            End If

        End If


        Dim reg As RegistryKey
        Dim reg1 As RegistryKey

        ' With no SMTP settings stored, the send button stays disabled and the account dialog is
        ' shown modally.
        reg = Registry.CurrentUser.OpenSubKey("Software\CYDANOR\smtp")
        If reg Is Nothing Then
            ' Eine smtp-Konto existiert nicht, erzeugen!
            mailer.Enabled = False
            emailkonto.ShowDialog()
        Else
            creduid = reg.GetValue("UID")
            ' The stored password value is passed through passwort_entschlüsseln before use as the
            ' credential password.
            credpass = passwort_entschlüsseln(reg.GetValue("passw"))
            absender = reg.GetValue("email")
            smtpserver = reg.GetValue("server")
            ' Port 25 is used when no port value is stored. The value "sl" is compared with 1 in
            ' sende_message to choose SSL.
            If reg.GetValue("port") IsNot Nothing Then
                portnummer = reg.GetValue("port")
            Else
                portnummer = 25
            End If
            schluessel = reg.GetValue("sl")
            If bild_geladen = True Then
                mailer.Enabled = True
            End If
        End If

        reg1 = Registry.CurrentUser.OpenSubKey("Software\CYDANOR\last_entry")
        If reg1 IsNot Nothing Then
            ' Restores the last To address, subject and close-after-send option saved by
            ' FormClosing.
            an.Text = reg1.GetValue("lastaddress")
            betreff.Text = reg1.GetValue("lastbetreff")
            gleichschließen.Checked = reg1.GetValue("schliessen")
        End If
    End Sub

    ''' <summary>
    ''' Appends the addresses of all selected entries, joined by ";", to the To field. Any selected
    ''' text in the field is removed first, and the new addresses always go at the end, not at the
    ''' caret. cc_Click and bcc_Click do the same for their fields.
    ''' </summary>
    Private Sub adresse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles adresse.Click
        If ListView1.SelectedItems.Count > 0 Then
            Dim item As ListViewItem
            Dim dummy As String = ""

            For Each item In ListView1.SelectedItems
                dummy += item.SubItems(1).Text & ";"
            Next
            ' Drops the trailing ";" added after the last address.
            dummy = dummy.Substring(0, dummy.Length - 1)
            If an.Text > "" Then
                If an.SelectionLength > 0 Then
                    an.Text = an.Text.Remove(an.SelectionStart, an.SelectionLength)
                End If
                If an.Text > "" Then
                    an.Text += ";" & dummy
                Else
                    an.Text = dummy
                End If
            Else
                an.Text = dummy
            End If
        End If
    End Sub

    Private Sub bcc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bcc.Click
        If ListView1.SelectedItems.Count > 0 Then
            Dim item As ListViewItem
            Dim dummy As String = ""

            For Each item In ListView1.SelectedItems
                dummy += item.SubItems(1).Text & ";"
            Next
            dummy = dummy.Substring(0, dummy.Length - 1)
            If bcctext.SelectionLength > 0 Then
                bcctext.Text = bcctext.Text.Remove(bcctext.SelectionStart, bcctext.SelectionLength)
            End If
            If bcctext.Text > "" Then
                bcctext.Text += ";" & dummy
            Else
                bcctext.Text = dummy
            End If
        End If
    End Sub

    Private Sub cc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cc.Click
        If ListView1.SelectedItems.Count > 0 Then
            Dim item As ListViewItem
            Dim dummy As String = ""

            For Each item In ListView1.SelectedItems
                dummy += item.SubItems(1).Text & ";"
            Next
            dummy = dummy.Substring(0, dummy.Length - 1)
            If cctext.SelectionLength > 0 Then
                cctext.Text = cctext.Text.Remove(cctext.SelectionStart, cctext.SelectionLength)
            End If
            If cctext.Text > "" Then
                cctext.Text += ";" & dummy
            Else
                cctext.Text = dummy
            End If
        End If
    End Sub

    Private Sub konto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles konto.Click
        emailkonto.Show()
    End Sub

    ''' <summary>
    ''' Walks through each ";"-separated part of the To field and offers it in the emaileintrag
    ''' dialog for saving. TopMost is turned off while the dialog is open so the dialog can sit
    ''' above this form.
    ''' </summary>
    Private Sub anhängen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles anhängen.Click
        Dim teilarr() As String = an.Text.Split(";")
        Dim dialog_result As DialogResult
        Dim doppeleintrag As Boolean
        Dim i, j As Integer
        For i = 0 To teilarr.Length - 1
            emaileintrag.email.Text = teilarr(i)
            Me.TopMost = False
            dialog_result = emaileintrag.ShowDialog() 'Eigabe neuer Adressdaten
            Me.TopMost = True
            If dialog_result = Windows.Forms.DialogResult.OK Then
                If IsValidEmail(emaileintrag.email.Text) = True Then
                    doppeleintrag = False
                    ' An address already in the full list, compared by exact text, is reported and
                    ' not added again.
                    For j = 0 To ListView2.Items.Count - 1
                        If ListView2.Items(j).SubItems(1).Text = emaileintrag.email.Text Then
                            MsgBox("Diese E-Mailadresse ist bereits in der Liste vorhanden.", MsgBoxStyle.OkOnly, "Doppeleintrag")
                            doppeleintrag = True
                            Exit For
                        End If
                    Next
                    If doppeleintrag = False Then
                        If emaileintrag.namen.Text = "" Then
                            emaileintrag.namen.Text = emaileintrag.email.Text
                        End If
                        ListView2.Items.Add(emaileintrag.namen.Text)
                        ListView2.Items(ListView2.Items.Count - 1).SubItems.Add(emaileintrag.email.Text)
                        ' The new entry goes at the end of both lists, and both copies are tagged
                        ' with its index in ListView2.
                        ListView2.Items(ListView2.Items.Count - 1).Tag = ListView2.Items.Count - 1
                        ListView1.Items.Add(emaileintrag.namen.Text)
                        ListView1.Items(ListView1.Items.Count - 1).SubItems.Add(emaileintrag.email.Text)
                        ListView1.Items(ListView1.Items.Count - 1).Tag = ListView2.Items.Count - 1
                        geändert = True
                    End If
                Else
                    MsgBox("Die Mailadresse " & emaileintrag.email.Text & " ist ungültig, bitte korrigieren!", MsgBoxStyle.OkOnly, "Adressfehler")
                End If
            End If
        Next
    End Sub

    Private Sub hilfe_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles hilfe.Click
        Help.ShowHelp(Me, Application.StartupPath & "\help\email_hilfe.chm")
    End Sub

    ''' <summary>
    ''' Polls the flags of the worker thread. Once the send has succeeded (allesok) or anything has
    ''' failed (gelungen False), it hides the progress image, re-enables closing and stops itself.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If allesok = True Or gelungen = False Then
            ladebalken.Visible = False 'Fortschrittsbalken verstecken
            Timer1.Enabled = False
            schliessen.Enabled = True
            Me.TopMost = True
        End If
    End Sub

    ''' <summary>
    ''' Runs on the worker thread. It validates every ";"-separated To, CC and BCC address, stopping
    ''' at the first invalid one with gelungen False. It then attaches pfad1, optionally sends a BCC
    ''' copy to the sender, and sends through the stored SMTP settings.
    ''' </summary>
    Private Sub sende_message()
        If an.Text > "" Then
            Dim txt As String = an.Text
            Dim strarr() As String = txt.Split(";")
            Dim i As Integer = 0
            Dim ok As Boolean = True
            allesok = False
            gelungen = True

            Dim m As New MailMessage
            Using mail As New MailMessage
                Dim absendeadresse As New MailAddress(absender)
                mail.From = absendeadresse
                ' An empty part, as produced by a trailing ";", is passed to IsValidEmail like any
                ' other address.
                Do While i <= strarr.Length - 1
                    ok = IsValidEmail(strarr(i))
                    If ok = False Then
                        MsgBox("In der Adressenzeile befindet sich mindestens eine ungültige Email-Adresse, bitte überprüfen!", MsgBoxStyle.OkOnly, "Fehlerhafte Adresse")
                        gelungen = False
                        Exit Sub
                    End If
                    mail.To.Add(strarr(i))
                    i += 1
                Loop
                'CC-Adresse prüfen
                If cctext.Text > "" Then
                    txt = cctext.Text
                    strarr = txt.Split(";")
                    i = 0
                    Do While i <= strarr.Length - 1
                        ok = IsValidEmail(strarr(i))
                        If ok = False Then
                            MsgBox("In der CC-Adressenzeile befindet sich mindestens eine ungültige Email-Adresse, bitte überprüfen!", MsgBoxStyle.OkOnly, "Fehlerhafte Adresse")
                            gelungen = False
                            Exit Sub
                        End If
                        mail.CC.Add(strarr(i))
                        i += 1
                    Loop
                End If

                'BCC-Adresse prüfen
                If bcctext.Text > "" Then
                    txt = bcctext.Text
                    strarr = txt.Split(";")
                    i = 0
                    Do While i <= strarr.Length - 1
                        ok = IsValidEmail(strarr(i))
                        If ok = False Then
                            MsgBox("In der Bcc-Adressenzeile befindet sich mindestens eine ungültige Email-Adresse, bitte überprüfen!", MsgBoxStyle.OkOnly, "Fehlerhafte Adresse")
                            gelungen = False
                            Exit Sub
                        End If
                        mail.Bcc.Add(strarr(i))
                        i += 1
                    Loop
                End If

                mail.IsBodyHtml = False
                mail.Subject = betreff.Text
                mail.Body = nachricht.Text
                Dim erhalten As New Attachment(pfad1)
                mail.Attachments.Add(erhalten)

                If kopie.Checked = True Then
                    ' The copy to the sender goes in BCC so that other recipients do not see it.
                    mail.Bcc.Add(absendeadresse)
                End If

                Try
                    Dim smtp As New SmtpClient
                    smtp.Host = smtpserver
                    smtp.Port = portnummer
                    smtp.Credentials = New System.Net.NetworkCredential(creduid, credpass)
                    ' SSL is switched on only when the stored value "sl" equals 1.
                    If schluessel = 1 Then
                        smtp.EnableSsl = True
                    Else
                        smtp.EnableSsl = False
                    End If
                    ' The timeout is in milliseconds, so the send may block for up to 200 seconds.
                    smtp.Timeout = 200000
                    smtp.Send(mail)
                    MsgBox("Die Grafik wurde an die gewünschten Adressen versandt.", MsgBoxStyle.OkOnly, "Erfolg")
                    allesok = True
                    erhalten.Dispose()
                    If gleichschließen.Checked = True Then
                        Me.Close()
                    End If
                Catch ex As Exception
                    Dim msg As String = "Das Bild konnte nicht per Mail verschickt werden, s. Fehlermeldung unten."
                    ' Takes the extension of the attachment, from the last "." to the end. For
                    ' .pcz and .bmp files, the error text adds a hint to send one of the packed
                    ' image formats instead.
                    Dim pz As String = pfad1.Substring(pfad1.LastIndexOf("."), pfad1.Length - pfad1.LastIndexOf("."))
                    If pz = ".pcz" Or pz = ".bmp" Then  ' Die überbrüht es nicht
                        msg += vbCr & "Wählen Sie zum Verschicken eines der gepackten Bildformate und versuchen Sie es noch einmal!"
                    End If
                    MsgBox(msg & vbCr & ex.ToString)
                    erhalten.Dispose()
                    gelungen = False
                    If gleichschließen.Checked = True Then
                        Me.Close()
                    End If
                End Try
            End Using
        Else
            MsgBox("Bitte tragen Sie eine Empfängeradresse ein!", MsgBoxStyle.OkOnly, "Adresse fehlt")
            gelungen = False
        End If
    End Sub

    ''' <summary>
    ''' Starts the send on a separate thread and shows a progress animation at a fixed position,
    ''' stretched to twice its width. Closing stays disabled until Timer1_Tick sees that the send
    ''' has finished.
    ''' </summary>
    Private Sub mailer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mailer.Click
        Me.TopMost = False
        thr = New Threading.Thread(AddressOf sende_message)
        ladebalken = New gifanimator 'Fortschrittsbalken vorbereiten
        ladebalken.Parent = Me
        Dim skala As SizeF
        skala.Width = 2.0
        skala.Height = 1.0 'Skalierung für het/wid anpassen
        ladebalken.Scale(skala)
        ladebalken.Image = Image.FromFile(IO.Path.Combine(Application.StartupPath, "progressbarlong.gif")) 'und Quelle festsetzen
        ladebalken.Left = 374
        ladebalken.Top = 324
        ladebalken.Visible = True 'sichtbar stellen
        schliessen.Enabled = False
        thr.Start()
        Timer1.Enabled = True
    End Sub

    Private Sub suchwort_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles suchwort.TextChanged
        If ListView1.Items.Count > 0 And suchwort.Text > "" Then
            lupe.Enabled = True
        Else
            lupe.Enabled = False
        End If
        ' Clearing the search word shows the full list again by re-cloning every entry of
        ' ListView2 into ListView1.
        If suchwort.Text = "" And ListView2.Items.Count > 0 Then
            ListView1.Items.Clear()
            Dim item As ListViewItem
            For Each item In ListView2.Items
                ListView1.Items.Add(item.Clone)
            Next
        End If
    End Sub

    Private Sub an_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles an.TextChanged
        ' Saving addresses to the book needs something in the To field.
        anhängen.Enabled = (an.Text > "")
    End Sub

    ''' <summary>
    ''' Removes each selected entry from the display and also removes the first entry of the full
    ''' list with the same name and address. As a result, the change survives clearing the search
    ''' filter and is saved at close.
    ''' </summary>
    Private Sub löschen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles löschen.Click
        Dim i As Integer
        If ListView1 IsNot Nothing Then
            Dim coll As ListView.SelectedListViewItemCollection = ListView1.SelectedItems
            If coll.Count > 0 Then
                For Each item As ListViewItem In coll
                    For i = 0 To ListView2.Items.Count - 1
                        If ListView2.Items(i).Text = item.Text And ListView2.Items(i).SubItems(1).Text = item.SubItems(1).Text Then
                            ListView2.Items(i).Remove()
                            Exit For
                        End If
                    Next
                    ListView1.Items.Remove(item)
                Next
                geändert = True
            End If
        End If
    End Sub

End Class
