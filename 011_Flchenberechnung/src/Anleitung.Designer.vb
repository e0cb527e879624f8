<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Anleitung
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Name = "Label1"
        Me.Label1.Padding = New System.Windows.Forms.Padding(10)
        Me.Label1.Text = "Der Korrekturfaktor gleicht eine ungenaue Auflösung oder einen ungenauen Maßstab aus." & vbNewLine & vbNewLine &
            "1. Die Eckpunkte einer Fläche setzen, deren wahre Größe bekannt ist." & vbNewLine &
            "2. Die bekannte Größe in der gewählten Einheit in das gelbe Feld ""Korrekturfaktor"" eintragen." & vbNewLine &
            "3. Auf ""Die Fläche des Polygons berechnen"" klicken: der Faktor ist die bekannte Größe geteilt durch die gemessene. Die Fläche wird mit ihm, die Strecken und der Umfang mit seiner Wurzel multipliziert." & vbNewLine & vbNewLine &
            "Der Faktor bleibt für alle weiteren Messungen gültig, bis die Zahl im Feld geändert wird." & vbNewLine &
            """Korrekturfaktor löschen"" leert das Feld, setzt den Faktor auf 1 zurück und berechnet neu."
        '
        'Anleitung
        '
        Me.ClientSize = New System.Drawing.Size(480, 240)
        Me.Controls.Add(Me.Label1)
        Me.Name = "Anleitung"
        Me.Text = "Hilfe für den Korrekturfaktor"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As Label
End Class
