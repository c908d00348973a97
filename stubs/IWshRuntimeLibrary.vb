' Stand-in for the COM library IWshRuntimeLibrary (Windows Script Host), which is not here: only
' what chkAutoLaunch_CheckedChanged calls. Save writes a launcher at the shortcut's path: a shell
' script that starts the target with mono. The startup folder always exists on Windows; here
' (~/.config/autostart) it may not, so Save creates it.
Namespace IWshRuntimeLibrary
    Public Interface IWshShortcut
        Property TargetPath As String
        Sub Save()
    End Interface

    Public Class WshShell
        Public Function CreateShortcut(path As String) As Object
            Return New WshShortcut With {.FullName = path}
        End Function
    End Class

    Public Class WshShortcut
        Implements IWshShortcut
        Public FullName As String
        Public Property TargetPath As String Implements IWshShortcut.TargetPath

        Public Sub Save() Implements IWshShortcut.Save
            Directory.CreateDirectory(Path.GetDirectoryName(FullName))
            File.WriteAllText(FullName, "#!/bin/sh" & vbLf & "exec mono """ & TargetPath & """ ""$@""" & vbLf)
        End Sub
    End Class
End Namespace
