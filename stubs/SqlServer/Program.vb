' Stand-in for Microsoft SQL Server: listens for TDS clients (System.Data.SqlClient) on 127.0.0.1:1433
' and serves each connection with a TdsSession that hands the requests on to MariaDB.
' Settings (environment): DMS_TDS_PORT (1433), DMS_DB_HOST (127.0.0.1), DMS_DB_PORT (3307),
' DMS_DEFAULT_DB (DMSData: the login's default database), DMS_TDS_TRACE=1 logs every statement, DMS_TDS_DUMP=1 every reply.
Module Program
    Public DbHost As String = Env("DMS_DB_HOST", "127.0.0.1")
    Public DbPort As Integer = CInt(Env("DMS_DB_PORT", "3307"))
    Public DefaultDatabase As String = Env("DMS_DEFAULT_DB", "DMSData")
    Public Trace As Boolean = Env("DMS_TDS_TRACE", "") = "1"

    Function Env(name As String, def As String) As String
        Dim v = Environment.GetEnvironmentVariable(name)
        Return If(String.IsNullOrEmpty(v), def, v)
    End Function

    Sub Main()
        Dim port = CInt(Env("DMS_TDS_PORT", "1433"))
        Dim listeners As New List(Of TcpListener) From {New TcpListener(IPAddress.Loopback, port)}
        Try
            Dim v6 As New TcpListener(IPAddress.IPv6Loopback, port) : v6.Start() : listeners.Add(v6)
        Catch
        End Try
        listeners(0).Start()
        Console.WriteLine("TDS stand-in listening on 127.0.0.1:" & port & ", MariaDB at " & DbHost & ":" & DbPort)
        For Each l In listeners
            Dim lst = l
            Dim t As New Thread(Sub() Accept(lst)) With {.IsBackground = True}
            t.Start()
        Next
        Thread.Sleep(Timeout.Infinite)
    End Sub

    Sub Accept(l As TcpListener)
        Do
            Dim c = l.AcceptTcpClient()
            Dim s As New TdsSession(c)
            Dim t As New Thread(AddressOf s.Run) With {.IsBackground = True}
            t.Start()
        Loop
    End Sub

    Sub Log(msg As String)
        SyncLock GetType(Program)
            Console.WriteLine(Date.Now.ToString("HH:mm:ss.fff") & " " & msg)
        End SyncLock
    End Sub
End Module
