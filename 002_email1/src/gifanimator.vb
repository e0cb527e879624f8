''' <summary>
''' Shows the animated progressbarlong.gif while a mail is sent. A PictureBox plays an animated
''' GIF by itself.
''' </summary>
Public Class gifanimator
    Inherits PictureBox
End Class
