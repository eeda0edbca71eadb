Imports Bridedor

Public Class FunctionsTests

    <Fact>
    Public Sub String_helpers_keep_to_their_options()
        ' GetStringPart with no end marker reads to the end, the start marker kept or not.
        Assert.Equal("[" & GetStringPart("abc[xdef", "[", "]", False), GetStringPart("abc[xdef", "[", "]"))

        Dim items() As String = {"a", "b", "A", "ab"}
        Assert.Equal(1, GetArrayOccurrences(items, "a", 0, True, True))
        Assert.Equal(2, GetArrayOccurrences(items, "a", 0, False, True))
        Assert.Equal(2, GetArrayOccurrences(items, "a", 0, True, False))
        Assert.Equal(3, GetArrayOccurrences(items, "a", 0, False, False))

        Assert.Equal("short", StringCut("short", 10))
        Assert.Equal("01234", StringCut("0123456789", 8))
    End Sub

End Class
