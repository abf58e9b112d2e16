Imports VelnoVel.ThinkGearNET

Public Class ThinkGearWrapperTests

    ' Poor signal 0, a raw wave value (skipped), the eight EEG powers, attention, meditation and a blink.
    Private Shared ReadOnly Payload As Byte() = {&H2, 0, &H80, 2, &H1, &H2, &H83, 24,
        0, 1, 2, 0, 0, 16, 0, 0, 3, 0, 0, 4, 0, 0, 5, 0, 0, 6, 0, 0, 7, 1, 0, 0,
        &H4, 48, &H5, 64, &H16, 90}

    ''' <summary>
    ''' Frames a payload as two &amp;HAA sync bytes, a length byte, the payload and the checksum's
    ''' low byte.
    ''' </summary>
    Private Shared Function Packet(ByVal payload As Byte(), ByVal checksum As Integer) As Byte()
        Return New Byte() {&HAA, &HAA, CByte(payload.Length)}.Concat(payload).Concat({CByte(checksum And &HFF)}).ToArray()
    End Function

    ''' <summary>
    ''' Collects the state text of each ThinkGearChanged event raised while ReadPackets reads the
    ''' stream.
    ''' </summary>
    Private Shared Function Read(ByVal stream As Byte()) As List(Of String)
        Dim states As New List(Of String)
        Dim wrapper As New ThinkGearWrapper
        AddHandler wrapper.ThinkGearChanged, Sub(sender, e) states.Add(e.ThinkGearState.ToString())
        wrapper.ReadPackets(New MemoryStream(stream))
        Return states
    End Function

    <Fact>
    Public Sub GoodPacketGivesEveryValue()
        ' The checksum is the bitwise Not of the payload's byte sum; Packet keeps its low byte.
        Dim checksum As Integer = Not Payload.Sum(Function(b) CInt(b))
        ' A stray byte and a third sync byte come before the packet.
        Dim states = Read(New Byte() {&H17, &HAA}.Concat(Packet(Payload, checksum)).ToArray())

        ' Exactly one event: the leading stray bytes raise none.
        Assert.Equal(1, states.Count)
        Assert.Equal(String.Join(Environment.NewLine, "PoorSignal: 0", "Attention: 48", "Meditation: 64", "BlinkStrength: 90",
            "Delta: 258", "Theta: 16", "Alpha1: 3", "Alpha2: 4", "Beta1: 5", "Beta2: 6", "Gamma1: 7", "Gamma2: 65536"), states(0))
    End Sub

    <Fact>
    Public Sub PacketWithBadChecksumIsDropped()
        Dim checksum As Integer = Not Payload.Sum(Function(b) CInt(b))
        Dim attention As Byte() = {&H4, 77}
        ' The first packet's checksum is off by one; the second's payload sums to 4 + 77 = 81, so
        ' Not 81 is its right checksum.
        Dim stream = Packet(Payload, checksum + 1).Concat(Packet(attention, Not 81)).ToArray()

        Dim states = Read(stream)

        ' Only the good packet raises an event, and Delta 0 shows that none of the dropped
        ' packet's values reached the state.
        Assert.Equal(1, states.Count)
        Assert.Contains("Attention: 77", states(0))
        Assert.Contains("Delta: 0", states(0))
    End Sub

End Class
