<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Herz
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Herz))
        Me.Breite = New System.Windows.Forms.TextBox
        Me.Höhe = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.OK = New System.Windows.Forms.Button
        Me.Abbruch = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.Farbe = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Rand = New System.Windows.Forms.Label
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.Transparent = New System.Windows.Forms.CheckBox
        Me.Breitebox = New System.Windows.Forms.ComboBox
        Me.Höhebox = New System.Windows.Forms.ComboBox
        Me.Randdicke = New System.Windows.Forms.NumericUpDown
        Me.Label1 = New System.Windows.Forms.Label
        Me.Schloss = New System.Windows.Forms.Label
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Reset = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.Randdicke, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Breite
        '
        Me.Breite.Location = New System.Drawing.Point(173, 2)
        Me.Breite.Name = "Breite"
        Me.Breite.Size = New System.Drawing.Size(92, 20)
        Me.Breite.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.Breite, "Geben Sie hier die Breite des Herzens in der rechts angegebenen Maßeinheit ein.")
        '
        'Höhe
        '
        Me.Höhe.Location = New System.Drawing.Point(173, 54)
        Me.Höhe.Name = "Höhe"
        Me.Höhe.Size = New System.Drawing.Size(92, 20)
        Me.Höhe.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.Höhe, "Geben Sie hier die Höhe des Herzens in der rechts angegebenen Maßeinheit an.")
        '
        'Label3
        '
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.Image = My.Resources.Resources.Herz
        Me.Label3.Location = New System.Drawing.Point(9, 19)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(151, 137)
        Me.Label3.TabIndex = 4
        '
        'OK
        '
        Me.OK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OK.Location = New System.Drawing.Point(183, 178)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(82, 25)
        Me.OK.TabIndex = 5
        Me.OK.Text = "Start"
        Me.OK.UseVisualStyleBackColor = True
        '
        'Abbruch
        '
        Me.Abbruch.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Abbruch.Location = New System.Drawing.Point(274, 179)
        Me.Abbruch.Name = "Abbruch"
        Me.Abbruch.Size = New System.Drawing.Size(73, 23)
        Me.Abbruch.TabIndex = 6
        Me.Abbruch.Text = "Abbruch"
        Me.Abbruch.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(170, 88)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(47, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Füllfarbe"
        '
        'Farbe
        '
        Me.Farbe.BackColor = System.Drawing.Color.White
        Me.Farbe.Location = New System.Drawing.Point(181, 111)
        Me.Farbe.Name = "Farbe"
        Me.Farbe.Size = New System.Drawing.Size(24, 24)
        Me.Farbe.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.Farbe, "Farbe im Inneren des Herzens." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Für ein ungefülltes Herz haken Sie Transparent an.")
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(227, 89)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(57, 13)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Randfarbe"
        '
        'Rand
        '
        Me.Rand.BackColor = System.Drawing.Color.White
        Me.Rand.Location = New System.Drawing.Point(243, 112)
        Me.Rand.Name = "Rand"
        Me.Rand.Size = New System.Drawing.Size(23, 23)
        Me.Rand.TabIndex = 10
        Me.ToolTip1.SetToolTip(Me.Rand, "Randfarbe des Herzens." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Wird Randdicke=0 angegeben, wird kei" & _
                "n Rand gezeichnet.")
        '
        'Transparent
        '
        Me.Transparent.AutoSize = True
        Me.Transparent.Location = New System.Drawing.Point(183, 146)
        Me.Transparent.Name = "Transparent"
        Me.Transparent.Size = New System.Drawing.Size(83, 17)
        Me.Transparent.TabIndex = 11
        Me.Transparent.Text = "Transparent"
        Me.Transparent.UseVisualStyleBackColor = True
        '
        'Breitebox
        '
        Me.Breitebox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Breitebox.FormattingEnabled = True
        Me.Breitebox.Items.AddRange(New Object() {"Breite in Pixeln", "Breite in mm", "Breite in inch"})
        Me.Breitebox.Location = New System.Drawing.Point(274, 1)
        Me.Breitebox.Name = "Breitebox"
        Me.Breitebox.Size = New System.Drawing.Size(96, 21)
        Me.Breitebox.TabIndex = 12
        '
        'Höhebox
        '
        Me.Höhebox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Höhebox.FormattingEnabled = True
        Me.Höhebox.Items.AddRange(New Object() {"Höhe in Pixeln", "Höhe in mm", "Höhe in inch"})
        Me.Höhebox.Location = New System.Drawing.Point(275, 53)
        Me.Höhebox.Name = "Höhebox"
        Me.Höhebox.Size = New System.Drawing.Size(96, 21)
        Me.Höhebox.TabIndex = 13
        '
        'Randdicke
        '
        Me.Randdicke.AutoSize = True
        Me.Randdicke.Location = New System.Drawing.Point(302, 115)
        Me.Randdicke.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.Randdicke.Name = "Randdicke"
        Me.Randdicke.Size = New System.Drawing.Size(41, 20)
        Me.Randdicke.TabIndex = 15
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(299, 89)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(59, 13)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "Randdicke"
        '
        'Schloss
        '
        Me.Schloss.ImageIndex = 1
        Me.Schloss.ImageList = Me.ImageList1
        Me.Schloss.Location = New System.Drawing.Point(261, 27)
        Me.Schloss.Name = "Schloss"
        Me.Schloss.Size = New System.Drawing.Size(23, 23)
        Me.Schloss.TabIndex = 17
        Me.ToolTip1.SetToolTip(Me.Schloss, "Verhältnis von Breite zu Höhe beibehalten oder nicht.")
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "schloss.ico")
        Me.ImageList1.Images.SetKeyName(1, "schloss_offen.ico")
        '
        'Reset
        '
        Me.Reset.Location = New System.Drawing.Point(27, 174)
        Me.Reset.Name = "Reset"
        Me.Reset.Size = New System.Drawing.Size(74, 28)
        Me.Reset.TabIndex = 18
        Me.Reset.Text = "Reset"
        Me.ToolTip1.SetToolTip(Me.Reset, "Setzt alle Werte auf die Anfangswerte zurück.")
        Me.Reset.UseVisualStyleBackColor = True
        '
        'Herz
        '
        Me.AcceptButton = Me.OK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Abbruch
        Me.ClientSize = New System.Drawing.Size(384, 215)
        Me.ControlBox = False
        Me.Controls.Add(Me.Reset)
        Me.Controls.Add(Me.Schloss)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Randdicke)
        Me.Controls.Add(Me.Höhebox)
        Me.Controls.Add(Me.Breitebox)
        Me.Controls.Add(Me.Transparent)
        Me.Controls.Add(Me.Rand)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Farbe)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Abbruch)
        Me.Controls.Add(Me.OK)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Höhe)
        Me.Controls.Add(Me.Breite)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Herz"
        Me.Text = "Herz"
        CType(Me.Randdicke, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Breite As System.Windows.Forms.TextBox
    Friend WithEvents Höhe As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents OK As System.Windows.Forms.Button
    Friend WithEvents Abbruch As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Farbe As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Rand As System.Windows.Forms.Label
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents Transparent As System.Windows.Forms.CheckBox
    Friend WithEvents Breitebox As System.Windows.Forms.ComboBox
    Friend WithEvents Höhebox As System.Windows.Forms.ComboBox
    Friend WithEvents Randdicke As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Schloss As System.Windows.Forms.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Reset As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

End Class
