Imports System.Data.SqlClient


Module Module1

    ''' <summary>
    ''' Module fields are shared application-wide and stay Nothing until assigned.
    ''' </summary>
    Public BaseDatos As String
    Public Servidor As String
    Public Usuario As String
    Public Pass As String

End Module
