' On load, this form takes an image path from the first command-line argument or from an open-file
' dialog, then asks the Abfrage dialog what to do. Any result other than OK passes the path to
' arbeite. arbeite scales the image to about 30,000,000 pixels, saves it, and the form then
' closes. OK passes the path to schneide_zu, which loads a copy into Zuschnitt's picture box and
' shows that form. The flag Von_Aussen decides whether arbeite asks for a save location or writes
' to tempbild.
Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.Drawing.Imaging


Public Class Form1
    ''' <summary>
    ''' Fixed path under the user's documents folder; each run without Von_Aussen overwrites the
    ''' same file.
    ''' </summary>
    Private ReadOnly tempbild As String = Microsoft.VisualBasic.FileIO.SpecialDirectories.MyDocuments + "\cydanor_ini\temp_bmp.bmp"

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim commandLineArgs As String()
        Dim komplettpfad As String = ""

        commandLineArgs = System.Environment.GetCommandLineArgs()
        ' Element 0 is the program's own path, so a length above 1 means an argument was passed;
        ' only the first is used.
        If (commandLineArgs.Length > 1) Then
            ' Wahrscheinlich Aufruf per Rechtsklick
            komplettpfad = commandLineArgs(1)
        Else
            OpenFileDialog1.Filter = "Alle üblichen Bilddateien|*.bmp;*.jpg;*.jpeg;*.gif;*.png;*.tif;*.tiff"
            Dim res As DialogResult = OpenFileDialog1.ShowDialog
            komplettpfad = OpenFileDialog1.FileName
            ' Both a confirmed dialog and a non-empty name are required; otherwise the form closes
            ' without processing.
            If res = Windows.Forms.DialogResult.OK And komplettpfad > "" Then
                komplettpfad = OpenFileDialog1.FileName
                ' Von_Aussen is set only on this branch here, so a command-line path leads arbeite
                ' to write tempbild instead of showing a save dialog.
                Von_Aussen = True
            Else
                Close()
                Exit Sub
            End If
        End If

        Dim res2 As DialogResult
        res2 = Abfrage.ShowDialog
        ' Cancelling or closing Abfrage also counts as "not OK" and leads to plain scaling.
        If res2 <> Windows.Forms.DialogResult.OK Then
            ' Es soll normal verkleinert werden
            arbeite(komplettpfad)
            ' Closing happens only after plain scaling; the cropping branch leaves this form open
            ' behind Zuschnitt.
            Close()
        Else
            ' Es soll ein Bildausschnitt festgelegt werden
            schneide_zu(komplettpfad)
        End If
    End Sub

    Private Sub arbeite(ByVal Filenamen As String)
        Dim rosrc, rtarget As Rectangle
        Dim endung As String = Path.GetExtension(Filenamen)
        Dim verzeichnis As String = Path.GetDirectoryName(Filenamen)

        ' Image.FromFile keeps the file open until bndOrg is disposed after drawing.
        Dim bndOrg As Bitmap = CType(Image.FromFile(Filenamen), System.Drawing.Bitmap)
        Dim grd As Single = bndOrg.Width * bndOrg.Height
        Dim vaufl As Single = bndOrg.HorizontalResolution
        ' Each side is scaled by facaufl, the square root of the area ratio, so the pixel count
        ' becomes 30,000,000. For example, 7000×5000 gives facaufl 0.926 and a new size of 6481×4629.
        Dim facaufl As Single = Math.Sqrt(30000000 / grd)
        Dim neubr As Single = bndOrg.Width * facaufl
        Dim neuhö As Single = bndOrg.Height * facaufl
        ' The resolution is scaled by the same factor, so width divided by dpi, the printed size,
        ' stays the same. For example, 72 dpi becomes 66.7.
        vaufl = vaufl * facaufl
        ' CInt rounds to the nearest integer, so 6480.7 becomes 6481.
        Dim bndNew As Bitmap = New Bitmap(CInt(neubr), CInt(neuhö))
        ' Without a positive source resolution, the new bitmap keeps its default resolution.
        If vaufl > 0 Then bndNew.SetResolution(vaufl, vaufl)
        ' The full source rectangle is drawn into the full target rectangle, so the whole image is
        ' stretched to the new size.
        rosrc.Width = bndOrg.Width
        rosrc.Height = bndOrg.Height
        rosrc.X = 0
        rosrc.Y = 0
        rtarget.Width = bndNew.Width
        rtarget.Height = bndNew.Height
        rtarget.X = 0
        rtarget.Y = 0
        Using g As Graphics = Graphics.FromImage(bndNew)
            g.InterpolationMode = InterpolationMode.HighQualityBicubic
            g.DrawImage(bndOrg, rtarget, rosrc, GraphicsUnit.Pixel)
        End Using
        bndOrg.Dispose()
        If Von_Aussen Then
            With SaveFileDialog1
                .Filter = "Windows Bitmap|*.bmp|Jpeg|*.jpg|Tiff|*.tif"
                Dim res As DialogResult = .ShowDialog
                If res = Windows.Forms.DialogResult.OK And .FileName > "" Then
                    Dim speicherEndung As String = Path.GetExtension(.FileName)
                    Dim zx As String = speicherEndung.ToUpper()
                    ' The extension is upper-cased so that case is ignored; any other extension
                    ' saves nothing.
                    Select Case zx
                        Case ".BMP" : bndNew.Save(.FileName, ImageFormat.Bmp)
                        Case ".JPG", ".JPEG" : bndNew.Save(.FileName, ImageFormat.Jpeg)
                        Case ".TIFF", ".TIF" : bndNew.Save(.FileName, ImageFormat.Tiff)
                    End Select
                End If
            End With
        Else
            ' Zwecks Kontrolle
            bndNew.Save(tempbild)
            bndNew.Dispose()
        End If
    End Sub

    Public Sub schneide_zu(ByVal file As Object)
        Abfrage.Close()
        Dim bndZusch As Bitmap = CType(Image.FromFile(CStr(file)), System.Drawing.Bitmap)
        Dim hö As Integer = bndZusch.Height
        Dim br As Integer = bndZusch.Width
        ' Drawing into a new bitmap detaches the picture from the file, so disposing bndZusch
        ' releases the file while Zuschnitt shows the copy.
        Dim Neubild As New Bitmap(br, hö)
        Using g As Graphics = Graphics.FromImage(Neubild)
            g.DrawImage(bndZusch, New Point(0, 0))
        End Using
        bndZusch.Dispose()
        Zuschnitt.PictureBox1.Image = Neubild
        Zuschnitt.TopMost = True
        ' Show is modeless, so Form1_Load returns and this form stays open.
        Zuschnitt.Show()
    End Sub


End Class
