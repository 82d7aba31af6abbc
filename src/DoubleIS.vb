''' <summary>
''' Pairs two ImageSpot objects, first and second, and forwards each Get and Dispose call to one or
''' both of them. The parameterless constructor leaves both Nothing, so CreateFirst and CreateSecond
''' must run before any forwarding call. The Get functions declare no return type, so callers
''' receive Object.
''' </summary>
Public Class DoubleIS

    Private first As ImageSpot
    Private second As ImageSpot

    Public Sub New()
        first = Nothing
        second = Nothing
    End Sub

    Public Sub New(ByRef fimg As Bitmap, ByRef fspot As Point, ByRef simg As Bitmap, ByRef sspot As Point)
        'create first
        first = New ImageSpot(fimg, fspot)
        second = New ImageSpot(simg, sspot)
    End Sub

    Public Sub CreateFirst(ByRef bmp As Bitmap, ByRef spot As Point)
        first = New ImageSpot(bmp, spot)
    End Sub

    Public Sub CreateSecond(ByRef bmp As Bitmap, ByRef spot As Point)
        second = New ImageSpot(bmp, spot)
    End Sub

    Public Function FirstGetImage()
        Return first.GetImage()
    End Function

    Public Function SecondGetImage()
        Return second.GetImage()
    End Function


    Public Function FirstGetSpot()
        Return first.GetSpot()
    End Function

    Public Function SecondGetSpot()
        Return second.GetSpot()
    End Function

    ''' <summary>
    ''' Disposes first, then second; both must exist.
    ''' </summary>
    Public Sub Dispose()
        first.Dispose()
        second.Dispose()
    End Sub

    Public Sub FirstDispose()
        first.Dispose()
    End Sub

    Public Sub SecondDispose()
        second.Dispose()
    End Sub
End Class
