Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports iTunesLib


''' <summary>
''' Runs a tray-only remote control that accepts TCP clients one at a time and turns numeric text
''' messages into iTunes commands. Form1_Load starts tMain on a separate thread. tMain reads each
''' message, converts it to a number and calls the matching method on the iTunes COM object. The
''' fade-out and fade-in commands share vol_act_old, so a fade-in restores the level saved by the
''' last fade-out. Closing through the tray menu clears loop_act and aborts the thread.
''' </summary>
Public Class Form1

    'globale Variablen deklarieren
    Public thread As Threading.Thread
    ''' <summary>
    ''' Holds the volume saved by fade-out and used as the target for fade-in. It stays 0 until a
    ''' fade-out has run, so a fade-in before that only starts playback.
    ''' </summary>
    Public vol_act_old As Integer
    ''' <summary>
    ''' Keeps the server loop running; the close menu item clears it.
    ''' </summary>
    Public loop_act As Boolean

    'Anwendungsstart
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.WindowState = FormWindowState.Minimized
        ' The server runs on its own thread because AcceptTcpClient and Read block, and the form
        ' must stay responsive.
        thread = New Threading.Thread(AddressOf tMain)
        Me.tray.ContextMenuStrip = Me.traymenu
        tray.Text = "iTunesCtl"
        tray.Visible = True
        loop_act = True
        thread.Start()
    End Sub

    'Server
    Sub tMain()
        Dim client As TcpClient
        Dim hostAddresses As IPAddress() = Dns.GetHostAddresses(Dns.GetHostName) 'Host holen (freies interface)
        ' Listens on port 30 of the first IPv4 address resolved for the host name.
        Dim listen As TcpListener = New TcpListener(Array.Find(hostAddresses, Function(a) a.AddressFamily = AddressFamily.InterNetwork), 30) 'lauschen auf Port 30 (erste IPv4-Adresse)
        listen.Start() 'Panzer ins rollen bringen
        ' Blocks until the first client connects; only this client is served until it disconnects.
        client = listen.AcceptTcpClient 'es kann los gehen

        Do
            Dim stream As NetworkStream = client.GetStream 'warten auf was vom Client
            ' A new iTunes COM object is created for every received message.
            Dim itAppobj As iTunesApp = New iTunesAppClass 'Instanz bilden
            Dim itTmp As Byte()
            Dim anweisung As Integer
            Dim i, ii As Integer

            ReDim itTmp(client.ReceiveBufferSize) ' Buffer
            ' A read of zero bytes means the peer closed, so the client is dropped and the server
            ' waits for the next one.
            If stream.Read(itTmp, 0, client.ReceiveBufferSize) <= 0 Then
                client.Close() 'Client weg: auf den naechsten warten
                client = listen.AcceptTcpClient
                Continue Do
            End If
            Try
                ' Decodes the whole buffer as ASCII and converts it to a number. Text that fails
                ' to convert becomes 0, which matches no case and is ignored.
                anweisung = CInt(ASCIIEncoding.ASCII.GetString(itTmp))
            Catch ex As InvalidCastException
                anweisung = 0
            Catch ex As OverflowException
                anweisung = 0
            End Try

            Select Case anweisung
                Case 1  'iTunes Play
                    itAppobj.Play()
                Case 2  'iTunes Pause
                    itAppobj.Pause()
                Case 3  'iTunes Stop
                    itAppobj.Stop()
                Case 4  'iTunes fade out
                    vol_act_old = itAppobj.SoundVolume
                    i = vol_act_old
                    ' Lowers the volume by one step every 25 ms, then pauses. For example, a
                    ' volume of 50 reaches 0 after 50 steps, about 1.25 s.
                    For ii = 1 To vol_act_old
                        itAppobj.SoundVolume = i - 1
                        i = i - 1
                        Threading.Thread.Sleep(25)
                    Next
                    itAppobj.Pause()
                Case 5  'iTunes fade in
                    Dim i2 As Integer = 0
                    itAppobj.Play()
                    ' Starts playback, then raises the volume from 1 back to the saved level at
                    ' the same pace.
                    For ii = 1 To vol_act_old
                        itAppobj.SoundVolume = i2 + 1
                        i2 = i2 + 1
                        Threading.Thread.Sleep(25)
                    Next
                Case 6  'iTunes Mute
                    itAppobj.Mute = True
                Case 7  'iTunes UnMute
                    itAppobj.Mute = False
                Case 8  'iTunes fast forward
                    itAppobj.FastForward()
                Case 9  'iTunes rewind
                    itAppobj.Rewind()
                Case 10 'iTunes next track
                    itAppobj.NextTrack()
                Case 11 'iTunes previous track
                    itAppobj.PreviousTrack()
                Case Else
            End Select
            stream.Flush()
        Loop While (loop_act)
        client.Close()
        listen.Stop()

    End Sub

    'TrayIcon-Events
    Private Sub tray_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tray.MouseDoubleClick
        Select Case e.Button
            Case MouseButtons.Right
                ' Opens the tray menu on a right-button double-click.
                traymenu.Show()
            Case Else
        End Select
    End Sub

    Private Sub traymenu_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles traymenu.ItemClicked
        Select Case e.ClickedItem.Name
            Case "close_item"
                ' Stops the loop and aborts the server thread, which may be blocked waiting for a
                ' client or data, before closing the form.
                loop_act = False
                thread.Abort()
                Me.Close()
                Application.Exit()
            Case Else
        End Select
    End Sub

End Class
