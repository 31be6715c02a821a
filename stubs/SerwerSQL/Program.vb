' Stand-in for SQL Server: a TDS 7.4 server on 127.0.0.1 that hands every client connection to one
' PostgreSQL connection (Npgsql) opened with the client's LOGIN7 database, user and password.
' Settings (environment): SERWERSQL_PORT (TDS port, default 1433), SERWERSQL_PGHOST and
' SERWERSQL_PGPORT (PostgreSQL, default 127.0.0.1:5432).

Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Module Program
    Public PgHost As String = If(Environment.GetEnvironmentVariable("SERWERSQL_PGHOST"), "127.0.0.1")
    Public PgPort As Integer = CInt(If(Environment.GetEnvironmentVariable("SERWERSQL_PGPORT"), "5432"))

    Sub Main()
        Dim port As Integer = CInt(If(Environment.GetEnvironmentVariable("SERWERSQL_PORT"), "1433"))
        Dim nasluch As New TcpListener(IPAddress.Loopback, port)
        nasluch.Start()
        Console.WriteLine("SerwerSQL: TDS on 127.0.0.1:" & port & ", PostgreSQL " & PgHost & ":" & PgPort)
        Do
            Dim klient As TcpClient = nasluch.AcceptTcpClient()
            Dim watek As New Thread(Sub() Call New Sesja(klient).Obsluz()) With {.IsBackground = True}
            watek.Start()
        Loop
    End Sub
End Module
