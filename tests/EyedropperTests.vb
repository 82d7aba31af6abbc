''' <summary>
''' Checks that the Eyedropper reads a pixel at the click point, and that it throws beyond the
''' bitmap.
''' </summary>
Public Class EyedropperTests

    <Fact>
    Public Sub ClickProcedureReturnsThePixelColourAndThrowsOutsideTheBitmap()
        Dim bmp As New Bitmap(4, 4)
        bmp.SetPixel(2, 3, Color.FromArgb(255, 10, 20, 30))
        Dim dropper As New Eyedropper(New PictureBox(), bmp)

        ' The colour set at (2, 3) must come back unchanged; x 4 is one past the last column of a
        ' 4-wide bitmap.
        Assert.Equal(Color.FromArgb(255, 10, 20, 30), dropper.ClickProcedure(New Point(2, 3)))
        ' The Framework throws ArgumentOutOfRangeException, Mono its base ArgumentException.
        Assert.ThrowsAny(Of ArgumentException)(Function() dropper.ClickProcedure(New Point(4, 0)))
    End Sub

End Class
