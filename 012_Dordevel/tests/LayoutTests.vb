Imports System.Reflection

' The layout editor, opened from the main window, on pictures, shapes and texts the tests place
' through its own mouse and key handlers.
<Collection("Cydanor")>
Public Class LayoutTests
    Private ReadOnly hf As Hauptfenster = hauptfenster_offen()
    ''' <summary>
    ''' Files go beside tempfile.
    ''' </summary>
    Private ReadOnly ordner As String = IO.Path.GetDirectoryName(tempfile)

    Private Shared Sub auslösen(ByVal ziel As Control, ByVal name As String, ByVal args As EventArgs)
        ' Calls the protected On<name> method through reflection; Invoke dispatches to any
        ' override in the form, so its handlers run as for a real event. For an unknown name,
        ' GetMethod gives Nothing and the call fails.
        GetType(Control).GetMethod("On" & name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ziel, New Object() {args})
    End Sub

    Private Shared Sub maus(ByVal f As layout1, ByVal name As String, ByVal x As Integer, ByVal y As Integer)
        ' Left button, one click, no wheel, at (x,y) on the vorschau control.
        auslösen(f.vorschau, name, New MouseEventArgs(MouseButtons.Left, 1, x, y, 0))
    End Sub

    ''' <summary>
    ''' Acts on the next visible form whose type has that name (Mono's own dialogs are not public).
    ''' </summary>
    Friend Shared Sub bei_fenster(ByVal typname As String, ByVal aktion As Action(Of Form))
        Dim uhr As New Timer With {.Interval = 50}
        AddHandler uhr.Tick, Sub()
                                 For Each f As Form In Application.OpenForms
                                     ' Only the type name is compared, so a form is found only
                                     ' when its own type has exactly that name; a derived type
                                     ' does not match.
                                     If f.Visible AndAlso f.GetType().Name = typname Then
                                         ' Stopped and disposed before the action, because the
                                         ' action may open or close modal windows, and a later
                                         ' tick must not act a second time.
                                         uhr.Stop()
                                         uhr.Dispose()
                                         aktion(f)
                                         ' Ends the walk right after the action, which may have
                                         ' opened or closed forms, so the changed collection is
                                         ' not enumerated further.
                                         Exit For
                                     End If
                                 Next
                             End Sub
        uhr.Start()
    End Sub

    ''' <summary>
    ''' Clicks the button with that text in the next message box.
    ''' </summary>
    Private Shared Sub antworte(ByVal knopf As String)
        ' Ampersands mark mnemonics in button texts and are removed before comparing; First throws
        ' if no button matches.
        bei_fenster("MessageBoxForm", Sub(m) m.Controls.OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = knopf).PerformClick())
    End Sub

    ''' <summary>
    ''' Answers the next file dialog with a path and a filter index, the way a user types the name.
    ''' </summary>
    Private Shared Sub bei_dateidialog(ByVal d As FileDialog, ByVal pfad As String, Optional ByVal filter As Integer = 0)
        bei_fenster("DialogForm", Sub()
                                      ' Mono's FileDialog keeps its controls in private fields,
                                      ' read here by name; GetField gives Nothing for a missing
                                      ' field.
                                      Dim feld = Function(n As String) GetType(FileDialog).GetField(n, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(d)
                                      ' filter counts from 1 in the order of the Filter string; 0
                                      ' keeps the current file type.
                                      If filter > 0 Then CType(feld("fileTypeComboBox"), ComboBox).SelectedIndex = filter - 1
                                      CType(feld("fileNameComboBox"), ComboBox).Text = pfad
                                      ' Clicking the open or save button takes the typed name, as
                                      ' a user's entry would.
                                      CType(feld("openSaveButton"), Button).PerformClick()
                                  End Sub)
    End Sub

    ''' <summary>
    ''' A fresh layout window holding the 60x40 picture of a picture window, a rectangle drawn from
    ''' (400,100) to (460,130) and the text "Hallo" typed at (500,600).
    ''' </summary>
    Private Function layout_mit_drei_elementen() As layout1
        ' The default layout1 instance, kept across tests and cleared here.
        Dim f As layout1 = Dordevel.My.MyProject.Forms.layout1
        If Not f.Visible Then f.Show()
        leeren(f)
        neues_bildfenster(60, 40)
        ' einfügen adds the picture of the picture window just made, 60x40.
        f.einfügen.PerformClick()
        f.RechteckToolStripMenuItem.PerformClick()
        ' With the rectangle tool, a press at (400,100) and a release at (460,130) draw the
        ' rectangle.
        maus(f, "MouseDown", 400, 100)
        maus(f, "MouseUp", 460, 130)
        f.textauswahl.PerformClick()
        ' Focus and a mouse move to (500,600) come before the typing; KeyPress is raised on the
        ' form, not on vorschau.
        f.vorschau.Focus()
        maus(f, "MouseMove", 500, 600)
        For Each c As Char In "Hallo"
            auslösen(f, "KeyPress", New KeyPressEventArgs(c))
        Next
        ' A press at the same point follows the typing, after which the tests find the text as
        ' element 2 of layout_feld.
        maus(f, "MouseDown", 500, 600)
        Return f
    End Function

    ''' <summary>
    ''' Puts a stand-in for a helper program where the program starts it (the test host's folder):
    ''' a script that writes its arguments, one a line, beside itself. Returns the path of that list.
    ''' </summary>
    Private Shared Function stellvertreter(ByVal exe As String) As String
        Dim pfad As String = Application.StartupPath & "/" & exe
        ' The shell script writes each argument on its own line to its own path plus ".args".
        IO.File.WriteAllText(pfad, "#!/bin/sh" & vbLf & "printf '%s\n' ""$@"" > ""$0.args""" & vbLf)
        ' chmod makes the script executable, and the test waits for it to finish before going on.
        Process.Start("chmod", "+x """ & pfad & """").WaitForExit()
        ' A list left from an earlier run is removed, so argumente waits for a new one.
        IO.File.Delete(pfad & ".args")
        Return pfad & ".args"
    End Function

    Private Shared Function argumente(ByVal liste As String) As String()
        Dim ende As Date = Now.AddSeconds(10)
        ' Waits up to 10 seconds; the short sleep after it lets the script finish writing after
        ' the file first appears.
        Do Until IO.File.Exists(liste) Or Now > ende
            Application.DoEvents()
        Loop
        Threading.Thread.Sleep(200)
        ' Cutting the 5 characters ".args" gives the script's own path, which is removed along
        ' with its list.
        IO.File.Delete(liste.Substring(0, liste.Length - 5))
        Dim a() As String = IO.File.ReadAllLines(liste)
        IO.File.Delete(liste)
        Return a
    End Function

    Private Shared Sub leeren(ByVal f As layout1)
        ' A disabled clear item means there is nothing to clear; otherwise the box the click
        ' brings up is answered "No", armed before the click.
        If Not f.DenGanzenLayoutInhaltLöschenToolStripMenuItem.Enabled Then Exit Sub
        antworte("No")
        f.DenGanzenLayoutInhaltLöschenToolStripMenuItem.PerformClick()
    End Sub

    <Fact>
    Public Sub Pcv_speichern_und_laden_gibt_dieselben_Elemente()
        Dim f As layout1 = layout_mit_drei_elementen()
        ' The elements come in the order they were placed: picture, rectangle, text.
        Assert.Equal({"bild", "rechteck", "text"}, {layout_feld(0).art, layout_feld(1).art, layout_feld(2).art})
        Dim pcv As String = IO.Path.Combine(ordner, "seite.pcv")
        IO.File.Delete(pcv)
        bei_dateidialog(f.SaveFileDialog1, pcv, 1)
        f.LayoutSpeichernToolStripMenuItem.PerformClick()
        ' The elements as they stood, kept to compare with what loading brings back.
        Dim vorher() As layout = CType(layout_feld.Clone(), layout())
        leeren(f)
        ' & "" turns an unset art into "", so an empty slot compares equal to "".
        Assert.Equal("", layout_feld(0).art & "")
        bei_dateidialog(f.OpenFileDialog1, pcv)
        f.LayoutLadenToolStripMenuItem.PerformClick()
        For i As Integer = 0 To 2
            Assert.Equal(vorher(i).art, layout_feld(i).art)
            Assert.Equal({vorher(i).x, vorher(i).y, vorher(i).breite, vorher(i).höhe}, {layout_feld(i).x, layout_feld(i).y, layout_feld(i).breite, layout_feld(i).höhe})
        Next
        Assert.Equal("Hallo", layout_feld(2).textinhalt)
        Assert.Equal(vorher(2).font_name, layout_feld(2).font_name)
        ' In the 60x40 picture the black quarter covers x below 30 and y below 20, so (1,1) is
        ' black and (50,30) red.
        Assert.Equal(Color.Black.ToArgb(), CType(layout_feld(0).bild, Bitmap).GetPixel(1, 1).ToArgb())
        Assert.Equal(Color.Red.ToArgb(), CType(layout_feld(0).bild, Bitmap).GetPixel(50, 30).ToArgb())
        ' The fourth slot stays empty; loading added nothing beyond the three elements.
        Assert.Equal("", layout_feld(3).art & "")
    End Sub
    <Fact>
    Public Sub Als_jpg_speichern_gibt_die_Seite_in_300_dpi()
        Dim f As layout1 = layout_mit_drei_elementen()
        Dim jpg As String = IO.Path.Combine(ordner, "seite.jpg")
        IO.File.Delete(jpg)
        bei_dateidialog(f.SaveFileDialog1, jpg, 4)
        f.LayoutSpeichernToolStripMenuItem.PerformClick()
        Using b As New Bitmap(jpg)
            ' The page is scaled from 96 to 300 dpi: a page 800 units wide becomes 800*300/96 =
            ' 2500 pixels. (30,30) at 300 dpi is (9.6,9.6) in layout units, inside the black
            ' quarter.
            Assert.Equal(New Size(CInt(druckseite.Width * 300 / 96), CInt(druckseite.Height * 300 / 96)), b.Size)
            Assert.Equal(300, CInt(b.HorizontalResolution))
            Assert.True(b.GetPixel(30, 30).GetBrightness() < 0.1)
        End Using
    End Sub

    <Fact>
    Public Sub Druckseite_zeigt_die_Elemente_und_unregistriert_das_Wasserzeichen()
        Dim f As layout1 = layout_mit_drei_elementen()
        Dim seite As Printing.PageSettings = f.PrintDocument1.DefaultPageSettings
        Dim b As New Bitmap(1700, 2340)
        b.SetResolution(192, 192)
        Using g As Graphics = Graphics.FromImage(b)
            ' PrintPage is called directly, drawing into a 192 dpi bitmap through its Graphics
            ' with the default page bounds.
            f.PrintDocument1_PrintPage(f.PrintDocument1, New Printing.PrintPageEventArgs(g, seite.Bounds, seite.Bounds, seite))
        End Using
        ' Layout units are screen pixels at 96 dpi, so the page holds them twice as large.
        Dim punkt = Function(x As Single, y As Single) b.GetPixel(CInt(x * 2 - seite.HardMarginX * 1.92), CInt(y * 2 - seite.HardMarginY * 1.92)).GetBrightness()
        Assert.Equal(0, punkt(10, 10))
        ' Pure red has a brightness of 0.5, and black has 0.
        Assert.Equal(0.5F, punkt(50, 30))
        ' The rectangle is outlined, not filled: dark on its left edge at x 400, white inside at
        ' 430.
        Assert.True(punkt(400, 115) < 0.5 And punkt(430, 115) = 1)
        ' At least one dark pixel of the text lies within 30 units to the right of x 500.
        Assert.Contains(Enumerable.Range(0, 30).Select(Function(i) punkt(500 + i, 608)), Function(h) h < 0.5)
        ' The watermark runs from (30,0) down at 60 degrees.
        Dim dunkel As Integer = Enumerable.Range(100, 500).Count(Function(t) punkt(30 + t * 0.5F - 19, t * 0.866F + 11) < 0.5)
        Assert.InRange(dunkel, 50, 450)
    End Sub

    <Fact>
    Public Sub Per_Email_startet_email_exe_mit_Layout_und_Vorschau()
        Dim f As layout1 = layout_mit_drei_elementen()
        Dim liste As String = stellvertreter("email.exe")
        ' Both dialogs are armed before the click, and each timer finds its own form: the format
        ' choice by type, the name box by the exact type name "Form".
        bei_dialog(Of layoutformate)(Sub(d) d.ok.PerformClick())
        ' The name box of InputBox is a plain Form under Mono.
        bei_fenster("Form", Sub(e)
                                e.Controls.OfType(Of TextBox)().First().Text = "post"
                                e.Controls.OfType(Of Button)().First().PerformClick()
                            End Sub)
        f.LayoutPerEMailVerschickenToolStripMenuItem.PerformClick()
        ' The typed name gives both file names in tempfolder, post.ppv and post.jpg, passed in
        ' that order.
        Assert.Equal({tempfolder & "\post.ppv", tempfolder & "\post.jpg"}, argumente(liste))
        Assert.True(IO.File.Exists(tempfolder & "\post.ppv") And IO.File.Exists(tempfolder & "\post.jpg"))
    End Sub

    <Fact>
    Public Sub Katalog_startet_katalogdruck_exe_mit_Liste_oder_Neu_und_dem_Layout()
        Dim f As layout1 = layout_mit_drei_elementen()
        Dim pcv As String = IO.Path.Combine(ordner, "katalogseite.pcv")
        Dim pcl As String = IO.Path.Combine(ordner, "liste.pcl")
        IO.File.Delete(pcv)
        ' An empty .pcl file is enough for it to be chosen as the list.
        IO.File.WriteAllText(pcl, "")
        Dim liste As String = stellvertreter("katalogdruck.exe")
        bei_dateidialog(f.SaveFileDialog1, pcv, 1)
        f.LayoutSpeichernToolStripMenuItem.PerformClick()
        bei_dateidialog(f.OpenFileDialog1, pcl)
        f.LayoutSpeichernUndInEineMappeEinfügenToolStripMenuItem.PerformClick()
        ' The list comes first, then the layout; the item stays disabled until the main window
        ' learns of the helper's end.
        Assert.Equal({pcl, pcv}, argumente(liste))
        Assert.False(f.LayoutSpeichernUndInEineMappeEinfügenToolStripMenuItem.Enabled)

        ' The main window takes its end back and offers the catalogue again.
        IO.File.WriteAllText(tempfolder & "\katalogdruck_beendet.txt", "")
        Dim ende As Date = Now.AddSeconds(10)
        ' After katalogdruck_beendet.txt is written, the test waits up to 10 seconds for the item
        ' to be enabled again.
        Do Until f.LayoutSpeichernUndInEineMappeEinfügenToolStripMenuItem.Enabled Or Now > ende
            Application.DoEvents()
        Loop
        ' argumente deleted the script, so it is written again.
        liste = stellvertreter("katalogdruck.exe")
        bei_dateidialog(f.OpenFileDialog1, IO.Path.Combine(ordner, "gibtsnicht.pcl"))
        antworte("Yes")
        ' A .pcl that does not exist brings a question, answered Yes, and "Neu" then takes the
        ' place of the list.
        f.LayoutSpeichernUndInEineMappeEinfügenToolStripMenuItem.PerformClick()
        Assert.Equal({"Neu", pcv}, argumente(liste))
    End Sub
    <Fact>
    Public Sub Bild_aus_Datei_ohne_Aufloesung_kommt_in_Bildschirmgroesse()
        Dim f As layout1 = Dordevel.My.MyProject.Forms.layout1
        If Not f.Visible Then f.Show()
        leeren(f)
        Dim bmp As String = IO.Path.Combine(ordner, "ohne_dpi.bmp")
        schreibe_bild(bmp, 30, 20, Color.Red)
        ' No pixels per metre in the header (bytes 38 to 45), as many files have.
        Dim bytes() As Byte = IO.File.ReadAllBytes(bmp)
        ' Each value is a 4-byte field, horizontal at 38 and vertical at 42; both are zeroed.
        Array.Clear(bytes, 38, 8)
        IO.File.WriteAllBytes(bmp, bytes)
        bei_dateidialog(f.OpenFileDialog1, bmp)
        f.EinzelnesBildAusDateiZumLayoutHinzufügenToolStripMenuItem.PerformClick()
        ' Without a resolution the picture keeps its pixel size, 30x20; (5,5) in the preview lies
        ' in its black quarter.
        Assert.Equal(New Size(30, 20), layout_feld(0).kleines_bild.Size)
        Assert.Equal(Color.Black.ToArgb(), CType(f.vorschau.Image, Bitmap).GetPixel(5, 5).ToArgb())
    End Sub

    <Fact>
    Public Sub Bild_aus_Datei_laesst_den_Text_im_Bildfenster_ohne_Rand()
        Dim bf As Bildfenster = fenster(120, 60, False)
        hf.Textart_outlined.Checked = False
        hf.texteingabe.Checked = True
        bf.Focus()
        ' Named in full because this class's own maus takes a layout1.
        Mausereignisse.maus(bf, "MouseDown", 10, 10)
        tippen(bf, "WW")
        ' Focus moves off the picture window before the second press.
        hf.textgroessen.Focus()
        Mausereignisse.maus(bf, "MouseDown", 60, 40)
        Dim f As layout1 = Dordevel.My.MyProject.Forms.layout1
        If Not f.Visible Then f.Show()
        leeren(f)
        Dim bmp As String = IO.Path.Combine(ordner, "zum_text.bmp")
        schreibe_bild(bmp, 30, 20, Color.Red)
        bei_dateidialog(f.OpenFileDialog1, bmp)
        f.EinzelnesBildAusDateiZumLayoutHinzufügenToolStripMenuItem.PerformClick()
        ' Adding a picture from a file must leave the outlined setting of the text already in the
        ' picture window unchanged.
        Assert.False(ti_aktuell.First(Function(t) t.inhalt = "WW").outlined)
    End Sub

    <Fact>
    Public Sub Gitter_ohne_Groesse_zeichnet_nichts_bis_zur_Eingabe_und_richtet_dann_aus()
        Dim f As layout1 = layout_mit_drei_elementen()
        gitterbreite = 0
        gitterhoehe = 0
        f.gitter.Checked = False
        bei_dialog(Of gitterform)(Sub(d)
                                      ' Refresh, run while the dialog is open, paints the preview
                                      ' while the grid width and height are still 0.
                                      f.vorschau.Refresh()
                                      d.breite.Text = "10"
                                      d.höhe.Text = "10"
                                      d.ausrichten.Checked = True
                                      d.ok.PerformClick()
                                  End Sub)
        f.gitter.PerformClick()
        ' 10 mm at 96 dpi is about 37.795 px; the rectangle's x of 400 is 10.58 steps, so it falls
        ' to 10 steps, about 377.95, compared to three decimals.
        Dim schritt As Single = 10 * 96 / 25.4F
        Assert.Equal(Int(400 / schritt) * schritt, layout_feld(1).x, 3)
        Assert.True(f.Visible)
        ' A second click turns the grid off again.
        f.gitter.PerformClick()
    End Sub

    <Fact>
    Public Sub Texteditor_behaelt_Eingaben_und_laedt_eine_offene_Datei()
        Dim f As layout1 = Dordevel.My.MyProject.Forms.layout1
        If Not f.Visible Then f.Show()
        leeren(f)
        f.textauswahl.PerformClick()
        f.vorschau.Focus()
        For Each c As Char In "Hallo"
            auslösen(f, "KeyPress", New KeyPressEventArgs(c))
        Next
        f.editorgruppe.PerformClick()
        Dim ed As Layout_Texteditor = Dordevel.My.MyProject.Forms.Layout_Texteditor
        Assert.Equal("Hallo", ed.TextBox1.Text)
        ' Typed in the editor, the text stays when the mouse leaves and comes back; a text typed
        ' in the layout meanwhile replaces it.
        ed.TextBox1.Text = "Hallo Welt"
        ' MouseEnter is raised as when the mouse comes back over the editor box.
        auslösen(ed.TextBox1, "MouseEnter", EventArgs.Empty)
        Assert.Equal("Hallo Welt", ed.TextBox1.Text)
        f.vorschau.Focus()
        ' "!" typed into the layout, then MouseEnter again: the editor box now shows the layout's
        ' "Hallo!".
        auslösen(f, "KeyPress", New KeyPressEventArgs("!"c))
        auslösen(ed.TextBox1, "MouseEnter", EventArgs.Empty)
        Assert.Equal("Hallo!", ed.TextBox1.Text)
        ' A file that another program reads at the same time is loaded too.
        Dim datei As String = IO.Path.Combine(ordner, "text.txt")
        IO.File.WriteAllText(datei, "abc")
        ed.TextBox1.Text = ""
        ' Held open with FileShare.Read while the editor loads it.
        Using offen As New IO.FileStream(datei, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
            bei_dateidialog(ed.OpenFileDialog1, datei)
            ed.laden.PerformClick()
        End Using
        Assert.Equal("abc", ed.TextBox1.Text)
        ed.Close()
        maus(f, "MouseDown", 500, 600)
    End Sub
End Class
