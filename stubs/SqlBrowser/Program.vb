' Stand-in for the SQL Server Browser service that each SQL Server runs. It listens on UDP port
' 1434 on loopback only and answers every request with the SQL Server Resolution Protocol reply
' for the instances named on its command line, e.g.
'   mono SqlBrowser.exe PC1\SQLEXPRESS=10.50.1600.1 PC1\MSSQLSERVER=9.00.5000
Imports System.Net
Imports System.Net.Sockets
Imports System.Text

Public Module Program

    Public Sub Main(ByVal args() As String)
        Dim text As New StringBuilder
        For Each arg In args
            Dim name = arg.Split("="c)(0)
            Dim version = arg.Substring(name.Length).TrimStart("="c)
            Dim parts = name.Split("\"c)
            Dim instance = If(parts.Length > 1, parts(1), "MSSQLSERVER")
            text.AppendFormat("ServerName;{0};InstanceName;{1};IsClustered;No;Version;{2};tcp;1433;;", parts(0), instance, version)
        Next
        Dim body = Encoding.ASCII.GetBytes(text.ToString)
        Dim reply(body.Length + 2) As Byte
        reply(0) = 5
        reply(1) = CByte(body.Length And &HFF)
        reply(2) = CByte(body.Length >> 8)
        body.CopyTo(reply, 3)
        Using server As New UdpClient(New IPEndPoint(IPAddress.Loopback, 1434))
            Do
                Dim client As IPEndPoint = Nothing
                server.Receive(client)
                server.Send(reply, reply.Length, client)
            Loop
        End Using
    End Sub

End Module
