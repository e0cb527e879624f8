' What the tests share: a picture written where the program takes it over, and one main window.
Module Hilfen
    Public Sub schreibe_bild(ByVal pfad As String, ByVal breite As Integer, ByVal höhe As Integer, ByVal farbe As Color)
        Using b As New Bitmap(breite, höhe)
            Using g As Graphics = Graphics.FromImage(b)
                g.Clear(farbe)
                g.FillRectangle(Brushes.Black, 0, 0, breite \ 2, höhe \ 2)
            End Using
            b.Save(pfad, Imaging.ImageFormat.Bmp)
        End Using
    End Sub

    Public Function hauptfenster_offen() As Hauptfenster
        If Not Dordevel.My.MyProject.Forms.Hauptfenster.Visible Then Dordevel.My.MyProject.Forms.Hauptfenster.Show()
        Return Dordevel.My.MyProject.Forms.Hauptfenster
    End Function

    Public Function neues_bildfenster(ByVal breite As Integer, ByVal höhe As Integer) As Bildfenster
        hauptfenster_offen()
        schreibe_bild(tempfile, breite, höhe, Color.Red)
        neues_fenster("")
        Return fensterobjekt(aktuelles_fenster)
    End Function

    ''' <summary>
    ''' Acts on the next open dialog of type T once it shows, from a timer that ticks inside its
    ''' ShowDialog loop.
    ''' </summary>
    Public Sub bei_dialog(Of T As Form)(ByVal aktion As Action(Of T))
        Dim uhr As New Timer With {.Interval = 50}
        AddHandler uhr.Tick, Sub()
                                 For Each f As Form In Application.OpenForms
                                     If TypeOf f Is T AndAlso f.Visible Then
                                         uhr.Stop()
                                         uhr.Dispose()
                                         aktion(CType(f, T))
                                         Exit For
                                     End If
                                 Next
                             End Sub
        uhr.Start()
    End Sub

    ''' <summary>
    ''' Answers every message box with its first button until the returned timer is disposed; its
    ''' Tag counts the boxes.
    ''' </summary>
    Public Function meldungen_beantworten() As Timer
        Dim uhr As New Timer With {.Interval = 50, .Tag = 0}
        AddHandler uhr.Tick, Sub()
                                 For Each f As Form In Application.OpenForms
                                     If f.Visible AndAlso f.GetType().Name = "MessageBoxForm" Then
                                         uhr.Tag += 1
                                         f.Controls.OfType(Of Button)().First().PerformClick()
                                         Exit For
                                     End If
                                 Next
                             End Sub
        uhr.Start()
        Return uhr
    End Function
End Module
