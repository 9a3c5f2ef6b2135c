''' <summary>
''' Splash form that, on load, shows the application's assembly version in its Version label.
''' </summary>
Public NotInheritable Class SplashScreen1
    Inherits System.Windows.Forms.Form

    Private Sub SplashScreen1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Version.Text = "Version: " & My.Application.Info.Version.ToString()
    End Sub
End Class
