''' <summary>
''' Holds a bitmap and a point and returns them unchanged. Dispose disposes the held bitmap, which
''' the caller also holds.
''' </summary>
Public Class ImageSpot

    Private bmp_img As Bitmap
    Private pos_spot As Point

    Public Sub New(ByRef bmp As Bitmap, ByRef spot As Point)
        bmp_img = bmp
        pos_spot = spot
    End Sub

    Public Function GetImage() As Bitmap
        Return bmp_img
    End Function

    Public Function GetSpot() As Point
        Return pos_spot
    End Function

    Public Sub Dispose()
        bmp_img.Dispose()
    End Sub
End Class
