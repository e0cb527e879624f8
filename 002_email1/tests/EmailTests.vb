''' <summary>
''' Tests email1's forms against the registry account, the address book and a local SMTP server. The
''' Abnicker timer confirms every framework message box with its accept button and records its
''' caption in meldungen, so each test asserts the exact sequence of messages shown.
''' konto_einrichten stores an account through emailkonto before starte shows Form1. Dispose stops
''' the timer when the test instance is discarded.
''' </summary>
Public Class EmailTests
    Implements IDisposable

    ' Captions of the message boxes and dialogs the program showed; Abnicker confirms each one.
    Private ReadOnly meldungen As New List(Of String)
    ''' <summary>
    ''' Each box is confirmed only once, even if it is still open at the next tick.
    ''' </summary>
    Private ReadOnly erledigt As New HashSet(Of Form)
    Private WithEvents Abnicker As New Timer With {.Interval = 200, .Enabled = True}

    Private Sub Abnicker_Tick(sender As Object, e As EventArgs) Handles Abnicker.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            ' Only forms whose type lives in System.Windows.Forms, such as message boxes, are
            ' confirmed; the tests handle the program's own dialogs.
            If f.GetType().Namespace = "System.Windows.Forms" AndAlso erledigt.Add(f) Then
                ' BeginInvoke posts the click so that it runs from the box's message loop after
                ' this tick returns.
                f.BeginInvoke(Sub()
                                  meldungen.Add(f.Text)
                                  CType(f.AcceptButton, Button).PerformClick()
                              End Sub)
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Abnicker.Dispose()
    End Sub

    ' mailer_Click loads the progress animation from Application.StartupPath, which in a test is
    ' the test host's folder; the tests run the send routine it starts on its thread directly.
    Private Sub senden(f As email1.Form1)
        GetType(email1.Form1).GetMethod("sende_message", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, Nothing)
    End Sub

    Private Sub konto_einrichten(adresse As String, port As Integer, ssl As Integer)
        Dim k As New email1.emailkonto
        ' Shown so that PerformClick on ok raises its Click.
        k.Show()
        k.email.Text = adresse
        k.server.Text = "127.0.0.1"
        k.usid.Text = "ich"
        k.pass.Text = "geheim"
        k.port.Text = port.ToString()
        k.ssl.SelectedIndex = ssl
        k.ok.PerformClick()
    End Sub

    ' The program takes the attachment and the preview from its command line (args 1 and 2). The
    ' test host's own arguments stand there, so the test writes a picture under those two names
    ' in a scratch working folder.
    Private ReadOnly args() As String = Environment.GetCommandLineArgs()

    Private Function starte() As email1.Form1
        ' A fresh working folder, so the relative file names the tests write land in it.
        Environment.CurrentDirectory = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "email_tests")).FullName
        Using b As New Bitmap(80, 40)
            b.Save(args(1), Imaging.ImageFormat.Png)
            b.Save(args(2), Imaging.ImageFormat.Png)
        End Using
        Dim f As New email1.Form1
        f.Show()
        Return f
    End Function

    <Fact>
    Public Sub Konto_wird_gespeichert_und_beim_Start_samt_SSL_gelesen()
        konto_einrichten("ich@beispiel.de", 465, 1)
        ' Cleared first, so the asserts prove that starting Form1 read the values back from the
        ' registry.
        email1.schluessel = 0
        email1.credpass = ""
        starte()
        Assert.Equal({"Erledigt"}, meldungen)
        Assert.Equal(1, email1.schluessel)
        Assert.Equal(465, email1.portnummer)
        Assert.Equal("geheim", email1.credpass)
        Assert.NotEqual("geheim", Registry.CurrentUser.OpenSubKey("Software\CYDANOR\smtp").GetValue("passw"))
    End Sub

    <Fact>
    Public Sub Ungueltige_Kontoadresse_wird_abgewiesen()
        konto_einrichten("ich-beispiel.de", 25, 0)
        Assert.Equal({"Email nicht gültig"}, meldungen)
        ' The ?. is there because the smtp key may not exist at all after a rejected save.
        Assert.NotEqual("ich-beispiel.de", Registry.CurrentUser.OpenSubKey("Software\CYDANOR\smtp")?.GetValue("email"))
    End Sub

    <Fact>
    Public Sub Import_listet_die_ungueltige_Adresse_und_Schliessen_speichert_das_Buch()
        konto_einrichten("ich@beispiel.de", 25, 0)
        Dim f = starte()
        ' The second address has no top-level domain, so the IsValidEmail pattern, which needs a
        ' final dot and at least two letters, rejects it.
        IO.File.WriteAllText("adressen.csv", "Name;Vorname;Mail" & vbCrLf & "Meier;Anna;anna@beispiel.de" & vbCrLf & "Schulz;Bernd;bernd@beispiel")
        f.OpenFileDialog1.FileName = IO.Path.GetFullPath("adressen.csv")
        f.adressen.PerformClick()
        Assert.Equal("bernd@beispiel" & vbCrLf, email1.My.MyProject.Forms.fehler.TextBox1.Text)
        f.ListView1.Items(0).Selected = True
        f.cc.PerformClick()
        Assert.Equal("anna@beispiel.de", f.cctext.Text)
        f.schliessen.PerformClick()
        ' The saved book holds only the valid entry: surname and first name joined by a space,
        ' then ';' and the address, without the header line.
        Assert.Equal("Meier Anna;anna@beispiel.de", IO.File.ReadAllText(FileIO.SpecialDirectories.MyDocuments & "\emprg_adressen\emailadressen.csv"))
        ' Or evaluates both checks; closing must have removed both command-line files.
        Assert.False(IO.File.Exists(args(1)) Or IO.File.Exists(args(2)))
    End Sub

    <Fact>
    Public Sub Versand_bringt_den_Anhang_zum_Server()
        ' The mail server: Debian's aiosmtpd on 127.0.0.1, keeping each mail in a Maildir.
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        ' Port 0 lets the system pick a free port. The listener is stopped again so that the
        ' server can bind that port.
        l.Start()
        Dim port As Integer = CType(l.LocalEndpoint, Net.IPEndPoint).Port
        l.Stop()
        Dim maildir As String = IO.Path.Combine(IO.Path.GetTempPath(), "email_tests_maildir")
        Using server = Process.Start("/usr/bin/python3", $"-m aiosmtpd -n -l 127.0.0.1:{port} -c aiosmtpd.handlers.Mailbox {maildir}")
            Try
                konto_einrichten("ich@beispiel.de", port, 0)
                Dim f = starte()
                f.gleichschließen.Checked = False
                f.an.Text = "dora@beispiel.de"
                f.betreff.Text = "Ein Bild"
                ' Polls for up to 30 seconds until the server accepts a connection. After the
                ' deadline the When filter no longer matches, and the exception fails the test.
                Dim ende As Date = Now.AddSeconds(30)
                Do
                    Try
                        Using c As New Net.Sockets.TcpClient("127.0.0.1", port)
                        End Using
                        Exit Do
                    Catch ex As Net.Sockets.SocketException When Now < ende
                        Threading.Thread.Sleep(100)
                    End Try
                Loop
                senden(f)
                Assert.Equal({"Erledigt", "Erfolg"}, meldungen)
                ' Single requires exactly one delivered mail in the Maildir's new folder.
                Dim mail As String = IO.File.ReadAllText(IO.Directory.GetFiles(IO.Path.Combine(maildir, "new")).Single())
                Assert.Contains("Subject: Ein Bild", mail)
                Assert.Contains("filename=" & args(1), mail)
            Finally
                ' Runs even when an assert fails, so no server process or maildir is left behind.
                server.Kill()
                IO.Directory.Delete(maildir, True)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub Ungueltige_CC_Adresse_verhindert_den_Versand()
        konto_einrichten("ich@beispiel.de", 25, 0)
        Dim f = starte()
        f.an.Text = "dora@beispiel.de"
        ' This address lacks a top-level domain, so sending stops at the address check.
        f.cctext.Text = "anna@beispiel"
        senden(f)
        Assert.Equal({"Erledigt", "Fehlerhafte Adresse"}, meldungen)
    End Sub

    <Fact>
    Public Sub Konto_zweimal_einrichten_und_AOL_waehlen()
        konto_einrichten("ich@beispiel.de", 25, 0)
        Dim f = starte()
        ' Opened twice to show that the account dialog still works after being cancelled; choosing
        ' AOL fills in its server and port.
        For n As Integer = 1 To 2
            f.konto.PerformClick()
            Dim k = email1.My.MyProject.Forms.emailkonto
            k.ListView1.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "AOL").Selected = True
            Assert.Equal({"smtp.de.aol.com", "587"}, {k.server.Text, k.port.Text})
            k.abbruch.PerformClick()
        Next
    End Sub
End Class
