Imports Xunit

' Job 8, in a test process of its own: the server loop ends with the client.
Public Class ClientLeavesTest
    <Fact>
    Public Sub ClosedConnectionEndsTheServerLoop()
        Start()
        Client.Close()
        Assert.True(Form.thread.Join(5000))
    End Sub
End Class
