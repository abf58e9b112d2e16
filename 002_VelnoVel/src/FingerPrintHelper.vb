Imports System.Net.NetworkInformation
Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Identifies this PC to the licence service.
''' </summary>
Public Class FingerPrintHelper
    ''' <summary>
    ''' The SHA-256 hash, as hex text, of the machine name, the processor count and the address of
    ''' the first network card that is not the loopback.
    ''' </summary>
    Public Shared Function Value() As String
        Dim mac As String = NetworkInterface.GetAllNetworkInterfaces().
            Where(Function(n) n.NetworkInterfaceType <> NetworkInterfaceType.Loopback).
            Select(Function(n) n.GetPhysicalAddress().ToString()).FirstOrDefault()
        Dim machine As String = Environment.MachineName & "|" & Environment.ProcessorCount & "|" & mac
        Using sha As SHA256 = SHA256.Create()
            Return BitConverter.ToString(sha.ComputeHash(Encoding.UTF8.GetBytes(machine))).Replace("-", "")
        End Using
    End Function
End Class
