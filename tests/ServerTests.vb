Imports System.Windows.Forms
Imports Xunit

' The program started once, one client that stays connected.
Public Class ServerTests
    ''' <summary>
    ''' xUnit builds a new instance for each test, and Start returns at once after its first run, so
    ''' every test here shares the one running program and the one connected client.
    ''' </summary>
    Public Sub New()
        Start()
    End Sub

    <Fact>
    Public Sub StartShowsTrayAndServesOneClient()
        Assert.False(Form.ShowInTaskbar)
        Assert.True(Form.tray.Visible)
        Assert.Equal("iTunesCtl", Form.tray.Text)
        Assert.Same(Form.traymenu, Form.tray.ContextMenuStrip)
        Assert.Equal("Beenden", Form.traymenu.Items(0).Text)
        Assert.True(Client.Connected)
        Assert.True(Form.thread.IsAlive)
    End Sub

    <Fact>
    Public Sub PlayPauseStop()
        Assert.Equal({"iTunes: Play"}, Send("1"))
        Assert.Equal({"iTunes: Pause"}, Send("2"))
        Assert.Equal({"iTunes: Stop"}, Send("3"))
    End Sub

    <Fact>
    Public Sub FadeOutThenFadeInBringsBackTheVolume()
        ' Player gives a fresh instance, but the volume field is shared, so this sets the level
        ' the program reads before it fades.
        Player.SoundVolume = 40
        Dim down = Send("4", 2000)
        ' From 40 the fade writes 39 down to 0, forty lines, then Pause; the 2000 ms wait leaves
        ' time for all of them to arrive.
        Assert.Equal(Enumerable.Range(0, 40).Reverse.Select(Function(v) "iTunes: SoundVolume = " & v).Concat({"iTunes: Pause"}), down)
        Dim up = Send("5", 2000)
        ' Fading in plays first, then climbs from 1 to 40, ending at the level the fade out began
        ' from.
        Assert.Equal({"iTunes: Play"}.Concat(Enumerable.Range(1, 40).Select(Function(v) "iTunes: SoundVolume = " & v)), up)
        Assert.Equal(40, Player.SoundVolume)
    End Sub

    <Fact>
    Public Sub MuteUnmute()
        Assert.Equal({"iTunes: Mute = True"}, Send("6"))
        Assert.True(Player.Mute)
        Assert.Equal({"iTunes: Mute = False"}, Send("7"))
        Assert.False(Player.Mute)
    End Sub

    <Fact>
    Public Sub FastForwardRewind()
        Assert.Equal({"iTunes: FastForward"}, Send("8"))
        Assert.Equal({"iTunes: Rewind"}, Send("9"))
    End Sub

    <Fact>
    Public Sub NextPreviousTrack()
        Assert.Equal({"iTunes: NextTrack"}, Send("10"))
        Assert.Equal({"iTunes: PreviousTrack"}, Send("11"))
    End Sub

    <Fact>
    Public Sub WrongMessagesReachNothingAndTheClientIsStillServed()
        ' A word, a number past 11 and one beyond Integer range each reach no player call; the
        ' final Send shows the same connection is still served.
        Assert.Empty(Send("play"))
        Assert.Empty(Send("12"))
        Assert.Empty(Send("99999999999"))
        Assert.Equal({"iTunes: Play"}, Send("1"))
    End Sub
End Class
