''' <summary>
''' Main window that listens for TCP connections and turns each received message into a patient
''' file. Load reads the settings through Get_Sys and calls Start_Listen; closing the option dialog
''' calls Start_Listen again, and it reopens the listener only when the port number has changed.
''' Each accepted connection runs its own Receive_Orca. Receive_Orca splits the stream at EOT bytes,
''' decodes each message into the shared strReceiveData using the encode setting, and calls
''' Put_Kanjya. Put_Kanjya parses the message, writes the file and updates lblStatus, and only then
''' is the ACK sent.
''' </summary>
Public Class frmMain

    Private lsnOrca As Net.Sockets.TcpListener
    ''' <summary>
    ''' -1 lets the first Start_Listen get past its check for any port setting other than -1.
    ''' </summary>
    Private intListenPort As Integer = -1
    Private strListen As String = ""

    Private Sub cmdOption_Click(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs) _
                                Handles cmdOption.Click

        Using frm As New frmOption
            frm.ShowDialog(Me)
        End Using

        Start_Listen()

    End Sub

    Private Sub frmMain_Load(ByVal sender As System.Object, _
                             ByVal e As System.EventArgs) _
                             Handles MyBase.Load

        Dim intResult As Integer = 0

        intResult = Get_Sys()

        Start_Listen()

    End Sub
    '****************************************************************
    '*  機能      :ORCAからの受信待ち開始
    '*  機能説明  :ポート番号が変わった時だけ待ち受けをやり直す
    '****************************************************************
    Private Sub Start_Listen()

        If intListenPort = intPortNumber Then Exit Sub
        ' The port is recorded before it is opened, so a port that failed to open is not retried
        ' until the setting changes.
        intListenPort = intPortNumber

        ' Stopping the old listener makes its pending AcceptTcpClientAsync throw, which ends that
        ' Accept_Orca loop through its Catch.
        If lsnOrca IsNot Nothing Then lsnOrca.Stop()
        lsnOrca = Nothing

        If intPortNumber = 0 Then
            strListen = "ポート番号が設定されていません"
        Else
            Try
                lsnOrca = New Net.Sockets.TcpListener(Net.IPAddress.Any, intPortNumber)
                lsnOrca.Start()
                strListen = "ポート " & intPortNumber & " で受信待ち"
                Accept_Orca(lsnOrca)
            Catch ex As Exception
                lsnOrca = Nothing
                strListen = "ポート " & intPortNumber & " を開けません:" & ex.Message
            End Try
        End If
        lblStatus.Text = strListen

    End Sub

    Private Async Sub Accept_Orca(ByVal lsn As Net.Sockets.TcpListener)

        Try
            Do
                ' Receive_Orca is an Async Sub and is not awaited, so this loop goes back to
                ' accepting while that connection is still being served.
                Receive_Orca(Await lsn.AcceptTcpClientAsync())
            Loop
        Catch ex As Exception
            ' The listener was stopped.
        End Try

    End Sub
    '****************************************************************
    '*  機能      :ORCAからの受信
    '*  機能説明  :EOT(&H04)までを1電文とし、処理後にACK(&H06)を返す
    '****************************************************************
    Private Async Sub Receive_Orca(ByVal tcpOrca As Net.Sockets.TcpClient)

        Dim bytBuf(4095) As Byte
        Dim msData As New IO.MemoryStream
        Dim intLen As Integer

        Try
            Using tcpOrca
                Dim nsOrca As Net.Sockets.NetworkStream = tcpOrca.GetStream
                Do
                    intLen = Await nsOrca.ReadAsync(bytBuf, 0, bytBuf.Length)
                    ' One read may hold part of a message or several messages; msData carries
                    ' bytes across reads until an EOT arrives.
                    For i As Integer = 0 To intLen - 1
                        If bytBuf(i) <> &H4 Then
                            msData.WriteByte(bytBuf(i))
                        Else
                            strReceiveData = Get_Encoding().GetString(msData.ToArray)
                            msData.SetLength(0)
                            Put_Kanjya()
                            ' The ACK goes out only after Put_Kanjya returns, so the sender waits
                            ' until the file has been written.
                            Await nsOrca.WriteAsync(New Byte() {&H6}, 0, 1)
                        End If
                    Next
                Loop While intLen > 0
            End Using
        Catch ex As Exception
            ' ORCA closed the connection.
        End Try

    End Sub

    Private Function Get_Encoding() As System.Text.Encoding

        ' 1 picks EUC-JP and 3 picks UTF-8; any other value, including 2, falls through to
        ' Shift_JIS.
        If intEncode = 1 Then
            Return System.Text.Encoding.GetEncoding("EUC-JP")
        ElseIf intEncode = 3 Then
            Return System.Text.Encoding.UTF8
        End If
        Return System.Text.Encoding.GetEncoding("Shift_JIS")

    End Function
    '****************************************************************
    '*  機能      :受信した患者データのファイル出力
    '****************************************************************
    Private Sub Put_Kanjya()

        Dim intResult As Integer

        intResult = Set_KanjyaInfo(strReceiveData)
        ' Nothing is written when parsing fails or the message has no patient code, but the label
        ' below is updated in every case.
        If intResult = 0 AndAlso strNowkanjyaCode.Length > 0 Then
            If Put_OutFile() <> 0 Then Log_Write("エラー発生:Put_OutFile", strNowkanjyaCode)
        End If

        lblStatus.Text = strListen & vbCrLf & "受信 " & Now.ToString("HH:mm:ss") & " " & _
                         If(intResult = 0, strNowClaimKubun, "エラー") & " " & strNowkanjyaCode & " " & strNowKanjyaName

    End Sub

End Class
