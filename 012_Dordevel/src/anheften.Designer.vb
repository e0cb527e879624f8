<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class anheften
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

    'Hinweis: Die folgende Prozedur wird vom Windows Form-Designer benötigt.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(anheften))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.oben = New System.Windows.Forms.Button
        Me.rechts = New System.Windows.Forms.Button
        Me.unten = New System.Windows.Forms.Button
        Me.links = New System.Windows.Forms.Button
        Me.abbruch = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.zentrum = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'oben
        '
        Me.oben.Image = My.Resources.Resources.oben
        Me.oben.Location = New System.Drawing.Point(12, 105)
        Me.oben.Name = "oben"
        Me.oben.Size = New System.Drawing.Size(84, 42)
        Me.oben.TabIndex = 2
        Me.oben.Text = "Oben"
        Me.oben.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.oben, "Oben anheften")
        Me.oben.UseVisualStyleBackColor = True
        '
        'rechts
        '
        Me.rechts.Image = My.Resources.Resources.rechts
        Me.rechts.Location = New System.Drawing.Point(12, 58)
        Me.rechts.Name = "rechts"
        Me.rechts.Size = New System.Drawing.Size(84, 41)
        Me.rechts.TabIndex = 0
        Me.rechts.Text = "Rechts"
        Me.rechts.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.rechts, "Rechts anheften")
        Me.rechts.UseVisualStyleBackColor = True
        '
        'unten
        '
        Me.unten.Image = My.Resources.Resources.unten
        Me.unten.Location = New System.Drawing.Point(12, 153)
        Me.unten.Name = "unten"
        Me.unten.Size = New System.Drawing.Size(84, 40)
        Me.unten.TabIndex = 3
        Me.unten.Text = "Unten"
        Me.unten.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.unten.UseVisualStyleBackColor = True
        '
        'links
        '
        Me.links.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.links.Image = My.Resources.Resources.links
        Me.links.Location = New System.Drawing.Point(12, 12)
        Me.links.Name = "links"
        Me.links.Size = New System.Drawing.Size(84, 40)
        Me.links.TabIndex = 1
        Me.links.Text = "Links"
        Me.links.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.links.UseVisualStyleBackColor = False
        '
        'abbruch
        '
        Me.abbruch.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.abbruch.Location = New System.Drawing.Point(151, 105)
        Me.abbruch.Name = "abbruch"
        Me.abbruch.Size = New System.Drawing.Size(113, 30)
        Me.abbruch.TabIndex = 4
        Me.abbruch.Text = "ABBRUCH"
        Me.abbruch.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(144, 37)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(120, 39)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Wo soll das Bild an das " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "aktuelle Bild angeheftet" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "werden?"
        '
        'zentrum
        '
        Me.zentrum.AutoSize = True
        Me.zentrum.Location = New System.Drawing.Point(151, 166)
        Me.zentrum.Name = "zentrum"
        Me.zentrum.Size = New System.Drawing.Size(110, 17)
        Me.zentrum.TabIndex = 6
        Me.zentrum.Text = "Zentriert anheften"
        Me.zentrum.UseVisualStyleBackColor = True
        '
        'anheften
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.abbruch
        Me.ClientSize = New System.Drawing.Size(288, 203)
        Me.ControlBox = False
        Me.Controls.Add(Me.zentrum)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.abbruch)
        Me.Controls.Add(Me.unten)
        Me.Controls.Add(Me.oben)
        Me.Controls.Add(Me.links)
        Me.Controls.Add(Me.rechts)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "anheften"
        Me.Text = "Bild an anderes Heften"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents rechts As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents links As System.Windows.Forms.Button
    Friend WithEvents oben As System.Windows.Forms.Button
    Friend WithEvents unten As System.Windows.Forms.Button
    Friend WithEvents abbruch As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents zentrum As System.Windows.Forms.CheckBox
End Class
