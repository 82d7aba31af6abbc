''' <summary>
''' Checks the toggle Button through a TestBox, whose raised mouse events stand in for clicks. The
''' callback adds to got, so got records every reported value in order. Cell colours identify which
''' sprite state is shown.
''' </summary>
Public Class ButtonTests

    Private ReadOnly got As New List(Of Integer)
    Private ReadOnly pb As New TestBox()
    Private ReadOnly btn As New Button()

    Public Sub New()
        ' Column 0 is used, and the value reported is 7.
        btn.Setup(pb, Sheet(), Cell(0), Cell(1), Cell(2), Cell(3), Sprites.Size, 7, AddressOf got.Add)
    End Sub

    <Fact>
    Public Sub ClickFlipsPressedAndReportsTheValueOnMouseUp()
        pb.Down()
        Assert.Empty(got)
        ' While the mouse button is held, the pressed/over cell, state 3, is shown and nothing has
        ' been reported yet.
        Assert.Equal(CellColor(0, 3), Shown(pb))

        pb.Up()
        Assert.Equal({7}, got)

        ' The first Paint draws the cell of the current state: pressed/out after one click.
        pb.FirstPaint()
        Assert.Equal(CellColor(0, 2), Shown(pb))
    End Sub

    <Fact>
    Public Sub ToggledOnShowsThePressedCellsUntilToggledOff()
        pb.Down()
        pb.Up()
        Assert.Equal(CellColor(0, 3), Shown(pb))
        pb.PointerOut()
        Assert.Equal(CellColor(0, 2), Shown(pb))
        pb.PointerIn()
        Assert.Equal(CellColor(0, 3), Shown(pb))

        pb.Down()
        pb.Up()
        ' A second click toggles off and shows the not pressed/over cell, state 1.
        Assert.Equal(CellColor(0, 1), Shown(pb))
        pb.PointerOut()
        Assert.Equal(CellColor(0, 0), Shown(pb))
    End Sub

    <Fact>
    Public Sub SetPressedShowsThePressedCellAndSetXMovesToAnotherColumn()
        btn.Set_Pressed(True)
        Assert.Equal(CellColor(0, 2), Shown(pb))

        ' After Set_X(1), cells come from column 1. Neither setter is expected to report a value.
        btn.Set_X(1)
        btn.Set_Pressed(False)
        Assert.Equal(CellColor(1, 0), Shown(pb))
        Assert.Empty(got)
    End Sub

End Class
