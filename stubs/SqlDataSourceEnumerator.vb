' Stand-in for the framework's System.Data.Sql.SqlDataSourceEnumerator, whose GetDataSources
' Mono leaves unimplemented. Compiled into the program when it is not built on Windows.
' In place of the framework's network broadcast it asks one host: it sends the SQL Server
' Resolution Protocol request for all instances (0x03) to UDP port 1434 of the host named by the
' environment variable SQLBROWSER_HOST (localhost where it is unset), and lists the instances of
' the reply. With no answer within a few seconds the table has no rows.
Namespace Global.System.Data.Sql

    Public NotInheritable Class SqlDataSourceEnumerator

        Public Shared ReadOnly Instance As New SqlDataSourceEnumerator

        Private Sub New()
        End Sub

        Public Function GetDataSources() As DataTable
            Dim table As New DataTable("SqlDataSources")
            For Each name In {"ServerName", "InstanceName", "IsClustered", "Version"}
                table.Columns.Add(name)
            Next
            Dim host = Environment.GetEnvironmentVariable("SQLBROWSER_HOST")
            If String.IsNullOrEmpty(host) Then host = "localhost"
            Dim reply As Byte()
            Using client As New Net.Sockets.UdpClient(Net.Sockets.AddressFamily.InterNetwork)
                client.Client.ReceiveTimeout = 3000
                Try
                    client.Send({CByte(3)}, 1, host, 1434)
                    reply = client.Receive(Nothing)
                Catch ex As Net.Sockets.SocketException
                    Return table
                End Try
            End Using
            ' SVR_RESP: 0x05, a 2-byte little-endian length, then "key;value;..." with ";;" after
            ' each instance.
            If reply.Length < 3 OrElse reply(0) <> 5 Then Return table
            Dim size = Math.Min(reply(1) Or (CInt(reply(2)) << 8), reply.Length - 3)
            Dim answer = Text.Encoding.ASCII.GetString(reply, 3, size)
            For Each server In answer.Split(New String() {";;"}, StringSplitOptions.RemoveEmptyEntries)
                Dim fields = server.Split(";"c)
                Dim row = table.NewRow()
                For i = 0 To fields.Length - 2 Step 2
                    If table.Columns.Contains(fields(i)) Then row(fields(i)) = fields(i + 1)
                Next
                table.Rows.Add(row)
            Next
            Return table
        End Function

    End Class

End Namespace
