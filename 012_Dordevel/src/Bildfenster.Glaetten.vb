' Smooths a lasso outline and converts lasso points into scaled boundary coordinates for this
' window. The two routines are independent of each other.
Imports System.Drawing.Printing


Partial Public Class Bildfenster
    Inherits System.Windows.Forms.Form

#Region "Routines für Glättung der Lasso-Auswahl"
    ''' <summary>
    ''' Returns the first point, then one mean per step of range, then the last point. For example,
    ''' 12 points with range 3 run x = 1, 4, 7. The means at x = 4 and 7 cover points 1–3 and 4–6.
    ''' Means are rounded because of Integer sums and a Point.
    ''' </summary>
    Private Sub glaette(ByVal punktesammlung As List(Of PointF), ByVal range As Integer, ByRef bildpunkte_neu As List(Of PointF))
        If punktesammlung.Count > 2 Then
            Dim glaettungssammlung As New List(Of PointF)
            Dim punkt1, punkt2 As PointF
            Dim punkt3 As New Point
            punkt1 = punktesammlung.First

            If punktesammlung.Count > 5 Then
                glaettungssammlung.Add(punkt1)
                Dim summe_x, summe_y As Integer
                Dim mittel_x, mittel_y As Single

                For x = 1 To punktesammlung.Count - 1 - range Step range
                    If x > 1 Then
                        summe_x = 0
                        summe_y = 0
                        For y = x - range To x - 1
                            summe_x += punktesammlung(y).X
                            summe_y += punktesammlung(y).Y
                        Next
                        mittel_x = summe_x / range
                        mittel_y = summe_y / range
                        punkt3.X = mittel_x
                        punkt3.Y = mittel_y
                        glaettungssammlung.Add(punkt3)
                    End If

                Next
                glaettungssammlung.Add(punktesammlung.Last)
                bildpunkte_neu = glaettungssammlung
            Else
                ' Lists of three to five points are passed back unchanged as the same list.
                bildpunkte_neu = punktesammlung
            End If
        Else
            ' Fewer than three points empties the caller's list.
            bildpunkte_neu.Clear()
        End If
    End Sub

#End Region

#Region "Lasso-Koordinaten auf Maßstab umrechnen und übertragen"

    Private Sub übertrage_lassodaten(ByVal input() As PointF, ByRef grenzen() As PointF, ByVal zaehler As Integer)
        Dim i, fenster_nummer As Integer
        ' Val reads the window number from Tag to pick this window's info entry.
        fenster_nummer = Val(Me.Tag)
        ' If zaehler is zero or less, grenzen stays untouched.
        If zaehler > 0 Then
            ' zunächst ist das Array genauso groß wie die Eingabe
            Hauptfenster.Auswahl.Enabled = True
            ReDim grenzen(input.Length - 1)
            For i = 0 To input.Length - 1
                ' Divides by fe_ansicht and multiplies by 100, so X = 50 with fe_ansicht = 200
                ' gives 25.
                grenzen(i).X = (input(i).X / info(fenster_nummer).fe_ansicht) * 100
                grenzen(i).Y = (input(i).Y / info(fenster_nummer).fe_ansicht) * 100
            Next
        End If
    End Sub
#End Region

End Class
