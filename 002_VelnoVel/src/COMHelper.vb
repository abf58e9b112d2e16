Module COMHelper
    ''' <summary>
    ''' Drops the last character of a serial port name when it is not a digit, e.g. "COM5c" gives
    ''' "COM5"; other names are returned as they are.
    ''' </summary>
    Public Function RemoveLastNoNumericCharacter(ByVal portName As String) As String
        If portName <> "" AndAlso Not Char.IsDigit(portName, portName.Length - 1) Then
            Return portName.Remove(portName.Length - 1)
        End If
        Return portName
    End Function
End Module
