''' <summary>
''' Splash form that keeps itself above other windows once loaded.
''' </summary>
Public NotInheritable Class SplashScreen1
    Private Sub SplashScreen1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.TopMost = True

    End Sub

End Class
