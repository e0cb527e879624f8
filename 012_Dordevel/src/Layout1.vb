<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class layout1
    Inherits System.Windows.Forms.Form

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents EllipseMitMusterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KreisMitMusterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Randfarbe As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' public fields can be written from other forms directly, and plain field assignment raises no
    ''' event, so this window is never told that one of them changed.
    ''' </summary>
    Public platz As Integer
    Public schiebx As Single
    Public schieby As Single
    Public menü_aus As Boolean
    ''' <summary>
    ''' Single keeps fractional positions, so a value like 10.5 survives here and is only cut off
    ''' where it meets an Integer.
    ''' </summary>
    Public startx, starty As Single ' der koordinator des gerätekontextes
    ''' <summary>
    ''' Dim at class level is Private, so these two are reachable only inside layout1; being
    ''' Integer, unlike the Single coordinates around them, they drop any fraction, so 12.7 cannot
    ''' be held here.
    ''' </summary>
    Dim textx, texty As Integer
    Public endx, endy As Single
    Public breit, hoch As Single
    ''' <summary>
    ''' the two flags are separate Booleans, so nothing in their types stops both from being True at
    ''' the same time.
    ''' </summary>
    Public l_top, l_bottom As Boolean ' l_top bestimmt, das das bild ganz oben stehen soll
    Public text_bearbeiten As Boolean
    Public text_kopieren As Boolean
    Public farbe_suchen As Boolean ' setzt man fest, wenn man eine farbe aus der textauswahl auswählen will
    Public fe_start As Boolean ' boolean für den ausgangszustand, also sicherstellen, das nur das erste element grösser wird
    ''' <summary>
    ''' Private like the text position above, and starts False until something in this class sets
    ''' it.
    ''' </summary>
    Dim firsttime As Boolean
    Public re_auswahl As Integer ' zeigt an, welcher bereich der objekte jeweils ausgewählt worden ist
    ''' <summary>
    ''' an Integer used as a flag; the default 0 means colour picking is off when the window opens.
    ''' </summary>
    Public pipettenbild As Integer ' wird auf 1 gesetzt, wenn in der layoutansicht, die flächenfarbe aufgrund von klicken auf einen bestimmten punkt festgelegt wird. Sie kann wieder aufgehoben werden, indem auf den pfeil geklickt wird
    Dim neulay As Boolean
    ''' <summary>
    ''' PointF defaults to (0, 0), so reading it before a margin is stored yields no margin at all.
    ''' </summary>
    Public drucker_hardware_rand As PointF ' soll den hardwarerand drucks speichern

    ''' <summary>
    ''' a String field starts as Nothing until assigned, so code reading it first must allow for
    ''' Nothing.
    ''' </summary>
    Public gitterart As String ' quadrate oder horizontale striche
    ''' <summary>
    ''' starts at 0 until a grid size is assigned, so any spacing derived from it is zero before
    ''' then.
    ''' </summary>
    Public gitterk As Integer ' größe der gitterkästchen

    ''' <summary>
    ''' starts False, so the e-mail path is off until it is set; mailpfad below stays Nothing until
    ''' assigned.
    ''' </summary>
    Public email As Boolean
    Public email_filter As Integer
    Public mailpfad As String

    ''' <summary>
    ''' a Bitmap holds unmanaged GDI+ memory, and assigning a new image here does not dispose the
    ''' one it replaces; the field stays Nothing until first set.
    ''' </summary>
    Public drehbild_layout As Bitmap ' wird als platzhlält für das soeben zu drehende bild verwendet

    ''' <summary>
    ''' Booleans start False, so a freshly opened window counts as unchanged until one of the named
    ''' actions sets it.
    ''' </summary>
    Public was_verändert As Boolean ' nichts verändert? Wird beim erzeugen eines neuen layouts, einfügen oder verschieben auf true gesetzt und muss im hauptfenster durch togglestripbuttons sichtbar werden
End Class
