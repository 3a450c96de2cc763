' Declares the Win32 structures, flag constants and unmanaged entry points from user32, gdi32,
' kernel32, shell32 and UxTheme that the designer uses for custom drawing, window styling and
' mouse capture. Callers fill a RECT or POINTAPI, combine constants with Or into flag arguments,
' and pass both to the declared functions, which write results back through ByRef parameters. The
' GDI functions share DC state: an object selected into a DC stays there until another is
' selected, and each handle from a Create call must be released with DeleteDC or DeleteObject.
' Strings are marshalled as ANSI except through DrawTextW, which is declared Unicode.
Option Explicit On

Imports System.Runtime.InteropServices
Imports System.Security

Namespace Designer
''' <summary>
''' On the module, the attribute makes every Declare below skip the runtime stack walk for unmanaged
''' code permission on each call, which matters for calls made at paint time.
''' </summary>
<SuppressUnmanagedCodeSecurity()> _
Module API

    ''' <summary>
    ''' Mirrors the Win32 POINT layout as two 32-bit fields in declaration order, so X must stay
    ''' before Y for MoveToEx, GetCursorPos and ScreenToClient to read and write it correctly.
    ''' </summary>
    Public Structure POINTAPI
        Dim X As Integer
        Dim Y As Integer
    End Structure

    ''' <summary>
    ''' Mirrors the Win32 RECT layout, so the field order must stay as is. Right and Bottom are
    ''' exclusive coordinates, not sizes: a 100 by 20 box at (10, 10) is Left 10, Top 10, Right 110,
    ''' Bottom 30.
    ''' </summary>
    Public Structure RECT
        Dim Left As Integer
        Dim Top As Integer
        Dim Right As Integer
        Dim Bottom As Integer
    End Structure

    ''' <summary>
    ''' DrawText format values are bits combined with Or; DT_BOTTOM and DT_VCENTER only take effect
    ''' together with DT_SINGLELINE.
    ''' </summary>
    Public Const DT_BOTTOM As Short = 8
    ''' <summary>
    ''' For example DT_CENTER Or DT_VCENTER Or DT_SINGLELINE gives 1 + 4 + 32 = 37, one line centred
    ''' both ways.
    ''' </summary>
    Public Const DT_CENTER As Short = 1
    ''' <summary>
    ''' DT_LEFT and DT_TOP are zero, so they are the defaults when no other alignment is given, and
    ''' testing for them with And always yields zero.
    ''' </summary>
    Public Const DT_LEFT As Short = 0
    Public Const DT_RIGHT As Short = 2
    Public Const DT_SINGLELINE As Short = 32
    Public Const DT_TOP As Short = 0
    Public Const DT_VCENTER As Short = 4
    ''' <summary>
    ''' Without this flag an ampersand underlines the following character and is not drawn; with it
    ''' the ampersand appears literally.
    ''' </summary>
    Public Const DT_NOPREFIX As Short = 2048
    ''' <summary>
    ''' With this flag DrawTextW draws nothing and instead resizes the ByRef rectangle to what the
    ''' text needs, keeping Left and Top, so a measuring call can precede the drawing call.
    ''' </summary>
    Public Const DT_CALCRECT As Short = 1024
    ' Lines wrap at words, if necessary. Line breaks depend on the rectangle width.
    Public Const DT_WORDBREAK As Short = 16
    ' Replaces excess text with ellipses. String cannot contain carriage returns (Chr(13))
    ' DT_SINGLELINE must be specified with it.
    Public Const DT_END_ELLIPSIS As Integer = 32768
    ''' <summary>
    ''' This and the two ellipsis flags exceed the Short maximum of 32767, so they are Integer;
    ''' Or-ing them with the Short flags widens the result to Integer.
    ''' </summary>
    Public Const DT_MODIFYSTRING As Integer = 65536
    ' Replaces words with ellipses. Ellipses are inserted in the middle of the last word
    ' that fits within the rectangle. Any words that do not fit within the rectangle are
    ' truncated. Spaces between words are converted to a single space character.
    Public Const DT_WORD_ELLIPSIS As Integer = 262144
    ''' <summary>
    ''' Makes DrawTextW measure like a multiline edit control and leave out a partly visible last
    ''' line.
    ''' </summary>
    Public Const DT_EDITCONTROL As Short = 8192
    Public Const BF_TOP As Short = 2
    Public Const BF_LEFT As Short = 1
    Public Const BF_RIGHT As Short = 4
    Public Const BF_BOTTOM As Short = 8
    ''' <summary>
    ''' The Or of all four sides: 1 + 2 + 4 + 8 = 15.
    ''' </summary>
    Public Const BF_RECT As Short = &HF
    'Says that an inner border is drawn
    Public Const BDR_INNER As Short = &HC
    'Says that an outer border is drawn
    Public Const BDR_OUTER As Short = 3
    'Says that a RAISED inner border is drawn
    Public Const BDR_RAISEDINNER As Short = 4
    'Says that a RAISED outer border is drawn
    Public Const BDR_RAISEDOUTER As Short = 1
    'Says that an SUNKEN inner border is drawn
    Public Const BDR_SUNKENINNER As Short = &H8
    'Says that an SUNKEN outer border is drawn
    Public Const BDR_SUNKENOUTER As Short = &H2
    Public Const BDR_SUNKEN As Short = (BDR_SUNKENOUTER Or BDR_SUNKENINNER)
    Public Const BDR_RAISED As Short = (BDR_RAISEDOUTER Or BDR_RAISEDINNER)
    ''' <summary>
    ''' Negative indices select style values for SetWindowLong: -16 the normal style, -20 the
    ''' extended style that holds the WS_EX bits.
    ''' </summary>
    Public Const GWL_EXSTYLE As Short = -20
    Public Const GWL_STYLE As Short = -16
    ''' <summary>
    ''' SetWindowLong replaces the whole extended style with the value given, so these bits must be
    ''' Or-ed with any other extended bits that are to stay set.
    ''' </summary>
    Public Const WS_EX_TOPMOST As Short = &H8
    Public Const WS_EX_TOOLWINDOW As Short = 128
    ''' <summary>
    ''' Values for CreateFont's fdwCharSet; DEFAULT_CHARSET lets the system choose from the current
    ''' locale.
    ''' </summary>
    Public Const ANSI_CHARSET As Short = 0
    Public Const DEFAULT_CHARSET As Short = 1
    Public Const GB2312_CHARSET As Short = 134
    Public Const OEM_CHARSET As Short = 255
    ''' <summary>
    ''' Zero for precision, quality and pitch leaves those choices to the font mapper.
    ''' </summary>
    Public Const OUT_DEFAULT_PRECIS As Short = 0
    Public Const CLIP_DEFAULT_PRECIS As Short = 0
    Public Const DEFAULT_QUALITY As Short = 0
    Public Const DEFAULT_PITCH As Short = 0
    ''' <summary>
    ''' Family bits sit in the high nibble of fdwPitchAndFamily and pitch in the low bits, so
    ''' DEFAULT_PITCH Or FF_SWISS is 0 + 32 = 32.
    ''' </summary>
    Public Const FF_MODERN As Short = 48
    Public Const FF_SWISS As Short = 32
    'Says that font is not BOLD
    Public Const FW_NORMAL As Short = 400
    Public Const FW_BOLD As Short = 700
    ''' <summary>
    ''' A point size converts to a CreateFont height as points * dpi / 72: 9 pt at 96 dpi gives 12,
    ''' passed as -12 to request character height.
    ''' </summary>
    Public Const LOGPIXELSX As Short = 88  ' Logical pixels/inch in X
    Public Const LOGPIXELSY As Short = 90  ' Logical pixels/inch in Y
    ''' <summary>
    ''' Both raster codes exceed the Short range and so are Integer. With SRCAND, black source
    ''' pixels blacken the target and white ones leave it unchanged.
    ''' </summary>
    Public Const SRCAND As Integer = &H8800C6  ' (DWORD) dest = source AND dest
    Public Const SRCCOPY As Integer = &HCC0020 ' (DWORD) dest = source
    ''' <summary>
    ''' Sent through SendMessage, wParam is the item index and the result is that item's height in
    ''' pixels.
    ''' </summary>
    Public Const LB_GETITEMHEIGHT As Short = &H1A1
    ''' <summary>
    ''' Draws with both the icon's mask and image (1 Or 2), so transparent areas show the
    ''' background.
    ''' </summary>
    Public Const DI_NORMAL As Short = &H3
    ''' <summary>
    ''' Stock brush that paints nothing; selected into a DC it makes Rectangle draw only an outline.
    ''' Stock objects belong to the system and are not deleted.
    ''' </summary>
    Public Const NULL_BRUSH As Short = 5
    'SetBkMode: text is drawn without filling its background
    Public Const TRANSPARENT As Short = 1
    'GetSystemMetrics
    Public Const SM_CXVSCROLL As Integer = 2
    ''' <summary>
    ''' Declared Unicode so text outside the ANSI code page survives. An nCount of -1 means the
    ''' string is null terminated; lpRect is ByRef because DT_CALCRECT writes the measured size
    ''' back.
    ''' </summary>
    Public Declare Unicode Function DrawTextW Lib "user32.dll" (ByVal hDC As IntPtr, ByVal lpStr As String, ByVal nCount As Integer, _
                          ByRef lpRect As RECT, ByVal wFormat As Integer) As Integer
    Public Declare Ansi Function BitBlt Lib "gdi32" (ByVal hDestDC As IntPtr, _
                                                       ByVal X As Integer, _
                                                       ByVal Y As Integer, _
                                                       ByVal nWidth As Integer, _
                                                       ByVal nHeight As Integer, _
                                                       ByVal hSrcDC As IntPtr, _
                                                       ByVal xSrc As Integer, _
                                                       ByVal ySrc As Integer, _
                                                       ByVal dwRop As Integer) As Boolean
    ''' <summary>
    ''' Matches the format of the given window DC; a new memory DC holds only a one-pixel monochrome
    ''' bitmap, so a bitmap made from it would be monochrome.
    ''' </summary>
    Public Declare Ansi Function CreateCompatibleBitmap Lib "gdi32" (ByVal hdc As IntPtr, _
                                                       ByVal nWidth As Integer, _
                                                       ByVal nHeight As Integer) As IntPtr
    ''' <summary>
    ''' Off-screen DC, freed with DeleteDC after the objects it held at creation are selected back.
    ''' </summary>
    Public Declare Ansi Function CreateCompatibleDC Lib "gdi32" (ByVal hdc As IntPtr) As IntPtr
    ''' <summary>
    ''' Aliased to the ANSI entry point. A negative nHeight requests character height, a positive
    ''' one cell height, and zero a default size.
    ''' </summary>
    Public Declare Ansi Function CreateFont Lib "gdi32" Alias "CreateFontA" (ByVal nHeight As Integer, _
                                                       ByVal nWidth As Integer, _
                                                       ByVal nEscapement As Integer, _
                                                       ByVal nOrientation As Integer, _
                                                       ByVal fnWeight As Integer, _
                                                       ByVal fdwItalic As Integer, _
                                                       ByVal fdwUnderline As Integer, _
                                                       ByVal fdwStrikeOut As Integer, _
                                                       ByVal fdwCharSet As Integer, _
                                                       ByVal fdwOutputPrecision As Integer, _
                                                       ByVal fdwClipPrecision As Integer, _
                                                       ByVal fdwQuality As Integer, _
                                                       ByVal fdwPitchAndFamily As Integer, _
                                                       ByVal lpszFace As String) As IntPtr
    Public Declare Ansi Function CreatePen Lib "gdi32" (ByVal nPenStyle As Integer, _
                                                       ByVal nWidth As Integer, _
                                                       ByVal crColor As Integer) As IntPtr
    Public Declare Ansi Function CreateSolidBrush Lib "gdi32" (ByVal crColor As Integer) As IntPtr
    ''' <summary>
    ''' DeleteObject frees fonts, pens, brushes and bitmaps but fails while the object is still
    ''' selected into a DC.
    ''' </summary>
    Public Declare Ansi Function DeleteDC Lib "gdi32" (ByVal hdc As IntPtr) As Boolean
    Public Declare Ansi Function DeleteObject Lib "gdi32" (ByVal hObject As IntPtr) As Boolean
    Public Declare Ansi Function DrawEdge Lib "user32" (ByVal hdc As IntPtr, _
                                                       ByRef qrc As RECT, _
                                                       ByVal Edge As Integer, _
                                                       ByVal grfFlags As Integer) As Boolean
    ''' <summary>
    ''' Draws with XOR, so a second call on the same rectangle erases the first; calls must be
    ''' paired or a dotted frame remains.
    ''' </summary>
    Public Declare Ansi Function DrawFocusRect Lib "user32" (ByVal hdc As IntPtr, _
                                                       ByRef lpRect As RECT) As Boolean
    ''' <summary>
    ''' Zero width and height draw at the icon's own size, and a zero hbrFlickerFreeDraw draws
    ''' straight into hdc.
    ''' </summary>
    Public Declare Ansi Function DrawIconEx Lib "user32" (ByVal hdc As IntPtr, _
                                                       ByVal xLeft As Integer, _
                                                       ByVal yTop As Integer, _
                                                       ByVal hIcon As Integer, _
                                                       ByVal cxWidth As Integer, _
                                                       ByVal cyWidth As Integer, _
                                                       ByVal istepIfAniCur As Integer, _
                                                       ByVal hbrFlickerFreeDraw As Integer, _
                                                       ByVal diFlags As Integer) As Boolean
    Public Declare Ansi Function DrawState Lib "user32" Alias "DrawStateA" (ByVal hdc As IntPtr, _
                                                       ByVal hBrush As IntPtr, _
                                                       ByVal lpDrawStateProc As Integer, _
                                                       ByVal lParam As Integer, _
                                                       ByVal wParam As Integer, _
                                                       ByVal n1 As Integer, _
                                                       ByVal n2 As Integer, _
                                                       ByVal n3 As Integer, _
                                                       ByVal n4 As Integer, _
                                                       ByVal un As Integer) As Boolean
    ''' <summary>
    ''' Fills up to but not including Right and Bottom, matching RECT's exclusive edges.
    ''' </summary>
    Public Declare Ansi Function FillRect Lib "user32" (ByVal hdc As IntPtr, _
                                                       ByRef lpRect As RECT, _
                                                       ByVal hBrush As Integer) As Integer
    ''' <summary>
    ''' Returns the window holding mouse capture, or zero when none does; SetCapture routes all
    ''' mouse input to one window until ReleaseCapture.
    ''' </summary>
    Public Declare Ansi Function GetCapture Lib "user32" () As Integer
    ''' <summary>
    ''' Client coordinates start at (0, 0), so Right and Bottom are the client width and height.
    ''' </summary>
    Public Declare Ansi Function GetClientRect Lib "user32" (ByVal hWnd As Integer, _
                                                       ByRef lpRect As RECT) As Boolean
    ''' <summary>
    ''' Gives screen coordinates; ScreenToClient converts the same POINTAPI in place.
    ''' </summary>
    Public Declare Ansi Function GetCursorPos Lib "user32" (ByRef lpPoint As POINTAPI) As Boolean
    Public Declare Ansi Function GetDeviceCaps Lib "gdi32" (ByVal hdc As IntPtr, _
                                                       ByVal nIndex As Integer) As Integer
    Public Declare Ansi Function GetVersion Lib "kernel32" () As Integer
    Public Declare Ansi Function GetWindowRect Lib "user32" (ByVal hWnd As Integer, _
                                                       ByRef lpRect As RECT) As Integer
    Public Declare Ansi Function GetStockObject Lib "gdi32" (ByVal nIndex As Integer) As IntPtr
    ''' <summary>
    ''' Draws from the current position up to but not including the end point, then makes that point
    ''' current.
    ''' </summary>
    Public Declare Ansi Function LineTo Lib "gdi32" (ByVal hdc As IntPtr, _
                                                       ByVal X As Integer, _
                                                       ByVal Y As Integer) As Boolean
    ''' <summary>
    ''' Counts bytes after ANSI conversion, which can exceed String.Length under a double-byte code
    ''' page.
    ''' </summary>
    Public Declare Ansi Function lStrLen Lib "kernel32" Alias "lstrlenA" (ByVal lpString As String) As Integer
    ''' <summary>
    ''' Sets the current position for LineTo and writes the previous one into lpPoint.
    ''' </summary>
    Public Declare Ansi Function MoveToEx Lib "gdi32" (ByVal hdc As IntPtr, _
                                                       ByVal X As Integer, _
                                                       ByVal Y As Integer, _
                                                       ByRef lpPoint As POINTAPI) As Boolean
    Public Declare Ansi Function Rectangle Lib "gdi32" (ByVal hdc As IntPtr, _
                                                       ByVal X1 As Integer, _
                                                       ByVal Y1 As Integer, _
                                                       ByVal X2 As Integer, _
                                                       ByVal Y2 As Integer) As Boolean
    Public Declare Ansi Function ReleaseCapture Lib "user32" () As Boolean
    Public Declare Ansi Function ReleaseDC Lib "user32" (ByVal hWnd As IntPtr, _
                                                       ByVal hdc As Integer) As Integer
    Public Declare Ansi Function ScreenToClient Lib "user32" (ByVal hWnd As IntPtr, _
                                                       ByRef lpPoint As POINTAPI) As Boolean
    ''' <summary>
    ''' Returns the previously selected object of that kind, which must be selected back before the
    ''' new object or the DC is deleted.
    ''' </summary>
    Public Declare Ansi Function SelectObject Lib "gdi32" (ByVal hdc As IntPtr, _
                                                       ByVal hObject As IntPtr) As IntPtr
    Public Declare Ansi Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hWnd As Integer, _
                                                       ByVal wMsg As Integer, _
                                                       ByVal wParam As Integer, _
                                                       ByRef lParam As Integer) As Integer
    ''' <summary>
    ''' TRANSPARENT leaves the area behind drawn text unfilled; the previous mode is returned.
    ''' </summary>
    Public Declare Ansi Function SetBkMode Lib "gdi32" (ByVal hdc As IntPtr, _
                                                       ByVal nBkMode As Integer) As Integer
    Public Declare Ansi Function SetCapture Lib "user32" (ByVal hWnd As Integer) As Integer
    Public Declare Ansi Function SetParent Lib "user32" (ByVal hWndChild As Integer, _
                                                       ByVal hWndNewParent As Integer) As Integer
    Public Declare Ansi Function SetPixelV Lib "gdi32" (ByVal hdc As Integer, _
                                                       ByVal x As Integer, _
                                                       ByVal y As Integer, _
                                                       ByVal crColor As Integer) As Integer
    ''' <summary>
    ''' X2 and Y2 become Right and Bottom, not a width and height.
    ''' </summary>
    Public Declare Ansi Function SetRect Lib "user32" (ByRef lpRect As RECT, _
                                                       ByVal X1 As Integer, _
                                                       ByVal Y1 As Integer, _
                                                       ByVal X2 As Integer, _
                                                       ByVal Y2 As Integer) As Integer
    Public Declare Ansi Function SetStretchBltMode Lib "gdi32" (ByVal hdc As IntPtr, _
                                                       ByVal nStretchMode As Integer) As Integer
    Public Declare Ansi Function SetWindowLong Lib "user32" Alias "SetWindowLongA" (ByVal hWnd As Integer, _
                                                       ByVal nIndex As Integer, _
                                                       ByVal dwNewLong As Integer) As Integer
    ''' <summary>
    ''' A result above 32 means success; 32 or less is an error code.
    ''' </summary>
    Public Declare Ansi Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hWnd As Integer, _
                                                       ByVal lpOperation As String, _
                                                       ByVal lpFile As String, _
                                                       ByVal lpParameters As String, _
                                                       ByVal lpDirectory As String, _
                                                       ByVal nShowCmd As Integer) As IntPtr
    ''' <summary>
    ''' Like BitBlt but scales the source rectangle to the target size, under the mode set by
    ''' SetStretchBltMode.
    ''' </summary>
    Public Declare Ansi Function StretchBlt Lib "gdi32" (ByVal hdc As IntPtr, _
                                                       ByVal X As Integer, _
                                                       ByVal Y As Integer, _
                                                       ByVal nWidth As Integer, _
                                                       ByVal nHeight As Integer, _
                                                       ByVal hSrcDC As IntPtr, _
                                                       ByVal xSrc As Integer, _
                                                       ByVal ySrc As Integer, _
                                                       ByVal nSrcWidth As Integer, _
                                                       ByVal nSrcHeight As Integer, _
                                                       ByVal dwRop As Integer) As Boolean
    ''' <summary>
    ''' Reports whether visual styles are active, so drawing can choose between themed and classic
    ''' looks.
    ''' </summary>
    Public Declare Ansi Function IsAppThemed Lib "UxTheme.dll" () As Boolean
    Public Declare Ansi Function GetSystemMetrics Lib "user32" (ByVal nIndex As Integer) As Integer
End Module
End Namespace
