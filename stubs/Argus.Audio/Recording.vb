' Stand-in for Argus.Audio (microphone recording to a WAV file), which cannot be had here: there is
' no sound device. The stand-in microphone is silent. StartRecording creates the file at Filename
' and StopRecording writes it as a PCM WAV of silent samples, in the set format, as long as the
' recording ran.

Public Class Recording

    Public Enum BitsPerSampleValue
        Bits16 = 16
    End Enum

    Public Enum ChannelValue
        Mono = 1
    End Enum

    Public Enum SamplesPerSecValue
        SamplesPerSec11025 = 11025
    End Enum

    Public Property BitsPerSample As BitsPerSampleValue = BitsPerSampleValue.Bits16
    Public Property Channels As ChannelValue = ChannelValue.Mono
    Public Property SamplesPerSecond As SamplesPerSecValue = SamplesPerSecValue.SamplesPerSec11025
    Public Property Filename As String

    Private ReadOnly clock As New Diagnostics.Stopwatch
    Private file As FileStream

    Public ReadOnly Property IsRecording As Boolean
        Get
            Return clock.IsRunning
        End Get
    End Property

    ''' <summary>Milliseconds recorded so far.</summary>
    Public ReadOnly Property TimeElapsed As Long
        Get
            Return clock.ElapsedMilliseconds
        End Get
    End Property

    ''' <summary>Bytes of samples recorded so far, as text.</summary>
    Public ReadOnly Property BytesInMemory As String
        Get
            Return DataBytes().ToString
        End Get
    End Property

    Private ReadOnly Property BlockAlign As Integer
        Get
            Return Channels * BitsPerSample \ 8
        End Get
    End Property

    Private Function DataBytes() As Integer
        Return CInt(clock.ElapsedMilliseconds * SamplesPerSecond \ 1000) * BlockAlign
    End Function

    Public Sub StartRecording()
        file = New FileStream(Filename, FileMode.Create)
        clock.Restart()
    End Sub

    Public Sub StopRecording()
        clock.Stop()
        Dim size As Integer = DataBytes()
        Using writer As New BinaryWriter(file, Text.Encoding.ASCII)
            writer.Write("RIFF".ToCharArray)
            writer.Write(36 + size)
            writer.Write("WAVEfmt ".ToCharArray)
            writer.Write(16)
            writer.Write(CShort(1))
            writer.Write(CShort(Channels))
            writer.Write(CInt(SamplesPerSecond))
            writer.Write(SamplesPerSecond * BlockAlign)
            writer.Write(CShort(BlockAlign))
            writer.Write(CShort(BitsPerSample))
            writer.Write("data".ToCharArray)
            writer.Write(size)
            writer.Write(New Byte(size - 1) {})
        End Using
        file = Nothing
    End Sub

End Class

''' <summary>A sound file to play back; the program only creates it.</summary>
Public Class AudioFile
End Class
