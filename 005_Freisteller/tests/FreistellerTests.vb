Imports System.Reflection
Imports Freisteller

Public Class FreistellerTests
    ''' <summary>
    ''' The program writes snapshot files here. Deleting the folder in the constructor, which xUnit
    ''' runs for each test, lets the command-line test wait for a fresh snapshot.
    ''' </summary>
    Private Shared ReadOnly Rettungspfad As String = FileIO.SpecialDirectories.MyDocuments & "\Freisteller_Rettungsdateien"
    ''' <summary>
    ''' A new random folder for each test instance, so test files never collide.
    ''' </summary>
    Private ReadOnly Ordner As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
    Private Shared ReadOnly Pink As Integer = Color.Pink.ToArgb

    Public Sub New()
        If Directory.Exists(Rettungspfad) Then Directory.Delete(Rettungspfad, True)
    End Sub

    ''' <summary>Weißes 40 × 30-Bild mit blauem Rechteck (10,10)-(30,20); .pcz mit 64-Byte-Kopf vor dem PNG.</summary>
    Private Function Bild(Endung As String, Optional Seite As Single = 0) As String
        Dim Datei As String = Path.Combine(Ordner, "bild" & Endung)
        Using b As New Bitmap(40, 30), ms As New MemoryStream, w As New BinaryWriter(File.Create(Datei))
            Using g As Graphics = Graphics.FromImage(b)
                g.Clear(Color.White) : g.FillRectangle(Brushes.Blue, 10, 10, 20, 10)
            End Using
            b.Save(ms, Imaging.ImageFormat.Png)
            ' The header holds the float 50, 20 zero bytes, the page value twice as singles at
            ' offsets 24 and 28, and 32 zero bytes: 4 + 20 + 4 + 4 + 32 = 64 bytes before the PNG.
            If Endung = ".pcz" Then w.Write(50.0F) : w.Write(New Byte(19) {}) : w.Write(Seite) : w.Write(Seite) : w.Write(New Byte(31) {})
            w.Write(ms.ToArray)
        End Using
        Return Datei
    End Function

    Private Shared Function Rufe(f As Form1, Name As String, ParamArray Werte() As Object) As Object
        ' Private handlers and fields are reached by reflection; any exception they throw arrives
        ' wrapped in TargetInvocationException.
        Return GetType(Form1).GetMethod(Name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, Werte)
    End Function

    Private Shared Function Feld(Name As String) As FieldInfo
        Return GetType(Form1).GetField(Name, BindingFlags.NonPublic Or BindingFlags.Instance)
    End Function

    ''' <summary>Wie Form1_Load mit einem Bildpfad als Argument.</summary>
    Private Shared Function Fenster(Datei As String) As Form1
        Dim f As New Form1 : f.Show()
        ' Opaque pink, so recoloured pixels compare equal to Pink.
        Feld("cohalbtransparent").SetValue(f, Color.FromArgb(255, Color.Pink))
        Feld("Übernahme").SetValue(f, Datei)
        Rufe(f, "hole_bild", Datei)
        Return f
    End Function

    Private Shared Sub Maus(f As Form1, Ereignis As String, x As Integer, y As Integer)
        Rufe(f, "Abbildung_Mouse" & Ereignis, f.Abbildung, New MouseEventArgs(MouseButtons.Left, 1, x, y, 0))
    End Sub

    Private Shared Sub Abstimmen(f As Form1)
        f.Abstimmung.Value = 10
        ' The tolerance takes effect through Abstimmung_MouseUp, which is raised by hand after the
        ' value is set.
        Rufe(f, "Abstimmung_MouseUp", f.Abstimmung, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
    End Sub

    Private Shared Function Punkt(f As Form1, x As Integer, y As Integer) As Integer
        Return DirectCast(f.Abbildung.Image, Bitmap).GetPixel(x, y).ToArgb
    End Function

    <Theory, InlineData(".png"), InlineData(".pcz")>
    Public Sub Kommandozeile_laedt_das_uebergebene_Bild(Endung As String)
        ' Runs the program under mono with the file as its only argument.
        Dim p As Process = Process.Start(New ProcessStartInfo("mono", """" & GetType(Form1).Assembly.Location & """ """ & Bild(Endung) & """") With {.UseShellExecute = False})
        Dim Schnappschuss As String = Rettungspfad & Path.DirectorySeparatorChar & "Bildnummer-0"
        ' Waits up to 300 × 100 ms = 30 seconds for the first snapshot, then one more second
        ' before killing the program.
        For i As Integer = 1 To 300
            If File.Exists(Schnappschuss) Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Threading.Thread.Sleep(1000) : p.Kill()
        Using rd As New BinaryReader(File.OpenRead(Schnappschuss))
            ' The snapshot holds two length-prefixed blocks; the first is skipped and the second
            ' is the picture.
            rd.ReadBytes(rd.ReadInt32)
            Using b As New Bitmap(New MemoryStream(rd.ReadBytes(rd.ReadInt32)))
                ' (15, 15) lies in the blue rectangle, which spans x 10 to 29 and y 10 to 19.
                Assert.Equal(Color.Blue.ToArgb, b.GetPixel(15, 15).ToArgb)
            End Using
        End Using
    End Sub
    <Fact>
    Public Sub Pipette_Vieleck_und_Toleranz_faerben_pink()
        Dim f As Form1 = Fenster(Bild(".png"))
        f.Aussuchen.Checked = True
        Rufe(f, "Abbildung_MouseEnter", f.Abbildung, EventArgs.Empty)
        ' With the pipette on, entering the picture and clicking at (2, 2) picks the white
        ' background into Farbwahl.
        Maus(f, "Down", 2, 2)
        Assert.Equal(Color.White.ToArgb, f.Farbwahl.BackColor.ToArgb)
        f.Vieleck.Checked = True
        Rufe(f, "Abbildung_MouseEnter", f.Abbildung, EventArgs.Empty)
        ' The polygon covers the left half, x 0 to 20. (5, 5) is white inside it, (15, 15) is blue
        ' inside it, and (25, 15) is blue outside it.
        For Each xy As Point In {New Point(0, 0), New Point(20, 0), New Point(20, 29), New Point(0, 29)}
            Maus(f, "Down", xy.X, xy.Y) : Maus(f, "Up", xy.X, xy.Y)
        Next
        Abstimmen(f)
        ' Im Vieleck wird nur die gewählte Farbe pink, außerhalb alles.
        Assert.Equal(Pink, Punkt(f, 5, 5))
        Assert.Equal(Color.Blue.ToArgb, Punkt(f, 15, 15))
        Assert.Equal(Pink, Punkt(f, 25, 15))
    End Sub

    <Fact>
    Public Sub Freistellen_und_Speichern_Ja_schreibt_die_pcz_zurueck()
        Dim Datei As String = Bild(".pcz")
        Dim f As Form1 = Fenster(Datei)
        f.Farbwahl.BackColor = Color.White
        Abstimmen(f)
        f.Transparent.PerformClick()
        ' Answers the first modal form with Yes and stops; setting DialogResult on a modal form
        ' closes it.
        Dim t As New Timer With {.Interval = 300}
        AddHandler t.Tick, Sub()
                               For Each fo As Form In Application.OpenForms
                                   If fo.Modal Then t.Stop() : fo.DialogResult = DialogResult.Yes : Exit For
                               Next
                           End Sub
        t.Start()
        f.Speichern.PerformClick()
        Dim Daten() As Byte = File.ReadAllBytes(Datei)
        Assert.Equal(50.0F, BitConverter.ToSingle(Daten, 0))
        ' Offset 52 lies in the 32 zero bytes Bild wrote, so the save itself wrote this value into
        ' the header.
        Assert.Equal(-16181, BitConverter.ToInt32(Daten, 52))
        ' The PNG starts after the 64-byte header.
        Using b As New Bitmap(New MemoryStream(Daten, 64, Daten.Length - 64))
            Assert.Equal(Pink, b.GetPixel(2, 2).ToArgb)
            Assert.Equal(Color.Blue.ToArgb, b.GetPixel(15, 15).ToArgb)
        End Using
    End Sub

    <Fact>
    Public Sub Drehen_Zuschneiden_Undo_Redo_und_Reset()
        Dim f As Form1 = Fenster(Bild(".png"))
        ' Turning right swaps 40 × 30 to 30 × 40.
        f.Drehe_rechts.PerformClick()
        Assert.Equal(New Size(30, 40), f.Abbildung.Image.Size)
        f.Undo.PerformClick()
        Assert.Equal(New Size(40, 30), f.Abbildung.Image.Size)
        f.Redo.PerformClick()
        Assert.Equal(New Size(30, 40), f.Abbildung.Image.Size)
        f.Ausschnitt.Checked = True
        ' Dragging from (2, 2) to (12, 8) marks a 10 × 6 section.
        Maus(f, "Down", 2, 2) : Maus(f, "Move", 12, 8) : Maus(f, "Up", 12, 8)
        f.Zuschneiden.PerformClick()
        Assert.Equal(New Size(10, 6), f.Abbildung.Image.Size)
        ' Reset returns to the loaded image even after rotation and cropping.
        f.Reset.PerformClick()
        Assert.Equal(New Size(40, 30), f.Abbildung.Image.Size)
    End Sub

    <Fact>
    Public Sub Drehen_nach_Undo_und_Reset()
        Dim f As Form1 = Fenster(Bild(".png"))
        ' After rotating and undoing, the image is 40 × 30 again, so turning left gives 30 × 40.
        ' After a reset, 180 degrees keeps 40 × 30.
        f.Drehe_rechts.PerformClick() : f.Undo.PerformClick()
        f.Drehe_links.PerformClick()
        Assert.Equal(New Size(30, 40), f.Abbildung.Image.Size)
        f.Reset.PerformClick() : f.Drehe_180.PerformClick()
        Assert.Equal(New Size(40, 30), f.Abbildung.Image.Size)
    End Sub

    <Fact>
    Public Sub Formen_verbergen_Tooltips_und_Vorgaben_bleiben_erhalten()
        Dim f As Form1 = Fenster(Bild(".png"))
        Maus(f, "Down", 1, 1)
        f.Randlöschen.PerformClick()
        ' The first click clears the stored point list, and the second brings back "1,1|", the
        ' point recorded by the click at (1, 1).
        Assert.Null(DirectCast(Feld("punkte").GetValue(f), String())(0))
        f.Randlöschen.PerformClick()
        Assert.Equal("1,1|", DirectCast(Feld("punkte").GetValue(f), String())(0))
        f.Pinselstärke.Value = 7 : f.Tooltipsan.Checked = False
        Assert.False(f.ToolTip1.Active)
        f.Close()
        ' A new window reads these values back, so they were stored when the first one closed.
        Dim g As New Form1 : g.Show()
        Assert.Equal(7D, g.Pinselstärke.Value)
        Assert.False(g.Tooltipsan.Checked)
    End Sub

    <Fact>
    Public Sub Kurzer_Rand_wird_im_Lauf_uebergangen()
        Dim f As Form1 = Fenster(Bild(".png"))
        f.Randanalyse.Checked = True
        Maus(f, "Move", 5, 5)
        Abstimmen(f)
        ' With edge analysis on, the blue pixel at (15, 15) is recoloured as well.
        Assert.Equal(Pink, Punkt(f, 15, 15))
    End Sub

    <Fact>
    Public Sub Zu_grosse_pcz_wird_abgewiesen()
        Dim f As New Form1
        ' A page value of 7001 in the header makes hole_bild refuse the file. Reflection wraps the
        ' error, so its message is read from InnerException.
        Dim Fehler As Exception = Assert.Throws(Of TargetInvocationException)(Sub() Rufe(f, "hole_bild", Bild(".pcz", 7001)))
        Assert.Equal("Kein ausreichender Arbeitsspeicher für diese Grafik!", Fehler.InnerException.Message)
    End Sub
End Class
