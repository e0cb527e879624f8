Partial Class layout1
    Inherits System.Windows.Forms.Form

    Friend WithEvents File1ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents File2ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents File3ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents File4ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents File5ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents File6ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents textgruppe As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
    Friend WithEvents fettgruppe As System.Windows.Forms.ToolStripButton
    Friend WithEvents italicgruppe As System.Windows.Forms.ToolStripButton
    Friend WithEvents underlinegruppe As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents grössegruppe As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents winkelgruppe As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents editorgruppe As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents farbegruppe As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents einheitengruppe As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents schluss As System.Windows.Forms.Button
    Friend WithEvents KorrigiertesLayout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NeuesLayoutErstellenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BildLöschenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ElementLöschenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LayoutKomplettAlsBild As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripTransparentbox As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents transparenzgruppe As System.Windows.Forms.TrackBar
    Friend WithEvents AusDemLayoutfensterHerausgefalleneElementeBehandelnToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Anpassen As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents AlleElementeAnDasGitterAnpassenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NurTextelementeAnDasGitterAnpassenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EinzelnesBildAusDateiZumLayoutHinzufügenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Outlinedgruppe As System.Windows.Forms.ToolStripButton
    Friend WithEvents Randdickegruppe As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents TextInZierschriftWandeln As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RechteckMitMusterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
