''' <summary>
''' Wave playback through the system's sound player, and MIDI files read with NAudio and handed to
''' the MIDI output device.
''' </summary>
Public Class cFastVGASound

    Private m_Wave As Media.SoundPlayer
    Private m_MID As NAudio.Midi.MidiFile
    Private m_MIDDatei As String
    Private ReadOnly m_MidiOut As New cMidiOut

    Public Sub SpieleWave(ByVal Datei As String, ByVal Schleife As Boolean)
        StoppeWave()
        m_Wave = New Media.SoundPlayer(cFastVGA.Pfad(Datei))
        If Schleife Then m_Wave.PlayLooping() Else m_Wave.Play()
    End Sub

    Public Sub StoppeWave()
        If m_Wave Is Nothing Then Exit Sub
        m_Wave.Stop()
        m_Wave.Dispose()
        m_Wave = Nothing
    End Sub

    ''' <summary>
    ''' Reads the whole file; one that is not a standard MIDI file fails here.
    ''' </summary>
    Public Sub LeseMID(ByVal Datei As String)
        m_MID = New NAudio.Midi.MidiFile(cFastVGA.Pfad(Datei), False)
        m_MIDDatei = Datei
    End Sub

    Public Sub SpieleMID()
        m_MidiOut.Spiele(m_MIDDatei, m_MID)
    End Sub

    Public Sub StoppeMID()
        m_MidiOut.Stoppe()
    End Sub

    Public Sub LoescheMID()
        m_MID = Nothing
        m_MIDDatei = Nothing
    End Sub

End Class
