' Appends each unhandled exception's time, message, source and stack trace to a text log beside
' the executable, then keeps the application running.
Namespace My
    Partial Friend Class MyApplication
        Private Sub MyApplication_UnhandledException(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException
            Dim fname As String = My.Application.Info.DirectoryPath + "\whatsgoingoninmypc_errors.txt"
            ' Append mode creates the log on first failure and keeps earlier reports.
            FileOpen(1, fname, OpenMode.Append, OpenAccess.Write, OpenShare.Shared)
            Print(1, "<" & Format(Now, "general date") & "> Unhandled exception in WhatsGoingOnInMyPC:" & vbCrLf & _
                e.Exception.Message & vbCrLf & e.Exception.Source & vbCrLf & e.Exception.StackTrace)
            FileClose(1)
            e.ExitApplication = False
        End Sub

    End Class
End Namespace
