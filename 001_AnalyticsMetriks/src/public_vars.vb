' Shares one copy of each value program-wide as public module fields, which any code can read or
' change.
Imports System.Data.SqlClient


Module public_vars

    Public BaseDatos As String
    Public Servidor As String
    Public Usuario As String
    Public Pass As String
    Public passw As String
    Public img As String
    Public VideoBd As String
    Public CompanyBd As String
    Public ProyectBd As String
    Public ReferenceBd As String
    Public videoRuta As String
    ''' <summary>
    ''' Until set, strings start as Nothing, flags as False and estate_video as 0.
    ''' </summary>
    Public val_save As Boolean
    Public valFull As Boolean
    Public estate_video As Integer
    Public conOk As Boolean
    Public LastId As String

End Module
