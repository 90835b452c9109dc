' Stand-in for the Windows API's GetPrivateProfileString and WritePrivateProfileString, which
' Mono doesn't have: "key=value" lines under "[section]" lines in a text file, section and key
' names matched whatever their case.
Imports System.IO

Public Module PrivateProfile

    ''' <summary>
    ''' A Nothing lpAppName or lpKeyName just gives lpDefault in this stub, whereas the Windows API
    ''' returns the list of section or key names.
    ''' </summary>
    Public Function GetPrivateProfileString(ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String, _
                                            ByVal lpReturnedString As System.Text.StringBuilder, ByVal nSize As Integer, _
                                            ByVal lpFileName As String) As Integer
        Dim strValue As String = lpDefault
        Dim lstLines As List(Of String) = Read_Lines(lpFileName)
        Dim intKey As Integer = Find_Key(lstLines, lpAppName, lpKeyName, Nothing)

        If intKey >= 0 Then strValue = lstLines(intKey).Substring(lstLines(intKey).IndexOf("=") + 1).Trim
        If strValue.Length > nSize - 1 Then strValue = strValue.Substring(0, Math.Max(nSize - 1, 0))

        lpReturnedString.Length = 0
        lpReturnedString.Append(strValue)
        Return strValue.Length
    End Function

    ''' <summary>
    ''' A Nothing lpString writes "key=" and a Nothing lpKeyName writes "=value" in this stub,
    ''' whereas the Windows API deletes the key or the whole section.
    ''' </summary>
    Public Function WritePrivateProfileString(ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpString As String, _
                                              ByVal lpFileName As String) As Integer
        Dim lstLines As List(Of String) = Read_Lines(lpFileName)
        Dim intInsert As Integer = -1
        Dim intKey As Integer = Find_Key(lstLines, lpAppName, lpKeyName, intInsert)

        If intKey >= 0 Then
            lstLines(intKey) = lpKeyName & "=" & lpString
        Else
            If intInsert < 0 Then
                lstLines.Add("[" & lpAppName & "]")
                intInsert = lstLines.Count
            End If
            lstLines.Insert(intInsert, lpKeyName & "=" & lpString)
        End If

        File.WriteAllLines(lpFileName, lstLines)
        Return 1
    End Function

    Private Function Read_Lines(ByVal strPath As String) As List(Of String)
        If File.Exists(strPath) Then Return New List(Of String)(File.ReadAllLines(strPath))
        Return New List(Of String)
    End Function

    ' Returns the line of the key in the section, or -1; intInsert is the line after the last
    ' one of the section, or -1 where the section is missing.
    Private Function Find_Key(ByVal lstLines As List(Of String), ByVal strSection As String, ByVal strKey As String, _
                              ByRef intInsert As Integer) As Integer
        Dim blnIn As Boolean = False
        intInsert = -1

        For i As Integer = 0 To lstLines.Count - 1
            Dim strLine As String = lstLines(i).Trim
            If strLine.StartsWith("[") AndAlso strLine.EndsWith("]") Then
                blnIn = String.Equals(strLine.Substring(1, strLine.Length - 2).Trim, strSection, StringComparison.OrdinalIgnoreCase)
                If blnIn Then intInsert = i + 1
            ElseIf blnIn AndAlso strLine.Length > 0 Then
                intInsert = i + 1
                If strLine.Contains("=") AndAlso _
                   String.Equals(strLine.Substring(0, strLine.IndexOf("=")).Trim, strKey, StringComparison.OrdinalIgnoreCase) Then
                    Return i
                End If
            End If
        Next

        Return -1
    End Function

End Module
