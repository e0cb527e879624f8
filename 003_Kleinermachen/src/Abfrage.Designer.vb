<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Abfrage
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Ausschnitt = New System.Windows.Forms.Button()
        Me.Verkleinern = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(360, 40)
        Me.Label1.Text = "Das Bild ist sehr groß. Soll es als Ganzes verkleinert oder ein Ausschnitt gewählt werden?"
        '
        'Ausschnitt
        '
        Me.Ausschnitt.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Ausschnitt.Location = New System.Drawing.Point(12, 60)
        Me.Ausschnitt.Name = "Ausschnitt"
        Me.Ausschnitt.Size = New System.Drawing.Size(175, 30)
        Me.Ausschnitt.Text = "Ausschnitt wählen"
        '
        'Verkleinern
        '
        Me.Verkleinern.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Verkleinern.Location = New System.Drawing.Point(197, 60)
        Me.Verkleinern.Name = "Verkleinern"
        Me.Verkleinern.Size = New System.Drawing.Size(175, 30)
        Me.Verkleinern.Text = "Ganzes Bild verkleinern"
        '
        'Abfrage
        '
        Me.ClientSize = New System.Drawing.Size(384, 102)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Ausschnitt)
        Me.Controls.Add(Me.Verkleinern)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "Abfrage"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Kleiner machen"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Ausschnitt As System.Windows.Forms.Button
    Friend WithEvents Verkleinern As System.Windows.Forms.Button
End Class
