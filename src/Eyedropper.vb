''' <summary>
''' Returns the Color of the pixel at the given point of the bitmap handed to the constructor.
''' </summary>
Public Class Eyedropper

    Private pb_draw As PictureBox
    Private bmp_draw As Bitmap

    Public Sub New(ByRef pb As PictureBox, ByRef bmp As Bitmap)
        pb_draw = pb
        bmp_draw = bmp
    End Sub

    Public Sub Settings()
    End Sub

    Public Function ClickProcedure(ByRef pnt As Point)
        Return bmp_draw.GetPixel(pnt.X, pnt.Y)
    End Function

End Class
