Public Class MainWindowTests
    ''' <summary>The next start reopens the saved ledger when its counts match: the ledger window opens.</summary>
    <Fact>
    Public Sub StartReopensTheSavedLedger()
        Dim file As String = Ledger.Make()
        Ui.Sta(
            Sub()
                Dim m As FELedger.MDIFEL = Ledger.Start(file)
                Assert.Equal(file, m.ToolStripStatusLabel1.Text)
                Assert.Equal("", m.ToolStripStatusLabel3.Text & "")
                Ui.Pump(1500)
                Assert.Contains(m.MdiChildren, Function(f) TypeOf f Is FELedger.Frm_Setubi)
            End Sub)
    End Sub
End Class
