' SKELETON (issue 11): replace with the stand-in.
Namespace IWshRuntimeLibrary
    Public Interface IWshShortcut
        Property TargetPath As String
        Sub Save()
    End Interface

    Public Class WshShell
        Public Function CreateShortcut(path As String) As Object
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
