Public Class CodeTests

    ''' <summary>
    ''' MD5("abc") is 90 01 50 98 3c d2 4f b0 d6 96 3f 7d 28 e1 7f 72: each byte as an unpadded
    ''' decimal, with no separator.
    ''' </summary>
    <Fact>
    Public Sub MD5HashDataWritesEachByteAsAnUnpaddedDecimal()
        Assert.Equal("14418015260210791762141506312540225127114", WpfApplication1.Code.GetMD5HashData("abc"))
    End Sub

End Class
