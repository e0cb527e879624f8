<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class arbeitsunterlage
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(arbeitsunterlage))
        Me.ok = New System.Windows.Forms.Button()
        Me.abbruch = New System.Windows.Forms.Button()
        Me.oben = New System.Windows.Forms.TextBox()
        Me.unten = New System.Windows.Forms.TextBox()
        Me.links = New System.Windows.Forms.TextBox()
        Me.rechts = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'ok
        '
        Me.ok.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ok.Location = New System.Drawing.Point(21, 148)
        Me.ok.Name = "ok"
        Me.ok.Size = New System.Drawing.Size(99, 25)
        Me.ok.TabIndex = 0
        Me.ok.Text = "OK"
        Me.ok.UseVisualStyleBackColor = True
        '
        'abbruch
        '
        Me.abbruch.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.abbruch.Location = New System.Drawing.Point(126, 148)
        Me.abbruch.Name = "abbruch"
        Me.abbruch.Size = New System.Drawing.Size(93, 26)
        Me.abbruch.TabIndex = 1
        Me.abbruch.Text = "ABBRUCH"
        Me.abbruch.UseVisualStyleBackColor = True
        '
        'oben
        '
        Me.oben.Location = New System.Drawing.Point(21, 44)
        Me.oben.Name = "oben"
        Me.oben.Size = New System.Drawing.Size(91, 20)
        Me.oben.TabIndex = 2
        '
        'unten
        '
        Me.unten.Location = New System.Drawing.Point(21, 70)
        Me.unten.Name = "unten"
        Me.unten.Size = New System.Drawing.Size(91, 20)
        Me.unten.TabIndex = 3
        '
        'links
        '
        Me.links.Location = New System.Drawing.Point(21, 96)
        Me.links.Name = "links"
        Me.links.Size = New System.Drawing.Size(91, 20)
        Me.links.TabIndex = 4
        '
        'rechts
        '
        Me.rechts.Location = New System.Drawing.Point(21, 122)
        Me.rechts.Name = "rechts"
        Me.rechts.Size = New System.Drawing.Size(91, 20)
        Me.rechts.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(118, 44)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(31, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "oben"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(118, 73)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(34, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "unten"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(118, 103)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(28, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "links"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(118, 125)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(36, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "rechts"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(170, 68)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 40)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Addiere in" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Pixel"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 9)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(0, 13)
        Me.Label6.TabIndex = 11
        '
        'arbeitsunterlage
        '
        Me.AcceptButton = Me.ok
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.abbruch
        Me.ClientSize = New System.Drawing.Size(256, 186)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.rechts)
        Me.Controls.Add(Me.links)
        Me.Controls.Add(Me.unten)
        Me.Controls.Add(Me.oben)
        Me.Controls.Add(Me.abbruch)
        Me.Controls.Add(Me.ok)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "arbeitsunterlage"
        Me.Text = "arbeitsunterlage"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ok As System.Windows.Forms.Button
    Friend WithEvents abbruch As System.Windows.Forms.Button
    Friend WithEvents oben As System.Windows.Forms.TextBox
    Friend WithEvents unten As System.Windows.Forms.TextBox
    Friend WithEvents links As System.Windows.Forms.TextBox
    Friend WithEvents rechts As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
End Class
