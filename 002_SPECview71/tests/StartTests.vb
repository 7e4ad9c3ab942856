Public Class StartTests
    <Fact>
    Public Sub MainWindowStartsReadyToConnect()
        Assert.True(Ui.Run(Function() Ui.MainForm.Visible))
        Assert.Empty(Ui.Shown)
    End Sub
End Class
