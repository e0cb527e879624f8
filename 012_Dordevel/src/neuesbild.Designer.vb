<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class neuesbild
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich. Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(neuesbild))
        Me.einheiten = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.breite = New System.Windows.Forms.TextBox
        Me.hoehe = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.auflösung = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.bildfarbe = New System.Windows.Forms.PictureBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.OK = New System.Windows.Forms.Button
        Me.Abbruch = New System.Windows.Forms.Button
        Me.farbbestimmung = New System.Windows.Forms.ColorDialog
        CType(Me.bildfarbe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'einheiten
        '
        Me.einheiten.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.einheiten.FormattingEnabled = True
        Me.einheiten.Items.AddRange(New Object() {"Pixel", "CM", "Inch"})
        Me.einheiten.Location = New System.Drawing.Point(12, 31)
        Me.einheiten.Name = "einheiten"
        Me.einheiten.Size = New System.Drawing.Size(66, 21)
        Me.einheiten.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(51, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Einheiten"
        '
        'breite
        '
        Me.breite.Location = New System.Drawing.Point(105, 30)
        Me.breite.Name = "breite"
        Me.breite.Size = New System.Drawing.Size(62, 20)
        Me.breite.TabIndex = 2
        '
        'hoehe
        '
        Me.hoehe.Location = New System.Drawing.Point(106, 63)
        Me.hoehe.Name = "hoehe"
        Me.hoehe.Size = New System.Drawing.Size(61, 20)
        Me.hoehe.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(173, 37)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(34, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Breite"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(172, 70)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(33, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Höhe"
        '
        'auflösung
        '
        Me.auflösung.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.auflösung.FormattingEnabled = True
        Me.auflösung.Items.AddRange(New Object() {"72", "75", "96", "100", "150", "180", "200", "250", "300", "360", "400", "600", "800", "1200"})
        Me.auflösung.Location = New System.Drawing.Point(235, 29)
        Me.auflösung.Name = "auflösung"
        Me.auflösung.Size = New System.Drawing.Size(67, 21)
        Me.auflösung.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(232, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(54, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Auflösung"
        '
        'bildfarbe
        '
        Me.bildfarbe.BackColor = System.Drawing.Color.White
        Me.bildfarbe.Location = New System.Drawing.Point(235, 79)
        Me.bildfarbe.Name = "bildfarbe"
        Me.bildfarbe.Size = New System.Drawing.Size(67, 20)
        Me.bildfarbe.TabIndex = 8
        Me.bildfarbe.TabStop = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(232, 63)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(86, 13)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Hintergrundfarbe"
        '
        'OK
        '
        Me.OK.Location = New System.Drawing.Point(24, 104)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(63, 28)
        Me.OK.TabIndex = 10
        Me.OK.Text = "OK"
        Me.OK.UseVisualStyleBackColor = True
        '
        'Abbruch
        '
        Me.Abbruch.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Abbruch.Location = New System.Drawing.Point(106, 102)
        Me.Abbruch.Name = "Abbruch"
        Me.Abbruch.Size = New System.Drawing.Size(67, 29)
        Me.Abbruch.TabIndex = 11
        Me.Abbruch.Text = "ABBRUCH"
        Me.Abbruch.UseVisualStyleBackColor = True
        '
        'neuesbild
        '
        Me.AcceptButton = Me.OK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Abbruch
        Me.ClientSize = New System.Drawing.Size(322, 142)
        Me.ControlBox = False
        Me.Controls.Add(Me.Abbruch)
        Me.Controls.Add(Me.OK)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.bildfarbe)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.auflösung)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.hoehe)
        Me.Controls.Add(Me.breite)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.einheiten)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "neuesbild"
        Me.Text = "neuesbild"
        CType(Me.bildfarbe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents einheiten As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents breite As System.Windows.Forms.TextBox
    Friend WithEvents hoehe As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents auflösung As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents bildfarbe As System.Windows.Forms.PictureBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents OK As System.Windows.Forms.Button
    Friend WithEvents Abbruch As System.Windows.Forms.Button
    Friend WithEvents farbbestimmung As System.Windows.Forms.ColorDialog
End Class
