' Stand-in for the Windows Media Player type library (WMPLib): the media, playlist, controls and
' settings types that the AxWMPLib stand-in hands out. The real ones are COM types, and there is no
' COM here. A media item reads its length from the file's RIFF header; nothing is decoded.

Namespace WMPLib

    Public Interface IWMPMedia
        ReadOnly Property duration As Double
    End Interface

    Public Interface IWMPPlaylist
        Sub appendItem(ByVal pIWMPMedia As IWMPMedia)
    End Interface

    Public Interface IWMPControls
        Sub play()
        Sub pause()
        Sub [stop]()
        Sub [next]()
        Property currentPosition As Double
    End Interface

    Public Interface IWMPSettings
        Property volume As Integer
        Property mute As Boolean
    End Interface

    Friend Class Media
        Implements IWMPMedia

        Public ReadOnly sourceURL As String
        Private ReadOnly _duration As Double

        Public Sub New(ByVal url As String)
            sourceURL = url
            _duration = ReadRiffDuration(url)
        End Sub

        Public ReadOnly Property duration As Double Implements IWMPMedia.duration
            Get
                Return _duration
            End Get
        End Property

        ' WAV: data size / byte rate of the fmt chunk. AVI: microseconds per frame times total
        ' frames of the avih header. 0 when the file is missing or has neither.
        Private Shared Function ReadRiffDuration(ByVal url As String) As Double
            Try
                Using r As New BinaryReader(File.OpenRead(url), Text.Encoding.ASCII)
                    If New String(r.ReadChars(4)) <> "RIFF" Then Return 0
                    r.ReadInt32()
                    r.ReadChars(4)
                    Dim byteRate As Long = 0
                    Do While r.BaseStream.Position + 8 <= r.BaseStream.Length
                        Dim id As String = New String(r.ReadChars(4))
                        Dim size As Long = r.ReadUInt32()
                        Dim start As Long = r.BaseStream.Position
                        Select Case id
                            Case "LIST"
                                r.ReadChars(4) ' list type; its chunks are read in turn
                                Continue Do
                            Case "fmt "
                                r.ReadInt32()
                                r.ReadInt32()
                                byteRate = r.ReadUInt32()
                            Case "data"
                                If byteRate > 0 Then Return size / byteRate
                            Case "avih"
                                Dim microSecPerFrame As Long = r.ReadUInt32()
                                r.ReadBytes(12)
                                Return microSecPerFrame * CDbl(r.ReadUInt32()) / 1000000.0
                        End Select
                        r.BaseStream.Position = start + size + (size And 1)
                    Loop
                End Using
            Catch ex As Exception
            End Try
            Return 0
        End Function
    End Class

    Friend Class Playlist
        Implements IWMPPlaylist

        Public ReadOnly Items As New List(Of IWMPMedia)

        Public Sub appendItem(ByVal pIWMPMedia As IWMPMedia) Implements IWMPPlaylist.appendItem
            Items.Add(pIWMPMedia)
        End Sub
    End Class

End Namespace
