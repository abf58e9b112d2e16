' SQL Server stand-in (not SQL Server): a small TDS server on 127.0.0.1 that takes what the project's
' System.Data.SqlClient sends (login, SQL batches, sp_executesql, stored procedure calls, transaction
' requests) and hands the work on to PostgreSQL through Npgsql.
'   dotnet SqlServerStandIn.dll [port (1433)] [PostgreSQL host (127.0.0.1)] [PostgreSQL port (5432)]
Imports System.Net
Imports System.Threading

Module Program
    Public PgHost As String = "127.0.0.1"
    Public PgPort As Integer = 5432

    Sub Main(args As String())
        Dim port As Integer = If(args.Length > 0, CInt(args(0)), 1433)
        If args.Length > 1 Then PgHost = args(1)
        If args.Length > 2 Then PgPort = CInt(args(2))
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("SQL Server stand-in on 127.0.0.1:" & port & ", PostgreSQL at " & PgHost & ":" & PgPort)
        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            Dim session As New TdsSession(client)
            Dim t As New Thread(AddressOf session.Run)
            t.IsBackground = True
            t.Start()
        Loop
    End Sub
End Module
