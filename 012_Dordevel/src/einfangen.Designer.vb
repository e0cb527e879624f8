Imports System.Windows.Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class einfangen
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(einfangen))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.fangen = New System.Windows.Forms.Button()
        Me.loesch = New System.Windows.Forms.Button()
        Me.abbruch = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(18, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Label1"
        '
        'fangen
        '
        Me.fangen.Location = New System.Drawing.Point(40, 99)
        Me.fangen.Name = "fangen"
        Me.fangen.Size = New System.Drawing.Size(76, 24)
        Me.fangen.TabIndex = 1
        Me.fangen.Text = "Einfangen"
        Me.fangen.UseVisualStyleBackColor = True
        '
        'loesch
        '
        Me.loesch.Location = New System.Drawing.Point(122, 99)
        Me.loesch.Name = "loesch"
        Me.loesch.Size = New System.Drawing.Size(76, 24)
        Me.loesch.TabIndex = 2
        Me.loesch.Text = "Löschen"
        Me.loesch.UseVisualStyleBackColor = True
        '
        'abbruch
        '
        Me.abbruch.Location = New System.Drawing.Point(204, 99)
        Me.abbruch.Name = "abbruch"
        Me.abbruch.Size = New System.Drawing.Size(76, 24)
        Me.abbruch.TabIndex = 3
        Me.abbruch.Text = "Abbruch"
        Me.abbruch.UseVisualStyleBackColor = True
        '
        'einfangen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(338, 135)
        Me.Controls.Add(Me.abbruch)
        Me.Controls.Add(Me.loesch)
        Me.Controls.Add(Me.fangen)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "einfangen"
        Me.Text = "einfangen"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents fangen As System.Windows.Forms.Button
    Friend WithEvents loesch As System.Windows.Forms.Button
    Friend WithEvents abbruch As System.Windows.Forms.Button
End Class
