''' <summary>
''' Checks that the WAKO_ byte functions count each Japanese character as two bytes and clamp
''' lengths that run past the end, and that WAKO_Length counts 𠮷 as one character.
''' </summary>
Public Class basVBStringTests

    <Fact>
    Public Sub ByteFunctionsCountJapaneseAsTwoBytes()
        Assert.Equal(5, WAKO_LenB("山田A"))
        Assert.Equal("山田", WAKO_LeftB("山田太郎", 4))
        Assert.Equal("田太", WAKO_MidB("山田太郎", 3, 4))
        Assert.Equal("郎A", WAKO_RightB("山田太郎A", 3))
        Assert.Equal({"山田", "田", "山田"}, {WAKO_LeftB("山田", 10), WAKO_MidB("山田", 3, 10), WAKO_RightB("山田", 10)})
        Assert.Equal(3, WAKO_Length("𠮷野家"))
    End Sub

End Class
