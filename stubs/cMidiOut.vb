' STAND-IN for the MIDI output device, which is not to be had here (.NET plays no MIDI): it plays
' nothing and only tells on the console which file it was asked to play and when it stops.
Friend Class cMidiOut

    Private m_Datei As String

    Public Sub Spiele(ByVal Datei As String, ByVal MID As NAudio.Midi.MidiFile)
        m_Datei = Datei
        Console.WriteLine(" MIDI-OUT > Play " & Datei & " (" & MID.Tracks & " Tracks)")
    End Sub

    Public Sub Stoppe()
        Console.WriteLine(" MIDI-OUT > Stop " & m_Datei)
    End Sub

End Class
