' What the main window takes back from its helper programs.
<Collection("Cydanor")>
Public Class HelferprogrammeTests
    Private ReadOnly hf As Hauptfenster = hauptfenster_offen()

    <Fact>
    Public Sub Flaechenberechnung_Rueckgabe_oeffnet_ein_neues_Bild()
        Dim vorher As Integer = hf.MdiChildren.Length
        schreibe_bild(Rückgabe_bmp, 14, 9, Color.Green)
        Dim ende As Date = Now.AddSeconds(10)
        Do While IO.File.Exists(Rückgabe_bmp) And Now < ende
            Application.DoEvents()
        Loop
        Assert.Equal(vorher + 1, hf.MdiChildren.Length)
        Assert.Equal(New Size(14, 9), bilder(info(aktuelles_fenster).fe_bild).Size)
    End Sub

    <Fact>
    Public Sub Email_ist_unregistriert_gesperrt()
        neues_bildfenster(10, 10)
        Assert.False(hf.AktuellesBildPerEmailSendenToolStripMenuItem.Enabled)
    End Sub
End Class
