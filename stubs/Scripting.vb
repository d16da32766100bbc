' Stand-in for the Microsoft Scripting Runtime's FileSystemObject, a COM class that Mono cannot have.
' Module1 only creates it, so it has no members.
Namespace Scripting

    Public Class FileSystemObject
    End Class

End Namespace
