Namespace Win32Interop
Friend Module NativeMethods
#Region "    Structures"
    ''' <summary>
    ''' Two 32-bit fields in declaration order, matching the native point layout. GetCursorPos,
    ''' ScreenToClient and MoveToEx take it ByRef and write their result into it.
    ''' </summary>
    Public Structure Point
        Dim X As Integer
        Dim Y As Integer
    End Structure

    ''' <summary>
    ''' Native calls read and write these fields by position, so the order Left, Top, Right, Bottom
    ''' must not change. Right and Bottom are edge coordinates, not sizes: SetRect(r, 10, 20, 110,
    ''' 70) gives a 100 by 50 area (110 - 10, 70 - 20).
    ''' </summary>
    Public Structure Rect
        Dim Left As Integer
        Dim Top As Integer
        Dim Right As Integer
        Dim Bottom As Integer
    End Structure
#End Region

#Region "    Constants"
    ''' <summary>
    ''' DT_ values are bit flags joined with Or into the wFormat argument of DrawTextA. For example,
    ''' DT_CENTER Or DT_VCENTER Or DT_SINGLELINE = 1 + 4 + 32 = 37. Zero-valued flags such as
    ''' DT_LEFT add no bit, so they apply whenever no opposing flag is set.
    ''' </summary>
    Public Const DT_BOTTOM As Short = 8
    Public Const DT_CENTER As Short = 1
    Public Const DT_LEFT As Short = 0
    Public Const DT_RIGHT As Short = 2
    Public Const DT_SINGLELINE As Short = 32
    Public Const DT_TOP As Short = 0
    Public Const DT_VCENTER As Short = 4
    Public Const DT_NOPREFIX As Short = 2048
    ''' <summary>
    ''' With this bit set, DrawTextA measures the text and adjusts the Rect instead of drawing.
    ''' </summary>
    Public Const DT_CALCRECT As Short = 1024
    Public Const DT_WORDBREAK As Short = 16
    ''' <summary>
    ''' These three values exceed the Short maximum of 32767, so they are Integer. Or-ing them with
    ''' the Short flags widens the result to Integer.
    ''' </summary>
    Public Const DT_END_ELLIPSIS As Integer = 32768
    Public Const DT_MODIFYSTRING As Integer = 65536
    Public Const DT_WORD_ELLIPSIS As Integer = 262144
    Public Const DT_EDITCONTROL As Short = 8192
    ''' <summary>
    ''' Shares the value 2 with DT_RIGHT, just as DT_TOP shares 0 with DT_LEFT. Each
    ''' constant stands alone, so changing one leaves its twin unchanged.
    ''' </summary>
    Public Const BF_TOP As Short = 2
    ''' <summary>
    ''' BF_ bits choose which sides DrawEdge paints. BF_RECT = 1 + 2 + 4 + 8 = 15 selects all four.
    ''' </summary>
    Public Const BF_LEFT As Short = 1
    Public Const BF_RIGHT As Short = 4
    Public Const BF_BOTTOM As Short = 8
    Public Const BF_RECT As Short = 15
    ''' <summary>
    ''' The composite border values are sums of the single bits. BDR_OUTER = 1 + 2 = 3, BDR_INNER =
    ''' 4 + 8 = 12, BDR_SUNKEN = 2 + 8 = 10 and BDR_RAISED = 1 + 4 = 5. They are passed as
    ''' DrawEdge's edge argument.
    ''' </summary>
    Public Const BDR_INNER As Short = 12
    Public Const BDR_OUTER As Short = 3
    Public Const BDR_RAISEDINNER As Short = 4
    Public Const BDR_RAISEDOUTER As Short = 1
    Public Const BDR_SUNKENINNER As Short = 8
    Public Const BDR_SUNKENOUTER As Short = 2
    Public Const BDR_SUNKEN As Short = 10
    Public Const BDR_RAISED As Short = 5
    ''' <summary>
    ''' These negative indices go to SetWindowLongA's nIndex. The Short value -20 widens to Integer
    ''' -20 unchanged.
    ''' </summary>
    Public Const GWL_EXSTYLE As Short = -20
    Public Const GWL_STYLE As Short = -16
    ''' <summary>
    ''' Extended-style bits that are Or-ed into the value written at GWL_EXSTYLE.
    ''' </summary>
    Public Const WS_EX_TOPMOST As Short = 8
    Public Const WS_EX_TOOLWINDOW As Short = &H80
    ''' <summary>
    ''' Character-set codes for CreateFontA's C parameter; &amp;H86 is 134 and &amp;HFF is 255.
    ''' </summary>
    Public Const ANSI_CHARSET As Short = 0
    Public Const DEFAULT_CHARSET As Short = &H1
    Public Const GB2312_CHARSET As Short = &H86
    Public Const OEM_CHARSET As Short = &HFF
    Public Const OUT_DEFAULT_PRECIS As Short = 0

    Public Const CLIP_DEFAULT_PRECIS As Short = 0
    Public Const DEFAULT_QUALITY As Short = 0
    Public Const DEFAULT_PITCH As Short = 0

    Public Const FF_MODERN As Short = 48
    ''' <summary>
    ''' These go in CreateFontA's Wgt parameter, where the larger number gives the heavier face.
    ''' </summary>
    Public Const FW_NORMAL As Short = 400
    Public Const FW_BOLD As Short = 700

    ''' <summary>
    ''' Used as nIndex for GetDeviceCaps, which returns the device's pixels per logical inch along
    ''' each axis.
    ''' </summary>
    Public Const LOGPIXELSX As Short = 88
    Public Const LOGPIXELSY As Short = 90
    ''' <summary>
    ''' Raster operation codes passed as dwRop to BitBlt or StretchBlt. They are Integer because
    ''' they exceed the Short range.
    ''' </summary>
    Public Const RasterOpSrcAnd As Integer = &H8800C6
    Public Const RasterOpSrcCopy As Integer = &HCC0020

    ''' <summary>
    ''' Listbox message code for SendMessageA (&amp;H1A1 is 417). It asks for an item's height.
    ''' </summary>
    Public Const LB_GETITEMHEIGHT As Short = &H1A1
    ''' <summary>
    ''' diFlags value for DrawIconEx.
    ''' </summary>
    Public Const DI_NORMAL As Short = 3
    ''' <summary>
    ''' Index for GetStockObject. Stock objects are shared by the system and are not passed to
    ''' DeleteObject.
    ''' </summary>
    Public Const NULL_BRUSH As Integer = 5
#End Region

#Region "    Function declarations"
    ''' <summary>
    ''' A Declare without a Charset modifier marshals strings as Ansi, which matches the A-suffixed
    ''' entry points used below.
    ''' </summary>
    Public Declare Function GetVersion Lib "kernel32" () As Integer
    ''' <summary>
    ''' Window handles here are Integer, while several other declarations take IntPtr. Callers must
    ''' convert to the type each declaration names.
    ''' </summary>
    Public Declare Function GetWindowRect Lib "user32" (ByVal Hwnd As Integer, ByRef lpRect As Rect) As Integer
    Public Declare Function SetPixelV Lib "gdi32" (ByVal hdc As Integer, ByVal X As Integer, ByVal Y As Integer, ByVal Color As Integer) As Integer
    Public Declare Function SetWindowLongA Lib "user32" (ByVal hwnd As Integer, ByVal nIndex As Integer, ByVal dwNewLong As Integer) As Integer
    ''' <summary>
    ''' Copies the source rectangle into the destination rectangle, scaling when the sizes differ.
    ''' SetStretchBltMode on the destination DC decides how pixels are merged while shrinking.
    ''' </summary>
    Public Declare Function StretchBlt Lib "gdi32" (ByVal hdc As IntPtr, ByVal X As Integer, ByVal Y As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, _
                        ByVal hSrcDC As IntPtr, ByVal xSrc As Integer, ByVal ySrc As Integer, ByVal nSrcWidth As Integer, ByVal nSrcHeight As Integer, _
                        ByVal dwRop As Integer) As Boolean
    Public Declare Function SetStretchBltMode Lib "gdi32" (ByVal hdc As IntPtr, ByVal nStretchMode As Integer) As Integer
    ''' <summary>
    ''' lParam is ByRef, so the callee receives the address of the caller's Integer rather than its
    ''' value.
    ''' </summary>
    Public Declare Function SendMessageA Lib "user32" Alias "SendMessageA" (ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByRef lParam As Integer) As Integer
    Public Declare Function SetRect Lib "user32" (ByRef lpRect As Rect, ByVal X1 As Integer, ByVal Y1 As Integer, ByVal X2 As Integer, ByVal Y2 As Integer) As Integer
    Public Declare Function DrawStateA Lib "user32" Alias "DrawStateA" (ByVal hdc As IntPtr, ByVal hBrush As IntPtr, ByVal lpDrawProc As Integer, ByVal lParam As Integer, ByVal wParam As Integer, ByVal X As Integer, ByVal Y As Integer, ByVal CX As Integer, ByVal CY As Integer, ByVal fuFlags As Integer) As Boolean
    Public Declare Function BitBlt Lib "gdi32" (ByVal hDestDC As IntPtr, ByVal X As Integer, ByVal Y As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal hSrcDC As IntPtr, ByVal xSrc As Integer, ByVal ySrc As Integer, ByVal dwRop As Integer) As Boolean
    ''' <summary>
    ''' The bitmap and DC returned here belong to the caller. They are released with DeleteObject
    ''' and DeleteDC, after the bitmap is no longer selected into the DC.
    ''' </summary>
    Public Declare Function CreateCompatibleBitmap Lib "gdi32" (ByVal hdc As IntPtr, ByVal nWidth As Integer, ByVal nHeight As Integer) As IntPtr
    Public Declare Function CreateCompatibleDC Lib "gdi32" (ByVal hdc As IntPtr) As IntPtr
    Public Declare Function SetBkMode Lib "gdi32" (ByVal hdc As IntPtr, ByVal nBkMode As Integer) As Integer
    ''' <summary>
    ''' nCount is the number of characters to draw; lstrlenA can supply it for the same string.
    ''' </summary>
    Public Declare Function DrawTextA Lib "user32" Alias "DrawTextA" (ByVal hdc As IntPtr, ByVal lpStr As String, ByVal nCount As Integer, ByRef lpRect As Rect, ByVal wFormat As Integer) As Integer
    Public Declare Function lstrlenA Lib "kernel32" Alias "lstrlenA" (ByVal lpString As String) As Integer
    Public Declare Function DrawEdge Lib "user32" (ByVal hdc As IntPtr, ByRef lpRect As Rect, ByVal edge As Integer, ByVal grfFlags As Integer) As Boolean
    Public Declare Function DrawFocusRect Lib "user32" (ByVal hdc As IntPtr, ByRef lpRect As Rect) As Boolean
    Public Declare Function FillRect Lib "user32" (ByVal hDC As IntPtr, ByRef lpRect As Rect, ByVal hBrush As Integer) As Integer
    ''' <summary>
    ''' SetCapture routes mouse input to one window, GetCapture reports which window holds it, and
    ''' ReleaseCapture ends it.
    ''' </summary>
    Public Declare Function ReleaseCapture Lib "user32" () As Boolean
    Public Declare Function ReleaseDC Lib "user32" (ByVal Hwnd As IntPtr, ByVal hDC As Integer) As Integer
    Public Declare Function DrawIconEx Lib "user32" (ByVal hdc As IntPtr, ByVal xLeft As Integer, ByVal yTop As Integer, ByVal hIcon As Integer, ByVal cxWidth As Integer, ByVal cyHeight As Integer, ByVal istepIfAniCur As Integer, ByVal hbrFlickerFreeDraw As Integer, ByVal diFlags As Integer) As Boolean
    ''' <summary>
    ''' Converts a screen point, such as one from GetCursorPos, into the window's client
    ''' coordinates, in place.
    ''' </summary>
    Public Declare Function ScreenToClient Lib "user32" (ByVal Hwnd As IntPtr, ByRef lpPoint As Point) As Boolean
    Public Declare Function SetParent Lib "user32" (ByVal hWndChild As Integer, ByVal hWndNewParent As Integer) As Integer
    Public Declare Function CreateFontA Lib "gdi32" Alias "CreateFontA" (ByVal H As Integer, ByVal W As Integer, ByVal E As Integer, ByVal O As Integer, ByVal Wgt As Integer, ByVal I As Integer, ByVal U As Integer, ByVal S As Integer, ByVal C As Integer, ByVal OP As Integer, ByVal CP As Integer, ByVal Q As Integer, ByVal PF As Integer, ByVal F As String) As IntPtr
    Public Declare Function SetCapture Lib "user32" (ByVal Hwnd As Integer) As Integer
    Public Declare Function GetCapture Lib "user32" () As Integer
    Public Declare Function CreatePen Lib "gdi32" (ByVal nPenStyle As Integer, ByVal nWidth As Integer, ByVal crColor As Integer) As IntPtr
    Public Declare Function GetCursorPos Lib "user32" (ByRef lpPoint As Point) As Boolean
    Public Declare Function GetClientRect Lib "user32" (ByVal Hwnd As Integer, ByRef lpRect As Rect) As Boolean
    ''' <summary>
    ''' Sets the current drawing position and stores the previous one in lpPoint. LineTo then draws
    ''' from that current position, so MoveToEx must come first.
    ''' </summary>
    Public Declare Function MoveToEx Lib "gdi32" (ByVal hdc As IntPtr, ByVal X As Integer, ByVal Y As Integer, ByRef lpPoint As Point) As Boolean
    Public Declare Function LineTo Lib "gdi32" (ByVal hdc As IntPtr, ByVal X As Integer, ByVal Y As Integer) As Boolean
    Public Declare Function DeleteObject Lib "gdi32" (ByVal hObject As IntPtr) As Boolean
    Public Declare Function CreateSolidBrush Lib "gdi32" (ByVal crColor As Integer) As IntPtr
    Public Declare Function Rectangle Lib "gdi32" (ByVal hdc As IntPtr, ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer) As Boolean
    Public Declare Function DeleteDC Lib "gdi32" (ByVal hdc As IntPtr) As Boolean
    Public Declare Function GetDeviceCaps Lib "gdi32" (ByVal hdc As IntPtr, ByVal nIndex As Integer) As Integer
    Public Declare Function GetStockObject Lib "gdi32" (ByVal nFnObject As Integer) As IntPtr
    ''' <summary>
    ''' Returns the object that was selected before. Keeping it lets the caller select it back
    ''' before deleting the new pen, brush or bitmap.
    ''' </summary>
    Public Declare Function SelectObject Lib "gdi32" (ByVal hdc As IntPtr, ByVal hObject As IntPtr) As IntPtr
    Public Declare Function IsAppThemed Lib "UxTheme.dll" () As Boolean
    ''' <summary>
    ''' Returns an instance value that is greater than 32 on success; values of 32 or less mean an
    ''' error.
    ''' </summary>
    Public Declare Function ShellExecuteA Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hwnd As Integer, ByVal lpOperation As String, lpFile As String, ByVal lpParameters As String, _
                                           ByVal lpDirectory As String, ByVal nShowCmd As Integer) As IntPtr
#End Region
End Module
End Namespace
