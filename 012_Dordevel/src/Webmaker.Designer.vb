<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class webmaker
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(webmaker))
        Me.einheiten = New System.Windows.Forms.ComboBox()
        Me.schloss = New System.Windows.Forms.Label()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.abbruch = New System.Windows.Forms.Button()
        Me.start = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.höhe = New System.Windows.Forms.TextBox()
        Me.breite = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.zielordnersuche = New System.Windows.Forms.Button()
        Me.zielordner = New System.Windows.Forms.TextBox()
        Me.quellsuche = New System.Windows.Forms.Button()
        Me.quellordner = New System.Windows.Forms.TextBox()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.datei = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.SuspendLayout()
        '
        'einheiten
        '
        Me.einheiten.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.einheiten.FormattingEnabled = True
        Me.einheiten.Items.AddRange(New Object() {"Pixel", "Prozent"})
        Me.einheiten.Location = New System.Drawing.Point(207, 123)
        Me.einheiten.Name = "einheiten"
        Me.einheiten.Size = New System.Drawing.Size(64, 21)
        Me.einheiten.TabIndex = 30
        '
        'schloss
        '
        Me.schloss.AutoSize = True
        Me.schloss.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.schloss.ImageIndex = 0
        Me.schloss.ImageList = Me.ImageList1
        Me.schloss.Location = New System.Drawing.Point(154, 125)
        Me.schloss.Name = "schloss"
        Me.schloss.Size = New System.Drawing.Size(33, 20)
        Me.schloss.TabIndex = 29
        Me.schloss.Text = "      "
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "schloss.ico")
        Me.ImageList1.Images.SetKeyName(1, "schloss_offen.ico")
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(19, 202)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(256, 24)
        Me.ProgressBar1.Step = 5
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.ProgressBar1.TabIndex = 28
        '
        'abbruch
        '
        Me.abbruch.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.abbruch.Location = New System.Drawing.Point(131, 166)
        Me.abbruch.Name = "abbruch"
        Me.abbruch.Size = New System.Drawing.Size(88, 26)
        Me.abbruch.TabIndex = 27
        Me.abbruch.Text = "ABBRUCH"
        Me.abbruch.UseVisualStyleBackColor = True
        '
        'start
        '
        Me.start.Location = New System.Drawing.Point(12, 166)
        Me.start.Name = "start"
        Me.start.Size = New System.Drawing.Size(88, 26)
        Me.start.TabIndex = 26
        Me.start.Text = "Start"
        Me.start.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(105, 111)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(33, 13)
        Me.Label4.TabIndex = 25
        Me.Label4.Text = "Höhe"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(16, 111)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(34, 13)
        Me.Label3.TabIndex = 24
        Me.Label3.Text = "Breite"
        '
        'höhe
        '
        Me.höhe.Location = New System.Drawing.Point(96, 127)
        Me.höhe.Name = "höhe"
        Me.höhe.Size = New System.Drawing.Size(52, 20)
        Me.höhe.TabIndex = 23
        '
        'breite
        '
        Me.breite.Location = New System.Drawing.Point(12, 127)
        Me.breite.Name = "breite"
        Me.breite.Size = New System.Drawing.Size(52, 20)
        Me.breite.TabIndex = 22
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 66)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(54, 13)
        Me.Label2.TabIndex = 21
        Me.Label2.Text = "Zielordner"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(61, 13)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "Quellordner"
        '
        'zielordnersuche
        '
        Me.zielordnersuche.Location = New System.Drawing.Point(234, 81)
        Me.zielordnersuche.Name = "zielordnersuche"
        Me.zielordnersuche.Size = New System.Drawing.Size(25, 20)
        Me.zielordnersuche.TabIndex = 19
        Me.zielordnersuche.Text = "..."
        Me.zielordnersuche.UseVisualStyleBackColor = True
        '
        'zielordner
        '
        Me.zielordner.Location = New System.Drawing.Point(12, 82)
        Me.zielordner.Name = "zielordner"
        Me.zielordner.Size = New System.Drawing.Size(207, 20)
        Me.zielordner.TabIndex = 18
        '
        'quellsuche
        '
        Me.quellsuche.Location = New System.Drawing.Point(234, 30)
        Me.quellsuche.Name = "quellsuche"
        Me.quellsuche.Size = New System.Drawing.Size(24, 20)
        Me.quellsuche.TabIndex = 17
        Me.quellsuche.Text = "..."
        Me.quellsuche.UseVisualStyleBackColor = True
        '
        'quellordner
        '
        Me.quellordner.Location = New System.Drawing.Point(12, 31)
        Me.quellordner.Name = "quellordner"
        Me.quellordner.Size = New System.Drawing.Size(207, 20)
        Me.quellordner.TabIndex = 16
        '
        'ListView1
        '
        Me.ListView1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ListView1.CheckBoxes = True
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.datei})
        Me.ListView1.FullRowSelect = True
        Me.ListView1.GridLines = True
        Me.ListView1.Location = New System.Drawing.Point(308, 12)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.ShowItemToolTips = True
        Me.ListView1.Size = New System.Drawing.Size(211, 211)
        Me.ListView1.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.ListView1.TabIndex = 31
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'datei
        '
        Me.datei.Text = "Datei"
        Me.datei.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.datei.Width = 500
        '
        'webmaker
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(533, 237)
        Me.Controls.Add(Me.ListView1)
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
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "webmaker"
        Me.Text = "webmaker"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents einheiten As System.Windows.Forms.ComboBox
    Friend WithEvents schloss As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents abbruch As System.Windows.Forms.Button
    Friend WithEvents start As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents höhe As System.Windows.Forms.TextBox
    Friend WithEvents breite As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents zielordnersuche As System.Windows.Forms.Button
    Friend WithEvents zielordner As System.Windows.Forms.TextBox
    Friend WithEvents quellsuche As System.Windows.Forms.Button
    Friend WithEvents quellordner As System.Windows.Forms.TextBox
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents datei As System.Windows.Forms.ColumnHeader
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
End Class
