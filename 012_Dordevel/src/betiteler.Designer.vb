<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class betiteler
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
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.quellordner = New System.Windows.Forms.TextBox()
        Me.zielordner = New System.Windows.Forms.TextBox()
        Me.quellordnerbutton = New System.Windows.Forms.Button()
        Me.zielordnerbutton = New System.Windows.Forms.Button()
        Me.titel = New System.Windows.Forms.TextBox()
        Me.fonts = New System.Windows.Forms.ComboBox()
        Me.groesse = New System.Windows.Forms.ComboBox()
        Me.normal = New System.Windows.Forms.CheckBox()
        Me.fett = New System.Windows.Forms.CheckBox()
        Me.unterstrichen = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ok = New System.Windows.Forms.Button()
        Me.abbruch = New System.Windows.Forms.Button()
        Me.italic = New System.Windows.Forms.CheckBox()
        Me.farbbox = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.Links = New System.Windows.Forms.RadioButton()
        Me.Mitte = New System.Windows.Forms.RadioButton()
        Me.Rechts = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Oben = New System.Windows.Forms.RadioButton()
        Me.Unten = New System.Windows.Forms.RadioButton()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'quellordner
        '
        Me.quellordner.Location = New System.Drawing.Point(10, 26)
        Me.quellordner.Name = "quellordner"
        Me.quellordner.Size = New System.Drawing.Size(206, 20)
        Me.quellordner.TabIndex = 0
        '
        'zielordner
        '
        Me.zielordner.Location = New System.Drawing.Point(10, 76)
        Me.zielordner.Name = "zielordner"
        Me.zielordner.Size = New System.Drawing.Size(202, 20)
        Me.zielordner.TabIndex = 1
        '
        'quellordnerbutton
        '
        Me.quellordnerbutton.Location = New System.Drawing.Point(235, 27)
        Me.quellordnerbutton.Name = "quellordnerbutton"
        Me.quellordnerbutton.Size = New System.Drawing.Size(24, 19)
        Me.quellordnerbutton.TabIndex = 2
        Me.quellordnerbutton.Text = "..."
        Me.quellordnerbutton.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.quellordnerbutton.UseVisualStyleBackColor = True
        '
        'zielordnerbutton
        '
        Me.zielordnerbutton.Location = New System.Drawing.Point(235, 75)
        Me.zielordnerbutton.Name = "zielordnerbutton"
        Me.zielordnerbutton.Size = New System.Drawing.Size(24, 19)
        Me.zielordnerbutton.TabIndex = 3
        Me.zielordnerbutton.Text = "..."
        Me.zielordnerbutton.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.zielordnerbutton.UseVisualStyleBackColor = True
        '
        'titel
        '
        Me.titel.Location = New System.Drawing.Point(10, 115)
        Me.titel.Multiline = True
        Me.titel.Name = "titel"
        Me.titel.Size = New System.Drawing.Size(213, 63)
        Me.titel.TabIndex = 4
        '
        'fonts
        '
        Me.fonts.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.fonts.FormattingEnabled = True
        Me.fonts.Location = New System.Drawing.Point(10, 240)
        Me.fonts.Name = "fonts"
        Me.fonts.Size = New System.Drawing.Size(216, 21)
        Me.fonts.TabIndex = 5
        '
        'groesse
        '
        Me.groesse.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.groesse.FormattingEnabled = True
        Me.groesse.Location = New System.Drawing.Point(10, 280)
        Me.groesse.Name = "groesse"
        Me.groesse.Size = New System.Drawing.Size(76, 21)
        Me.groesse.TabIndex = 6
        '
        'normal
        '
        Me.normal.AutoSize = True
        Me.normal.Location = New System.Drawing.Point(145, 263)
        Me.normal.Name = "normal"
        Me.normal.Size = New System.Drawing.Size(57, 17)
        Me.normal.TabIndex = 7
        Me.normal.Text = "normal"
        Me.normal.UseVisualStyleBackColor = True
        '
        'fett
        '
        Me.fett.AutoSize = True
        Me.fett.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fett.Location = New System.Drawing.Point(145, 286)
        Me.fett.Name = "fett"
        Me.fett.Size = New System.Drawing.Size(45, 17)
        Me.fett.TabIndex = 8
        Me.fett.Text = "fett"
        Me.fett.UseVisualStyleBackColor = True
        '
        'unterstrichen
        '
        Me.unterstrichen.AutoSize = True
        Me.unterstrichen.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.unterstrichen.Location = New System.Drawing.Point(145, 309)
        Me.unterstrichen.Name = "unterstrichen"
        Me.unterstrichen.Size = New System.Drawing.Size(87, 17)
        Me.unterstrichen.TabIndex = 9
        Me.unterstrichen.Text = "unterstrichen"
        Me.unterstrichen.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(11, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(87, 13)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Quellverzeichnis:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(11, 58)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 13)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "Zielverzeichnis:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 99)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(30, 13)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "Titel:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(7, 225)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(52, 13)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "Schriftart:"
        '
        'ok
        '
        Me.ok.Location = New System.Drawing.Point(30, 363)
        Me.ok.Name = "ok"
        Me.ok.Size = New System.Drawing.Size(68, 23)
        Me.ok.TabIndex = 14
        Me.ok.Text = "OK"
        Me.ok.UseVisualStyleBackColor = True
        '
        'abbruch
        '
        Me.abbruch.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.abbruch.Location = New System.Drawing.Point(126, 363)
        Me.abbruch.Name = "abbruch"
        Me.abbruch.Size = New System.Drawing.Size(64, 24)
        Me.abbruch.TabIndex = 15
        Me.abbruch.Text = "Abbruch"
        Me.abbruch.UseVisualStyleBackColor = True
        '
        'italic
        '
        Me.italic.AutoSize = True
        Me.italic.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.italic.Location = New System.Drawing.Point(145, 332)
        Me.italic.Name = "italic"
        Me.italic.Size = New System.Drawing.Size(47, 17)
        Me.italic.TabIndex = 16
        Me.italic.Text = "italic"
        Me.italic.UseVisualStyleBackColor = True
        '
        'farbbox
        '
        Me.farbbox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.farbbox.FormattingEnabled = True
        Me.farbbox.Location = New System.Drawing.Point(10, 328)
        Me.farbbox.Name = "farbbox"
        Me.farbbox.Size = New System.Drawing.Size(103, 21)
        Me.farbbox.TabIndex = 17
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(11, 264)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(87, 13)
        Me.Label5.TabIndex = 18
        Me.Label5.Text = "Schriftgröße (px):"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(11, 310)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(37, 13)
        Me.Label6.TabIndex = 19
        Me.Label6.Text = "Farbe:"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(4, 406)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(276, 17)
        Me.ProgressBar1.TabIndex = 20
        '
        'Links
        '
        Me.Links.AutoSize = True
        Me.Links.Checked = True
        Me.Links.Location = New System.Drawing.Point(6, 15)
        Me.Links.Name = "Links"
        Me.Links.Size = New System.Drawing.Size(46, 17)
        Me.Links.TabIndex = 21
        Me.Links.TabStop = True
        Me.Links.Text = "links"
        Me.Links.UseVisualStyleBackColor = True
        '
        'Mitte
        '
        Me.Mitte.AutoSize = True
        Me.Mitte.Location = New System.Drawing.Point(57, 15)
        Me.Mitte.Name = "Mitte"
        Me.Mitte.Size = New System.Drawing.Size(47, 17)
        Me.Mitte.TabIndex = 22
        Me.Mitte.Text = "mitte"
        Me.Mitte.UseVisualStyleBackColor = True
        '
        'Rechts
        '
        Me.Rechts.AutoSize = True
        Me.Rechts.Location = New System.Drawing.Point(110, 15)
        Me.Rechts.Name = "Rechts"
        Me.Rechts.Size = New System.Drawing.Size(54, 17)
        Me.Rechts.TabIndex = 23
        Me.Rechts.Text = "rechts"
        Me.Rechts.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Links)
        Me.GroupBox1.Controls.Add(Me.Rechts)
        Me.GroupBox1.Controls.Add(Me.Mitte)
        Me.GroupBox1.Location = New System.Drawing.Point(10, 184)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(166, 35)
        Me.GroupBox1.TabIndex = 24
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Anordnung"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Unten)
        Me.GroupBox2.Controls.Add(Me.Oben)
        Me.GroupBox2.Location = New System.Drawing.Point(180, 182)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(73, 59)
        Me.GroupBox2.TabIndex = 25
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Anordnung"
        '
        'Oben
        '
        Me.Oben.AutoSize = True
        Me.Oben.Location = New System.Drawing.Point(6, 14)
        Me.Oben.Name = "Oben"
        Me.Oben.Size = New System.Drawing.Size(49, 17)
        Me.Oben.TabIndex = 0
        Me.Oben.Text = "oben"
        Me.Oben.UseVisualStyleBackColor = True
        '
        'Unten
        '
        Me.Unten.AutoSize = True
        Me.Unten.Checked = True
        Me.Unten.Location = New System.Drawing.Point(6, 36)
        Me.Unten.Name = "Unten"
        Me.Unten.Size = New System.Drawing.Size(52, 17)
        Me.Unten.TabIndex = 1
        Me.Unten.TabStop = True
        Me.Unten.Text = "unten"
        Me.Unten.UseVisualStyleBackColor = True
        '
        'betiteler
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(284, 435)
        Me.ControlBox = False
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.farbbox)
        Me.Controls.Add(Me.italic)
        Me.Controls.Add(Me.abbruch)
        Me.Controls.Add(Me.ok)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.unterstrichen)
        Me.Controls.Add(Me.fett)
        Me.Controls.Add(Me.normal)
        Me.Controls.Add(Me.groesse)
        Me.Controls.Add(Me.fonts)
        Me.Controls.Add(Me.titel)
        Me.Controls.Add(Me.zielordnerbutton)
        Me.Controls.Add(Me.quellordnerbutton)
        Me.Controls.Add(Me.zielordner)
        Me.Controls.Add(Me.quellordner)
        Me.Name = "betiteler"
        Me.Text = "betiteler"
        Me.TopMost = True
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents quellordner As System.Windows.Forms.TextBox
    Friend WithEvents zielordner As System.Windows.Forms.TextBox
    Friend WithEvents quellordnerbutton As System.Windows.Forms.Button
    Friend WithEvents zielordnerbutton As System.Windows.Forms.Button
    Friend WithEvents titel As System.Windows.Forms.TextBox
    Friend WithEvents fonts As System.Windows.Forms.ComboBox
    Friend WithEvents groesse As System.Windows.Forms.ComboBox
    Friend WithEvents normal As System.Windows.Forms.CheckBox
    Friend WithEvents fett As System.Windows.Forms.CheckBox
    Friend WithEvents unterstrichen As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ok As System.Windows.Forms.Button
    Friend WithEvents abbruch As System.Windows.Forms.Button
    Friend WithEvents italic As System.Windows.Forms.CheckBox
    Friend WithEvents farbbox As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Links As System.Windows.Forms.RadioButton
    Friend WithEvents Mitte As System.Windows.Forms.RadioButton
    Friend WithEvents Rechts As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Unten As System.Windows.Forms.RadioButton
    Friend WithEvents Oben As System.Windows.Forms.RadioButton
End Class
