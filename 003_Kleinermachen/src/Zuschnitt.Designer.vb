<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Zuschnitt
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Zuschnitt))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.Schluss = New System.Windows.Forms.ToolStripButton()
        Me.Zuschneiden = New System.Windows.Forms.ToolStripButton()
        Me.Speichern = New System.Windows.Forms.ToolStripButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.ToolStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Schluss, Me.Zuschneiden, Me.Speichern})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1618, 38)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'Schluss
        '
        Me.Schluss.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Schluss.Image = My.Resources.Resources.an_aus
        Me.Schluss.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Schluss.Name = "Schluss"
        Me.Schluss.Size = New System.Drawing.Size(34, 33)
        Me.Schluss.Text = "ToolStripButton1"
        '
        'Zuschneiden
        '
        Me.Zuschneiden.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Zuschneiden.Enabled = False
        Me.Zuschneiden.Image = My.Resources.Resources.zuschneiden
        Me.Zuschneiden.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Zuschneiden.Name = "Zuschneiden"
        Me.Zuschneiden.Size = New System.Drawing.Size(34, 33)
        Me.Zuschneiden.Text = "ToolStripButton1"
        Me.Zuschneiden.ToolTipText = "Bild auf Auswahlrechteck zuschneiden"
        '
        'Speichern
        '
        Me.Speichern.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Speichern.Enabled = False
        Me.Speichern.Image = My.Resources.Resources.SAVE
        Me.Speichern.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Speichern.Name = "Speichern"
        Me.Speichern.Size = New System.Drawing.Size(34, 33)
        Me.Speichern.Text = "ToolStripButton1"
        Me.Speichern.ToolTipText = "Bild speichern"
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 38)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1618, 1219)
        Me.Panel1.TabIndex = 1
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(20, 23)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(537, 455)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'Zuschnitt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1618, 1257)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Zuschnitt"
        Me.Text = "Zuschnitt"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Schluss As System.Windows.Forms.ToolStripButton
    Friend WithEvents Zuschneiden As System.Windows.Forms.ToolStripButton
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Speichern As System.Windows.Forms.ToolStripButton
End Class
