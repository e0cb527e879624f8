''' <summary>
''' Lets the user pick an image save format and keeps the choice in the shared
''' allgemeines_bildformat. Each format control's click stores a numeric code in format_b. OK copies
''' that code into the shared value, and Cancel closes without changing it. On load, the control
''' matching the stored code is selected.
''' </summary>
Public Class speicherformate
    Public format_b As Integer
    Private Sub ABBRUCH_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ABBRUCH.Click
        Me.Close()
    End Sub

    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        ' If nothing was clicked, format_b is still 0. The next Load then turns that 0 into 1.
        allgemeines_bildformat = format_b
        Me.Close()
    End Sub

    Private Sub bmp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bmp.Click
        ' The code comes from TabIndex, so these tab indexes must match the codes 1 to 7 that Load
        ' maps back.
        format_b = bmp.TabIndex
    End Sub

    Private Sub gif_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gif.Click
        format_b = gif.TabIndex
    End Sub

    Private Sub jpg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles jpg.Click
        format_b = jpg.TabIndex
    End Sub

    Private Sub pcz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pcz.Click
        format_b = pcz.TabIndex
    End Sub

    Private Sub png_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles png.Click
        format_b = png.TabIndex
    End Sub

    Private Sub ppz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ppz.Click
        format_b = ppz.TabIndex
    End Sub

    Private Sub tiff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tiff.Click
        format_b = tiff.TabIndex
    End Sub

    Private Sub speicherformate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' For an Integer, Nothing equals 0, so an unset or zero value falls back to code 1.
        If allgemeines_bildformat = Nothing Then
            allgemeines_bildformat = 1
        End If
        
        ' Code 8 and any unlisted value select nothing.
        Select Case allgemeines_bildformat
            Case 1
                Me.pcz.Select()
            Case 2
                Me.ppz.Select()
            Case 3
                Me.bmp.Select()
            Case 4
                Me.jpg.Select()
            Case 5
                Me.png.Select()
            Case 6
                Me.tiff.Select()
            Case 7
                Me.gif.Select()
            Case 9
                Me.jng.Select()
        End Select
    End Sub

    Private Sub jng_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles jng.Click
        ' Jng uses the fixed code 9 instead of its TabIndex, which matches Case 9 in Load.
        format_b = 9
    End Sub
End Class
