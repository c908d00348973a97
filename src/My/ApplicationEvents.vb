Namespace My

    Partial Friend Class MyApplication

        ''' <summary>
        ''' WebView2's control paints through user32 when its engine has not started, which throws
        ''' where that library is missing (under Mono). The exception is logged and the program
        ''' carries on with the pane blank.
        ''' </summary>
        Private Sub MyApplication_UnhandledException(sender As Object, e As ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException
            Debug.WriteLine(e.Exception.ToString)
            e.ExitApplication = False
        End Sub
    End Class
End Namespace
