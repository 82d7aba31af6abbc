''' <summary>
''' Runs a demo window that wires the sprite buttons and the eyedropper together. Main starts the
''' message loop on ExampleForm, which draws a four-state sprite sheet in code and gives it to a
''' toggle, three radios that list each other as friends, and a colour swatch, each with its own
''' value. Every value callback lands in ShowValue, which writes the value into the label. A
''' mouse-down on the canvas asks the eyedropper for the colour under the pointer and passes it to
''' the swatch.
''' </summary>
Public Module Program

    Public Sub Main()
        Application.Run(New ExampleForm())
    End Sub

End Module

''' <summary>
''' One toggle Button, a group of three Button_Radio, a ColorButton and a canvas with an Eyedropper.
''' Each callback writes its value into the label; a click on the canvas recolours the swatch.
''' </summary>
Public Class ExampleForm
    Inherits Form

    Private ReadOnly lbl As New Label()
    Private ReadOnly toggle As New Button()
    ''' <summary>
    ''' The radios are created here, before the constructor runs, so that each one can be put in the
    ''' other two's friend collections.
    ''' </summary>
    Private ReadOnly radios As Button_Radio() = {New Button_Radio(), New Button_Radio(), New Button_Radio()}
    Private ReadOnly swatch As New ColorButton()
    ''' <summary>
    ''' WithEvents is what lets the Handles clause on canvas_MouseDown attach to this PictureBox.
    ''' </summary>
    Private WithEvents canvas As New PictureBox()
    Private ReadOnly dropper As Eyedropper

    Public Sub New()
        Text = "NewSympleTest example"
        ClientSize = New Size(300, 190)

        ' The sprite sheet: one 32 by 32 cell a state, top to bottom not pressed/out,
        ' not pressed/over, pressed/out, pressed/over.
        Dim sheet As New Bitmap(32, 128)
        Using gfx As Graphics = Graphics.FromImage(sheet)
            Dim states As Color() = {Color.Silver, Color.LightSkyBlue, Color.RoyalBlue, Color.Navy}
            For state As Integer = 0 To 3
                ' Cell top edges are 32 times the state index, so state 2 starts at y 64; the
                ' points below match these edges.
                gfx.FillRectangle(New SolidBrush(states(state)), 0, 32 * state, 32, 32)
            Next
        End Using
        Dim cell As New Point(32, 32)
        Dim npout As New Point(0, 0), npover As New Point(0, 32), pout As New Point(0, 64), pover As New Point(0, 96)

        ' Each control gets a different value (toggle 1, radios 10 to 12, swatch 100), so the
        ' label shows which control called back.
        toggle.Setup(AddBox(10), sheet, npout, npover, pout, pover, cell, 1, AddressOf ShowValue)
        For i As Integer = 0 To 2
            ' Each radio gets a new collection holding only the other two, compared by reference;
            ' radios(1) gets radios(0) and radios(2).
            Dim friends As New Collection()
            For Each other As Button_Radio In radios
                If other IsNot radios(i) Then friends.Add(other)
            Next
            radios(i).Setup(AddBox(60 + 40 * i), sheet, npout, npover, pout, pover, cell, 10 + i, _
                            AddressOf ShowValue, friends)
        Next
        ' This selects the first radio at start. The tests expect PressButton not to call the
        ' callback.
        radios(0).PressButton()
        swatch.Setup(AddBox(190), sheet, npout, npover, pout, pover, cell, 100, AddressOf ShowValue)
        swatch.ChangeColor(Color.Black)

        lbl.SetBounds(10, 50, 280, 20)
        lbl.Text = "Click a button or the canvas."
        Controls.Add(lbl)

        ' The canvas: a few colour bands to pick from.
        Dim bands As New Bitmap(280, 100)
        Using gfx As Graphics = Graphics.FromImage(bands)
            Dim colors As Color() = {Color.Red, Color.Orange, Color.Yellow, Color.Green, Color.Blue, Color.Purple, Color.White}
            For i As Integer = 0 To colors.Length - 1
                ' The seven bands are 40 pixels wide, so they fill the 280-pixel width; x 130
                ' falls in band 3, Green.
                gfx.FillRectangle(New SolidBrush(colors(i)), 40 * i, 0, 40, 100)
            Next
        End Using
        canvas.SetBounds(10, 80, 280, 100)
        canvas.Image = bands
        Controls.Add(canvas)
        ' The eyedropper reads the same bitmap the canvas shows, and the canvas is the same 280 by
        ' 100 size, so a click location is also a pixel position in the bitmap.
        dropper = New Eyedropper(canvas, bands)
    End Sub

    Private Function AddBox(ByVal x As Integer) As PictureBox
        Dim pb As New PictureBox()
        ' Boxes are one 32 by 32 cell and sit at x 10, 60, 100, 140 and 190.
        pb.SetBounds(x, 10, 32, 32)
        Controls.Add(pb)
        Return pb
    End Function

    Private Sub ShowValue(ByVal value As Integer)
        lbl.Text = "Value received: " & value
    End Sub

    Private Sub canvas_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles canvas.MouseDown
        swatch.ChangeColor(dropper.ClickProcedure(e.Location))
    End Sub

End Class
