Imports System.Net
Imports System.Net.Sockets
Imports System.Windows.Forms
Imports iTunesLib

' Starts the program in this test process as its Main does, once, and connects one client
' to its server; the stand-in's lines are read from standard output.
Module Program
    Private ReadOnly output As New IO.StringWriter
    Public Form As Form1
    Public Main As Threading.Thread
    Public Client As TcpClient

    Sub Start()
        If Form IsNot Nothing Then Return
        Console.SetOut(IO.TextWriter.Synchronized(output))
        Main = New Threading.Thread(Sub() Global.iTunesCtl.My.MyApplication.Main(New String() {}))
        Main.SetApartmentState(Threading.ApartmentState.STA)
        Main.Start()
        Client = New TcpClient
        For tries = 1 To 100
            Try
                Client.Connect(Dns.GetHostAddresses(Dns.GetHostName)(0), 30)
                Exit For
            Catch ex As SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
        Form = DirectCast(Application.OpenForms(0), Form1)
    End Sub

    ' Sends one message and returns what reached the stand-in meanwhile.
    Function Send(ByVal message As String, Optional ByVal wait As Integer = 300) As String()
        Dim before = output.ToString.Length
        Dim bytes = Text.Encoding.ASCII.GetBytes(message)
        Client.GetStream.Write(bytes, 0, bytes.Length)
        Threading.Thread.Sleep(wait)
        Return output.ToString.Substring(before).Split(New String() {Environment.NewLine}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    Function Player() As iTunesApp
        Return New iTunesAppClass
    End Function
End Module
