''' <summary>
''' Measures and slices strings by their Shift_JIS byte count rather than by characters. Each byte
''' function encodes the whole string, picks a byte range, and decodes that range back to a string.
''' </summary>
Module basVBString
    Public Function WAKO_LeftB(ByVal stTarget As String, ByVal iByteSize As Integer) As String
        Dim s_JIS As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")
        Dim sbtTemp() As Byte = s_JIS.GetBytes(stTarget)
        ' A count larger than the byte length returns the whole string. A count that splits a
        ' two-byte character leaves a stray lead byte for the decoder's fallback to handle.
        WAKO_LeftB = s_JIS.GetString(sbtTemp, 0, Math.Min(iByteSize, sbtTemp.Length))
    End Function

    Public Function WAKO_LenB(ByVal stTarget As String) As Integer
        Dim s_JIS As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")
        Dim sbtTemp() As Byte = s_JIS.GetBytes(stTarget)
        ' LenB("Aあ") is 3, because A takes one byte and あ takes two in Shift_JIS.
        WAKO_LenB = sbtTemp.Length
    End Function

    Public Function WAKO_Length(ByVal stTarget As String) As Integer
        Dim oStrInfo As System.Globalization.StringInfo
        Dim iCharCount As Integer

        oStrInfo = New System.Globalization.StringInfo(stTarget)
        ' Counts text elements, so a surrogate pair or a base-plus-combining sequence counts as
        ' one, unlike String.Length.
        iCharCount = oStrInfo.LengthInTextElements

        WAKO_Length = iCharCount
    End Function

    Public Function WAKO_MidB(ByVal stTarget As String, ByVal iStart As Integer, ByVal iByteSize As Integer) As String
        Dim s_JIS As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")
        Dim sbtTemp() As Byte = s_JIS.GetBytes(stTarget)
        ' iStart is 1-based, like VB's Mid: MidB("ABCD", 2, 2) returns "BC". A range that runs
        ' past the byte length ends at the last byte.
        WAKO_MidB = s_JIS.GetString(sbtTemp, iStart - 1, Math.Min(iByteSize, sbtTemp.Length - iStart + 1))
    End Function

    Public Function WAKO_RightB(ByVal stTarget As String, ByVal iByteSize As Integer) As String
        Dim s_JIS As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")
        Dim sbtTemp() As Byte = s_JIS.GetBytes(stTarget)
        ' Clamping first keeps the start offset at or above zero, so RightB("ABCD", 9) returns
        ' "ABCD".
        iByteSize = Math.Min(iByteSize, sbtTemp.Length)
        WAKO_RightB = s_JIS.GetString(sbtTemp, sbtTemp.Length - iByteSize, iByteSize)
    End Function
End Module
