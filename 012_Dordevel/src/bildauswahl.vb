' Previews the current window's selection in two boxes and lets the user close with one of three
' dialog results. On load, the first layer found is drawn cropped to the selection into
' PictureBox1. When n is positive, the checked layers are composited into PictureBox2.
Option Strict Off
Option Explicit On
Public Class bildauswahl
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Layer indices filled by finde_layer; the compositing loop reads entries until it meets a
	''' negative one.
	''' </summary>
	Public eb(5000) As Integer
	
	Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
		Me.DialogResult = Windows.Forms.DialogResult.Cancel
		Me.Close()
	End Sub
	
	
	Private Sub bildauswahl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Dim n As Integer
		Dim bild As Bitmap
		Dim breite As Integer
		Dim hoehe As Integer
		n = finde_layer(eb, aktuelles_fenster)
		If Not n < 0 Then
			bild = ebenen(eb(0)).bild
			breite = bild.Width
			hoehe = bild.Height
			
			Dim abmessung_temp As System.Drawing.Rectangle
			abmessung_temp = info(aktuelles_fenster).fe_auswahl
			Dim ff As Single
			' Keeps the selection's aspect ratio: a 200×100 selection gives 0.5, so a
			' 300-pixel-wide box gets a 150-pixel-high image.
			ff = abmessung_temp.Height / abmessung_temp.Width
			
			
			Dim dest As System.Drawing.Rectangle
			dest.Width = PictureBox1.Width
			dest.Height = PictureBox1.Width * ff
			dest.X = 0
			dest.Y = 0
			Dim bmf As New Bitmap(PictureBox1.Width, CInt(PictureBox1.Width * ff))
			Using g As Graphics = Graphics.FromImage(bmf)
				g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
				
				' Only the selection rectangle of the source bitmap is copied, scaled into dest.
				g.DrawImage(bild, dest, abmessung_temp, GraphicsUnit.Pixel)
				PictureBox1.Image = bmf
				
				If (n > 0) Then
					Dim bmr As New Bitmap(PictureBox2.Width, CInt(PictureBox2.Width * ff))
					Using g2 As Graphics = Graphics.FromImage(bmr)
						g2.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
						dest.Width = PictureBox2.Width
						dest.Height = PictureBox2.Width * ff
						
						Dim i As Integer = 0
						' Layers are painted in array order, each later checked layer over the
						' earlier ones.
						While eb(i) >= 0
							If ebenen(eb(i)).check Then
								g2.DrawImage(ebenen(eb(i)).bild, dest, abmessung_temp, GraphicsUnit.Pixel)
							End If
							i = i + 1
						End While
						PictureBox2.Image = bmr
					End Using
				End If
			End Using
		End If
	End Sub
	Private Sub basis_button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles basis_button.Click
		' OK and Yes let the caller tell the two buttons apart.
		Me.DialogResult = Windows.Forms.DialogResult.OK
		Me.Close()
	End Sub
	
	Private Sub bearbeitung_button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bearbeitung_button.Click
		Me.DialogResult = Windows.Forms.DialogResult.Yes
		Me.Close()
	End Sub
End Class
