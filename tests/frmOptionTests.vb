''' <summary>
''' Round-trips the settings: it fills in frmOption and saves, checks the .ini text, blanks the
''' globals and reloads them with Get_Sys, then reopens the form and expects the same values. It
''' then saves a port of 1.5 and expects intPortNumber to end as 0.
''' </summary>
Public Class frmOptionTests

    <Fact>
    Public Sub SaveWritesIniAndReopenShowsIt()
        Dim strIni As String = IO.Path.Combine(IO.Path.GetDirectoryName(GetType(frmOption).Assembly.Location), "ORCAClaimKanjyaAdd.ini")
        ' Starting with no .ini keeps values from earlier runs out of Get_Sys.
        IO.File.Delete(strIni)
        Get_Sys()

        Using frm As New frmOption
            frm.Show()
            frm.txtPortNumber.Text = "9123"
            frm.cmbEncode.Text = "3-UTF-8"
            frm.txtForderName.Text = "/tmp/出力"
            frm.optName2.Checked = True
            frm.txtFileName.Text = "KANJYA"
            frm.txtExtention.Text = "TXT"
            frm.cmdSave.PerformClick()
        End Using

        Assert.Contains("PortNumber=9123", IO.File.ReadAllText(strIni))
        ' Every global is blanked, so the asserts below can pass only if Get_Sys reads the values
        ' from the file.
        intPortNumber = 0 : intEncode = 0 : strOutForder = "" : strFileType = "" : strFileName = "" : strExtention = ""
        Get_Sys()
        Assert.Equal({9123, 3}, {intPortNumber, intEncode})
        Assert.Equal({"/tmp/出力", "2", "KANJYA", "TXT"}, {strOutForder, strFileType, strFileName, strExtention})

        Using frm As New frmOption
            frm.Show()
            Assert.Equal({"9123", "3-UTF-8", "/tmp/出力", "KANJYA", "TXT"}, _
                         {frm.txtPortNumber.Text, frm.cmbEncode.Text, frm.txtForderName.Text, frm.txtFileName.Text, frm.txtExtention.Text})
            Assert.True(frm.optName2.Checked)
            frm.txtPortNumber.Text = "1.5"
            frm.cmdSave.PerformClick()
        End Using
        Assert.Equal(0, intPortNumber)
        IO.File.Delete(strIni)
    End Sub

End Class
