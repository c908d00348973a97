' Declares the user32 check for whether a window has stopped responding.
Imports System.Windows.Forms

Module Live_Shell

    Public Declare Function IsHungAppWindow Lib "user32" Alias "IsHungAppWindow" (ByVal hwnd As IntPtr) As Boolean
End Module
