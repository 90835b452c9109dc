' Stand-in for ORCA's sending part, which is not on these machines: sends a CLAIM message file
' over TCP, encoded as the Encode setting names it (1 EUC-JP, 2 Shift_JIS, 3 UTF-8) and ended
' by EOT, prints the reply and exits non-zero when it is no ACK.
' Usage: OrcaSender <message file> <port> [1|2|3, default 2] [host, default localhost]
Module Program

    Function Main(ByVal args() As String) As Integer
        If args.Length < 2 Then
            Console.Error.WriteLine("usage: OrcaSender <message file> <port> [1|2|3] [host]")
            Return 2
        End If

        Dim strCode As String = If(args.Length > 2, args(2), "2")
        Dim encMessage As System.Text.Encoding = _
            System.Text.Encoding.GetEncoding(If(strCode = "1", "EUC-JP", If(strCode = "3", "UTF-8", "Shift_JIS")))
        Dim bytMessage() As Byte = encMessage.GetBytes(IO.File.ReadAllText(args(0)))

        Using tcpOrca As New Net.Sockets.TcpClient(If(args.Length > 3, args(3), "localhost"), Integer.Parse(args(1)))
            Dim nsOrca As Net.Sockets.NetworkStream = tcpOrca.GetStream
            nsOrca.Write(bytMessage, 0, bytMessage.Length)
            nsOrca.WriteByte(&H4)
            Dim intReply As Integer = nsOrca.ReadByte
            Console.WriteLine(If(intReply = &H6, "ACK", "no ACK: " & intReply))
            Return If(intReply = &H6, 0, 1)
        End Using
    End Function

End Module
