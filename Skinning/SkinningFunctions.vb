' Builds a Region that covers a bitmap's pixels, except those matching a transparency colour.
Imports System.Drawing.Drawing2D
Module SkinningFunctions
    ''' <summary>
    ''' Scans each row left to right and adds a one-pixel-high rectangle for every run of pixels
    ''' that don't Equal TransparencyColor. For example, if row 3 is transparent, opaque, opaque,
    ''' transparent, it adds the rectangle (1,3,2,1). After the inner loop x is on the pixel ending
    ''' the run, and the For step moves past it.
    ''' </summary>
    Function BitmapToRegion(ByVal pic As Bitmap, ByVal TransparencyColor As Color) As Region
        Dim h As Integer = pic.Height, _
        w As Integer = pic.Width, _
        gp As Drawing2D.GraphicsPath = New Drawing2D.GraphicsPath, _
        x As Integer, y As Integer, _
        x0 As Integer

        x = 0
        y = 0
        For y = 0 To h - 1
            For x = 0 To w - 1
                If Not pic.GetPixel(x, y).Equals(TransparencyColor) Then
                    x0 = x
                    Do While x < w AndAlso pic.GetPixel(x, y).Equals(TransparencyColor) = False
                        x += 1
                    Loop
                    gp.AddRectangle(New Rectangle(x0, y, x - x0, 1))
                End If
            Next
        Next
        BitmapToRegion = New Region(gp)
        ' The Region has already been built from gp, so the path can be disposed here.
        gp.Dispose()
    End Function
End Module
