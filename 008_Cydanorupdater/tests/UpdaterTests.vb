' Runs the built updater (it reads its install folder from the command line) against the stand-in update server
' stubs/update-server/, filled from bin/, on an install folder the test makes. Under Mono "<folder>\name" is one
' literal file name beside the folder; the test names its files the same way. Message boxes are closed with Return.
Public Class Updatelauf
    Implements IDisposable
    Public Shared ReadOnly Wurzel As String = IO.Path.GetFullPath(AppDomain.CurrentDomain.BaseDirectory & "/../../../../..")
    Public ReadOnly Ordner As String = IO.Path.Combine(IO.Path.GetTempPath(), "updatertest" & Guid.NewGuid().ToString("N"))
    Public ReadOnly Server As String = Ordner & "/srv/cydanor/"
    Private ReadOnly dienst As Process
    Public ReadOnly Inst As String = Ordner & "/inst"
    Public ReadOnly Beendet As Boolean

    Public Sub New()
        Start("python3", """" & Wurzel & "/stubs/update-server/fill.py"" " & Ordner & "/srv").WaitForExit()
        ' Cydanor 2.exe comes from the build once 012 is built; till then the test serves a copy of another program.
        If Not IO.File.Exists(Server & "Cydanor 2.exe") Then IO.File.Copy(Server & "Putzer.exe", Server & "Cydanor 2.exe")
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        l.Start() : Dim port As Integer = CType(l.LocalEndpoint, Net.IPEndPoint).Port : l.Stop()
        dienst = Start("sh", """" & Wurzel & "/stubs/update-server/serve.sh"" " & port & " " & Ordner & "/srv")
        IO.Directory.CreateDirectory(Ordner & "/upd")
        IO.File.Copy(Wurzel & "/bin/Cydanor_updater.exe", Ordner & "/upd/Cydanor_updater.exe")
        IO.File.WriteAllText(Ordner & "/upd/Cydanor_updater.exe.config", IO.File.ReadAllText(Wurzel & "/bin/Cydanor_updater.exe.config").Replace("https://downloads.example/", "http://127.0.0.1:" & port & "/"))
        For i = 1 To 50
            Try
                Using c As New Net.Sockets.TcpClient("127.0.0.1", port)
                End Using
                Exit For
            Catch
                Threading.Thread.Sleep(200)
            End Try
        Next
        NeuerOrdner(Inst)
        IO.File.Copy(GetType(FactAttribute).Assembly.Location, Datei(Inst, "Putzer.exe"))
        IO.File.Copy(Wurzel & "/bin/Eimerfüllung.exe", Datei(Inst, "Eimerfüllung.exe"))
        IO.File.SetLastWriteTime(Datei(Inst, "Eimerfüllung.exe"), #1/1/2001#)
        Beendet = Lauf(Inst & " False", 171) AndAlso Not IO.File.Exists(Datei(Ordner & "/upd", "neustartbild_oder_neustartlayout.txt"))
    End Sub

    Public Shared Function Datei(ordner As String, name As String) As String
        Return ordner & "\" & name
    End Function

    Public Shared Function Start(programm As String, args As String) As Process
        Return Process.Start(New ProcessStartInfo(programm, args) With {.UseShellExecute = False})
    End Function

    ' an existing install: Cydanor 2 with its help (Interop.Shell32.dll is not there, as after a build)
    Public Sub NeuerOrdner(pfad As String)
        IO.Directory.CreateDirectory(pfad)
        IO.File.WriteAllText(Datei(pfad, "Cydanor 2.exe"), "alt")
        IO.File.WriteAllText(Datei(pfad, "help\cydanor-2.chm"), "alt")
        IO.File.SetLastWriteTime(Datei(pfad, "help\cydanor-2.chm"), #1/1/2001#)
        IO.File.WriteAllText(Datei(Ordner & "/upd", "neustartbild_oder_neustartlayout.txt"), "/tmp/bild.png")
    End Sub

    ' Starts the updater, closes its message boxes till Cydanor 2 is installed, then clicks the button at x (Schließen 171).
    ' It runs in bin/, as when Cydanor 2 starts it from its own folder: the Cydanor 2 it starts inherits that folder and finds its ./cursors there.
    Public Function Lauf(args As String, x As Integer) As Boolean
        Dim p As Process = Process.Start(New ProcessStartInfo("mono", """" & Ordner & "/upd/Cydanor_updater.exe"" " & args) With {.UseShellExecute = False, .WorkingDirectory = Wurzel & "/bin"})
        Dim fertig As Boolean = False
        For i = 1 To 120
            If p.HasExited Then Exit For
            If fertig Then Start("xdotool", "search --name ""^Cydanor Update$"" mousemove --window %1 " & x & " 145 click 1").WaitForExit() Else Start("xdotool", "key Return").WaitForExit()
            fertig = args <> "" AndAlso IO.File.Exists(Datei(args.Split(" "c)(0), "Cydanor 2.back"))
            p.WaitForExit(1500)
        Next
        If Not p.HasExited Then p.Kill() : p.WaitForExit()
        Return p.ExitCode = 0
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        dienst.Kill()
        IO.Directory.Delete(Ordner, True)
    End Sub
End Class

Public Class UpdaterTests
    Implements IClassFixture(Of Updatelauf)
    Private ReadOnly u As Updatelauf

    Public Sub New(u As Updatelauf)
        Me.u = u
    End Sub

    <Fact>
    Public Sub Veraltetes_Programm_wird_ersetzt()
        Assert.Equal(IO.File.ReadAllBytes(u.Server & "Putzer.exe"), IO.File.ReadAllBytes(Updatelauf.Datei(u.Inst, "Putzer.exe")))
    End Sub

    <Fact>
    Public Sub Aktuelles_Programm_bleibt()
        Assert.Equal(#1/1/2001#, IO.File.GetLastWriteTime(Updatelauf.Datei(u.Inst, "Eimerfüllung.exe")))
    End Sub

    <Fact>
    Public Sub Fehlendes_Programm_wird_installiert()
        Assert.Equal(IO.File.ReadAllBytes(u.Server & "Diashow.exe"), IO.File.ReadAllBytes(Updatelauf.Datei(u.Inst, "Diashow.exe")))
    End Sub

    <Fact>
    Public Sub Fehlende_Cursors_werden_geholt()
        Assert.True(IO.File.Exists(Updatelauf.Datei(u.Inst, "cursors\Vignette_Ellipse.cur")))
    End Sub

    <Fact>
    Public Sub Fehlende_Interop_Shell32_wird_geholt()
        Assert.True(IO.File.Exists(Updatelauf.Datei(u.Inst, "Interop.Shell32.dll")))
    End Sub

    <Fact>
    Public Sub Aeltere_Hilfe_wird_erneuert()
        Assert.Equal("alt", IO.File.ReadAllText(Updatelauf.Datei(u.Inst, "help\cydanor-2.back")))
    End Sub

    <Fact>
    Public Sub Cydanor_2_wird_geholt_das_alte_bleibt_als_back()
        Assert.Equal("alt", IO.File.ReadAllText(Updatelauf.Datei(u.Inst, "Cydanor 2.back")))
        Assert.Equal(IO.File.ReadAllBytes(u.Server & "Cydanor 2.exe"), IO.File.ReadAllBytes(Updatelauf.Datei(u.Inst, "Cydanor 2.exe")))
    End Sub

    <Fact>
    Public Sub Schliessen_beendet_und_loescht_die_Bilderliste()
        Assert.True(u.Beendet)
    End Sub

    <Fact>
    Public Sub Cydanor_starten_startet_Cydanor_2_mit_der_Bilderliste()
        Dim inst As String = u.Ordner & "/inst2"
        u.NeuerOrdner(inst)
        ' Mono's Process.Start first looks for the file with "\" read as "/": the install folder holds its Cydanor 2.exe too
        IO.File.Copy(u.Server & "Putzer.exe", inst & "/Cydanor 2.exe")
        Assert.True(u.Lauf(inst & " True", 337))
        Dim gestartet As Process = Nothing
        For i = 1 To 40
            For Each d In IO.Directory.GetDirectories("/proc")
                Try
                    If IO.File.ReadAllText(d & "/cmdline").Contains(Updatelauf.Datei(inst, "Cydanor 2.exe") & vbNullChar & "/tmp/bild.png") Then gestartet = Process.GetProcessById(CInt(IO.Path.GetFileName(d)))
                Catch
                End Try
            Next
            If gestartet IsNot Nothing Then Exit For
            Threading.Thread.Sleep(250)
        Next
        Assert.NotNull(gestartet)
        gestartet.Kill()
    End Sub

    <Fact>
    Public Sub Ohne_Argumente_meldet_es_sich_und_schliesst()
        Assert.True(u.Lauf("", 0))
    End Sub
End Class
