Imports System.Net
Imports System.Net.Sockets
Imports Xunit

' In a test process of its own: when the client leaves, the server serves the next one.
Public Class ClientLeavesTest
    <Fact>
    Public Sub NextClientIsServedAfterTheFirstLeaves()
        Start()
        Client.Close()
        Client = New TcpClient
        Client.Connect(Dns.GetHostAddresses(Dns.GetHostName)(0), 30)
        Assert.Equal({"iTunes: Play"}, Send("1"))
        Assert.True(Form.thread.IsAlive)
    End Sub
End Class
