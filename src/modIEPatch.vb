' Wraps urlmon calls for the in-process browser engine. One call turns off navigation click sounds
' for the whole process. The other sets the user-agent string for the session.
Imports System.Runtime.InteropServices

Module modIEPatch

    Private Const FEATURE_DISABLE_NAVIGATION_SOUNDS As Integer = 21
    Private Const SET_FEATURE_ON_PROCESS As Integer = &H2
    Private Const SET_FEATURE_ON_THREAD As Integer = &H1
    Private Const SET_FEATURE_IN_REGISTRY As Integer = &H4
    Private Const SET_FEATURE_ON_THREAD_LOCALMACHINE As Integer = &H8
    Private Const SET_FEATURE_ON_THREAD_INTRANET As Integer = &H10
    Private Const SET_FEATURE_ON_THREAD_TRUSTED As Integer = &H20
    Private Const SET_FEATURE_ON_THREAD_INTERNET As Integer = &H40
    Private Const SET_FEATURE_ON_THREAD_RESTRICTED As Integer = &H80

    Private Const URLMON_OPTION_USERAGENT = &H10000001

    Public Declare Function CoInternetSetFeatureEnabled Lib "urlmon.dll" (ByVal FeatureEntry As Integer, ByVal dwFlags As Long, ByVal fEnable As Long) As Long

    ''' <summary>
    ''' The call in DisableClicking passes Integer, Integer and Boolean arguments, which match this
    ''' declaration exactly, so this one is chosen over the Declare form with Long parameters.
    ''' </summary>
    <DllImport("urlmon.dll", ExactSpelling:=True)>
    <System.Security.SecurityCritical>
    <System.Security.SuppressUnmanagedCodeSecurity>
    Public Function CoInternetSetFeatureEnabled(featureEntry As Integer, dwFlags As Integer, fEnable As Boolean) As Integer
    End Function

    <DllImport("urlmon.dll", CharSet:=CharSet.Ansi)>
    Private Function UrlMkSetSessionOption(ByVal dwOption As Integer, ByVal pBuffer As String, ByVal dwBufferLength As Integer, ByVal dwReserved As Integer) As Integer
    End Function


    Public Sub DisableClicking()
        ' If the native call fails, the failure is only written to debug output and the caller
        ' continues normally.
        Try
            CoInternetSetFeatureEnabled(FEATURE_DISABLE_NAVIGATION_SOUNDS, SET_FEATURE_ON_PROCESS, True)
        Catch ex As Exception
            Debug.WriteLine("Failed to disable IE clicking sound")
        End Try
    End Sub

    Public Sub ChangeUserAgent(ByVal Agent As String)
        ' The string is marshaled as ANSI, so Agent.Length gives its byte count. A Nothing agent
        ' throws at Agent.Length before the native call is made.
        UrlMkSetSessionOption(URLMON_OPTION_USERAGENT, Agent, Agent.Length, 0)

    End Sub

End Module
