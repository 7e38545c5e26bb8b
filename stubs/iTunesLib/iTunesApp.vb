' Stand-in for iTunes' COM library iTunesLib: iTunes is not on these machines.
' It plays nothing; it keeps the one player's volume and mute, shared by all
' instances as each COM instance speaks to the one running iTunes, and writes
' each call that reaches it to standard output.
Public Interface iTunesApp
    Sub Play()
    Sub Pause()
    Sub [Stop]()
    Sub FastForward()
    Sub Rewind()
    Sub NextTrack()
    Sub PreviousTrack()
    Property SoundVolume() As Integer
    Property Mute() As Boolean
End Interface

Public Class iTunesAppClass
    Implements iTunesApp

    Private Shared volume As Integer = 100
    Private Shared muted As Boolean = False

    Private Shared Sub Report(ByVal text As String)
        System.Console.WriteLine("iTunes: " & text)
    End Sub

    Public Sub Play() Implements iTunesApp.Play
        Report("Play")
    End Sub

    Public Sub Pause() Implements iTunesApp.Pause
        Report("Pause")
    End Sub

    Public Sub [Stop]() Implements iTunesApp.Stop
        Report("Stop")
    End Sub

    Public Sub FastForward() Implements iTunesApp.FastForward
        Report("FastForward")
    End Sub

    Public Sub Rewind() Implements iTunesApp.Rewind
        Report("Rewind")
    End Sub

    Public Sub NextTrack() Implements iTunesApp.NextTrack
        Report("NextTrack")
    End Sub

    Public Sub PreviousTrack() Implements iTunesApp.PreviousTrack
        Report("PreviousTrack")
    End Sub

    Public Property SoundVolume() As Integer Implements iTunesApp.SoundVolume
        Get
            Return volume
        End Get
        Set(ByVal value As Integer)
            volume = value
            Report("SoundVolume = " & value)
        End Set
    End Property

    Public Property Mute() As Boolean Implements iTunesApp.Mute
        Get
            Return muted
        End Get
        Set(ByVal value As Boolean)
            muted = value
            Report("Mute = " & value)
        End Set
    End Property
End Class
