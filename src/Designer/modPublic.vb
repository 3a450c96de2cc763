' Helpers for GDI drawing on a device context: rectangles, lines, plain and stretched bitmap
' copies, colour scaling, proportional sizing, off-screen memory contexts and a layered-window
' check. Each drawing routine creates its own pen, brush or bitmap handle, selects it into the
' given hdc, draws, then selects back what was there and deletes what it made. The caller's
' context therefore keeps its original selections. CreateMemoryDC is the exception: it hands the
' restore and release work to its caller.
Imports System.Drawing

Namespace Designer
Friend Module modPublic
    Public Sub DrawRectangle(ByVal hdc As IntPtr, ByVal left As Integer, ByVal top As Integer, ByVal width As Integer, ByVal heigth As Integer, Optional ByVal color As Integer = 0, Optional ByVal backcolor As Integer = &HFFFFFF, Optional ByVal type1 As Boolean = False, Optional ByVal offset As Integer = 1)
        ' A negative width or height draws nothing, but a zero size still reaches Rectangle.
        If width < 0 Then Return
        If heigth < 0 Then Return
        Dim mypn As IntPtr = _
            API.CreatePen(0, offset, color)
        Dim oldpen As IntPtr = API.SelectObject(hdc, mypn)
        Dim newbrush As IntPtr
        If Not type1 Then
            newbrush = API.CreateSolidBrush(backcolor)
        Else
            ' With type1 True the null brush leaves the inside unpainted, so only the outline is
            ' drawn.
            newbrush = API.GetStockObject(API.NULL_BRUSH)
        End If
        Dim oldbrush As IntPtr = API.SelectObject(hdc, newbrush)
        ' Rectangle takes corner coordinates, so width and height become right and bottom edges
        ' here.
        API.Rectangle(hdc, left, top, left + width, top + heigth)
        ' The old objects go back in before the deletes, because GDI will not delete an object
        ' that is still selected into a context.
        API.SelectObject(hdc, oldbrush)
        API.DeleteObject(newbrush)
        API.SelectObject(hdc, oldpen)
        API.DeleteObject(mypn)
    End Sub

    Public Sub DrawLine(ByVal hdc As IntPtr, ByVal left As Integer, ByVal top As Integer, ByVal right As Integer, ByVal Bottom As Integer, Optional ByVal color As Integer = 0, Optional ByVal offset As Integer = 1, Optional ByVal penStyle As Integer = 0)
        Dim pn As IntPtr = API.CreatePen(penStyle, offset, color)
        Dim oldpen As IntPtr = API.SelectObject(hdc, pn)
        Dim oldpoint As API.POINTAPI
        ' The line starts at (left, top); the previous current position is written into oldpoint.
        API.MoveToEx(hdc, left, top, oldpoint)
        API.LineTo(hdc, right, Bottom)
        API.SelectObject(hdc, oldpen)
        API.DeleteObject(pn)
    End Sub

    Public Sub DrawBitmapToDeviceContext(ByVal hdc As IntPtr, ByVal X As Long, ByVal Y As Long, ByVal W As Long, ByVal h As Long, ByVal bmp As Bitmap, ByVal R2 As Long)
        Dim hBitmap As IntPtr
        Dim OldBitmap As IntPtr
        Dim memdc As IntPtr = API.CreateCompatibleDC(hdc)
        ' GetHbitmap makes a new bitmap handle on every call, so hBitmap belongs to this method.
        hBitmap = bmp.GetHbitmap()
        OldBitmap = API.SelectObject(memdc, hBitmap)
        ' R2 is the raster operation; W by h pixels are copied from the bitmap's top-left corner.
        API.BitBlt(hdc, X, Y, W, h, memdc, 0, 0, R2)
        API.SelectObject(memdc, OldBitmap)
        API.DeleteDC(memdc)
        API.DeleteObject(hBitmap)
    End Sub
    Public Sub DrawPictureEx(ByVal hdc As IntPtr, ByVal X As Long, ByVal Y As Long, ByVal W As Long, ByVal h As Long, ByVal bmp As Bitmap, ByVal X2 As Long, ByVal Y2 As Long, ByVal crW As Long, ByVal crH As Long, ByVal R2 As Long)

        Dim hBitmap As IntPtr
        Dim OldBitmap As IntPtr
        Dim OldMode As Integer
        Dim memdc As IntPtr = API.CreateCompatibleDC(hdc)
        hBitmap = bmp.GetHbitmap()
        OldBitmap = API.SelectObject(memdc, hBitmap)
        ' The previous value is kept in OldMode and restored after the stretch, so hdc leaves with
        ' the state it came in with.
        OldMode = API.SetStretchBltMode(hdc, 4)
        ' The source rectangle at (X2, Y2) of size crW by crH is scaled to fit W by h at (X, Y).
        API.StretchBlt(hdc, X, Y, W, h, memdc, X2, Y2, crW, crH, R2)
        API.SetStretchBltMode(hdc, OldMode)
        API.SelectObject(memdc, OldBitmap)
        API.DeleteDC(memdc)
        API.DeleteObject(hBitmap)
    End Sub

    Public Function ScaleColorBrightness(ByVal oldcolor As Integer, ByVal perOfcolor As Single) As Integer
        Dim red As Integer
        Dim green As Integer
        Dim blue As Integer
        red = (oldcolor And 255)
        green = (oldcolor And 65280) \ 256
        blue = (oldcolor And 16711680) \ 65536
        ' Each channel is divided, so a factor below 1 brightens and above 1 darkens; &H804020
        ' with 2 gives channels 16, 32, 64 from 32, 64, 128.
        red = red / perOfcolor
        green = green / perOfcolor
        blue = blue / perOfcolor
        Return RGB(red, green, blue)
    End Function

    Public Function MulDiv(ByVal chieudaicu As Single, ByVal chieudaimoi As Single, ByVal chieudaicot As Single) As Integer
        ' The product is formed before the division and the result is rounded to Integer, so (100,
        ' 3, 4) gives 75.
        Return (chieudaicu * chieudaimoi) / chieudaicot
    End Function

    Public Function CreateMemoryDC(ByVal hdc As IntPtr, ByVal W As Integer, ByVal H As Integer, ByRef oldbitmap As IntPtr) As IntPtr
        Dim newbit As IntPtr
        Dim memdc As IntPtr = API.CreateCompatibleDC(hdc)
        ' The bitmap is made compatible with hdc rather than memdc, because a fresh memory context
        ' only holds a one-pixel monochrome bitmap.
        newbit = API.CreateCompatibleBitmap(hdc, W, H)
        ' The caller gets the prior selection in oldbitmap so it can swap it back before releasing
        ' memdc, and deletes the bitmap that SelectObject then returns.
        oldbitmap = API.SelectObject(memdc, newbit)
        Return memdc
    End Function
    Public Function SupportsLayeredWindows() As Boolean
        Dim myos As OperatingSystem = Environment.OSVersion
        If myos.Platform = PlatformID.Win32NT Then
            ' Version 5.1 yields 51 and 6.0 yields 60, so the test admits 5.1 and later.
            Dim iver As Integer = myos.Version.Major * 10 + myos.Version.Minor
            If iver >= 51 Then
                ' Any exception from the theme query is reported as no support.
                Try
                    If API.IsAppThemed() Then
                        Return True
                    Else
                        Return False
                    End If
                Catch ex As Exception
                    Return False
                End Try
            Else
                Return False
            End If
        End If
        Return False
    End Function

End Module
End Namespace
