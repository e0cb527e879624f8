<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Seite_einrichten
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Seite_einrichten))
        Me.Fonts = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Schriftgrößen = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Start = New System.Windows.Forms.TextBox()
        Me.Schrittweite = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Textfarbe = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Ok = New System.Windows.Forms.Button()
        Me.Abbruch = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Unten = New System.Windows.Forms.RadioButton()
        Me.Oben = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Rechts = New System.Windows.Forms.RadioButton()
        Me.Mitte = New System.Windows.Forms.RadioButton()
        Me.Links = New System.Windows.Forms.RadioButton()
        Me.Fett = New System.Windows.Forms.CheckBox()
        Me.Underlined = New System.Windows.Forms.CheckBox()
        Me.Italic = New System.Windows.Forms.CheckBox()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.VorderSeite = New System.Windows.Forms.TextBox()
        Me.NachderSeite = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Fonts
        '
        Me.Fonts.FormattingEnabled = True
        Me.Fonts.Location = New System.Drawing.Point(27, 25)
        Me.Fonts.Name = "Fonts"
        Me.Fonts.Size = New System.Drawing.Size(173, 21)
        Me.Fonts.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(206, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(28, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Font"
        '
        'Schriftgrößen
        '
        Me.Schriftgrößen.FormattingEnabled = True
        Me.Schriftgrößen.Location = New System.Drawing.Point(27, 65)
        Me.Schriftgrößen.Name = "Schriftgrößen"
        Me.Schriftgrößen.Size = New System.Drawing.Size(71, 21)
        Me.Schriftgrößen.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(104, 68)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(107, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Schriftgröße in Points"
        '
        'Start
        '
        Me.Start.Location = New System.Drawing.Point(27, 108)
        Me.Start.Name = "Start"
        Me.Start.Size = New System.Drawing.Size(66, 20)
        Me.Start.TabIndex = 4
        Me.Start.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Schrittweite
        '
        Me.Schrittweite.Location = New System.Drawing.Point(134, 108)
        Me.Schrittweite.Name = "Schrittweite"
        Me.Schrittweite.Size = New System.Drawing.Size(58, 20)
        Me.Schrittweite.TabIndex = 5
        Me.Schrittweite.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(99, 111)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(29, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Start"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(195, 111)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(62, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Schrittweite"
        '
        'Textfarbe
        '
        Me.Textfarbe.BackColor = System.Drawing.Color.Black
        Me.Textfarbe.Location = New System.Drawing.Point(30, 146)
        Me.Textfarbe.Name = "Textfarbe"
        Me.Textfarbe.Size = New System.Drawing.Size(39, 19)
        Me.Textfarbe.TabIndex = 8
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(75, 146)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(52, 13)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Textfarbe"
        '
        'Ok
        '
        Me.Ok.Location = New System.Drawing.Point(73, 360)
        Me.Ok.Name = "Ok"
        Me.Ok.Size = New System.Drawing.Size(56, 22)
        Me.Ok.TabIndex = 10
        Me.Ok.Text = "OK"
        Me.Ok.UseVisualStyleBackColor = True
        '
        'Abbruch
        '
        Me.Abbruch.Location = New System.Drawing.Point(152, 360)
        Me.Abbruch.Name = "Abbruch"
        Me.Abbruch.Size = New System.Drawing.Size(59, 22)
        Me.Abbruch.TabIndex = 11
        Me.Abbruch.Text = "Abbruch"
        Me.Abbruch.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Unten)
        Me.GroupBox1.Controls.Add(Me.Oben)
        Me.GroupBox1.Location = New System.Drawing.Point(37, 213)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(156, 39)
        Me.GroupBox1.TabIndex = 12
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Platzierung vertikal"
        '
        'Unten
        '
        Me.Unten.AutoSize = True
        Me.Unten.Checked = True
        Me.Unten.Location = New System.Drawing.Point(98, 16)
        Me.Unten.Name = "Unten"
        Me.Unten.Size = New System.Drawing.Size(54, 17)
        Me.Unten.TabIndex = 1
        Me.Unten.TabStop = True
        Me.Unten.Text = "Unten"
        Me.Unten.UseVisualStyleBackColor = True
        '
        'Oben
        '
        Me.Oben.AutoSize = True
        Me.Oben.Location = New System.Drawing.Point(12, 16)
        Me.Oben.Name = "Oben"
        Me.Oben.Size = New System.Drawing.Size(51, 17)
        Me.Oben.TabIndex = 0
        Me.Oben.Text = "Oben"
        Me.Oben.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Rechts)
        Me.GroupBox2.Controls.Add(Me.Mitte)
        Me.GroupBox2.Controls.Add(Me.Links)
        Me.GroupBox2.Location = New System.Drawing.Point(37, 270)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(221, 39)
        Me.GroupBox2.TabIndex = 13
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Platzierung horizontal"
        '
        'Rechts
        '
        Me.Rechts.AutoSize = True
        Me.Rechts.Checked = True
        Me.Rechts.Location = New System.Drawing.Point(162, 16)
        Me.Rechts.Name = "Rechts"
        Me.Rechts.Size = New System.Drawing.Size(59, 17)
        Me.Rechts.TabIndex = 2
        Me.Rechts.TabStop = True
        Me.Rechts.Text = "Rechts"
        Me.Rechts.UseVisualStyleBackColor = True
        '
        'Mitte
        '
        Me.Mitte.AutoSize = True
        Me.Mitte.Location = New System.Drawing.Point(98, 16)
        Me.Mitte.Name = "Mitte"
        Me.Mitte.Size = New System.Drawing.Size(48, 17)
        Me.Mitte.TabIndex = 1
        Me.Mitte.Text = "Mitte"
        Me.Mitte.UseVisualStyleBackColor = True
        '
        'Links
        '
        Me.Links.AutoSize = True
        Me.Links.Location = New System.Drawing.Point(8, 16)
        Me.Links.Name = "Links"
        Me.Links.Size = New System.Drawing.Size(50, 17)
        Me.Links.TabIndex = 0
        Me.Links.Text = "Links"
        Me.Links.UseVisualStyleBackColor = True
        '
        'Fett
        '
        Me.Fett.AutoSize = True
        Me.Fett.Location = New System.Drawing.Point(141, 141)
        Me.Fett.Name = "Fett"
        Me.Fett.Size = New System.Drawing.Size(44, 17)
        Me.Fett.TabIndex = 14
        Me.Fett.Text = "Fett"
        Me.Fett.UseVisualStyleBackColor = True
        '
        'Underlined
        '
        Me.Underlined.AutoSize = True
        Me.Underlined.Location = New System.Drawing.Point(141, 164)
        Me.Underlined.Name = "Underlined"
        Me.Underlined.Size = New System.Drawing.Size(89, 17)
        Me.Underlined.TabIndex = 15
        Me.Underlined.Text = "Unterstrichen"
        Me.Underlined.UseVisualStyleBackColor = True
        '
        'Italic
        '
        Me.Italic.AutoSize = True
        Me.Italic.Location = New System.Drawing.Point(141, 189)
        Me.Italic.Name = "Italic"
        Me.Italic.Size = New System.Drawing.Size(48, 17)
        Me.Italic.TabIndex = 16
        Me.Italic.Text = "Italic"
        Me.Italic.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(118, 328)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(56, 13)
        Me.Label6.TabIndex = 17
        Me.Label6.Text = "Seitenzahl"
        '
        'VorderSeite
        '
        Me.VorderSeite.Location = New System.Drawing.Point(60, 325)
        Me.VorderSeite.Name = "VorderSeite"
        Me.VorderSeite.Size = New System.Drawing.Size(52, 20)
        Me.VorderSeite.TabIndex = 18
        Me.VorderSeite.Text = "-"
        Me.VorderSeite.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NachderSeite
        '
        Me.NachderSeite.Location = New System.Drawing.Point(183, 325)
        Me.NachderSeite.Name = "NachderSeite"
        Me.NachderSeite.Size = New System.Drawing.Size(51, 20)
        Me.NachderSeite.TabIndex = 19
        Me.NachderSeite.Text = "-"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 328)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(42, 13)
        Me.Label7.TabIndex = 20
        Me.Label7.Text = "Format:"
        '
        'Seite_einrichten
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(307, 394)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.NachderSeite)
        Me.Controls.Add(Me.VorderSeite)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Italic)
        Me.Controls.Add(Me.Underlined)
        Me.Controls.Add(Me.Fett)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Abbruch)
        Me.Controls.Add(Me.Ok)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Textfarbe)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Schrittweite)
        Me.Controls.Add(Me.Start)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Schriftgrößen)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Fonts)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Seite_einrichten"
        Me.Text = "Format für Seitennummern einrichten"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Fonts As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Schriftgrößen As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Start As System.Windows.Forms.TextBox
    Friend WithEvents Schrittweite As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Textfarbe As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Ok As System.Windows.Forms.Button
    Friend WithEvents Abbruch As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Unten As System.Windows.Forms.RadioButton
    Friend WithEvents Oben As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Rechts As System.Windows.Forms.RadioButton
    Friend WithEvents Mitte As System.Windows.Forms.RadioButton
    Friend WithEvents Links As System.Windows.Forms.RadioButton
    Friend WithEvents Fett As System.Windows.Forms.CheckBox
    Friend WithEvents Underlined As System.Windows.Forms.CheckBox
    Friend WithEvents Italic As System.Windows.Forms.CheckBox
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents VorderSeite As System.Windows.Forms.TextBox
    Friend WithEvents NachderSeite As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
End Class
