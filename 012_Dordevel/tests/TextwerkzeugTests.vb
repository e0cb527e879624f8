' The Text tool in normal mode: a text typed without a click into the picture, and a text that
' stays when the next one is begun with a click after the focus was in the main window.
<Collection("Cydanor")>
Public Class TextwerkzeugTests
    Private ReadOnly hf As Hauptfenster = hauptfenster_offen()

    <Fact>
    Public Sub Text_ohne_Klick_ins_Bild_getippt()
        Dim f As Bildfenster = fenster(120, 60, False)
        momentane_ebenenfontgröße = 0 ' no size measured yet, as at the program's start
        hf.textgroessen.Text = "24"
        hf.textart_farbe.BackColor = Color.Blue
        hf.texteingabe.Checked = True
        ' An error while the window paints goes here instead of into Mono's error dialog.
        Dim weg As Threading.ThreadExceptionEventHandler = Sub(s, e) Console.WriteLine(e.Exception)
        AddHandler Application.ThreadException, weg
        tippen(f, "WW")
        RemoveHandler Application.ThreadException, weg
        Using b As New Bitmap(120, 60), g As Graphics = Graphics.FromImage(b)
            ereignis(f.inhalt, "Paint", New PaintEventArgs(g, New Rectangle(0, 0, 120, 60)))
            Dim blau As Integer = 0
            For x As Integer = 0 To 119
                For y As Integer = 0 To 59
                    If b.GetPixel(x, y).ToArgb = Color.Blue.ToArgb Then blau += 1
                Next
            Next
            Assert.True(blau > 20)
        End Using
    End Sub

    <Fact>
    Public Sub Erster_Text_bleibt_beim_Klick_fuer_den_zweiten()
        Dim f As Bildfenster = fenster(120, 60, False)
        hf.textgroessen.Text = ""
        hf.texteingabe.Checked = True
        f.Focus()
        maus(f, "MouseDown", 10, 10)
        tippen(f, "Eins")
        hf.textgroessen.Focus()
        maus(f, "MouseDown", 60, 40)
        Assert.Contains("Eins", ti_aktuell.Select(Function(t) t.inhalt))
    End Sub
End Class
