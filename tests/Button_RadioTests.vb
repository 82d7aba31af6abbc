''' <summary>
''' Checks three Button_Radio instances, each with the other two as friends. Values 10 to 12 go into
''' got, and a pixel of each TestBox tells which cell is shown.
''' </summary>
Public Class Button_RadioTests

    Private ReadOnly got As New List(Of Integer)
    Private ReadOnly pbs As TestBox() = {New TestBox(), New TestBox(), New TestBox()}
    Private ReadOnly radios As Button_Radio() = {New Button_Radio(), New Button_Radio(), New Button_Radio()}

    Public Sub New()
        For i As Integer = 0 To 2
            Dim friends As New Collection()
            For j As Integer = 0 To 2
                ' A radio is left out of its own friend collection.
                If j <> i Then friends.Add(radios(j))
            Next
            radios(i).Setup(pbs(i), Sheet(), Cell(0), Cell(1), Cell(2), Cell(3), Sprites.Size, 10 + i, _
                            AddressOf got.Add, friends)
        Next
    End Sub

    <Fact>
    Public Sub PressingOneReportsItsValueAndPutsAPressedFriendBack()
        ' Radio 1 is pressed first, so the test can see it put back when radio 0 is pressed.
        radios(1).PressButton()

        pbs(0).Down()
        Assert.Equal({10}, got)
        Assert.Equal(CellColor(0, 3), Shown(pbs(0)))
        Assert.Equal(CellColor(0, 0), Shown(pbs(1)))

        ' Pressing radio 0 again while it is already pressed must not report a second value.
        pbs(0).Down()
        Assert.Equal({10}, got)
    End Sub

    <Fact>
    Public Sub PressButtonDoesNotReportAndManualPressReportsEvenWhenPressed()
        radios(2).PressButton()
        Assert.Empty(got)
        Assert.Equal(CellColor(0, 2), Shown(pbs(2)))

        ' Even though radio 2 is already pressed, ManualPress still reports its value.
        radios(2).ManualPress()
        Assert.Equal({12}, got)
    End Sub

End Class
