''' <summary>
''' Shared helpers. Convert_Romaji turns full-width katakana names into upper-case Hepburn romaji in
''' a single pass over the string. The other helpers find the executing assembly's folder and base
''' name, test whether a file exists, append timestamped lines to a log and let the user pick a
''' folder. Log_Write builds its path from Get_AppPath2 and Get_AppExeName2, so the log always sits
''' beside the executing assembly. Inside Convert_Romaji, a flag set by ッ is carried into the next
''' iteration, and one step may consume two characters when a small kana follows.
''' </summary>
Module basNetKyoutuu
    '****************************************************************
    '*  機能      :カナ氏名のローマ字変換
    '*  返り値    :ローマ字(ヘボン式、大文字)
    '*  機能説明  :全角カタカナを変換し、全角・半角の空白は半角空白1文字にする
    '*  備考      :長音(ー)は省き、表にない文字はそのまま残す
    '****************************************************************
    Public Function Convert_Romaji(ByVal strKana As String) As String
        Const KANA As String = "アイウエオカキクケコサシスセソタチツテトナニヌネノハヒフヘホマミムメモヤユヨラリルレロワヰヱヲン" & _
                               "ガギグゲゴザジズゼゾダヂヅデドバビブベボパピプペポヴ"
        Const SMALL_VOWEL As String = "ァィゥェォ"
        Const SMALL_Y As String = "ャュョ"
        ' strRomaji is indexed by the position found in KANA, so the two lists must keep the same
        ' order and count (74 entries each). ヰ, ヱ and ヲ give I, E and O, and ヂ and ヅ give JI and
        ' ZU.
        Dim strRomaji() As String = ("A I U E O KA KI KU KE KO SA SHI SU SE SO TA CHI TSU TE TO NA NI NU NE NO " & _
                                     "HA HI FU HE HO MA MI MU ME MO YA YU YO RA RI RU RE RO WA I E O N " & _
                                     "GA GI GU GE GO ZA JI ZU ZE ZO DA JI ZU DE DO BA BI BU BE BO PA PI PU PE PO VU").Split(" "c)
        Dim sbResult As New System.Text.StringBuilder
        Dim blnTsu As Boolean = False
        Dim i As Integer = 0

        Do While i < strKana.Length
            Dim chrKana As Char = strKana(i)
            Dim intPos As Integer = KANA.IndexOf(chrKana)
            Dim strNext As String = If(i + 1 < strKana.Length, strKana(i + 1).ToString, "")
            Dim strAdd As String

            If chrKana = " "c OrElse chrKana = "　"c Then
                strAdd = " "
            ElseIf chrKana = "ー"c Then
                strAdd = ""
            ElseIf chrKana = "ッ"c Then
                blnTsu = True
                strAdd = ""
            ElseIf intPos >= 0 Then
                strAdd = strRomaji(intPos)
                ' キャ gives KYA and シャ SHA; a small ァィゥェォ takes the place of the vowel.
                If strNext.Length > 0 AndAlso SMALL_Y.Contains(strNext) AndAlso strAdd.Length > 1 AndAlso strAdd.EndsWith("I") Then
                    strAdd = strAdd.Substring(0, strAdd.Length - 1)
                    If Not (strAdd = "SH" OrElse strAdd = "CH" OrElse strAdd = "J") Then strAdd &= "Y"
                    strAdd &= "AUO".Substring(SMALL_Y.IndexOf(strNext), 1)
                    ' i also steps at the end of the loop, so the small kana is consumed here and
                    ' not converted again.
                    i += 1
                ElseIf strNext.Length > 0 AndAlso SMALL_VOWEL.Contains(strNext) Then
                    ' The last letter is swapped for the small vowel: フェ gives FE and ティ gives TI.
                    ' A one-letter vowel such as ア followed by ァ gives just A.
                    strAdd = strAdd.Substring(0, strAdd.Length - 1) & "AIUEO".Substring(SMALL_VOWEL.IndexOf(strNext), 1)
                    i += 1
                End If
            ElseIf SMALL_VOWEL.Contains(chrKana) Then
                strAdd = "AIUEO".Substring(SMALL_VOWEL.IndexOf(chrKana), 1)
            ElseIf SMALL_Y.Contains(chrKana) Then
                strAdd = "Y" & "AUO".Substring(SMALL_Y.IndexOf(chrKana), 1)
            Else
                strAdd = chrKana.ToString
            End If

            ' ッ doubles the next consonant, and ッチ gives TCH.
            If blnTsu AndAlso chrKana <> "ッ"c Then
                If strAdd.StartsWith("CH") Then
                    strAdd = "T" & strAdd
                ElseIf strAdd.Length > 0 AndAlso "BCDFGHJKMPRSTVWYZ".Contains(strAdd(0)) Then
                    strAdd = strAdd(0) & strAdd
                End If
                blnTsu = False
            End If

            sbResult.Append(strAdd)
            i += 1
        Loop

        Return sbResult.ToString
    End Function
    '****************************************************************
    '*  機能      :実行ファイルのフォルダー
    '****************************************************************
    Public Function Get_AppPath2() As String
        Return IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
    End Function
    '****************************************************************
    '*  機能      :実行ファイル名(拡張子なし)
    '****************************************************************
    Public Function Get_AppExeName2() As String
        Return IO.Path.GetFileNameWithoutExtension(System.Reflection.Assembly.GetExecutingAssembly().Location)
    End Function
    '****************************************************************
    '*  機能      :ファイルの存在確認
    '****************************************************************
    Public Function File_Found(ByVal strPath As String) As Boolean
        Return IO.File.Exists(strPath)
    End Function
    '****************************************************************
    '*  機能      :ログの書込(実行ファイルと同じフォルダーの<実行ファイル名>.log)
    '****************************************************************
    Public Sub Log_Write(ByVal strTitle As String, ByVal strMessage As String)
        ' AppendAllText creates the file when it is missing and opens and closes it on every call.
        IO.File.AppendAllText(Get_AppPath2() & "\" & Get_AppExeName2() & ".log", _
                              Now.ToString("yyyy/MM/dd HH:mm:ss") & " " & strTitle & " " & strMessage & vbCrLf)
    End Sub
    '****************************************************************
    '*  機能      :フォルダーの選択
    '*  返り値    :選んだフォルダー、キャンセル時は""
    '****************************************************************
    Public Function Get_Forder(ByVal strDescription As String, ByVal strStartForder As String) As String
        Using dlgForder As New FolderBrowserDialog
            dlgForder.Description = strDescription
            dlgForder.SelectedPath = strStartForder
            If dlgForder.ShowDialog() <> DialogResult.OK Then Return ""
            Return dlgForder.SelectedPath
        End Using
    End Function
End Module
