' Stand-in for the InTheHand.Net Bluetooth API (the served package lacks the members 002 calls):
' a machine with no Bluetooth radio, so discovery finds no device and there is no primary radio.

Namespace InTheHand.Net.Sockets

    Public Class BluetoothDeviceInfo
        Public Property DeviceName As String
        Public Property DeviceAddress As String
    End Class

    Public Class BluetoothClient
        ''' <summary>
        ''' With no radio no device answers, so the list is always empty.
        ''' </summary>
        Public Function DiscoverDevices(ByVal maxDevices As Integer, ByVal authenticated As Boolean, ByVal remembered As Boolean, ByVal unknown As Boolean, ByVal discoverableOnly As Boolean) As BluetoothDeviceInfo()
            Return New BluetoothDeviceInfo() {}
        End Function
    End Class

End Namespace

Namespace InTheHand.Net.Bluetooth

    Public Class BluetoothRadio
        ''' <summary>
        ''' Nothing: this machine has no Bluetooth radio.
        ''' </summary>
        Public Shared ReadOnly Property PrimaryRadio As BluetoothRadio
            Get
                Return Nothing
            End Get
        End Property
    End Class

End Namespace
