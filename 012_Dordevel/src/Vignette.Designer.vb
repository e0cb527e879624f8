<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Vignette
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Vignette))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Breite = New System.Windows.Forms.TextBox()
        Me.OK = New System.Windows.Forms.Button()
        Me.Abbruch = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Farbe = New System.Windows.Forms.Label()
        Me.Layoutfenster = New System.Windows.Forms.Button()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(39, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(207, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Breite der Vignette in Pixeln:"
        '
        'Breite
        '
        Me.Breite.Location = New System.Drawing.Point(279, 23)
        Me.Breite.Name = "Breite"
        Me.Breite.Size = New System.Drawing.Size(90, 26)
        Me.Breite.TabIndex = 1
        '
        'OK
        '
        Me.OK.Location = New System.Drawing.Point(99, 166)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(124, 30)
        Me.OK.TabIndex = 4
        Me.OK.Text = "Anwenden"
        Me.OK.UseVisualStyleBackColor = True
        '
        'Abbruch
        '
        Me.Abbruch.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Abbruch.Location = New System.Drawing.Point(267, 165)
        Me.Abbruch.Name = "Abbruch"
        Me.Abbruch.Size = New System.Drawing.Size(111, 33)
        Me.Abbruch.TabIndex = 5
        Me.Abbruch.Text = "Abbruch"
        Me.Abbruch.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(39, 68)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(119, 20)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Vignettenfarbe:"
        '
        'Farbe
        '
        Me.Farbe.BackColor = System.Drawing.Color.White
        Me.Farbe.Location = New System.Drawing.Point(164, 68)
        Me.Farbe.Name = "Farbe"
        Me.Farbe.Size = New System.Drawing.Size(87, 40)
        Me.Farbe.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.Farbe, "Klicken Sie hier, um die Vignettenfarbe zu bestimmen." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Sie sollte mit der Hintergrundfarbe des Zielobjekts" &
        " übereinstimmen.")
        '
        'Layoutfenster
        '
        Me.Layoutfenster.Enabled = False
        Me.Layoutfenster.Location = New System.Drawing.Point(267, 60)
        Me.Layoutfenster.Name = "Layoutfenster"
        Me.Layoutfenster.Size = New System.Drawing.Size(190, 69)
        Me.Layoutfenster.TabIndex = 8
        Me.Layoutfenster.Text = "Hintergrundfarbe" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "des Layoutfensters"
        Me.Layoutfenster.UseVisualStyleBackColor = True
        '
        'Vignette
        '
        Me.AcceptButton = Me.OK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Abbruch
        Me.ClientSize = New System.Drawing.Size(487, 218)
        Me.ControlBox = False
        Me.Controls.Add(Me.Layoutfenster)
        Me.Controls.Add(Me.Farbe)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Abbruch)
        Me.Controls.Add(Me.OK)
        Me.Controls.Add(Me.Breite)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Vignette"
        Me.Text = "Vignette einrichten"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Breite As System.Windows.Forms.TextBox
    Friend WithEvents OK As System.Windows.Forms.Button
    Friend WithEvents Abbruch As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Farbe As System.Windows.Forms.Label
    Friend WithEvents Layoutfenster As System.Windows.Forms.Button
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
