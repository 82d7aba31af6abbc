''' <summary>
''' Draws a sprite-sheet cell with an 18 by 18 square of btn_color laid over it, and calls back with
''' btn_value when pressed. Each handler copies the out or over cell from bmp_pics into bmp_draw,
''' then FillSwatch paints the square on top, so the color survives every redraw. Entering shows the
''' over cell, while leaving, pressing and releasing show the out cell, and only MouseDown invokes
''' the callback. ChangeColor stores a new color and redraws with it, and Setup must run before any
''' of these.
''' </summary>
Public Class ColorButton

    'add events
    Private WithEvents pb_draw As PictureBox

    'declare bitmaps and graphics objects
    Private bmp_pics, bmp_draw As Bitmap
    Private gfx_draw As Graphics

    'declare spots
    Private pos_npout As Point
    Private pos_npover As Point
    Private pos_pout As Point
    Private pos_pover As Point
    Private loc_zero As Point
    Private size_btn As Point

    'declare booleans
    Private pressed As Boolean
    Private runPaint As Boolean

    'declare foreach values
    Private btn_value As Integer

    ''' <summary>
    ''' Starts as Color.Empty, whose alpha is 0, so until ChangeColor is called the swatch fill
    ''' leaves the cell's own pixels showing.
    ''' </summary>
    Private btn_color As Color

    'Declare delegate
    Public Delegate Sub Send(ByVal value As Integer)

    'Declare anonymous function
    Private ref As Send

    ''' <summary>
    ''' Hands in the PictureBox to draw into, the sprite sheet, its four cells in the order of the
    ''' fields, the cell size and the value that callback receives. The first Paint draws the cell.
    ''' </summary>
    Public Sub Setup(ByRef pb As PictureBox, ByRef bmp As Bitmap, _
                     ByVal npout As Point, ByVal npover As Point, ByVal pout As Point, ByVal pover As Point, _
                     ByVal size As Point, ByVal value As Integer, ByVal callback As Send)
        pb_draw = pb
        bmp_pics = bmp
        pos_npout = npout
        pos_npover = npover
        pos_pout = pout
        pos_pover = pover
        size_btn = size
        btn_value = value
        ref = callback
        bmp_draw = New Bitmap(size_btn.X, size_btn.Y)
        gfx_draw = Graphics.FromImage(bmp_draw)
        runPaint = True
    End Sub

    ''' <summary>
    ''' Always redraws with the not-pressed out cell, even while the pointer is over the button.
    ''' </summary>
    Public Sub ChangeColor(ByVal clr As Color)

        btn_color = clr

        Dim SpotDraw, SpotPics As Rectangle

        SpotPics = New Rectangle(pos_npout, size_btn)
        SpotDraw = New Rectangle(loc_zero, size_btn)

        gfx_draw.DrawImage(bmp_pics, SpotDraw, SpotPics, GraphicsUnit.Pixel)

        FillSwatch()

        pb_draw.Image = bmp_draw

    End Sub

    Private Sub pb_draw_Paint(ByVal sender As Object, _
                              ByVal e As System.Windows.Forms.PaintEventArgs) Handles pb_draw.Paint

        ' Runs once after Setup; afterwards the PictureBox keeps showing the last bitmap a handler
        ' drew.
        If runPaint = True Then

            Dim SpotDraw, SpotPics As Rectangle

            SpotPics = New Rectangle(pos_npout, size_btn)
            SpotDraw = New Rectangle(loc_zero, size_btn)

            If pressed = True Then
                SpotPics.Location = pos_pout
            End If

            gfx_draw.DrawImage(bmp_pics, SpotDraw, SpotPics, GraphicsUnit.Pixel)

            FillSwatch()

            pb_draw.Image = bmp_draw

            runPaint = False

        End If

    End Sub

    Private Sub pb_draw_MouseEnter(ByVal sender As Object, _
                                   ByVal e As System.EventArgs) Handles pb_draw.MouseEnter

        Dim SpotDraw, SpotPics As Rectangle

        SpotPics = New Rectangle(pos_npover, size_btn)
        SpotDraw = New Rectangle(loc_zero, size_btn)

        gfx_draw.DrawImage(bmp_pics, SpotDraw, SpotPics, GraphicsUnit.Pixel)

        FillSwatch()

        pb_draw.Image = bmp_draw

    End Sub

    Private Sub pb_draw_MouseLeave(ByVal sender As Object, _
                                   ByVal e As System.EventArgs) Handles pb_draw.MouseLeave

        Dim SpotPics, SpotDraw As Rectangle

        SpotPics = New Rectangle(pos_npout, size_btn)
        SpotDraw = New Rectangle(loc_zero, size_btn)

        gfx_draw.DrawImage(bmp_pics, SpotDraw, SpotPics, GraphicsUnit.Pixel)

        FillSwatch()

        pb_draw.Image = bmp_draw

    End Sub

    Private Sub pb_draw_MouseDown(ByVal sender As Object, _
                                  ByVal e As System.Windows.Forms.MouseEventArgs) Handles pb_draw.MouseDown

        Dim SpotPics, SpotDraw As Rectangle

        SpotPics = New Rectangle(pos_npout, size_btn)
        SpotDraw = New Rectangle(loc_zero, size_btn)

        ' The callback fires on press, before the redraw, and once per click, since MouseUp does
        ' not call it.
        Set_Value()

        gfx_draw.DrawImage(bmp_pics, SpotDraw, SpotPics, GraphicsUnit.Pixel)

        FillSwatch()

        pb_draw.Image = bmp_draw

    End Sub

    Private Sub pb_draw_MouseUp(ByVal sender As Object, _
                                ByVal e As System.Windows.Forms.MouseEventArgs) Handles pb_draw.MouseUp

        Dim SpotPics, SpotDraw As Rectangle

        SpotPics = New Rectangle(pos_npout, size_btn)
        SpotDraw = New Rectangle(loc_zero, size_btn)

        gfx_draw.DrawImage(bmp_pics, SpotDraw, SpotPics, GraphicsUnit.Pixel)

        FillSwatch()

        pb_draw.Image = bmp_draw

    End Sub

    ''' <summary>
    ''' Fills bmp_draw pixels 7 through 24 in both directions, so the whole swatch shows only if the
    ''' cell is at least 25 by 25; the Using block disposes each brush after its single fill.
    ''' </summary>
    Private Sub FillSwatch()
        Using brush As New SolidBrush(btn_color)
            gfx_draw.FillRectangle(brush, 7, 7, 18, 18)
        End Using
    End Sub

    Private Sub Set_Value()
        ref.Invoke(btn_value)
    End Sub

End Class
