Public Class StartTests
    ''' <summary>
    ''' Starts the program as mono does, on a thread of its own: under Mono, after Application.Exit the dialogs
    ''' that the next test opens on the same thread close at once.
    ''' </summary>
    Private Shared Function Start(answer As Action(Of Form)) As List(Of String)
        Dim said As List(Of String) = Nothing
        Dim program As New Threading.Thread(Sub() said = Ui.Run(Sub() GetType(frmMain).Assembly.EntryPoint.Invoke(Nothing, {New String() {}}), answer))
        program.Start()
        program.Join()
        Return said
    End Function

    <Fact>
    Public Sub ExitOrClosingTheWindowEndsTheProgram()
        Assert.Equal({"Folder "}, Start(Sub(f) Ui.Menu(f, "Exit").PerformClick()))
        Assert.Equal({"Folder "}, Start(AddressOf Ui.Close))
    End Sub
End Class
