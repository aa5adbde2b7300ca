Public Class StartTests
    ''' <summary>
    ''' The program as a user starts it: the splash screen, then the main window; with no ledger
    ''' chosen yet the status bar asks for one.
    ''' </summary>
    <Fact>
    Public Sub StartsToTheMainWindowAskingForALedger()
        Dim status As String = Nothing
        Dim splashSeen As Boolean = False
        Ui.Sta(
            Sub()
                FELedger.My.Settings.Reset()
                Dim app As New FELedger.My.MyApplication()
                Dim poll As New Timer With {.Interval = 100}
                AddHandler poll.Tick,
                    Sub()
                        If app.SplashScreen IsNot Nothing AndAlso app.SplashScreen.Visible Then splashSeen = True
                        Dim m As FELedger.MDIFEL = Application.OpenForms.OfType(Of FELedger.MDIFEL)().FirstOrDefault()
                        If m IsNot Nothing AndAlso m.Visible AndAlso Not m.Timer1.Enabled Then
                            poll.Stop()
                            status = m.ToolStripStatusLabel3.Text
                            m.Close()
                        End If
                    End Sub
                AddHandler app.Startup, Sub() poll.Start()
                app.Run(New String() {})
            End Sub)
        Assert.True(splashSeen)
        Assert.Equal("ERROR：台帳を開いてください。(E001)", status)
    End Sub
End Class
