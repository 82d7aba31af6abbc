''' <summary>
''' A sprite sheet of 32 by 32 cells, each a plain fill: the column is X, the state is Y in the order
''' not pressed/out, not pressed/over, pressed/out, pressed/over. A pixel of pb.Image tells the cell.
''' </summary>
Public Module Sprites

    Public ReadOnly Size As New Point(32, 32)

    Public Function CellColor(ByVal column As Integer, ByVal state As Integer) As Color
        Return Color.FromArgb(255, 20 + 60 * state, 40 + 100 * column, 90)
    End Function

    Public Function Sheet() As Bitmap
        Dim bmp As New Bitmap(64, 128)
        Using gfx As Graphics = Graphics.FromImage(bmp)
            For column As Integer = 0 To 1
                For state As Integer = 0 To 3
                    gfx.FillRectangle(New SolidBrush(CellColor(column, state)), 32 * column, 32 * state, 32, 32)
                Next
            Next
        End Using
        Return bmp
    End Function

    Public Function Cell(ByVal state As Integer) As Point
        Return New Point(0, 32 * state)
    End Function

    Public Function Shown(ByVal pb As PictureBox, Optional ByVal at As Integer = 1) As Color
        Return CType(pb.Image, Bitmap).GetPixel(at, at)
    End Function

End Module

''' <summary>A PictureBox whose mouse and paint events a test can raise.</summary>
Public Class TestBox
    Inherits PictureBox

    Public Sub Down()
        OnMouseDown(New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0))
    End Sub

    Public Sub Up()
        OnMouseUp(New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0))
    End Sub

    Public Sub PointerIn()
        OnMouseEnter(EventArgs.Empty)
    End Sub

    Public Sub PointerOut()
        OnMouseLeave(EventArgs.Empty)
    End Sub

    Public Sub FirstPaint()
        OnPaint(New PaintEventArgs(Graphics.FromImage(New Bitmap(1, 1)), New Rectangle(0, 0, 1, 1)))
    End Sub

End Class
