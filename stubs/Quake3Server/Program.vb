' Stand-in for a Quake III Arena server, which this machine lacks. It answers each UDP packet
' holding "getstatus" with a status reply made from its command line:
'   Quake3Server <port> <host name> <map> <max clients> [<score> <ping> <name>]...
Imports System.Net
Imports System.Net.Sockets
Imports System.Text

Module Program

    Sub Main(ByVal args As String())
        Dim reply As New StringBuilder()
        reply.Append(New String(ChrW(255), 4)).Append("statusResponse" & vbLf)
        reply.Append("\sv_hostname\" & args(1) & "\mapname\" & args(2) & "\sv_maxclients\" & args(3) & "\g_gametype\0" & vbLf)
        For i As Integer = 4 To args.Length - 3 Step 3
            reply.Append(args(i) & " " & args(i + 1) & " """ & args(i + 2) & """" & vbLf)
        Next
        ' Built once, so each answer goes out at once: the client waits only a few milliseconds.
        Dim replyBytes As Byte() = Encoding.GetEncoding(28591).GetBytes(reply.ToString())

        Dim server As New UdpClient(New IPEndPoint(IPAddress.Loopback, Integer.Parse(args(0))))
        Console.WriteLine("listening on 127.0.0.1:" & args(0))
        Do
            Dim client As New IPEndPoint(IPAddress.Any, 0)
            Dim request As Byte() = server.Receive(client)
            If Encoding.ASCII.GetString(request).Contains("getstatus") Then
                server.Send(replyBytes, replyBytes.Length, client)
            End If
        Loop
    End Sub

End Module
