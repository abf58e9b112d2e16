Imports System.IO
Imports System.IO.Ports
Imports System.Threading

Namespace ThinkGearNET
    ''' <summary>
    ''' Reads a ThinkGear headset on a serial port and raises ThinkGearChanged with the headset's
    ''' state after each valid packet.
    ''' </summary>
    Public Class ThinkGearWrapper
        Private Const SYNC As Integer = &HAA
        Private port As SerialPort
        Private ReadOnly state As New ThinkGearState

        Public Event ThinkGearChanged(ByVal sender As Object, ByVal e As ThinkGearChangedEventArgs)

        ''' <summary>
        ''' Opens the port, and with startReading reads its packets on a background thread. False
        ''' when the port cannot be opened.
        ''' </summary>
        Public Function Connect(ByVal portName As String, ByVal baudRate As Integer, ByVal startReading As Boolean) As Boolean
            Try
                port = New SerialPort(portName, baudRate)
                port.Open()
            Catch ex As Exception
                Return False
            End Try
            If startReading Then
                Dim stream As Stream = port.BaseStream
                Dim reader As New Thread(Sub() ReadPackets(stream))
                reader.IsBackground = True
                reader.Start()
            End If
            Return True
        End Function

        Public Sub Disconnect()
            If port IsNot Nothing Then port.Close()
        End Sub

        ''' <summary>
        ''' Reads packets until the stream ends or is closed. A packet is two sync bytes (0xAA), the
        ''' payload length (below 170), the payload and a checksum, the low byte of the inverted
        ''' sum of the payload bytes; a packet whose checksum does not match is dropped.
        ''' </summary>
        Public Sub ReadPackets(ByVal stream As Stream)
            Try
                Do
                    If NextByte(stream) <> SYNC OrElse NextByte(stream) <> SYNC Then Continue Do
                    Dim length As Integer
                    Do
                        length = NextByte(stream)
                    Loop While length = SYNC
                    If length > SYNC Then Continue Do

                    Dim payload(length - 1) As Byte
                    Dim sum As Integer = 0
                    For i As Integer = 0 To length - 1
                        payload(i) = CByte(NextByte(stream))
                        sum += payload(i)
                    Next
                    If (Not sum And &HFF) = NextByte(stream) Then
                        ParsePayload(payload)
                        RaiseEvent ThinkGearChanged(Me, New ThinkGearChangedEventArgs(state))
                    End If
                Loop
            Catch ex As IOException
            Catch ex As ObjectDisposedException
            End Try
        End Sub

        Private Shared Function NextByte(ByVal stream As Stream) As Integer
            Dim value As Integer = stream.ReadByte()
            If value < 0 Then Throw New EndOfStreamException()
            Return value
        End Function

        ''' <summary>
        ''' Codes below 0x80 carry one value byte; from 0x80 up the next byte gives the value's
        ''' length. Codes not read here, such as 0x80 (raw wave), are skipped.
        ''' </summary>
        Private Sub ParsePayload(ByVal payload As Byte())
            Dim i As Integer = 0
            Do While i < payload.Length
                Dim code As Byte = payload(i)
                Dim length As Integer = 1
                If code >= &H80 Then
                    i += 1
                    length = payload(i)
                End If
                i += 1
                Select Case code
                    Case &H2 : state.PoorSignal = payload(i)
                    Case &H4 : state.Attention = payload(i)
                    Case &H5 : state.Meditation = payload(i)
                    Case &H16 : state.BlinkStrength = payload(i)
                    Case &H83
                        ' Eight 3-byte powers: delta, theta, low and high alpha, low and high beta,
                        ' low and mid gamma.
                        state.Delta = Power(payload, i)
                        state.Theta = Power(payload, i + 3)
                        state.Alpha1 = Power(payload, i + 6)
                        state.Alpha2 = Power(payload, i + 9)
                        state.Beta1 = Power(payload, i + 12)
                        state.Beta2 = Power(payload, i + 15)
                        state.Gamma1 = Power(payload, i + 18)
                        state.Gamma2 = Power(payload, i + 21)
                End Select
                i += length
            Loop
        End Sub

        ''' <summary>
        ''' A 3-byte big-endian unsigned value.
        ''' </summary>
        Private Shared Function Power(ByVal payload As Byte(), ByVal offset As Integer) As Integer
            Return CInt(payload(offset)) << 16 Or CInt(payload(offset + 1)) << 8 Or payload(offset + 2)
        End Function
    End Class
End Namespace
