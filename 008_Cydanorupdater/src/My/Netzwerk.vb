Namespace My
    ' Stand-in for My.Computer.Network.DownloadFile with showUI:=True: under Mono's VB runtime its progress dialog
    ' (MyProgressDialog) throws a NullReferenceException, so these downloads run without the dialog.
    Partial Friend Class MyComputer
        Private ReadOnly netz As New Netzwerk

        Public Shadows ReadOnly Property Network() As Netzwerk
            Get
                Return netz
            End Get
        End Property
    End Class

    Friend Class Netzwerk
        Inherits Global.Microsoft.VisualBasic.Devices.Network

        Public Overloads Sub DownloadFile(address As String, destinationFileName As String, userName As String, password As String, showUI As Boolean, connectionTimeout As Integer, overwrite As Boolean)
            MyBase.DownloadFile(address, destinationFileName, userName, password, False, connectionTimeout, overwrite)
        End Sub
    End Class
End Namespace
