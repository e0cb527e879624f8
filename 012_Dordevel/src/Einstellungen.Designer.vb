<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Einstellungen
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
        Me.updates = New System.Windows.Forms.CheckBox()
        Me.undoes = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ok = New System.Windows.Forms.Button()
        Me.Abbruch = New System.Windows.Forms.Button()
        Me.pause = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.anpassen = New System.Windows.Forms.CheckBox()
        Me.Mehrseitendruck = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'updates
        '
        Me.updates.AutoSize = True
        Me.updates.Location = New System.Drawing.Point(19, 21)
        Me.updates.Name = "updates"
        Me.updates.Size = New System.Drawing.Size(249, 17)
        Me.updates.TabIndex = 0
        Me.updates.Text = "Beim Start von Cydanor nach Updates suchen."
        Me.updates.UseVisualStyleBackColor = True
        '
        'undoes
        '
        Me.undoes.Location = New System.Drawing.Point(16, 135)
        Me.undoes.MaxLength = 3
        Me.undoes.Name = "undoes"
        Me.undoes.Size = New System.Drawing.Size(38, 20)
        Me.undoes.TabIndex = 1
        Me.undoes.Text = "10"
        Me.undoes.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(60, 138)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(186, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Anzahl möglicher Undo/Redo Schritte"
        '
        'ok
        '
        Me.ok.Location = New System.Drawing.Point(33, 200)
        Me.ok.Name = "ok"
        Me.ok.Size = New System.Drawing.Size(93, 23)
        Me.ok.TabIndex = 3
        Me.ok.Text = "Übernehmen"
        Me.ok.UseVisualStyleBackColor = True
        '
        'Abbruch
        '
        Me.Abbruch.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Abbruch.Location = New System.Drawing.Point(146, 200)
        Me.Abbruch.Name = "Abbruch"
        Me.Abbruch.Size = New System.Drawing.Size(99, 22)
        Me.Abbruch.TabIndex = 4
        Me.Abbruch.Text = "Abbruch"
        Me.Abbruch.UseVisualStyleBackColor = True
        '
        'pause
        '
        Me.pause.Location = New System.Drawing.Point(18, 169)
        Me.pause.Name = "pause"
        Me.pause.Size = New System.Drawing.Size(35, 20)
        Me.pause.TabIndex = 5
        Me.pause.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(60, 172)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(209, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "sec Pause zwischen zwei Freihandstrichen"
        '
        'anpassen
        '
        Me.anpassen.AutoSize = True
        Me.anpassen.Location = New System.Drawing.Point(19, 55)
        Me.anpassen.Name = "anpassen"
        Me.anpassen.Size = New System.Drawing.Size(319, 17)
        Me.anpassen.TabIndex = 7
        Me.anpassen.Text = "Bilder beim Laden automatisch an die Fenstergröße anpassen."
        Me.anpassen.UseVisualStyleBackColor = True
        '
        'Mehrseitendruck
        '
        Me.Mehrseitendruck.AutoSize = True
        Me.Mehrseitendruck.Location = New System.Drawing.Point(19, 90)
        Me.Mehrseitendruck.Name = "Mehrseitendruck"
        Me.Mehrseitendruck.Size = New System.Drawing.Size(265, 17)
        Me.Mehrseitendruck.TabIndex = 8
        Me.Mehrseitendruck.Text = "Bilder bei Übergröße über mehrere Seiten drucken."
        Me.Mehrseitendruck.UseVisualStyleBackColor = True
        '
        'Einstellungen
        '
        Me.AcceptButton = Me.ok
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Abbruch
        Me.ClientSize = New System.Drawing.Size(335, 234)
        Me.ControlBox = False
        Me.Controls.Add(Me.Mehrseitendruck)
        Me.Controls.Add(Me.anpassen)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.pause)
        Me.Controls.Add(Me.Abbruch)
        Me.Controls.Add(Me.ok)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.undoes)
        Me.Controls.Add(Me.updates)
        Me.Name = "Einstellungen"
        Me.Text = "Einstellungen"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents updates As System.Windows.Forms.CheckBox
    Friend WithEvents undoes As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ok As System.Windows.Forms.Button
    Friend WithEvents Abbruch As System.Windows.Forms.Button
    Friend WithEvents pause As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents anpassen As System.Windows.Forms.CheckBox
    Friend WithEvents Mehrseitendruck As System.Windows.Forms.CheckBox
End Class
