''' <summary>
''' Keeps the same sprite-cell fields and Integer Send callback shape as Button.
''' </summary>
Public Class Button_DropDown


    Private WithEvents pb_draw As PictureBox

    'Declare bitmaps and graphics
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
    Private runPaint As Boolean

    'declare foreach values
    Private btn_value As Integer

    'Declare delegate
    Public Delegate Sub Send(ByVal value As Integer)

    'Create variable from delegate
    Private ref As Send

    Public Sub Setup()

    End Sub

End Class
