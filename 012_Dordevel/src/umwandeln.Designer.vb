<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class umwandeln
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(umwandeln))
        Me.quellordnertext = New System.Windows.Forms.TextBox()
        Me.quellordner = New System.Windows.Forms.Button()
        Me.quellart = New System.Windows.Forms.ComboBox()
        Me.zielordnertext = New System.Windows.Forms.TextBox()
        Me.zielordner = New System.Windows.Forms.Button()
        Me.zielart = New System.Windows.Forms.ComboBox()
        Me.start = New System.Windows.Forms.Button()
        Me.abbruch = New System.Windows.Forms.Button()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.SuspendLayout()
        '
        'quellordnertext
        '
        Me.quellordnertext.Location = New System.Drawing.Point(26, 26)
        Me.quellordnertext.Name = "quellordnertext"
        Me.quellordnertext.Size = New System.Drawing.Size(215, 20)
        Me.quellordnertext.TabIndex = 0
        '
        'quellordner
        '
        Me.quellordner.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.quellordner.Location = New System.Drawing.Point(251, 24)
        Me.quellordner.Name = "quellordner"
        Me.quellordner.Size = New System.Drawing.Size(28, 22)
        Me.quellordner.TabIndex = 1
        Me.quellordner.Text = "..."
        Me.quellordner.UseVisualStyleBackColor = True
        '
        'quellart
        '
        Me.quellart.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.quellart.FormattingEnabled = True
        Me.quellart.Items.AddRange(New Object() {"Alle Bilder, die Cydanor bearbeiten kann", "PCZ", "PPZ", "BMP (Windows Bitmap)", "JPG, JPEG", "TIF,TIFF", "GIF", "PNG", "WMF", "ICO"})
        Me.quellart.Location = New System.Drawing.Point(26, 59)
        Me.quellart.Name = "quellart"
        Me.quellart.Size = New System.Drawing.Size(214, 21)
        Me.quellart.TabIndex = 2
        '
        'zielordnertext
        '
        Me.zielordnertext.Location = New System.Drawing.Point(26, 100)
        Me.zielordnertext.Name = "zielordnertext"
        Me.zielordnertext.Size = New System.Drawing.Size(213, 20)
        Me.zielordnertext.TabIndex = 3
        '
        'zielordner
        '
        Me.zielordner.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.zielordner.Location = New System.Drawing.Point(251, 98)
        Me.zielordner.Name = "zielordner"
        Me.zielordner.Size = New System.Drawing.Size(28, 22)
        Me.zielordner.TabIndex = 4
        Me.zielordner.Text = "..."
        Me.zielordner.UseVisualStyleBackColor = True
        '
        'zielart
        '
        Me.zielart.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.zielart.FormattingEnabled = True
        Me.zielart.Items.AddRange(New Object() {"PCZ", "PPZ", "BMP (Windows Bitmap)", "Schwarz-Weiss Bild", "JPG, JPEG", "TIF,TIFF", "GIF", "PNG", "WMF", "ICO"})
        Me.zielart.Location = New System.Drawing.Point(27, 134)
        Me.zielart.Name = "zielart"
        Me.zielart.Size = New System.Drawing.Size(213, 21)
        Me.zielart.TabIndex = 5
        '
        'start
        '
        Me.start.Location = New System.Drawing.Point(40, 203)
        Me.start.Name = "start"
        Me.start.Size = New System.Drawing.Size(69, 26)
        Me.start.TabIndex = 6
        Me.start.Text = "Start"
        Me.start.UseVisualStyleBackColor = True
        '
        'abbruch
        '
        Me.abbruch.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.abbruch.Location = New System.Drawing.Point(132, 203)
        Me.abbruch.Name = "abbruch"
        Me.abbruch.Size = New System.Drawing.Size(68, 25)
        Me.abbruch.TabIndex = 7
        Me.abbruch.Text = "Abbruch"
        Me.abbruch.UseVisualStyleBackColor = True
        '
        'ProgressBar1
        '
        Me.ProgressBar1.BackColor = System.Drawing.Color.Maroon
        Me.ProgressBar1.ForeColor = System.Drawing.SystemColors.Control
        Me.ProgressBar1.Location = New System.Drawing.Point(29, 166)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(250, 22)
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.ProgressBar1.TabIndex = 8
        '
        'umwandeln
        '
        Me.AcceptButton = Me.start
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.abbruch
        Me.ClientSize = New System.Drawing.Size(303, 255)
        Me.ControlBox = False
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.abbruch)
        Me.Controls.Add(Me.start)
        Me.Controls.Add(Me.zielart)
        Me.Controls.Add(Me.zielordner)
        Me.Controls.Add(Me.zielordnertext)
        Me.Controls.Add(Me.quellart)
        Me.Controls.Add(Me.quellordner)
        Me.Controls.Add(Me.quellordnertext)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "umwandeln"
        Me.Text = "Bilder wandeln von-nach"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents quellordnertext As System.Windows.Forms.TextBox
    Friend WithEvents quellordner As System.Windows.Forms.Button
    Friend WithEvents quellart As System.Windows.Forms.ComboBox
    Friend WithEvents zielordnertext As System.Windows.Forms.TextBox
    Friend WithEvents zielordner As System.Windows.Forms.Button
    Friend WithEvents zielart As System.Windows.Forms.ComboBox
    Friend WithEvents start As System.Windows.Forms.Button
    Friend WithEvents abbruch As System.Windows.Forms.Button
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
End Class
