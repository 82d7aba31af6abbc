''' <summary>
''' Builds DoubleIS in two ways, through the constructor and through CreateFirst/CreateSecond, and
''' expects the same pairs back from both.
''' </summary>
Public Class DoubleISTests

    <Fact>
    Public Sub BothPairsComeBackFromTheGettersAndDisposeDisposesBothBitmaps()
        Dim fimg As New Bitmap(2, 2), simg As New Bitmap(3, 3)
        Dim fspot As New Point(1, 2), sspot As New Point(3, 4)

        Dim made As New DoubleIS(fimg, fspot, simg, sspot)
        Dim created As New DoubleIS()
        created.CreateFirst(fimg, fspot)
        created.CreateSecond(simg, sspot)

        For Each pair As DoubleIS In {made, created}
            ' Assert.Same requires the very instance that was passed in, not a copy.
            Assert.Same(fimg, pair.FirstGetImage())
            Assert.Same(simg, pair.SecondGetImage())
            Assert.Equal(fspot, pair.FirstGetSpot())
            Assert.Equal(sspot, pair.SecondGetSpot())
        Next

        ' Only made is disposed. The test expects both bitmaps to be disposed, so neither is
        ' copied on the way in.
        made.Dispose()
        ' A disposed Bitmap throws on any use of its size.
        Assert.Throws(Of ArgumentException)(Function() fimg.Width)
        Assert.Throws(Of ArgumentException)(Function() simg.Width)
    End Sub

End Class
