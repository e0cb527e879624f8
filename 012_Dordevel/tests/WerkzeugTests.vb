' The main window's tool strips, Zoomen, colour buttons, paste, and the picture window's Speichern unter.
<Collection("Cydanor")>
Public Class WerkzeugTests
    Private ReadOnly hf As Hauptfenster = hauptfenster_offen()
    ''' <summary>
    ''' Counts the modal forms the timer closed; the save test checks that it stays at 0.
    ''' </summary>
    Private gezeigt As Integer

    ''' <summary>
    ''' Closes every modal dialog that shows (colour and file dialogs are no forms of the program)
    ''' with antwort, after aktion, and counts it, until the test disposes the timer.
    ''' </summary>
    Private Function dialoge_schliessen(ByVal antwort As DialogResult, ByVal aktion As Action) As Timer
        ' This timer's Tick runs on the UI thread through the message loop that ShowDialog keeps
        ' pumping, so it fires while PerformClick is still blocked inside a dialog.
        Dim uhr As New Timer With {.Interval = 50}
        AddHandler uhr.Tick, Sub()
                                 For Each d As Form In Application.OpenForms
                                     If d.Visible AndAlso d.Modal Then
                                         If aktion IsNot Nothing Then aktion()
                                         gezeigt += 1
                                         ' Setting DialogResult on a form shown modally closes it
                                         ' and makes its ShowDialog return antwort, which unblocks
                                         ' the clicked menu item.
                                         d.DialogResult = antwort
                                         Exit For
                                     End If
                                 Next
                             End Sub
        uhr.Start()
        ' The caller disposes the timer with Using, and that stops the ticks, so no later dialog
        ' is closed by accident.
        Return uhr
    End Function

    <Fact>
    Public Sub Ein_Werkzeug_schaltet_die_anderen_aus()
        Dim f As Bildfenster = fenster(40, 30, False)
        hf.auswahltool.PerformClick()
        hf.normal.PerformClick()
        Assert.False(hf.auswahltool.Checked)
        maus(f, "MouseDown", 5, 5)
        Assert.True(neubild_geholt)
        ' After the Normal tool's MouseDown, no selection rectangle may be left in the window's
        ' info.
        Assert.Equal(Rectangle.Empty, info(aktuelles_fenster).fe_auswahl)
        ' The flag is global, so it is cleared again for checks that come later.
        neubild_geholt = False
        ' Painting tools: a tool of the layer strip turns off the painting tool; Parallele stays.
        hf.linienzug.PerformClick()
        hf.parallele.PerformClick()
        Assert.True(hf.linienzug.Checked)
        hf.ebene_verschieben.PerformClick()
        Assert.False(hf.linienzug.Checked)
        Assert.True(hf.parallele.Checked)
        hf.noaction.PerformClick()
    End Sub

    <Fact>
    Public Sub Zoomen_setzt_die_Ansichtsgroesse()
        Dim f As Bildfenster = fenster(40, 30, False)
        ' The handler must be registered before the click, because the click does not return until
        ' the zahleingabe dialog is closed.
        bei_dialog(Of zahleingabe)(Sub(d)
                                       d.wert.Text = "200"
                                       d.ok.PerformClick()
                                   End Sub)
        hf.zoomen.PerformClick()
        Assert.Equal(200.0F, info(aktuelles_fenster).fe_ansicht)
        ' A picture 40 pixels wide at 200% gives an image 80 pixels wide.
        Assert.Equal(80, f.inhalt.Image.Width)
        Assert.Equal("Ansicht: 200%", hf.Ansichtsgröße.Text)
    End Sub

    <Fact>
    Public Sub Farbknoepfe_waehlen_ihre_Farbe()
        Dim farbe As Color = Color.FromArgb(255, 0, 0, 255)
        Using uhr As Timer = dialoge_schliessen(DialogResult.OK, Sub() hf.ColorDialog1.Color = farbe)
            For Each knopf As ToolStripButton In New ToolStripButton() {hf.linienfarbe, hf.textart_farbe, hf.randfarbe}
                knopf.BackColor = Color.Black
                knopf.PerformClick()
                ' ToArgb is compared because Color equality also looks at whether a colour is
                ' named, so equal channels alone would not make the two colours equal.
                Assert.Equal(farbe.ToArgb, knopf.BackColor.ToArgb)
            Next
        End Using
        hf.randfarbe.Checked = False
    End Sub

    <Fact>
    Public Sub Einfuegen_ohne_Bild_aus_der_Zwischenablage_tut_nichts()
        fenster(40, 30, False)
        hf.KopierenToolStripMenuItem.PerformClick()
        Dim fenster_vorher As Integer = hf.MdiChildren.Length
        hf.EinfügenToolStripMenuItem.PerformClick()
        hf.EinfügenAlsNeuesBildToolStripMenuItem.PerformClick()
        Assert.Equal(fenster_vorher, hf.MdiChildren.Length)
        ' Neither paste item may create a window or fetch the clipboard's picture.
        Assert.False(zwischenablage_geholt)
    End Sub

    <Fact>
    Public Sub Speichern_unter_im_Bildfenster_nur_registriert()
        Dim f As Bildfenster = fenster(40, 30, False)
        ' The program runs unregistered here, and the test expects Speichern unter to do nothing
        ' in that state.
        Assert.False(registriert)
        f.allesauswählen.PerformClick()
        gezeigt = 0
        Using uhr As Timer = dialoge_schliessen(DialogResult.Cancel, Nothing)
            f.SpeichernUnterToolStripMenuItem.PerformClick()
            f.SpeichernUnterToolStripMenuItem1.PerformClick()
        End Using
        ' Neither menu item opened a modal form for the timer to close.
        Assert.Equal(0, gezeigt)
    End Sub
End Class
