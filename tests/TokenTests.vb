Imports TALTELIX

''' <summary>
''' mdlTalteLix's string rules.
''' </summary>
Public Class TokenTests
    <Fact>
    Public Sub TaoTokenConsumesOneTokenAtATime()
        Dim data As String = "A,B,C"
        ' taoToken returns the text before the first delimiter and removes both from data.
        Assert.Equal("A", taoToken(data, ","))
        Assert.Equal("B,C", data)
        Assert.Equal("B", taoToken(data, ","))
        Assert.Equal("C", taoToken(data, ","))
        ' The last token empties data, and after that every call returns "".
        Assert.Equal("", data)
        Assert.Equal("", taoToken(data, ","))
    End Sub

    <Fact>
    Public Sub TaoFindStringFindsOnlyCommaEndedItemsIgnoringCase()
        ' The result is the zero-based index of the matching item, found regardless of case. Only
        ' items ending in a comma count, so "DRV,ZAA" has no match for ZAA.
        Assert.Equal(1, taoFindString("DRV,ZAA,NBO,DVL,", "zaa"))
        Assert.Equal(-1, taoFindString("DRV,ZAA", "ZAA"))
        Assert.Equal(-1, taoFindString("DRV,ZAA,", "XYZ"))
        Assert.Equal(-1, taoFindString("", "ZAA"))
        Assert.Equal(-1, taoFindString("DRV,", " "))
    End Sub

    <Fact>
    Public Sub TaoWordCountCountsOccurrences()
        ' Every occurrence is counted, here two.
        Assert.Equal(2, taoWordCount("cat cat", "cat"))
        Assert.Equal(0, taoWordCount("dog", "cat"))
    End Sub
End Class
