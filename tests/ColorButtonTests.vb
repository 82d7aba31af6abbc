''' <summary>
''' Checks that ChangeColor paints the swatch inside the sprite frame, and that mouse-down reports
''' the value.
''' </summary>
Public Class ColorButtonTests

    <Fact>
    Public Sub ChangeColorFillsTheSwatchOverTheFrameAndMouseDownReportsTheValue()
        Dim got As New List(Of Integer)
        Dim pb As New TestBox()
        Dim swatch As New ColorButton()
        swatch.Setup(pb, Sheet(), Cell(0), Cell(1), Cell(2), Cell(3), Sprites.Size, 5, AddressOf got.Add)

        swatch.ChangeColor(Color.FromArgb(255, 200, 0, 0))
        ' On the diagonal, pixel 6 is still the frame and pixels 7 to 24 are the fill, so the fill
        ' spans 7 to 24.
        Assert.Equal(CellColor(0, 0), Shown(pb, 6))
        Assert.Equal(Color.FromArgb(255, 200, 0, 0), Shown(pb, 7))
        Assert.Equal(Color.FromArgb(255, 200, 0, 0), Shown(pb, 24))
        Assert.Equal(CellColor(0, 0), Shown(pb, 25))

        pb.Down()
        Assert.Equal({5}, got)
    End Sub

End Class
