''' <summary>
''' Dialog form that preselects the first ComboBox1 entry on load; OK and cancel both just close it.
''' </summary>
Public Class bildformate

    Private Sub abbruch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles abbruch.Click
        Me.Close()
    End Sub

    Private Sub ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ok.Click
        Me.Close()
    End Sub

    Private Sub bildformate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Throws if ComboBox1 holds no items, since index 0 must exist.
        Me.ComboBox1.SelectedIndex = 0
    End Sub
End Class
