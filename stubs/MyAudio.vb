' Stand-in for My.Computer.Audio of Visual Basic's runtime. Under Mono the runtime's Audio.Play
' loads the file on a thread-pool thread, where a missing file ends the whole process. This one
' loads the file on the caller's thread, so the error reaches the caller's Catch.
Namespace My
    Partial Friend Class MyComputer
        Public Shadows ReadOnly Property Audio As New SyncAudio
    End Class

    Friend Class SyncAudio
        Public Sub Play(location As String)
            Dim player As New System.Media.SoundPlayer(location)
            player.Load()
            player.Play()
        End Sub
    End Class
End Namespace
