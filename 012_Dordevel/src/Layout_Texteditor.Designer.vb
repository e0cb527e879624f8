<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Layout_Texteditor
    Inherits System.Windows.Forms.Form

    'Form überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Layout_Texteditor))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.laden = New System.Windows.Forms.ToolStripButton()
        Me.speichern = New System.Windows.Forms.ToolStripButton()
        Me.OK = New System.Windows.Forms.ToolStripButton()
        Me.copy = New System.Windows.Forms.ToolStripButton()
        Me.paste = New System.Windows.Forms.ToolStripButton()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.laden, Me.speichern, Me.OK, Me.copy, Me.paste})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Padding = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.ToolStrip1.Size = New System.Drawing.Size(980, 38)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'laden
        '
        Me.laden.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.laden.Image = My.Resources.Resources.folder
        Me.laden.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.laden.Name = "laden"
        Me.laden.Size = New System.Drawing.Size(34, 33)
        Me.laden.Text = "Text laden"
        '
        'speichern
        '
        Me.speichern.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.speichern.Image = My.Resources.Resources.SAVE
        Me.speichern.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.speichern.Name = "speichern"
        Me.speichern.Size = New System.Drawing.Size(34, 33)
        Me.speichern.Text = "Text speichern"
        '
        'OK
        '
        Me.OK.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.OK.Image = My.Resources.Resources.REPLACE
        Me.OK.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(221, 33)
        Me.OK.Text = "Text in Layout einfügen"
        Me.OK.ToolTipText = "Text an Mauspositioneinfügen"
        '
        'copy
        '
        Me.copy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.copy.Image = My.Resources.Resources.COPY
        Me.copy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.copy.Name = "copy"
        Me.copy.Size = New System.Drawing.Size(34, 33)
        Me.copy.Text = "Text in die Zwischenablage kopieren"
        '
        'paste
        '
        Me.paste.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.paste.Image = My.Resources.Resources.PASTE
        Me.paste.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.paste.Name = "paste"
        Me.paste.Size = New System.Drawing.Size(34, 33)
        Me.paste.Text = "Text aus der Zwischenablage einfügen"
        '
        'TextBox1
        '
        Me.TextBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox1.Location = New System.Drawing.Point(0, 38)
        Me.TextBox1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(980, 542)
        Me.TextBox1.TabIndex = 1
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Layout_Texteditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(980, 580)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Name = "Layout_Texteditor"
        Me.Text = "Layout_Texteditor"
        Me.TopMost = True
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents laden As System.Windows.Forms.ToolStripButton
    Friend WithEvents speichern As System.Windows.Forms.ToolStripButton
    Friend WithEvents OK As System.Windows.Forms.ToolStripButton
    Friend WithEvents copy As System.Windows.Forms.ToolStripButton
    Friend WithEvents paste As System.Windows.Forms.ToolStripButton
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
End Class
