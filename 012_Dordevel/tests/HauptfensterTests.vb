<Collection("Cydanor")>
Public Class HauptfensterTests
    <Fact>
    Public Sub Hauptfenster_oeffnet_ein_Bildfenster_auf_einem_Bild()
        Dim f As Bildfenster = neues_bildfenster(40, 30)
        Assert.Same(Dordevel.My.MyProject.Forms.Hauptfenster, f.MdiParent)
        Dim b As Bitmap = bilder(info(aktuelles_fenster).fe_bild)
        Assert.Equal(New Size(40, 30), b.Size)
        Assert.Equal(Color.Black.ToArgb(), b.GetPixel(1, 1).ToArgb())
        Assert.Equal(Color.Red.ToArgb(), b.GetPixel(30, 20).ToArgb())
    End Sub
End Class
