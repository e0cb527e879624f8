' Stand-in for the Windows Shell32 COM library, which can't be had here: only what
' allgemeines.CreateShortcut calls. A link is written as a plain text file that names its
' target, arguments, description and working folder, one "Name=value" line each.
Namespace Shell32
    Public Class Shell
        Public Function [NameSpace](ByVal pfad As Object) As Folder
            Return New Folder With {.Items = New FolderItems With {.Pfad = CStr(pfad)}}
        End Function
    End Class

    Public Class Folder
        Public Items As FolderItems
    End Class

    Public Class FolderItems
        Friend Pfad As String
        Public Function Item(ByVal name As Object) As FolderItem
            Return New FolderItem With {.Pfad = Pfad & "\" & CStr(name)}
        End Function
    End Class

    Public Class FolderItem
        Friend Pfad As String
        Public Function GetLink() As ShellLinkObject
            Return New ShellLinkObject With {.Datei = Pfad}
        End Function
    End Class

    Public Class ShellLinkObject
        Friend Datei As String
        Public Property Path As String = ""
        Public Property Arguments As String = ""
        Public Property Description As String = ""
        Public Property WorkingDirectory As String = ""

        Public Sub Save()
            IO.File.WriteAllLines(Datei, New String() {"Path=" & Path, "Arguments=" & Arguments, "Description=" & Description, "WorkingDirectory=" & WorkingDirectory})
        End Sub
    End Class
End Namespace
