<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Angaben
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
        '
        'Angaben
        '
        Me.ClientSize = New System.Drawing.Size(360, 100)
        Me.Controls.Add(Me.Label1)
        Me.Name = "Angaben"
        Me.Text = "Flächeneigenschaften"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As Label
End Class
