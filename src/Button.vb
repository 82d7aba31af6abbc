''' <summary>
''' Shows one cell of a sprite sheet in a PictureBox, redrawing it whenever the mouse enters,
''' leaves, presses or releases it. Every handler copies a size_btn-sized cell from bmp_pics onto
''' the cell-sized bmp_draw through gfx_draw and puts bmp_draw into the PictureBox. The cell is
''' chosen among four by the pressed flag and by whether the event means the pointer is over the
''' button. MouseDown flips pressed, and MouseUp passes btn_value to the callback given to Setup.
''' Setup must run before any event or public call, because all of them use the bitmaps, graphics
''' and cell positions it stores.
''' </summary>
Public Class Button

    ''' <summary>
    ''' WithEvents lets the Handles clauses below attach to whatever PictureBox Setup assigns here.
    ''' </summary>
    Private WithEvents pb_draw As PictureBox

    'declare bitmaps and graphics
    Private bmp_pics, bmp_draw As Bitmap
    Private gfx_draw As Graphics

    'Declare spots
    Private pos_npout As Point
    Private pos_npover As Point
    Private pos_pout As Point
    Private pos_pover As Point
    ''' <summary>
    ''' Never assigned, so it stays (0,0) and every cell lands at the top-left of bmp_draw.
    ''' </summary>
    Private loc_zero As Point
    ''' <summary>
    ''' Holds the cell size as a Point: X is the width and Y the height.
    ''' </summary>
    Private size_btn As Point

    'declare booleans
    Private pressed As Boolean
    ''' <summary>
    ''' True from Setup until the first Paint has drawn the cell.
    ''' </summary>
    Private runPaint As Boolean

    'declare btn_value
    Private btn_value As Integer

    'Declare Delegate
    Public Delegate Sub Send(ByVal value As Integer)

    'declare Anonymous function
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

    Public Sub Set_Pressed(ByVal bool As Boolean)

        pressed = bool

        ' Clearing first means pixels the cell leaves transparent show white instead of the
        ' earlier cell.
        gfx_draw.Clear(Color.White)

        Dim SpotPics, SpotDraw As Rectangle
        SpotPics = New Rectangle(pos_npout, size_btn)
        SpotDraw = New Rectangle(loc_zero, size_btn)
        If bool = True Then
            SpotPics.Location = pos_pout
        End If

        gfx_draw.DrawImage(bmp_pics, SpotDraw, SpotPics, GraphicsUnit.Pixel)

        pb_draw.Image = bmp_draw

    End Sub

    Public Sub Set_X(ByVal val As Integer)
        ' Moves all four cells to column val while keeping their rows: with a 32-pixel-wide cell
        ' and val 3, every X becomes 96. Nothing is redrawn here, so the new column shows at the
        ' next mouse event or Set_Pressed.
        pos_npout.X = size_btn.X * val
        pos_npover.X = size_btn.X * val
        pos_pout.X = size_btn.X * val
        pos_pover.X = size_btn.X * val
    End Sub

    Private Sub pb_draw_Paint(ByVal sender As Object, _
                              ByVal e As System.Windows.Forms.PaintEventArgs) Handles pb_draw.Paint

        If runPaint = True Then

            Dim SpotDraw, SpotPics As Rectangle

            SpotPics = New Rectangle(pos_npout, size_btn)
            SpotDraw = New Rectangle(loc_zero, size_btn)

            If pressed = True Then
                SpotPics.Location = pos_pout
            End If

            gfx_draw.DrawImage(bmp_pics, SpotDraw, SpotPics, GraphicsUnit.Pixel)

            pb_draw.Image = bmp_draw

            runPaint = False

        End If

    End Sub

    Private Sub pb_draw_MouseEnter(ByVal sender As Object, _
                                   ByVal e As System.EventArgs) Handles pb_draw.MouseEnter

        Dim SpotDraw, SpotPics As Rectangle

        SpotPics = New Rectangle(pos_npover, size_btn)
        SpotDraw = New Rectangle(loc_zero, size_btn)

        If pressed Then
            SpotPics.Location = pos_pover
        End If

        gfx_draw.DrawImage(bmp_pics, SpotDraw, SpotPics, GraphicsUnit.Pixel)

        pb_draw.Image = bmp_draw

    End Sub

    Private Sub pb_draw_MouseLeave(ByVal sender As Object, _
                                   ByVal e As System.EventArgs) Handles pb_draw.MouseLeave

        Dim SpotPics, SpotDraw As Rectangle

        SpotPics = New Rectangle(pos_npout, size_btn)
        SpotDraw = New Rectangle(loc_zero, size_btn)

        If pressed Then
            SpotPics.Location = pos_pout
        End If

        gfx_draw.DrawImage(bmp_pics, SpotDraw, SpotPics, GraphicsUnit.Pixel)

        pb_draw.Image = bmp_draw

    End Sub

    ''' <summary>
    ''' Toggles pressed and draws the pressed-over cell whichever way it went; MouseUp then redraws
    ''' by the new state.
    ''' </summary>
    Private Sub pb_draw_MouseDown(ByVal sender As Object, _
                                  ByVal e As System.Windows.Forms.MouseEventArgs) Handles pb_draw.MouseDown

        Dim SpotPics, SpotDraw As Rectangle

        SpotPics = New Rectangle(pos_pover, size_btn)
        SpotDraw = New Rectangle(loc_zero, size_btn)

        If pressed Then
            pressed = False
        Else
            pressed = True
        End If

        gfx_draw.DrawImage(bmp_pics, SpotDraw, SpotPics, GraphicsUnit.Pixel)

        pb_draw.Image = bmp_draw

    End Sub

    Private Sub pb_draw_MouseUp(ByVal sender As Object, _
                                ByVal e As System.Windows.Forms.MouseEventArgs) Handles pb_draw.MouseUp

        Dim SpotPics, SpotDraw As Rectangle

        SpotPics = New Rectangle(pos_npover, size_btn)
        SpotDraw = New Rectangle(loc_zero, size_btn)

        ' The callback fires on every release, whether this click turned pressed on or off, and
        ' before the cell is redrawn.
        Set_Value()

        If pressed Then
            SpotPics.Location = pos_pover
        End If

        gfx_draw.DrawImage(bmp_pics, SpotDraw, SpotPics, GraphicsUnit.Pixel)

        pb_draw.Image = bmp_draw

    End Sub

    Private Sub Set_Value()
        ref.Invoke(btn_value)
    End Sub

End Class
