''' <summary>
''' Checks Convert_Romaji on names covering each rule: both widths of space, ャュョ after I-row kana, ッ
''' doubling and TCH, small vowels, dropped ー, and Latin letters and digits kept as they are.
''' </summary>
Public Class basNetKyoutuuTests

    <Fact>
    Public Sub ConvertRomajiFollowsHepburnRules()
        Assert.Equal("YAMADA TAROU", basNetKyoutuu.Convert_Romaji("ヤマダ　タロウ"))
        Assert.Equal("SATOU KYOUKO", basNetKyoutuu.Convert_Romaji("サトウ キョウコ"))
        Assert.Equal("HATTORI SHINICHI", basNetKyoutuu.Convert_Romaji("ハットリ　シンイチ"))
        Assert.Equal("MATCHA SHA JA", basNetKyoutuu.Convert_Romaji("マッチャ シャ ジャ"))
        Assert.Equal("FE TI", basNetKyoutuu.Convert_Romaji("フェ ティ"))
        Assert.Equal("SATO A1", basNetKyoutuu.Convert_Romaji("サトー　A1"))
    End Sub

End Class
