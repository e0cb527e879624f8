Public Class Hauptfenster

End Class
