Imports System.Drawing

Namespace Native.GdiInterop
Friend Module GdiHelpers
    Public Sub DrawBorderedRectangle(ByVal hdc As IntPtr, ByVal left As Integer, ByVal top As Integer, ByVal width As Integer, ByVal heigth As Integer, Optional ByVal color As Integer = 0, Optional ByVal backcolor As Integer = &HFFFFFF, Optional ByVal type1 As Boolean = False, Optional ByVal offset As Integer = 1)
        ' Negative sizes draw nothing, but zero still draws.
        If width < 0 Then Return
        If heigth < 0 Then Return
        Dim mypn As IntPtr = _
            Ddey4Ky8PjCBv521Ek.g7at0DU5u0ypJLw1RS.ON90iok7oV(0, offset, color)
        Dim oldpen As IntPtr = Ddey4Ky8PjCBv521Ek.g7at0DU5u0ypJLw1RS.FaC0NcnytQ(hdc, mypn)
        Dim newpen As IntPtr
        If Not type1 Then
            newpen = Ddey4Ky8PjCBv521Ek.g7at0DU5u0ypJLw1RS.aEF0h7c3ON(backcolor)
        Else
            ' With type1 set, backcolor is ignored.
            newpen = Ddey4Ky8PjCBv521Ek.g7at0DU5u0ypJLw1RS.qPH04MIYLH(5)
        End If
        Dim oldpen2 As IntPtr = Ddey4Ky8PjCBv521Ek.g7at0DU5u0ypJLw1RS.FaC0NcnytQ(hdc, newpen)
        Ddey4Ky8PjCBv521Ek.g7at0DU5u0ypJLw1RS.p9H0OkMLCw(hdc, left, top, left + width, top + heigth)
        Ddey4Ky8PjCBv521Ek.g7at0DU5u0ypJLw1RS.FaC0NcnytQ(hdc, oldpen2)
        Ddey4Ky8PjCBv521Ek.g7at0DU5u0ypJLw1RS.SsE0gkt1dg(newpen)
        Ddey4Ky8PjCBv521Ek.g7at0DU5u0ypJLw1RS.SsE0gkt1dg(oldpen2)
        Ddey4Ky8PjCBv521Ek.g7at0DU5u0ypJLw1RS.FaC0NcnytQ(hdc, oldpen)
        Ddey4Ky8PjCBv521Ek.g7at0DU5u0ypJLw1RS.SsE0gkt1dg(mypn)
        Ddey4Ky8PjCBv521Ek.g7at0DU5u0ypJLw1RS.SsE0gkt1dg(oldpen)
    End Sub

    Public Sub DrawPenLine(ByVal hdc As IntPtr, ByVal left As Integer, ByVal top As Integer, ByVal right As Integer, ByVal Bottom As Integer, Optional ByVal color As Integer = 0, Optional ByVal offset As Integer = 1, Optional ByVal penStyle As Integer = 0)
        Dim pn As IntPtr = Ddey4Ky8PjCBv521Ek.g7at0DU5u0ypJLw1RS.ON90iok7oV(penStyle, offset, color)
        Dim oldpen As IntPtr = Ddey4Ky8PjCBv521Ek.g7at0DU5u0ypJLw1RS.FaC0NcnytQ(hdc, pn)
        Dim myrec As Ddey4Ky8PjCBv521Ek.g7at0DU5u0ypJLw1RS.m7afeYfd0C48PNKWpF
        Ddey4Ky8PjCBv521Ek.g7at0DU5u0ypJLw1RS.Yqk0YSHvN0(hdc, left, top, myrec)
        Ddey4Ky8PjCBv521Ek.g7at0DU5u0ypJLw1RS.U3O0G2bEEh(hdc, right, Bottom)
        Ddey4Ky8PjCBv521Ek.g7at0DU5u0ypJLw1RS.FaC0NcnytQ(hdc, oldpen)
        Ddey4Ky8PjCBv521Ek.g7at0DU5u0ypJLw1RS.SsE0gkt1dg(pn)
        Ddey4Ky8PjCBv521Ek.g7at0DU5u0ypJLw1RS.SsE0gkt1dg(oldpen)
    End Sub

    Public Sub DrawBitmapToDeviceContext(ByVal hdc As IntPtr, ByVal X As Long, ByVal Y As Long, ByVal W As Long, ByVal h As Long, ByVal bmp As Bitmap, ByVal R2 As Long)
        Dim HDD As IntPtr
        Dim NewBrush As IntPtr
        Dim memdc As IntPtr = Ddey4Ky8PjCBv521Ek.g7at0DU5u0ypJLw1RS.m1V0ZTJ3wQ(hdc)
        ' GetHbitmap makes a new bitmap handle on every call, so HDD belongs to this method.
        HDD = bmp.GetHbitmap()
        NewBrush = Ddey4Ky8PjCBv521Ek.g7at0DU5u0ypJLw1RS.FaC0NcnytQ(memdc, HDD)
        Ddey4Ky8PjCBv521Ek.g7at0DU5u0ypJLw1RS.Php0tcRLcF(hdc, X, Y, W, h, memdc, 0, 0, R2)
        Ddey4Ky8PjCBv521Ek.g7at0DU5u0ypJLw1RS.FaC0NcnytQ(memdc, NewBrush)
        Ddey4Ky8PjCBv521Ek.g7at0DU5u0ypJLw1RS.xgX0PUw1iQ(memdc)
        Ddey4Ky8PjCBv521Ek.g7at0DU5u0ypJLw1RS.SsE0gkt1dg(HDD)
    End Sub
    Public Sub DrawBitmapWithAlphaBlend(ByVal hdc As IntPtr, ByVal X As Long, ByVal Y As Long, ByVal W As Long, ByVal h As Long, ByVal bmp As Bitmap, ByVal X2 As Long, ByVal Y2 As Long, ByVal crW As Long, ByVal crH As Long, ByVal R2 As Long)

        Dim HDD As IntPtr
        Dim NewBrush As IntPtr
        Dim OldBit As Integer
        Dim memdc As IntPtr = Ddey4Ky8PjCBv521Ek.g7at0DU5u0ypJLw1RS.m1V0ZTJ3wQ(hdc)
        HDD = bmp.GetHbitmap()
        NewBrush = Ddey4Ky8PjCBv521Ek.g7at0DU5u0ypJLw1RS.FaC0NcnytQ(memdc, HDD)
        ' The previous value is kept in OldBit and restored after the stretch, so hdc leaves with
        ' the state it came in with.
        OldBit = Ddey4Ky8PjCBv521Ek.g7at0DU5u0ypJLw1RS.TxZ0yWEUt5(hdc, 4)
        Ddey4Ky8PjCBv521Ek.g7at0DU5u0ypJLw1RS.uEP0VQIuxb(hdc, X, Y, W, h, memdc, X2, Y2, crW, crH, R2)
        Ddey4Ky8PjCBv521Ek.g7at0DU5u0ypJLw1RS.TxZ0yWEUt5(hdc, OldBit)
        Ddey4Ky8PjCBv521Ek.g7at0DU5u0ypJLw1RS.FaC0NcnytQ(memdc, NewBrush)
        Ddey4Ky8PjCBv521Ek.g7at0DU5u0ypJLw1RS.xgX0PUw1iQ(memdc)
        Ddey4Ky8PjCBv521Ek.g7at0DU5u0ypJLw1RS.SsE0gkt1dg(HDD)
    End Sub

    Public Function ScaleColorBrightness(ByVal oldcolor As Integer, ByVal perOfcolor As Single) As Integer
        Dim red As Integer
        Dim green As Integer
        Dim blue As Integer
        red = (oldcolor And 255)
        green = (oldcolor And 65280) \ 256
        ' Channels follow the Windows colour layout: red in the low byte, green in the next, blue
        ' in the third. For example, &H336699 gives red &H99, green &H66, blue &H33.
        blue = (oldcolor And 16711680) \ 65536
        ' Dividing by perOfcolor darkens above 1 and brightens below 1. For example, 128 / 2 gives
        ' 64. Zero makes Infinity, so the Integer assignment throws OverflowException.
        red = red / perOfcolor
        green = green / perOfcolor
        blue = blue / perOfcolor
        Return RGB(red, green, blue)
    End Function

    Public Function ComputeScaledValue(ByVal chieudaicu As Single, ByVal chieudaimoi As Single, ByVal chieudaicot As Single) As Integer
        ' This is a proportional rescale. For example, 200 * 150 / 100 gives 300. If chieudaicot
        ' is 0, the Integer conversion overflows and throws.
        Return (chieudaicu * chieudaimoi) / chieudaicot
    End Function

    Public Function CreateMemoryDeviceContext(ByVal hdc As IntPtr, ByVal W As Integer, ByVal H As Integer, ByRef oldbrush As IntPtr) As IntPtr
        Dim newbit As IntPtr
        Dim memdc As IntPtr = Ddey4Ky8PjCBv521Ek.g7at0DU5u0ypJLw1RS.m1V0ZTJ3wQ(hdc)
        newbit = Ddey4Ky8PjCBv521Ek.g7at0DU5u0ypJLw1RS.HFi0jWrbSZ(hdc, W, H)
        ' The caller gets the prior selection in oldbrush so it can swap it back before releasing
        ' memdc.
        oldbrush = Ddey4Ky8PjCBv521Ek.g7at0DU5u0ypJLw1RS.FaC0NcnytQ(memdc, newbit)
        Ddey4Ky8PjCBv521Ek.g7at0DU5u0ypJLw1RS.SsE0gkt1dg(newbit)
        Return memdc
    End Function
    Public Function SupportsLayeredWindows() As Boolean
        Dim myos As OperatingSystem = Environment.OSVersion
        If myos.Platform = PlatformID.Win32NT Then
            ' Packs the version as Major*10+Minor. For example, 5.1 gives 51 and 6.0 gives 60, so
            ' 5.0 and earlier return False.
            Dim iver As Integer = myos.Version.Major * 10 + myos.Version.Minor
            If iver >= 51 Then
                ' Any exception from the check counts as no support instead of reaching the
                ' caller.
                Try
                    If Ddey4Ky8PjCBv521Ek.g7at0DU5u0ypJLw1RS.Pa10Fb3nHa() Then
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
