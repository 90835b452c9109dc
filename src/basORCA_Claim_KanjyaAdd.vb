''' <summary>
''' Parses CLAIM XML text into public patient fields, writes them as a one-line CSV record, and
''' loads or saves output settings in an ini file named after the executable and kept beside it.
''' Get_Sys fills the folder, file type, file name and extension fields that Put_OutFile reads, and
''' Put_Sys writes the same keys back. Set_KanjyaInfo fills the strNowkanjya fields that Put_OutFile
''' then formats, so the expected order is Get_Sys, then Set_KanjyaInfo, then Put_OutFile. Every
''' member shares state only through these module-level fields.
''' </summary>
Module basORCA_Claim_KanjyaAdd
    Public intPortNumber As Integer
    Public intEncode As Integer
    ''' <summary>
    ''' Set by Set_KanjyaInfo and cleared at the start of each call; sex is held as 女 or 男 and birth
    ''' with slashes.
    ''' </summary>
    Public strNowkanjyaCode, strNowkanjyaKana, strNowKanjyaName, strNowKanjyaSex, strNowKanjyaBirth As String

    Public strNowClaimKubun, strNowClaimCreateTime As String
    Public strOutForder As String = ""
    ''' <summary>
    ''' "1" names the output file after the patient code; any other value uses strFileName, so each
    ''' record replaces the same file.
    ''' </summary>
    Public strFileType As String = "1"
    Public strFileName As String = ""
    Public strExtention As String = "CSV"

    Public strReceiveData As String = ""
    '****************************************************************
    '*  機能      :Systemデータの取込
    '*  返り値    :0=正常 0以外=異常
    '*  機能説明  :
    '*  備考      :
    '****************************************************************
    Function Get_Sys() As Integer
        Dim intRtn As Integer
        Dim strBuf As New System.Text.StringBuilder
        Dim strWSpath As String
        Dim strAppPath As String

        strAppPath = Get_AppPath2()
        If strAppPath.EndsWith("\") = False Then
            strAppPath &= "\"
        End If
        ' For example, folder C:\App and exe name Tool give C:\App\Tool.ini.
        strWSpath = strAppPath & Get_AppExeName2() & ".ini"

        ' The one buffer is reused for every key, so a value longer than the buffer comes back
        ' truncated.
        strBuf.Capacity = 256
        intRtn = GetPrivateProfileString("Option", "PortNumber", "0", strBuf, strBuf.Capacity, strWSpath)
        ' Integer.Parse throws on a non-numeric ini value, and nothing here catches it.
        intPortNumber = Integer.Parse(strBuf.ToString)

        intRtn = GetPrivateProfileString("Option", "Encode", "2", strBuf, strBuf.Capacity, strWSpath)
        intEncode = Integer.Parse(strBuf.ToString)

        intRtn = GetPrivateProfileString("Option", "OutForder", "", strBuf, strBuf.Capacity, strWSpath)
        strOutForder = strBuf.ToString

        intRtn = GetPrivateProfileString("Option", "FileType", "1", strBuf, strBuf.Capacity, strWSpath)
        strFileType = strBuf.ToString

        intRtn = GetPrivateProfileString("Option", "FileName", "", strBuf, strBuf.Capacity, strWSpath)
        strFileName = strBuf.ToString

        intRtn = GetPrivateProfileString("Option", "Extention", "CSV", strBuf, strBuf.Capacity, strWSpath)
        strExtention = strBuf.ToString

        ' Returns 0 whatever GetPrivateProfileString reported.
        Return 0

    End Function
    '****************************************************************
    '*  機能      :ファイルの書込
    '*  返り値    :0=正常 0以外=異常
    '*  機能説明  :
    '*  備考      :
    '****************************************************************
    Function Put_OutFile() As Integer
        Dim ioFile As IO.StreamWriter = Nothing
        Dim intRtn As Integer = 0
        Dim strFilePath As String = ""
        Dim strWBirth, strWKana, strWsex As String

        strWsex = ""
        strWBirth = ""
        strWKana = ""
        Try

            If strFileType = "1" Then
                strFilePath = strOutForder & "\" & strNowkanjyaCode & "." & strExtention
            Else
                strFilePath = strOutForder & "\" & strFileName & "." & strExtention
            End If

            ' Both paths are normalised, and the file must stay under the output folder; with
            ' folder C:\Out and code ..\x the path becomes C:\x.CSV, which fails the prefix test
            ' and returns -1 before anything is written.
            Dim strBasePath As String = IO.Path.GetFullPath(strOutForder & "\")
            strFilePath = IO.Path.GetFullPath(strFilePath)
            If Not strFilePath.StartsWith(strBasePath, StringComparison.OrdinalIgnoreCase) Then
                intRtn = -1
                Return intRtn
            End If

            If File_Found(strFilePath) = True Then
                IO.File.Delete(strFilePath)
            End If

            ' Any other value, including the empty string left when no sex tag was parsed, is
            ' written as M.
            If strNowKanjyaSex = "女" Then
                strWsex = "F"
            Else
                strWsex = "M"
            End If
            ' Set_KanjyaInfo stores the birthday as YYYY/MM/DD, so this gives YYYYMMDD.
            strWBirth = strNowKanjyaBirth.Replace("/", "")

            strWKana = basNetKyoutuu.Convert_Romaji(strNowkanjyaKana)

            ' Encoding.Default writes in the system's ANSI code page.
            ioFile = New IO.StreamWriter(strFilePath, False, System.Text.Encoding.Default)
            ' Field order is code, romaji, name, kana, sex, birth, followed by a trailing comma
            ' before CRLF.
            ioFile.Write(strNowkanjyaCode & "," & strWKana & "," & strNowKanjyaName & "," & strNowkanjyaKana & "," & strWsex & "," & _
                                         strWBirth & "," & vbCrLf)
            ioFile.Close()
            intRtn = 0
        Catch ex As Exception
            ' Any failure, such as an unwritable folder, returns -1 without logging.
            intRtn = -1
        Finally
            If ioFile IsNot Nothing Then ioFile.Dispose()
        End Try

        Return intRtn
    End Function
    '****************************************************************
    '*  機能      :Systemファイル書込
    '*  返り値    :0=正常 0以外=異常
    '*  機能説明  :
    '*  備考      :
    '****************************************************************
    Public Function Put_Sys() As Integer
        Dim intRtn As Integer
        Dim strWSpath As String
        Dim strAppPath As String


        strAppPath = Get_AppPath2()
        If strAppPath.EndsWith("\") = False Then
            strAppPath &= "\"
        End If
        strWSpath = strAppPath & Get_AppExeName2() & ".ini"

        ' Writes the same section and keys that Get_Sys reads, so saved values are read back on
        ' the next load.
        intRtn = WritePrivateProfileString("Option", "PortNumber", intPortNumber.ToString, strWSpath)
        intRtn = WritePrivateProfileString("Option", "Encode", intEncode.ToString, strWSpath)

        intRtn = WritePrivateProfileString("Option", "OutForder", strOutForder, strWSpath)
        intRtn = WritePrivateProfileString("Option", "FileType", strFileType, strWSpath)
        intRtn = WritePrivateProfileString("Option", "FileName", strFileName, strWSpath)
        intRtn = WritePrivateProfileString("Option", "Extention", strExtention, strWSpath)

        Return 0

    End Function
    '****************************************************************
    '*  機能      :患者データ設定処理
    '*  返り値    :0=正常 0以外=異常
    '*  機能説明  :
    '*  備考      : 
    '****************************************************************
    Public Function Set_KanjyaInfo(ByVal strWData As String) As Integer
        ' Starts at 1, so empty input and both Exit Function paths return 1.
        Dim intRtn As Integer = 1
        Dim intpos1, intpos2, intpos3 As Integer
        Dim WSet As String = ""

        strNowkanjyaCode = ""
        strNowkanjyaKana = ""
        strNowKanjyaName = ""
        strNowKanjyaSex = ""
        strNowKanjyaBirth = ""
        strNowClaimKubun = ""

        Try
            If strWData.Length > 0 Then
                strNowClaimKubun = ""
                strNowClaimCreateTime = ""
                ' The test is > 0, so a tag at index 0 is treated as absent.
                intpos1 = strWData.IndexOf("<claim:information claim:status=")
                If intpos1 > 0 Then
                    intpos2 = strWData.IndexOf("claim:orderTime=", intpos1 + 1)
                    ' 33 is the 32-character search text plus the opening quote, and the extra 2
                    ' drops the closing quote and the space before orderTime; status="info"
                    ' claim:orderTime= yields info.
                    strNowClaimKubun = strWData.Substring(intpos1 + 33, intpos2 - intpos1 - 33 - 2).Trim

                    ' registTime is an attribute of the same tag; the offset 18 is "claim:registTime="
                    ' plus its opening quote, and the value runs to the closing quote.
                    intpos1 = strWData.IndexOf("claim:registTime=", intpos1 + 1)
                    If intpos1 > 0 Then
                        intpos2 = strWData.IndexOf("""", intpos1 + 18)
                        strNowClaimCreateTime = strWData.Substring(intpos1 + 18, intpos2 - intpos1 - 18).Trim
                    End If

                End If

                ' When no claim:information status was found, the status is taken from the claimA
                ' amount tag instead, with offset 41 being its 40-character search text plus the
                ' quote.
                If strNowClaimKubun.Length = 0 Then
                    intpos1 = strWData.IndexOf("<claimA:amountInformation claimA:status=")
                    If intpos1 > 0 Then
                        ' The attribute spelled oderTime is tried first, then orderTime.
                        intpos2 = strWData.IndexOf("claimA:oderTime=", intpos1 + 1)
                        If intpos2 < 1 Then
                            intpos2 = strWData.IndexOf("claimA:orderTime=", intpos1 + 1)
                        End If

                        strNowClaimKubun = strWData.Substring(intpos1 + 41, intpos2 - intpos1 - 41 - 2).Trim

                        ' This search starts from index 1 of the whole text, not from the tag;
                        ' offsets 18 and 17 are the attribute name lengths plus the opening quote
                        ' for orderTime and oderTime.
                        intpos1 = strWData.IndexOf("claimA:oderTime=", 1)
                        If intpos1 < 1 Then
                            intpos1 = strWData.IndexOf("claimA:orderTime=", 1)
                            intpos2 = strWData.IndexOf("claimA:admitFlag=", intpos1 + 1)
                            strNowClaimCreateTime = strWData.Substring(intpos1 + 18, intpos2 - intpos1 - 18 - 2).Trim
                        Else
                            intpos2 = strWData.IndexOf("claimA:admitFlag=", intpos1 + 1)
                            strNowClaimCreateTime = strWData.Substring(intpos1 + 17, intpos2 - intpos1 - 17 - 2).Trim
                        End If
                        ' Removes the T date/time separator, so YYYY-MM-DDThh:mm:ss becomes
                        ' YYYY-MM-DDhh:mm:ss.
                        strNowClaimCreateTime = strNowClaimCreateTime.Replace("T", "")


                    End If
                End If

                ' info and regist read the full patient module, account reads only the code, and
                ' any other status leaves the patient fields empty yet still returns 0.
                If strNowClaimKubun = "info" OrElse strNowClaimKubun = "regist" Then
                    intpos1 = strWData.IndexOf("<mmlPi:PatientModule>")
                    If intpos1 > 0 Then
                        intpos1 = strWData.IndexOf("<mmlCm:Id", intpos1)
                        ' The code is the text of the line after the one holding <mmlCm:Id, so the
                        ' value must sit on its own line between LF characters.
                        intpos2 = strWData.IndexOf(ControlChars.Lf, intpos1)
                        intpos3 = strWData.IndexOf(ControlChars.Lf, intpos2 + 1)
                        strNowkanjyaCode = strWData.Substring(intpos2 + 1, intpos3 - intpos2 - 1).Trim
                    Else
                        Exit Function
                    End If

                    ' Order matters: the first Name element after the code gives the kana and the
                    ' next one, searched from the end of the first fullname, gives the name; 16 is
                    ' the length of <mmlNm:fullname>.
                    intpos1 = strWData.IndexOf("<mmlNm:Name mmlNm:repCode=", intpos3)
                    If intpos1 > 0 Then
                        intpos2 = strWData.IndexOf("<mmlNm:fullname>", intpos1)
                        intpos3 = strWData.IndexOf("</mmlNm:fullname>", intpos2 + 1)
                        strNowkanjyaKana = strWData.Substring(intpos2 + 16, intpos3 - intpos2 - 16).Trim
                    End If

                    intpos1 = strWData.IndexOf("<mmlNm:Name mmlNm:repCode=", intpos3)
                    If intpos1 > 0 Then
                        intpos2 = strWData.IndexOf("<mmlNm:fullname>", intpos1)
                        intpos3 = strWData.IndexOf("</mmlNm:fullname>", intpos2 + 1)
                        strNowKanjyaName = strWData.Substring(intpos2 + 16, intpos3 - intpos2 - 16).Trim
                    End If

                    ' Hyphens become slashes here; Put_OutFile later strips the slashes.
                    intpos1 = strWData.IndexOf("<mmlPi:birthday>", intpos3)
                    If intpos1 > 0 Then
                        intpos2 = strWData.IndexOf("</mmlPi:birthday>", intpos1 + 1)
                        strNowKanjyaBirth = strWData.Substring(intpos1 + 16, intpos2 - intpos1 - 16).Trim
                        strNowKanjyaBirth = strNowKanjyaBirth.Replace("-", "/")
                    End If

                    ' The search starts from the end of the birthday value, and 11 is the length
                    ' of <mmlPi:sex>; any value other than female maps to 男.
                    intpos1 = strWData.IndexOf("<mmlPi:sex>", intpos2)
                    If intpos1 > 0 Then
                        intpos2 = strWData.IndexOf("</mmlPi:sex>", intpos1 + 1)
                        WSet = strWData.Substring(intpos1 + 11, intpos2 - intpos1 - 11).Trim
                        If WSet = "female" Then
                            strNowKanjyaSex = "女"
                        Else
                            strNowKanjyaSex = "男"
                        End If
                    End If
                ElseIf strNowClaimKubun = "account" Then
                    intpos1 = strWData.IndexOf("<masterId>")
                    If intpos1 > 0 Then
                        intpos1 = strWData.IndexOf("<mmlCm:Id", intpos1)
                        intpos2 = strWData.IndexOf(ControlChars.Lf, intpos1)
                        intpos3 = strWData.IndexOf(ControlChars.Lf, intpos2 + 1)
                        strNowkanjyaCode = strWData.Substring(intpos2 + 1, intpos3 - intpos2 - 1).Trim
                    Else
                        Exit Function
                    End If
                End If

                intRtn = 0
            End If
        Catch ex As Exception
            Log_Write("エラー発生:Set_KanjyaInfo", ex.Message)
            intRtn = 1
        End Try

        Return intRtn
    End Function
End Module
