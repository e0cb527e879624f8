' Declares the designer-marked partial half of a Form that shows a picture. The context-menu
' items, the two timers, the label, the button and the text boxes are declared WithEvents so that
' handlers elsewhere in the class can bind to them with Handles. Next to those controls sit the
' window's editing state: selection rectangles, mouse positions, polygon and text buffers, and
' clone-brush bitmaps. The constructor only calls InitializeComponent, and the control fields stay
' Nothing until that call has run. Dispose frees the components container when disposing and then
' hands over to the Form base.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Bildfenster
    Inherits System.Windows.Forms.Form

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these are WithEvents, assigning a new object to one of them detaches its
    ''' Handles-bound handlers from the old object and attaches them to the new one.
    ''' </summary>
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents KopierenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AusschneidenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AlsNeuesBildToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InDieZwischenablageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AlsNeuesBildToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InDieZwischenablageToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SpeichernUnterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SpeichernUnterToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LöschenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KeineAuswahl As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BemaßungToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AlleLöschenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BemaßungLöschenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BemassungAnzeigenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents scrolltimer As System.Windows.Forms.Timer
    Friend WithEvents AusdruckgrößeFestlegenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ÜberDieBildbreiteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ÜberDieBildhöheToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InProzentToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ÜberEineStreckeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents InOriginalgrößeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KurveAusFührenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents maltimer As System.Windows.Forms.Timer
    Friend WithEvents nachricht As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents inprozent As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BildAusZwischenablageHorizontalSpiegelnToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BildAusZwischenablageVertikalSpiegelnToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BildAusZwischenablageum90drehenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AuswahlZoomenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TextLöschenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TextKopierenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TextAusschneidenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TextAusZwischenablageEinfügenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AusgewähltenTextEinbindenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GesamtenTextEinbindenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditorZeigenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents AusgewähltenTextNachVorneBringenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AusgewähltenTextNachHintenBringenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents eigenschaft As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents GewähltenKurvenpunktLöschenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KurvenpunktVorDemGewähltenEinfügenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KurvenpunktNachDemGewähltenEinfügenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AlleKurvenpunkteLöschenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents altegröße As System.Windows.Forms.TextBox
    Friend WithEvents neuegröße As System.Windows.Forms.TextBox
    Friend WithEvents TextInWasserzeichenWandelnToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents allesauswählen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AuswahlAlsFesteAuswahlÜbernehmenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AusgewähltenTextVerzerren As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TextInZierschriftWandeln As System.Windows.Forms.ToolStripMenuItem

    'Diese Form ist die Child-Form für alle geöffneten Fenster mit Bildern
    Dim bildda As Boolean 'gibt an, ob ein Bild da ist (oder keines)
    ''' <summary>
    ''' These flags are not initialized, so VB starts them all as False. just_started below is the
    ''' only Boolean here set to True explicitly.
    ''' </summary>
    Dim auf_ausschnitt, auf_ausschnitt_ebene, in_bemassung As Boolean
    Dim mausmittel, umschalten_noetig, kurve_gezeichnet, comenu, comenu_alt, co_aus, alle, drinnen As Boolean
    Dim just_started As Boolean = True 'gibt an, das es gerade das erste Mal geladen wird
    Dim unterlegbild As Bitmap 'Bildvorlage für Pinsel

    ''' <summary>
    ''' Starting with an empty string instead of Nothing lets code append to it or read its Length
    ''' without a null check.
    ''' </summary>
    Dim eingabetext As String = "" 'Text, der durch Tastatur eingegeben wird
    Dim rettungsnummer As Integer 'speichert die Nummer des Rettungs-Bildes, das gerade angezeigt wird
    Dim lassodaten As String = ""
    ''' <summary>
    ''' VB array bounds are inclusive, so (0) makes a one-element array rather than an empty one.
    ''' lassodaten_ebene below has the same single element.
    ''' </summary>
    Dim lassodaten1(0) As PointF
    Dim lassodaten_ebene(0) As PointF
    Dim mausx, mausy, mausxalt, mausyalt As Integer ' Mausposition
    Dim bemassung_x, bemassung_y, bemassung_xalt, bemassung_yalt, bemassung_platz As Integer

    Dim quad As Integer 'mit Strg gezogener quadratischer Klick
    Dim altrect, altrec_screen As Rectangle 'gemerkte Auswahl
    Dim kante_geklickt, ebenen_kante_geklickt As Integer 'an welcher Kante wird mit der Maus gezogen
    Dim scrolldeltax, scrolldeltay As Integer ' Differenz, um wieviel es gescrollt wurde gegenüber aktueller Mausposition
    Dim mausradx, mausrady As Integer 'um Vorzeichen zu merken
    Dim auswahl_verschieben_geklickt As Integer 'für Shift + Pfeiltaste
    ''' <summary>
    ''' These are Single, not Integer, so offsets and angles keep their fractional parts between
    ''' events.
    ''' </summary>
    Dim malstartx, malstarty, verschiebmassx, verschiebmassy, startwinkel, drehwinkel As Single
    Dim altcursor As Cursor = Cursors.Default
    Dim lastcursor As Cursor
    Dim linienstart, textstart As Boolean 'welchen Mausklick brauch man noch?
    Dim cmenugeklickt As Boolean 'ob ins Contextmenu geklickt wurde (MouseDown kommt erst...)
    ''' <summary>
    ''' The bound is inclusive, giving 10001 slots with indices 0 to 10000. Writing past index 10000
    ''' throws IndexOutOfRangeException, because the array is never resized here.
    ''' </summary>
    Dim linienpunkte(10000) As PointF 'zum Polygon
    Dim lpoint As Integer 'Länge Polygon
    ''' <summary>
    ''' 1001 slots are allocated, so with slot 0 reserved the usable indices run from 1 to 1000.
    ''' </summary>
    Dim bildtext_extern(1000) As allgemeines.textinfo 'bildtext(0) ist Dummy
    Dim temptext As allgemeines.textinfo 'für zu editierenden Text
    ''' <summary>
    ''' -1 is not a valid index into bildtext_extern, so at start no text field is addressed.
    ''' </summary>
    Dim textfeldnummer As Integer = -1 'Nummer des gerade zu bearbeitenden Textfeldes bildtext(textfeldnummer)

    ''' <summary>
    ''' 50001 points with indices 0 to 50000. parallelzaehler is meant to track how many are filled.
    ''' </summary>
    Dim parallelpolygon(50000) As Point
    Dim parallelzaehler As Integer
    ''' <summary>
    ''' Like textfeldnummer, this starts at -1, which is below any array index.
    ''' </summary>
    Dim letzter_punkt As Integer = -1
    Dim schon_mal As Boolean
    ''' <summary>
    ''' This is declared before pbrush, so its value of 10 is already set when pbrush is created,
    ''' since field initializers run in declaration order.
    ''' </summary>
    Dim klonepinselbreite As Integer = 10
    Dim bildpunkte As New List(Of PointF)
    Dim ebenenunterleger As Bitmap

    ''' <summary>
    ''' The source-brush coordinates start at -10, below any non-negative pixel position.
    ''' </summary>
    Dim quell_pinselx As Integer = -10
    Dim quell_pinsely As Integer = -10
    Dim klonepinsel_startx, klonepinsel_starty As Integer
    Dim pb_bild As Bitmap
    Dim quel_altx As Integer = -10
    Dim quell_alty As Integer = -10
    Dim diffx, diffy As Integer

    ''' <summary>
    ''' The bitmap is built once while the fields are initialized, which gives 10 x 10 pixels.
    ''' Changing klonepinselbreite later does not resize it unless a new Bitmap is assigned.
    ''' </summary>
    Dim pbrush As New Bitmap(klonepinselbreite, klonepinselbreite)


    Dim kcode As Keys

    Dim texteingabedifferenz As PointF

    ''' <summary>
    ''' The List is created with the form, so it is empty but never Nothing.
    ''' </summary>
    Dim zickzackliste As New List(Of Point)
    Dim zickzack_begonnen As Boolean = False
    Dim Zickzackx, Zickzacky As Integer

    Dim ulebi As Boolean = False

    ''' <summary>
    ''' Pinsel and Punkte are created as empty Lists. Pins and Pus have no bounds, so they stay
    ''' Nothing until an array is assigned to them.
    ''' </summary>
    Dim Pinsel As New List(Of Pen)
    Dim Pins() As Pen
    Dim Punkte As New List(Of PointF)
    Dim Pus() As PointF

    ''' <summary>
    ''' The field initializers above run before this body, so the Lists and pbrush already exist
    ''' when InitializeComponent creates and wires the controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' DebuggerNonUserCode makes the debugger step over this method by default.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components is only set when the designer adds a component that needs it. AndAlso stops
        ' the Dispose call from running on Nothing, and when disposing is False only the base
        ' cleanup runs.
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        ' This base call runs on both paths, so the Form releases its window handle and child
        ' controls whether or not components existed.
        MyBase.Dispose(disposing)
    End Sub

End Class
