' Stand-in for SQL Server, for running BeautyParlor here: answers the SQL Browser query for
' instance SQLEXPRESS, speaks TDS 7.4 to SqlClient on 127.0.0.1 and hands each statement on to a
' private MariaDB instance (started by start.sh). Not SQL Server: only what the program needs.
'
' Usage: dotnet SqlServer.dll [--port 14330] [--socket <MariaDB unix socket>]
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports MySqlConnector

Module Program
    Public TdsPort As Integer = 14330
    Public MariaSocket As String = ""
    Public Const InstanceName As String = "SQLEXPRESS"

    Sub Main(args As String())
        For i = 0 To args.Length - 2
            If args(i) = "--port" Then TdsPort = CInt(args(i + 1))
            If args(i) = "--socket" Then MariaSocket = args(i + 1)
        Next
        If MariaSocket = "" Then Throw New ArgumentException("--socket <MariaDB socket> is required")

        ' SQL Server always has master; MariaDB gets an empty database of that name.
        Using c = Session.OpenMaria("")
            Using cmd = New MySqlCommand("CREATE DATABASE IF NOT EXISTS master", c)
                cmd.ExecuteNonQuery()
            End Using
        End Using

        Dim browser = New Thread(AddressOf BrowserLoop) With {.IsBackground = True}
        browser.Start()

        Dim listener = New TcpListener(IPAddress.Loopback, TdsPort)
        listener.Start()
        Log("listening on 127.0.0.1:" & TdsPort & ", MariaDB at " & MariaSocket)
        Do
            Dim client = listener.AcceptTcpClient()
            Dim t = New Thread(Sub()
                                   Dim session As New Session(client)
                                   session.Run()
                               End Sub) With {.IsBackground = True}
            t.Start()
        Loop
    End Sub

    ' SQL Browser (SSRP): a request 0x02/0x03 (all instances) or 0x04 + instance name gets
    ' 0x05, UInt16 LE length, "ServerName;...;tcp;PORT;;".
    Sub BrowserLoop()
        Try
            Using udp = New UdpClient(New IPEndPoint(IPAddress.Loopback, 1434))
                Do
                    Dim from As New IPEndPoint(IPAddress.Any, 0)
                    Dim req = udp.Receive(from)
                    If req.Length = 0 Then Continue Do
                    If req(0) = 4 Then
                        Dim name = Encoding.ASCII.GetString(req, 1, req.Length - 1).TrimEnd(ChrW(0))
                        If Not name.Equals(InstanceName, StringComparison.OrdinalIgnoreCase) Then Continue Do
                    ElseIf req(0) <> 2 AndAlso req(0) <> 3 Then
                        Continue Do
                    End If
                    Dim text = "ServerName;" & Dns.GetHostName() & ";InstanceName;" & InstanceName &
                               ";IsClustered;No;Version;10.0.0.0;tcp;" & TdsPort & ";;"
                    Dim body = Encoding.ASCII.GetBytes(text)
                    Dim reply(body.Length + 2) As Byte
                    reply(0) = 5
                    reply(1) = CByte(body.Length And &HFF)
                    reply(2) = CByte(body.Length >> 8)
                    Array.Copy(body, 0, reply, 3, body.Length)
                    udp.Send(reply, reply.Length, from)
                Loop
            End Using
        Catch ex As Exception
            Log("SQL Browser on UDP 127.0.0.1:1434 stopped: " & ex.Message)
        End Try
    End Sub

    Private ReadOnly LogLock As New Object
    Sub Log(msg As String)
        SyncLock LogLock
            Console.WriteLine(DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & msg)
            Console.Out.Flush()
        End SyncLock
    End Sub
End Module
