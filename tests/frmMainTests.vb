Imports System.Text

' Sends messages to frmMain as the program starts it: the settings from the .ini, then Load.
Public Class frmMainTests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets its own folder under the temp folder; Dispose deletes the parent of
    ''' out, so anything written beside out is removed too.
    ''' </summary>
    Private ReadOnly strOut As String = IO.Path.Combine(IO.Path.GetTempPath(), "kanjya" & Guid.NewGuid.ToString("N"), "out")
    Private ReadOnly strRegist As String = IO.File.ReadAllText(IO.Path.Combine(IO.Path.GetDirectoryName(GetType(frmMainTests).Assembly.Location), "regist.xml"))
    Private ReadOnly frm As frmMain
    ' What Application.Run gives the program: awaits come back on the window's thread. xunit's
    ' own context would wait for the connection's Async Sub after the test, with nothing pumping.
    Private ReadOnly ctxForm As New System.Windows.Forms.WindowsFormsSynchronizationContext

    Public Sub New()
        IO.Directory.CreateDirectory(strOut)
        ' Port 0 lets the system choose a free port, which is read and released so frmMain can
        ' bind it.
        Dim lsnFree As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        lsnFree.Start()
        intPortNumber = CType(lsnFree.LocalEndpoint, Net.IPEndPoint).Port
        lsnFree.Stop()
        ' These globals are saved by Put_Sys and read back by frmMain's Load through Get_Sys, so
        ' the form listens on the new port and writes files named by patient code, as the first
        ' test expects.
        intEncode = 2 : strOutForder = strOut : strFileType = "1" : strFileName = "" : strExtention = "CSV"
        Put_Sys()
        ' Set before Show, because Load starts Accept_Orca, whose awaits capture the current
        ' context.
        Threading.SynchronizationContext.SetSynchronizationContext(ctxForm)
        frm = New frmMain
        frm.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        frm.Close()
        IO.Directory.Delete(IO.Path.GetDirectoryName(strOut), True)
    End Sub

    Private Function Send(ByVal strMessage As String) As Integer
        ' Set again before each send, so continuations of the form's awaits are posted to this
        ' thread's message queue, which the DoEvents loop below pumps.
        Threading.SynchronizationContext.SetSynchronizationContext(ctxForm)
        Dim tskSend = Task.Run(Function()
                                   Using tcpOrca As New Net.Sockets.TcpClient("127.0.0.1", intPortNumber)
                                       Dim bytMessage() As Byte = Encoding.GetEncoding("Shift_JIS").GetBytes(strMessage & ChrW(4))
                                       tcpOrca.GetStream.Write(bytMessage, 0, bytMessage.Length)
                                       ' Returns the single reply byte: 6 for ACK, or -1 if the
                                       ' connection closes first.
                                       Return tcpOrca.GetStream.ReadByte
                                   End Using
                               End Function)
        ' Blocking in Wait would hang, because Receive_Orca's continuations, including Put_Kanjya
        ' and the ACK, run only while this thread processes its message queue.
        Do Until tskSend.Wait(10)
            System.Windows.Forms.Application.DoEvents()
        Loop
        Return tskSend.Result
    End Function

    Private Function Read_Out(ByVal strName As String) As String
        ' Reading with Encoding.Default means the Japanese fields match only if the file was
        ' written in that same encoding.
        Return IO.File.ReadAllText(IO.Path.Combine(strOut, strName), Encoding.Default)
    End Function

    <Fact>
    Public Sub RegistMessageWritesPatientRecordAndAcks()
        Assert.Equal(6, Send(strRegist))
        Assert.Equal("00001,YAMADA TAROU,山田　太郎,ヤマダ　タロウ,M,19700102," & vbCrLf, Read_Out("00001.CSV"))
        Assert.Contains("00001", frm.lblStatus.Text)
    End Sub

    <Fact>
    Public Sub AccountAndFemaleMessagesGiveIdAndSex()
        Send(strRegist.Replace("00001", "00002").Replace(">male<", ">female<"))
        Assert.StartsWith("00002,YAMADA TAROU,山田　太郎,ヤマダ　タロウ,F,", Read_Out("00002.CSV"))

        ' A message with account status that carries only a facility Id must still give a file
        ' named after that Id.
        Send("<Mml><claimA:amountInformation claimA:status=""account"" claimA:orderTime=""2026-12-15T10:00:00"" claimA:admitFlag=""false"">" & vbLf & _
             "<masterId>" & vbLf & "<mmlCm:Id mmlCm:type=""facility"">" & vbLf & "00003" & vbLf & "</mmlCm:Id></masterId></Mml>")
        Assert.StartsWith("00003,", Read_Out("00003.CSV"))
    End Sub

    <Fact>
    Public Sub FixedFileNameIsReplacedByEachMessage()
        strFileType = "2" : strFileName = "KANJYA" : strExtention = "TXT"
        Send(strRegist)
        Send(strRegist.Replace("00001", "00004"))
        ' With file type 2, every message writes the same KANJYA.TXT, so only one file remains and
        ' it holds the last patient.
        Assert.Equal({"KANJYA.TXT"}, IO.Directory.GetFiles(strOut).Select(Function(f) IO.Path.GetFileName(f)).ToArray)
        Assert.StartsWith("00004,", Read_Out("KANJYA.TXT"))
    End Sub

    <Fact>
    Public Sub BadMessagesWriteNothing()
        Dim strLog As String = IO.Path.ChangeExtension(GetType(frmMain).Assembly.Location, ".log")
        Dim intLogLen As Long = If(IO.File.Exists(strLog), New IO.FileInfo(strLog).Length, 0)

        ' A regist message with no patient data must still get 6 back and must make the log grow,
        ' measured against the length taken just before.
        Assert.Equal(6, Send("<Mml><claim:information claim:status=""regist""></Mml>"))
        Assert.True(New IO.FileInfo(strLog).Length > intLogLen)

        ' A patient code containing ..\ must not reach any file, so nothing may appear anywhere
        ' under the parent folder.
        Send(strRegist.Replace("00001", "..\evil"))
        Assert.Empty(IO.Directory.GetFiles(IO.Path.GetDirectoryName(strOut), "*", IO.SearchOption.AllDirectories))
    End Sub

    <Fact>
    Public Sub PortOutOfRangeIsShownInLabel()
        ' 70000 is above 65535, so the TcpListener constructor throws and Start_Listen shows its
        ' message in the label.
        intPortNumber = 70000
        Put_Sys()
        Using frmBad As New frmMain
            frmBad.Show()
            Assert.Contains("70000 を開けません", frmBad.lblStatus.Text)
        End Using
    End Sub

End Class
