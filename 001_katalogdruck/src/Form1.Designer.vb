<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ListeÖffnen = New System.Windows.Forms.ToolStripMenuItem()
        Me.LayoutHinzufügen = New System.Windows.Forms.ToolStripMenuItem()
        Me.LayoutEntfernen = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListeSpeichern = New System.Windows.Forms.ToolStripMenuItem()
        Me.Seiten = New System.Windows.Forms.ToolStripMenuItem()
        Me.Drucken = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlsBilderSpeichern = New System.Windows.Forms.ToolStripMenuItem()
        Me.Layoutliste = New System.Windows.Forms.ListBox()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ListeÖffnen, Me.LayoutHinzufügen, Me.LayoutEntfernen, Me.ListeSpeichern, Me.Seiten, Me.Drucken, Me.AlsBilderSpeichern})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(880, 24)
        Me.MenuStrip1.TabIndex = 0
        '
        'ListeÖffnen
        '
        Me.ListeÖffnen.Name = "ListeÖffnen"
        Me.ListeÖffnen.Text = "Liste öffnen"
        '
        'LayoutHinzufügen
        '
        Me.LayoutHinzufügen.Name = "LayoutHinzufügen"
        Me.LayoutHinzufügen.Text = "Layout hinzufügen"
        '
        'LayoutEntfernen
        '
        Me.LayoutEntfernen.Name = "LayoutEntfernen"
        Me.LayoutEntfernen.Text = "Layout entfernen"
        '
        'ListeSpeichern
        '
        Me.ListeSpeichern.Name = "ListeSpeichern"
        Me.ListeSpeichern.Text = "Liste speichern"
        '
        'Seiten
        '
        Me.Seiten.CheckOnClick = True
        Me.Seiten.Name = "Seiten"
        Me.Seiten.Text = "Seitenzahlen"
        '
        'Drucken
        '
        Me.Drucken.Name = "Drucken"
        Me.Drucken.Text = "Drucken"
        '
        'AlsBilderSpeichern
        '
        Me.AlsBilderSpeichern.Name = "AlsBilderSpeichern"
        Me.AlsBilderSpeichern.Text = "Als Bilder speichern"
        '
        'Layoutliste
        '
        Me.Layoutliste.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Layoutliste.FormattingEnabled = True
        Me.Layoutliste.Location = New System.Drawing.Point(0, 24)
        Me.Layoutliste.Name = "Layoutliste"
        Me.Layoutliste.Size = New System.Drawing.Size(880, 290)
        Me.Layoutliste.TabIndex = 1
        '
        'PrintDialog1
        '
        Me.PrintDialog1.Document = Me.PrintDocument1
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(880, 314)
        Me.Controls.Add(Me.Layoutliste)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Form1"
        Me.Text = "Kataloge aus Cydanorlayouts erstellen"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ListeÖffnen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LayoutHinzufügen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LayoutEntfernen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ListeSpeichern As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Seiten As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Drucken As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AlsBilderSpeichern As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Layoutliste As System.Windows.Forms.ListBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
End Class
