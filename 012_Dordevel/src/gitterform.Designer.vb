<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class gitterform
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(gitterform))
        Me.ok = New System.Windows.Forms.Button
        Me.abbruch = New System.Windows.Forms.Button
        Me.breite = New System.Windows.Forms.TextBox
        Me.höhe = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.ausrichten = New System.Windows.Forms.CheckBox
        Me.Nurtextausrichten = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'ok
        '
        Me.ok.Location = New System.Drawing.Point(42, 144)
        Me.ok.Name = "ok"
        Me.ok.Size = New System.Drawing.Size(84, 25)
        Me.ok.TabIndex = 0
        Me.ok.Text = "OK"
        Me.ok.UseVisualStyleBackColor = True
        '
        'abbruch
        '
        Me.abbruch.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.abbruch.Location = New System.Drawing.Point(149, 144)
        Me.abbruch.Name = "abbruch"
        Me.abbruch.Size = New System.Drawing.Size(82, 24)
        Me.abbruch.TabIndex = 1
        Me.abbruch.Text = "Abbruch"
        Me.abbruch.UseVisualStyleBackColor = True
        '
        'breite
        '
        Me.breite.Location = New System.Drawing.Point(102, 30)
        Me.breite.Name = "breite"
        Me.breite.Size = New System.Drawing.Size(74, 20)
        Me.breite.TabIndex = 2
        '
        'höhe
        '
        Me.höhe.Location = New System.Drawing.Point(99, 70)
        Me.höhe.Name = "höhe"
        Me.höhe.Size = New System.Drawing.Size(76, 20)
        Me.höhe.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(59, 33)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(37, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Breite:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(59, 73)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(36, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Höhe:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(182, 33)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(23, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "mm"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(181, 73)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(23, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "mm"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(59, 9)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(164, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Rasterhöhe und -breite einrichten"
        '
        'ausrichten
        '
        Me.ausrichten.AutoSize = True
        Me.ausrichten.Location = New System.Drawing.Point(44, 96)
        Me.ausrichten.Name = "ausrichten"
        Me.ausrichten.Size = New System.Drawing.Size(187, 17)
        Me.ausrichten.TabIndex = 9
        Me.ausrichten.Text = "Alle Elemente am Gitter ausrichten"
        Me.ausrichten.UseVisualStyleBackColor = True
        '
        'Nurtextausrichten
        '
        Me.Nurtextausrichten.AutoSize = True
        Me.Nurtextausrichten.Location = New System.Drawing.Point(44, 119)
        Me.Nurtextausrichten.Name = "Nurtextausrichten"
        Me.Nurtextausrichten.Size = New System.Drawing.Size(207, 17)
        Me.Nurtextausrichten.TabIndex = 10
        Me.Nurtextausrichten.Text = "Nur Textelemente am Gitter ausrichten"
        Me.Nurtextausrichten.UseVisualStyleBackColor = True
        '
        'gitterform
        '
        Me.AcceptButton = Me.ok
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.abbruch
        Me.ClientSize = New System.Drawing.Size(275, 180)
        Me.Controls.Add(Me.Nurtextausrichten)
        Me.Controls.Add(Me.ausrichten)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.höhe)
        Me.Controls.Add(Me.breite)
        Me.Controls.Add(Me.abbruch)
        Me.Controls.Add(Me.ok)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "gitterform"
        Me.Text = "Gittermaße einrichten"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ok As System.Windows.Forms.Button
    Friend WithEvents abbruch As System.Windows.Forms.Button
    Friend WithEvents breite As System.Windows.Forms.TextBox
    Friend WithEvents höhe As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ausrichten As System.Windows.Forms.CheckBox
    Friend WithEvents Nurtextausrichten As System.Windows.Forms.CheckBox
End Class
