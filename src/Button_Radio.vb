''' <summary>
''' Draws a radio-group member from a sprite sheet: each button holds its own pressed flag, and
''' radio_collection lists the other members so that pressing one clears the rest. A mouse press
''' acts only on an unpressed button: it sets pressed, calls ResetRadio on every friend, invokes the
''' callback with btn_value and shows the pressed-over cell. PressButton selects without calling
''' back, while ManualPress always calls back and then selects if needed. Setup must run first,
''' since every method uses the bitmaps, positions and collection it stores.
''' </summary>
Public Class Button_Radio

    'add events
    Private WithEvents pb_draw As PictureBox

    'objects
    Private bmp_pics, bmp_draw As Bitmap
    Private gfx_draw As Graphics

    'Declare Spots
    Private pos_npout As Point
    Private pos_npover As Point
    Private pos_pout As Point
    Private pos_pover As Point
    Private loc_zero As Point
    Private size_btn As Point

    'Declare booleans
    Private pressed As Boolean

    'declare friends
    Private radio_collection As Collection

    'Declare runpaint
    Private runPaint As Boolean

    'declare foreach values
    Private btn_value As Integer

    Public Delegate Sub Send(ByVal value As Integer)

    'create call to handle value
    Private ref As Send

    ''' <summary>
    ''' Hands in the PictureBox to draw into, the sprite sheet, its four cells in the order of the
    ''' fields, the cell size and the value that callback receives. The first Paint draws the cell.
    ''' friends holds the other buttons of the group, not this one.
    ''' </summary>
    Public Sub Setup(ByRef pb As PictureBox, ByRef bmp As Bitmap, _
                     ByVal npout As Point, ByVal npover As Point, ByVal pout As Point, ByVal pover As Point, _
                     ByVal size As Point, ByVal value As Integer, ByVal callback As Send, _
                     ByRef friends As Collection)
        pb_draw = pb
        bmp_pics = bmp
        pos_npout = npout
        pos_npover = npover
        pos_pout = pout
        pos_pover = pover
        size_btn = size
        btn_value = value
        ref = callback
        ' Keeps the caller's Collection object itself, so members added to it after Setup are
        ' reset as well.
        radio_collection = friends

        bmp_draw = New Bitmap(size_btn.X, size_btn.Y)
        gfx_draw = Graphics.FromImage(bmp_draw)
        runPaint = True
    End Sub

    ''' <summary>
    ''' Unlike Set_X in Button, this redraws at once: with a 32-pixel-wide cell and value 2, all
    ''' four X positions become 64 and the out cell of that column is shown.
    ''' </summary>
    Public Sub Set_X(ByVal value As Integer)
        pos_npout.X = size_btn.X * value
        pos_npover.X = size_btn.X * value
        pos_pout.X = size_btn.X * value
        pos_pover.X = size_btn.X * value

        Dim SpotDraw, SpotPics As Rectangle

        SpotPics = New Rectangle(pos_npout, size_btn)
        SpotDraw = New Rectangle(loc_zero, size_btn)

        If pressed Then
            SpotPics.Location = pos_pout
        End If

        gfx_draw.DrawImage(bmp_pics, SpotDraw, SpotPics, GraphicsUnit.Pixel)
        pb_draw.Image = bmp_draw

    End Sub

    Private Sub pb_draw_Paint(ByVal sender As Object, _
                              ByVal e As System.Windows.Forms.PaintEventArgs) Handles pb_draw.Paint

        ' Draws only on the first Paint after Setup; later paints keep whatever the last handler
        ' put in bmp_draw.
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

    Private Sub pb_draw_MouseDown(ByVal sender As Object, _
                                  ByVal e As System.Windows.Forms.MouseEventArgs) Handles pb_draw.MouseDown

        Dim SpotPics, SpotDraw As Rectangle

        SpotPics = New Rectangle(pos_pover, size_btn)
        SpotDraw = New Rectangle(loc_zero, size_btn)

        ' A press on a button that is already selected does nothing: no callback and no redraw.
        If pressed = True Then

        Else

            pressed = True

            'reset friend radio buttons
            ResetFriends()

            ' Friends are cleared before the callback runs, so by then no friend still has pressed
            ' set.
            Set_Value()

            If pressed Then
                gfx_draw.DrawImage(bmp_pics, SpotDraw, SpotPics, GraphicsUnit.Pixel)
                pb_draw.Image = bmp_draw
            End If
        End If

    End Sub

    ''' <summary>
    ''' Every item of radio_collection must be a Button_Radio, or the For Each conversion fails at
    ''' run time; the collection must also not be Nothing, since Count is read first.
    ''' </summary>
    Private Sub ResetFriends()

        If radio_collection.Count > 0 Then

            Dim btn As Button_Radio
            For Each btn In radio_collection
                btn.ResetRadio()
            Next

        End If

    End Sub

    ''' <summary>
    ''' Calls back on every call, even when already selected; only an unselected button is then
    ''' marked, its friends reset and the pressed-out cell drawn.
    ''' </summary>
    Public Sub ManualPress()

        Dim SpotPics, SpotDraw As Rectangle

        SpotPics = New Rectangle(pos_pout, size_btn)
        SpotDraw = New Rectangle(loc_zero, size_btn)

        Set_Value()

        If pressed Then
        Else

            pressed = True
            ResetFriends()
            gfx_draw.DrawImage(bmp_pics, SpotDraw, SpotPics, GraphicsUnit.Pixel)
            pb_draw.Image = bmp_draw
        End If

    End Sub

    Public Sub ResetRadio()

        Dim SpotPics, SpotDraw As Rectangle

        SpotPics = New Rectangle(pos_npout, size_btn)
        SpotDraw = New Rectangle(loc_zero, size_btn)

        ' Only a selected button is redrawn, with the not-pressed out cell, so resetting a friend
        ' that is already clear changes nothing.
        If Not pressed Then
        Else
            pressed = False
            gfx_draw.DrawImage(bmp_pics, SpotDraw, SpotPics, GraphicsUnit.Pixel)
            pb_draw.Image = bmp_draw
        End If

    End Sub

    ''' <summary>
    ''' Selects the button like ManualPress but never invokes the callback.
    ''' </summary>
    Public Sub PressButton()

        Dim SpotPics, SpotDraw As Rectangle

        SpotPics = New Rectangle(pos_pout, size_btn)
        SpotDraw = New Rectangle(loc_zero, size_btn)

        If pressed Then
        Else
            pressed = True
            ResetFriends()

            gfx_draw.DrawImage(bmp_pics, SpotDraw, SpotPics, GraphicsUnit.Pixel)
            pb_draw.Image = bmp_draw
        End If

    End Sub

    Private Sub Set_Value()
        ref.Invoke(btn_value)
    End Sub

End Class
