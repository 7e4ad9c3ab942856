''' <summary>
''' Checks that the main window is up and that no message box appeared while starting.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub MainWindowStartsReadyToConnect()
        Assert.True(Ui.Run(Function() Ui.MainForm.Visible))
        Assert.Empty(Ui.AtStart)
    End Sub
End Class
