<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class stapelzoomer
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(stapelzoomer))
        Me.quellordner = New System.Windows.Forms.TextBox
        Me.quellsuche = New System.Windows.Forms.Button
        Me.zielordner = New System.Windows.Forms.TextBox
        Me.zielordnersuche = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.breite = New System.Windows.Forms.TextBox
        Me.höhe = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.start = New System.Windows.Forms.Button
        Me.abbruch = New System.Windows.Forms.Button
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.schloss = New System.Windows.Forms.Label
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.einheiten = New System.Windows.Forms.ComboBox
        Me.SuspendLayout()
        '
        'quellordner
        '
        Me.quellordner.Location = New System.Drawing.Point(23, 26)
        Me.quellordner.Name = "quellordner"
        Me.quellordner.Size = New System.Drawing.Size(207, 20)
        Me.quellordner.TabIndex = 0
        '
        'quellsuche
        '
        Me.quellsuche.Location = New System.Drawing.Point(245, 25)
        Me.quellsuche.Name = "quellsuche"
        Me.quellsuche.Size = New System.Drawing.Size(24, 20)
        Me.quellsuche.TabIndex = 1
        Me.quellsuche.Text = "..."
        Me.quellsuche.UseVisualStyleBackColor = True
        '
        'zielordner
        '
        Me.zielordner.Location = New System.Drawing.Point(23, 77)
        Me.zielordner.Name = "zielordner"
        Me.zielordner.Size = New System.Drawing.Size(207, 20)
        Me.zielordner.TabIndex = 2
        '
        'zielordnersuche
        '
        Me.zielordnersuche.Location = New System.Drawing.Point(245, 76)
        Me.zielordnersuche.Name = "zielordnersuche"
        Me.zielordnersuche.Size = New System.Drawing.Size(25, 20)
        Me.zielordnersuche.TabIndex = 3
        Me.zielordnersuche.Text = "..."
        Me.zielordnersuche.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(27, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(61, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Quellordner"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(27, 61)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(54, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Zielordner"
        '
        'breite
        '
        Me.breite.Location = New System.Drawing.Point(23, 122)
        Me.breite.Name = "breite"
        Me.breite.Size = New System.Drawing.Size(52, 20)
        Me.breite.TabIndex = 6
        '
        'höhe
        '
        Me.höhe.Location = New System.Drawing.Point(107, 122)
        Me.höhe.Name = "höhe"
        Me.höhe.Size = New System.Drawing.Size(52, 20)
        Me.höhe.TabIndex = 7
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(27, 106)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(34, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Breite"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(116, 106)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(33, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Höhe"
        '
        'start
        '
        Me.start.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.start.Location = New System.Drawing.Point(23, 161)
        Me.start.Name = "start"
        Me.start.Size = New System.Drawing.Size(88, 26)
        Me.start.TabIndex = 11
        Me.start.Text = "Start"
        Me.start.UseVisualStyleBackColor = True
        '
        'abbruch
        '
        Me.abbruch.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.abbruch.Location = New System.Drawing.Point(142, 161)
        Me.abbruch.Name = "abbruch"
        Me.abbruch.Size = New System.Drawing.Size(88, 26)
        Me.abbruch.TabIndex = 12
        Me.abbruch.Text = "ABBRUCH"
        Me.abbruch.UseVisualStyleBackColor = True
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(27, 198)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(256, 21)
        Me.ProgressBar1.TabIndex = 13
        '
        'schloss
        '
        Me.schloss.AutoSize = True
        Me.schloss.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.schloss.ImageIndex = 0
        Me.schloss.ImageList = Me.ImageList1
        Me.schloss.Location = New System.Drawing.Point(165, 120)
        Me.schloss.Name = "schloss"
        Me.schloss.Size = New System.Drawing.Size(33, 20)
        Me.schloss.TabIndex = 14
        Me.schloss.Text = "      "
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "schloss.ico")
        Me.ImageList1.Images.SetKeyName(1, "schloss_offen.ico")
        '
        'einheiten
        '
        Me.einheiten.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.einheiten.FormattingEnabled = True
        Me.einheiten.Items.AddRange(New Object() {"Pixel", "Prozent"})
        Me.einheiten.Location = New System.Drawing.Point(218, 118)
        Me.einheiten.Name = "einheiten"
        Me.einheiten.Size = New System.Drawing.Size(64, 21)
        Me.einheiten.TabIndex = 15
        '
        'stapelzoomer
        '
        Me.AcceptButton = Me.start
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.abbruch
        Me.ClientSize = New System.Drawing.Size(303, 228)
        Me.ControlBox = False
        Me.Controls.Add(Me.einheiten)
        Me.Controls.Add(Me.schloss)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.abbruch)
        Me.Controls.Add(Me.start)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.höhe)
        Me.Controls.Add(Me.breite)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.zielordnersuche)
        Me.Controls.Add(Me.zielordner)
        Me.Controls.Add(Me.quellsuche)
        Me.Controls.Add(Me.quellordner)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "stapelzoomer"
        Me.Text = "Alle Bilder zoomen"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents quellordner As System.Windows.Forms.TextBox
    Friend WithEvents quellsuche As System.Windows.Forms.Button
    Friend WithEvents zielordner As System.Windows.Forms.TextBox
    Friend WithEvents zielordnersuche As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents breite As System.Windows.Forms.TextBox
    Friend WithEvents höhe As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents start As System.Windows.Forms.Button
    Friend WithEvents abbruch As System.Windows.Forms.Button
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents schloss As System.Windows.Forms.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents einheiten As System.Windows.Forms.ComboBox
End Class
