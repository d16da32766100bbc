' Stand-in for the Windows Script Host shell, the COM class WScript.Shell that Mono cannot have:
' a special folder is the folder of that name under HOME, and a shortcut is a file holding its target path.
<System.Runtime.InteropServices.ProgId("WScript.Shell")>
Public Class WshShell

    Public Function SpecialFolders(name As String) As String
        Return System.IO.Directory.CreateDirectory(System.IO.Path.Combine(Environ("HOME"), name)).FullName
    End Function

    Public Function CreateShortcut(path As String) As WshShortcut
        Return New WshShortcut With {.Path = path}
    End Function

End Class

' Stand-in for the shortcut that WScript.Shell's CreateShortcut returns.
Public Class WshShortcut

    Public Path As String
    Public Property TargetPath As String

    Public Sub Save()
        System.IO.File.WriteAllText(Path, TargetPath)
    End Sub

End Class
