' Stand-in for the EZTwain scanner library (TWAIN), which can't be had here. It keeps the TWAIN
' state numbers the caller reads and hands each acquisition on to SANE's scanimage, whose "test"
' device (or the device named in the environment variable CYDANOR_SCANNER) makes a real picture.
Public Class EZTwain
    Private Shared zustand As Integer = 1

    Public Shared Sub LoadSourceManager()
        zustand = 2
    End Sub

    Public Shared Sub OpenSourceManager(ByVal hwnd As IntPtr)
        zustand = 3
    End Sub

    Public Shared Sub OpenDefaultSource()
        zustand = 4
    End Sub

    Public Shared Sub NegotiateXferCount(ByVal anzahl As Integer)
    End Sub

    Public Shared Sub SetMultiTransfer(ByVal an As Integer)
    End Sub

    ''' <summary>Scans one page into the file as PNG; 0 on success, else scanimage's exit code.</summary>
    Public Shared Function AcquireToFilename(ByVal hwnd As IntPtr, ByVal datei As String) As Integer
        Dim gerät As String = Environment.GetEnvironmentVariable("CYDANOR_SCANNER")
        If String.IsNullOrEmpty(gerät) Then gerät = "test"
        zustand = 6
        Try
            Dim p As Process = Process.Start(New ProcessStartInfo("scanimage", "-d " & gerät & " --format=png -o """ & datei & """") With {.UseShellExecute = False})
            p.WaitForExit()
            Return p.ExitCode
        Catch ex As System.ComponentModel.Win32Exception
            Return -1
        Finally
            zustand = 4
        End Try
    End Function

    Public Shared Function State() As Integer
        Return zustand
    End Function

    Public Shared Sub CloseSource()
        zustand = 3
    End Sub

    Public Shared Sub UnloadSourceManager()
        zustand = 1
    End Sub
End Class
