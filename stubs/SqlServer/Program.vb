' Stand-in for Microsoft SQL Server: listens on 127.0.0.1:<port> and serves each client on its own thread.
' Usage: SqlServer <port> [npgsql connection string]
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Module Program
    Function Main(args As String()) As Integer
        If args.Length < 1 Then
            Console.Error.WriteLine("usage: SqlServer <port> [npgsql connection string]")
            Return 2
        End If
        Dim pg As New NpgsqlConnectionStringBuilder(If(args.Length > 1, args(1), "Host=127.0.0.1;Username=postgres;Password=postgres;Database=peace"))
        ' GETDATE() is the server's local time, as it is on SQL Server.
        If String.IsNullOrEmpty(pg.Timezone) Then pg.Timezone = TimeZoneInfo.Local.Id
        Dim listener As New TcpListener(IPAddress.Loopback, Integer.Parse(args(0)))
        listener.Start()
        Console.WriteLine("SQL Server stand-in listening on 127.0.0.1:" & args(0))
        Do
            Dim client = listener.AcceptTcpClient()
            Dim worker As New Thread(Sub() Call New Session(client, pg.ConnectionString).Run())
            worker.IsBackground = True
            worker.Start()
        Loop
    End Function
End Module
