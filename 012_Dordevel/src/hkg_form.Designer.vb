<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class hkg_form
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(hkg_form))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.helligkeit = New System.Windows.Forms.TrackBar
        Me.helligkeit_wert = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.kontrast = New System.Windows.Forms.TrackBar
        Me.kontrast_wert = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.gamma = New System.Windows.Forms.TrackBar
        Me.gamma_wert = New System.Windows.Forms.TextBox
        Me.ok = New System.Windows.Forms.Button
        Me.reset = New System.Windows.Forms.Button
        Me.abbruch = New System.Windows.Forms.Button
        Me.helligkeit_timer = New System.Windows.Forms.Timer(Me.components)
        Me.kontrast_timer = New System.Windows.Forms.Timer(Me.components)
        Me.gamma_timer = New System.Windows.Forms.Timer(Me.components)
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.helligkeit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.kontrast, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gamma, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel1.Location = New System.Drawing.Point(246, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(414, 445)
        Me.Panel1.TabIndex = 0
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(272, 319)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(102, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Helligkeit"
        '
        'helligkeit
        '
        Me.helligkeit.AutoSize = False
        Me.helligkeit.LargeChange = 10
        Me.helligkeit.Location = New System.Drawing.Point(5, 25)
        Me.helligkeit.Maximum = 100
        Me.helligkeit.Minimum = -100
        Me.helligkeit.Name = "helligkeit"
        Me.helligkeit.Size = New System.Drawing.Size(238, 20)
        Me.helligkeit.TabIndex = 2
        Me.helligkeit.TickFrequency = 10
        '
        'helligkeit_wert
        '
        Me.helligkeit_wert.Location = New System.Drawing.Point(105, 51)
        Me.helligkeit_wert.Name = "helligkeit_wert"
        Me.helligkeit_wert.Size = New System.Drawing.Size(41, 20)
        Me.helligkeit_wert.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(102, 95)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(46, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Kontrast"
        '
        'kontrast
        '
        Me.kontrast.AutoSize = False
        Me.kontrast.LargeChange = 10
        Me.kontrast.Location = New System.Drawing.Point(5, 124)
        Me.kontrast.Maximum = 100
        Me.kontrast.Minimum = -100
        Me.kontrast.Name = "kontrast"
        Me.kontrast.Size = New System.Drawing.Size(237, 21)
        Me.kontrast.TabIndex = 5
        Me.kontrast.TickFrequency = 10
        '
        'kontrast_wert
        '
        Me.kontrast_wert.Location = New System.Drawing.Point(105, 151)
        Me.kontrast_wert.Name = "kontrast_wert"
        Me.kontrast_wert.Size = New System.Drawing.Size(41, 20)
        Me.kontrast_wert.TabIndex = 6
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(102, 194)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(43, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Gamma"
        '
        'gamma
        '
        Me.gamma.AutoSize = False
        Me.gamma.Location = New System.Drawing.Point(5, 210)
        Me.gamma.Maximum = 30
        Me.gamma.Name = "gamma"
        Me.gamma.Size = New System.Drawing.Size(236, 20)
        Me.gamma.TabIndex = 8
        '
        'gamma_wert
        '
        Me.gamma_wert.Location = New System.Drawing.Point(105, 236)
        Me.gamma_wert.Name = "gamma_wert"
        Me.gamma_wert.Size = New System.Drawing.Size(41, 20)
        Me.gamma_wert.TabIndex = 9
        '
        'ok
        '
        Me.ok.Location = New System.Drawing.Point(55, 291)
        Me.ok.Name = "ok"
        Me.ok.Size = New System.Drawing.Size(137, 28)
        Me.ok.TabIndex = 10
        Me.ok.Text = "OK"
        Me.ok.UseVisualStyleBackColor = True
        '
        'reset
        '
        Me.reset.Location = New System.Drawing.Point(55, 338)
        Me.reset.Name = "reset"
        Me.reset.Size = New System.Drawing.Size(136, 29)
        Me.reset.TabIndex = 11
        Me.reset.Text = "Reset"
        Me.reset.UseVisualStyleBackColor = True
        '
        'abbruch
        '
        Me.abbruch.Location = New System.Drawing.Point(58, 387)
        Me.abbruch.Name = "abbruch"
        Me.abbruch.Size = New System.Drawing.Size(132, 31)
        Me.abbruch.TabIndex = 12
        Me.abbruch.Text = "Abbruch"
        Me.abbruch.UseVisualStyleBackColor = True
        '
        'helligkeit_timer
        '
        Me.helligkeit_timer.Interval = 1000
        '
        'kontrast_timer
        '
        Me.kontrast_timer.Interval = 1000
        '
        'gamma_timer
        '
        Me.gamma_timer.Interval = 1000
        '
        'hkg_form
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(660, 445)
        Me.Controls.Add(Me.abbruch)
        Me.Controls.Add(Me.reset)
        Me.Controls.Add(Me.ok)
        Me.Controls.Add(Me.gamma_wert)
        Me.Controls.Add(Me.gamma)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.kontrast_wert)
        Me.Controls.Add(Me.kontrast)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.helligkeit_wert)
        Me.Controls.Add(Me.helligkeit)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "hkg_form"
        Me.Text = "Helligkeit, Kontrast und Gamma regeln"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.helligkeit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.kontrast, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gamma, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents helligkeit As System.Windows.Forms.TrackBar
    Friend WithEvents helligkeit_wert As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents kontrast As System.Windows.Forms.TrackBar
    Friend WithEvents kontrast_wert As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents gamma As System.Windows.Forms.TrackBar
    Friend WithEvents gamma_wert As System.Windows.Forms.TextBox
    Friend WithEvents ok As System.Windows.Forms.Button
    Friend WithEvents reset As System.Windows.Forms.Button
    Friend WithEvents abbruch As System.Windows.Forms.Button
    Friend WithEvents helligkeit_timer As System.Windows.Forms.Timer
    Friend WithEvents kontrast_timer As System.Windows.Forms.Timer
    Friend WithEvents gamma_timer As System.Windows.Forms.Timer
End Class
