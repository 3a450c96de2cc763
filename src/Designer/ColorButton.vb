' Implements a split color-picker button: a fixed 35×22 owner-drawn face whose left part raises
' Click and whose right arrow part opens a drop-down palette hosted in PictureBox1. Mouse handlers
' on the button set a hover/press status that OnPaint turns into borders. The drop-down is
' reparented to the desktop and holds mouse capture, so its own mouse handlers track hover, detect
' clicks outside it and pick a color. Picking a swatch or confirming the custom-color dialog
' stores a Win32 color in mintColor, repaints, and raises Click. Both surfaces paint through an
' off-screen GDI memory DC.
Namespace Designer
Public Class ColorButton
    Inherits PictureBox

    Private mintBorderColor As Integer                                                  '控件边线颜色
    Private mintFillColor As Integer                                                    '控件填充颜色
    Private mintDarkFillColor As Integer                                                '控件填充颜色
    ''' <summary>
    ''' Visual state read by OnPaint: 0 idle, 1 hover, 2 pressed over the main part, 3 pressed over
    ''' the arrow part; MouseUp uses the value to pick between raising Click and opening the
    ''' drop-down.
    ''' </summary>
    Private mintStatus As Integer                                                       '本控件状态
    Private mintButtonType As Integer                                                   '按钮类型
    Private mintColor As Integer
    ''' <summary>
    ''' Column (0-7) and row (0-4) of the hovered or pressed swatch, or -1 when none is highlighted;
    ''' PictureBox1_Paint draws the selection edge only when both are non-negative.
    ''' </summary>
    Private mintXIndex As Integer
    Private mintYIndex As Integer
    ''' <summary>
    ''' True while the left button is held inside the drop-down, so the highlight is drawn sunken
    ''' instead of raised.
    ''' </summary>
    Private mblnMouseDown As Boolean
    Private mblnCustomColor As Boolean
    Private micoBackColor As System.Drawing.Icon                                        '按钮图
    Private micoTextColor As System.Drawing.Icon
    Private micoPen As System.Drawing.Icon
    Private mbmpArrow As System.Drawing.Bitmap
    ''' <summary>
    ''' Palette of 5 rows by 8 columns in Win32 color format, indexed (row, column), matching the
    ''' grid drawn in PictureBox1_Paint.
    ''' </summary>
    Private marrColor(4, 7) As Integer

    ''' <summary>
    ''' Declared here and raised manually from the mouse-up handlers after a main-part press or a
    ''' color choice, so subscribers get plain EventArgs.
    ''' </summary>
    Public Event Click(ByVal Sender As Object, ByVal e As EventArgs)                    '请注意：这里的e与Click事件中的一致，而不是MouseEventArgs

    '====================================================================================================================
    ' 声明:       构造函数
    ' 输入参数:   无
    ' 返 回 值:   无
    '====================================================================================================================
    Public Sub New()
        MyBase.New()
        InitializeComponent()

        marrColor(0, 0) = 0             ' Color of black
        marrColor(0, 1) = 13209         ' Color of brown
        marrColor(0, 2) = 13107         ' Color of olive green
        marrColor(0, 3) = 13056         ' Color of dark green
        marrColor(0, 4) = 6697728       ' Color of dark teal
        marrColor(0, 5) = 8388608       ' Color of dark blue
        marrColor(0, 6) = 10040115      ' Color of indigo
        marrColor(0, 7) = 3355443       ' Color of dark gray

        marrColor(1, 0) = 128           ' Color of dark red
        marrColor(1, 1) = 26367         ' Color of orange
        marrColor(1, 2) = 32896         ' Color of dark yellow
        marrColor(1, 3) = 32768         ' Color of green
        marrColor(1, 4) = 8421376       ' Color of teal
        marrColor(1, 5) = 16711680      ' Color of blue
        marrColor(1, 6) = 10053222      ' Color of blueish gray
        marrColor(1, 7) = 8421504       ' Color of gray-50%

        marrColor(2, 0) = 255           ' Color of red
        marrColor(2, 1) = 39423         ' Color of light orange
        marrColor(2, 2) = 52377         ' Color of lime
        marrColor(2, 3) = 6723891       ' Color of sea green
        marrColor(2, 4) = 13421619      ' Color of aqua
        marrColor(2, 5) = 16737843      ' Color of light blue
        marrColor(2, 6) = 8388736       ' Color of violet
        marrColor(2, 7) = 9868950       ' Color of gray-40%

        marrColor(3, 0) = 16711935      ' Color of pink
        marrColor(3, 1) = 52479         ' Color of gold
        marrColor(3, 2) = 65535         ' Color of yellow
        marrColor(3, 3) = 65280         ' Color of bright green
        marrColor(3, 4) = 16776960      ' Color of turquois
        marrColor(3, 5) = 16763904      ' Color of skyblue
        marrColor(3, 6) = 6697881       ' Color of plum
        marrColor(3, 7) = 12632256      ' Color of gray-25%

        marrColor(4, 0) = 13408767      ' Color of rose
        marrColor(4, 1) = 10079487      ' Color of tan
        marrColor(4, 2) = 10092543      ' Color of light yellow
        marrColor(4, 3) = 13434828      ' Color of light green
        marrColor(4, 4) = 16777164      ' Color of light turquoise
        marrColor(4, 5) = 16764057      ' Color of pale blue
        marrColor(4, 6) = 16751052      ' Color of lavender
        marrColor(4, 7) = 16777215      ' Color of white

        '初始化颜色和按钮图
        mintBorderColor = System.Drawing.ColorTranslator.ToWin32(Color.FromArgb(0, 102, 204))
        ' Border and fill colors are kept as Win32 integers because the GDI drawing helpers take
        ' them in that form.
        mintFillColor = System.Drawing.ColorTranslator.ToWin32(Color.FromArgb(229, 241, 251))
        mintDarkFillColor = System.Drawing.ColorTranslator.ToWin32(Color.FromArgb(204, 228, 247))
        micoBackColor = My.Resources.backcolor
        micoTextColor = My.Resources.textcolor
        micoPen = My.Resources.pen
        mbmpArrow = My.Resources.arrow

    End Sub

    ''' <summary>
    ''' The control is pinned to 35×22 because every coordinate in OnPaint and the 23-pixel split in
    ''' MouseDown assume that size.
    ''' </summary>
    Private Sub ColorButton_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Width = 35
        Height = 22
    End Sub

    ''' <summary>
    ''' The gradient is filled through GDI+ before GetHdc, since the Graphics object cannot be used
    ''' while its device context is held.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As Windows.Forms.PaintEventArgs)
        Dim intMem As IntPtr, intCDC As IntPtr
        Dim intOldBitmap As IntPtr

        ' Top color is the system control color brightened by 1.15 with each channel capped at 255
        ' (e.g. 240 gives 255, not 276); the bottom color is darkened to 0.9.
        Dim brush As New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle,
            Color.FromArgb(System.Math.Min(SystemColors.Control.R * 1.15, 255), System.Math.Min(SystemColors.Control.G * 1.15, 255), System.Math.Min(SystemColors.Control.B * 1.15, 255)),
            Color.FromArgb(SystemColors.Control.R * 0.9, SystemColors.Control.G * 0.9, SystemColors.Control.B * 0.9), Drawing2D.LinearGradientMode.Vertical)

        e.Graphics.FillRectangle(brush, Me.ClientRectangle)
        brush.Dispose()

        '创建缓冲画布
        intMem = e.Graphics.GetHdc()
        ' The buffer is the client size; the bitmap it hands back in intOldBitmap is selected back
        ' in during cleanup, so the buffer bitmap can be deleted.
        intCDC = CreateMemoryDC(intMem, Me.ClientSize.Width, Me.ClientSize.Height, intOldBitmap)
        '复制父窗体原有画面
        BitBlt(intCDC, e.ClipRectangle.Left, e.ClipRectangle.Top, e.ClipRectangle.Width, e.ClipRectangle.Height, intMem, e.ClipRectangle.Left, e.ClipRectangle.Top, SRCCOPY)
        '绘制按钮边框、填充颜色和按钮图
        With Me
            ' Status 0 draws no border. The two rectangles overlap by one pixel at x=22, so they
            ' share a divider, and the pressed half gets the darker fill.
            Select Case mintStatus
                Case 1 '鼠标位于上方，且左按钮没有被按下
                    DrawRectangle(intCDC, 0, 0, 23, 22, mintBorderColor, mintFillColor, False, 1)               '边框
                    DrawRectangle(intCDC, 22, 0, 13, 22, mintBorderColor, mintFillColor, False, 1)

                Case 2 '鼠标位于上方，且左按钮被按下
                    DrawRectangle(intCDC, 0, 0, 23, 22, mintBorderColor, mintDarkFillColor, False, 1)
                    DrawRectangle(intCDC, 22, 0, 13, 22, mintBorderColor, mintFillColor, False, 1)

                Case 3 '鼠标位于上方，且左按钮被按下
                    DrawRectangle(intCDC, 0, 0, 23, 22, mintBorderColor, mintFillColor, False, 1)
                    DrawRectangle(intCDC, 22, 0, 13, 22, mintBorderColor, mintDarkFillColor, False, 1)

                Case 0
            End Select

            ' ButtonType picks the 16×16 icon; values other than 0, 1 or 2 leave the icon area
            ' blank.
            Select Case mintButtonType
                Case 0
                    DrawIconEx(intCDC, 3, 1, micoBackColor.Handle.ToInt32, 16, 16, 0, 0, DI_NORMAL)
                Case 1
                    DrawIconEx(intCDC, 3, 1, micoTextColor.Handle.ToInt32, 16, 16, 0, 0, DI_NORMAL)
                Case 2
                    DrawIconEx(intCDC, 3, 1, micoPen.Handle.ToInt32, 16, 16, 0, 0, DI_NORMAL)
            End Select

            ' The 5×3 arrow is ANDed onto the buffer, so dark arrow pixels stay dark while white
            ' ones leave the background showing.
            DrawPictureEx(intCDC, 26, 10, 5, 3, mbmpArrow, 0, 0, 5, 3, SRCAND)

            ' A 16×3 strip under the icon, with border and fill both set to the current color,
            ' shows the selected value.
            DrawRectangle(intCDC, 3, 15, 16, 3, mintColor, mintColor, False, 1)

            ' Only the clip rectangle is copied back; then the old bitmap is reselected, the
            ' buffer bitmap and DC are deleted, and the HDC is released, in that order.
            BitBlt(intMem, e.ClipRectangle.Left, e.ClipRectangle.Top, e.ClipRectangle.Width, e.ClipRectangle.Height, intCDC, e.ClipRectangle.Left, e.ClipRectangle.Top, SRCCOPY)

            ' 删除缓冲画布
            DeleteObject(SelectObject(intCDC, intOldBitmap))
            DeleteDC(intCDC)
            e.Graphics.ReleaseHdc(intMem)

        End With
    End Sub

    ''' <summary>
    ''' Releases the icon and bitmap handles taken in the constructor.
    ''' </summary>
    Private Sub ColorButton_Disposed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        micoBackColor.Dispose()
        micoTextColor.Dispose()
        micoPen.Dispose()
        mbmpArrow.Dispose()
        micoBackColor = Nothing
        micoTextColor = Nothing
        micoPen = Nothing
        mbmpArrow = Nothing
    End Sub

    ''' <summary>
    ''' While the drop-down is shown, the button stays in its current state so it looks engaged;
    ''' once the drop-down hides, the handlers that hide it reset the status themselves.
    ''' </summary>
    Private Sub ColorButton_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.MouseLeave
        '设置控件状态为0
        If PictureBox1.Visible = False Then
            mintStatus = 0
            Invalidate()
        End If
    End Sub

    Private Sub ColorButton_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.MouseEnter
        '设置控件状态为1
        mintStatus = 1
        Invalidate()
    End Sub

    Private Sub ColorButton_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        ' x up to 23 falls on the main part (its border spans 0-23); anything to the right is the
        ' arrow part.
        If e.X <= 23 Then
            mintStatus = 2
        Else
            mintStatus = 3
        End If
        Invalidate()

    End Sub

    ''' <summary>
    ''' The status is reset to hover before acting, because the pointer is still over the button; a
    ''' press on the main part raises Click, and a press on the arrow opens the palette.
    ''' </summary>
    Private Sub ColorButton_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp
        Dim intStatus As Integer
        intStatus = mintStatus
        mintStatus = 1
        Invalidate()
        If intStatus = 2 Then
            RaiseEvent Click(Me, New EventArgs())
        ElseIf intStatus = 3 Then
            DropDown()
        End If
    End Sub

    ''' <summary>
    ''' PictureBox1 holds the mouse capture, so a press anywhere on screen arrives here, with
    ''' coordinates outside its bounds when it falls outside the drop-down.
    ''' </summary>
    Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
        Dim intXIndex As Integer, intYIndex As Integer

        mblnMouseDown = False
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            ' An outside press closes the drop-down and ends capture without choosing a color.
            If e.X < 0 OrElse e.X > PictureBox1.Width OrElse e.Y < 0 OrElse e.Y > PictureBox1.Height Then  '必须先检测用户是否离开控件
                ReleaseCapture()
                PictureBox1.Visible = False
                mintStatus = 0
                Invalidate()
                Exit Sub
            End If

            ' The custom-color band is x 8-146, y 8-26; it lies above the first swatch row's hit
            ' area, which starts at y 29, so the two never overlap.
            If e.X >= 8 AndAlso e.X <= 146 AndAlso e.Y >= 8 AndAlso e.Y <= 26 Then             '按下了自定义颜色
                mblnCustomColor = True
                mblnMouseDown = True
                PictureBox1.Invalidate()
            ElseIf GetColorIndex(e.X, e.Y, intXIndex, intYIndex) Then                       '按下了调色板上的颜色
                mintXIndex = intXIndex
                mintYIndex = intYIndex
                mblnMouseDown = True
                PictureBox1.Invalidate()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only moves with no button held update the hover target. Capture is re-taken on each such
    ''' move so later clicks outside still reach this control.
    ''' </summary>
    Private Sub PictureBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove
        Dim intXIndex As Integer, intYIndex As Integer

        If e.Button = System.Windows.Forms.MouseButtons.None Then
            SetCapture(PictureBox1.Handle.ToInt32)

            If e.X >= 8 AndAlso e.X <= 146 AndAlso e.Y >= 8 AndAlso e.Y <= 26 Then             '用户处于自定义颜色上
                mblnCustomColor = True
                mintXIndex = -1
                mintYIndex = -1
            Else                                                        '处于其用颜色上
                mblnCustomColor = False
                If GetColorIndex(e.X, e.Y, intXIndex, intYIndex) Then
                    mintXIndex = intXIndex
                    mintYIndex = intYIndex
                Else
                    mintXIndex = -1
                    mintYIndex = -1
                End If
            End If

            PictureBox1.Invalidate()
        End If

    End Sub

    ''' <summary>
    ''' A press on the custom band opens a ColorDialog seeded with the current Value; Cancel leaves
    ''' the color unchanged and raises no event. Releasing over a swatch takes marrColor(row,
    ''' column). Releasing elsewhere keeps the drop-down open and only clears the pressed look.
    ''' </summary>
    Private Sub PictureBox1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseUp
        Dim intXIndex As Integer, intYIndex As Integer

        If mblnCustomColor Then
            ReleaseCapture()
            PictureBox1.Visible = False
            mintStatus = 0
            Invalidate()
            Dim dlg As New Windows.Forms.ColorDialog
            dlg.Color = System.Drawing.ColorTranslator.FromWin32(Value)
            If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                mintColor = System.Drawing.ColorTranslator.ToWin32(dlg.Color)
                Invalidate()
                RaiseEvent Click(Me, New EventArgs())
            End If
            dlg.Dispose()
            dlg = Nothing
        ElseIf GetColorIndex(e.X, e.Y, intXIndex, intYIndex) Then
            ReleaseCapture()
            PictureBox1.Visible = False
            mintColor = marrColor(intYIndex, intXIndex)
            mintStatus = 0
            Invalidate()
            RaiseEvent Click(Me, New EventArgs())
        End If

        mblnMouseDown = False
    End Sub

    Private Sub PictureBox1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint
        Dim intMem, intCDC As IntPtr                            '内存中图象和画布地址
        Dim intOldBitmap As IntPtr
        Dim intXIndex As Integer, intYIndex As Integer

        intMem = e.Graphics.GetHdc()

        ' The buffer starts as a plain control-colored fill with a gray-bordered box for the
        ' custom-color label, so nothing from the screen is copied in first.
        intCDC = CreateMemoryDC(intMem, PictureBox1.ClientSize.Width, PictureBox1.ClientSize.Height, intOldBitmap)

        DrawRectangle(intCDC, 0, 0, PictureBox1.Width, PictureBox1.Height, ColorTranslator.ToWin32(SystemColors.Control), ColorTranslator.ToWin32(SystemColors.Control), False, 1)
        DrawRectangle(intCDC, 8, 8, 138, 18, &H808080, ColorTranslator.ToWin32(SystemColors.Control), True, 1)

        Dim lngHeight As Integer
        ' A 9-point font at 96 DPI: MulDiv(9, 96, 72) = 12, negated so CreateFont matches
        ' character height rather than cell height.
        lngHeight = -MulDiv(9, 96, 72)
        ' 设置所用字体
        Dim hFont As IntPtr, hFontOld As IntPtr
        Dim rc As RECT
        hFont = CreateFont(lngHeight, 0, 0, 0, FW_NORMAL, 0, 0, 0, DEFAULT_CHARSET, OUT_DEFAULT_PRECIS, CLIP_DEFAULT_PRECIS, DEFAULT_QUALITY, FF_MODERN, "宋体")
        hFontOld = SelectObject(intCDC, hFont)
        SetRect(rc, 8, 8, 146, 26)
        SetBkMode(intCDC, TRANSPARENT) '设置背景为透明
        ' A length of -1 makes DrawTextW measure the text up to its terminating null; the
        ' rectangle is the same 8-146 by 8-26 band used for hit-testing.
        DrawTextW(intCDC, "自定义颜色", -1, rc, DT_CENTER Or DT_SINGLELINE Or DT_VCENTER)

        ' The old font is selected back before the new one is deleted, because a font still
        ' selected into a DC must not be deleted.
        SelectObject(intCDC, hFontOld)
        DeleteObject(hFont)

        ' 绘制调色板
        For intYIndex = 0 To 4
            For intXIndex = 0 To 7
                ' Swatches are 12×12 on an 18-pixel pitch starting at (8, 32); for example, column
                ' 2 of row 1 starts at (44, 50).
                DrawRectangle(intCDC, 8 + intXIndex * 18, 32 + intYIndex * 18, 12, 12, &H808080, marrColor(intYIndex, intXIndex), False, 1)
            Next
        Next

        '绘制选中框
        If mblnCustomColor Then
            SetRect(rc, 5, 5, 149, 29)
            If mblnMouseDown Then
                DrawEdge(intCDC, rc, BDR_SUNKENOUTER, BF_RECT)
            Else
                DrawEdge(intCDC, rc, BDR_RAISEDINNER, BF_RECT)
            End If
        ElseIf mintXIndex >= 0 AndAlso mintYIndex >= 0 Then
            ' The edge surrounds the swatch with 3 pixels on each side, the same area
            ' GetColorIndex accepts; column 1 of row 2 gives (23, 65)-(41, 83).
            SetRect(rc, 8 + mintXIndex * 18 - 3, 32 + mintYIndex * 18 - 3, 8 + mintXIndex * 18 + 12 + 3, 32 + mintYIndex * 18 + 12 + 3)
            If mblnMouseDown Then
                DrawEdge(intCDC, rc, BDR_SUNKENOUTER, BF_RECT)
            Else
                DrawEdge(intCDC, rc, BDR_RAISEDINNER, BF_RECT)
            End If
        End If

        '绘制菜单边框
        SetRect(rc, 0, 0, PictureBox1.Width, PictureBox1.Height)
        DrawEdge(intCDC, rc, BDR_RAISED, BF_RECT)

        BitBlt(intMem, e.ClipRectangle.Left, e.ClipRectangle.Top, e.ClipRectangle.Width, e.ClipRectangle.Height, intCDC, e.ClipRectangle.Left, e.ClipRectangle.Top, SRCCOPY)

        ' 删除缓冲画布
        DeleteObject(SelectObject(intCDC, intOldBitmap))
        DeleteDC(intCDC)
        e.Graphics.ReleaseHdc(intMem)
    End Sub

    ''' <summary>
    ''' Clears any leftover highlight, then turns PictureBox1 into a topmost tool window parented to
    ''' the desktop, so it can extend past the owning form.
    ''' </summary>
    Private Sub DropDown()
        Dim rc As RECT, intX As Integer
        Dim lngWidth As Integer, lngHeight As Integer

        mintXIndex = -1                         '恢复原始状态
        mintYIndex = -1
        mblnCustomColor = False

        '使子窗体Top级别化
        SetWindowLong(PictureBox1.Handle.ToInt32(), GWL_EXSTYLE, WS_EX_TOOLWINDOW Or WS_EX_TOPMOST)
        SetParent(PictureBox1.Handle.ToInt32(), 0) '改变窗体所属,使其在桌面上

        GetWindowRect(Me.Handle.ToInt32(), rc)

        ' Width is 8 + 7×18 + 12 + 8 = 154 and height is 32 + 4×18 + 12 + 8 = 124: the last
        ' swatch's far edge plus an 8-pixel margin.
        lngWidth = 8 + 7 * 18 + 12 + 8                 '计算菜单表的宽度
        lngHeight = 32 + 4 * 18 + 12 + 8               '计算菜单表的高度

        ' Placement checks only the primary screen. If the right edge leaves room, the drop-down's
        ' left edge sits one pixel left of the button; otherwise its right edge lines up one pixel
        ' past the button's right edge. Likewise it opens below, or above when the bottom is too
        ' close.
        If rc.Right < Screen.PrimaryScreen.Bounds.Width - lngWidth Then   '根据空间安置窗口在按钮的左边或右边
            intX = rc.Left - 1
        Else
            intX = rc.Right + 1 - lngWidth
        End If

        If rc.Bottom < Screen.PrimaryScreen.Bounds.Height - lngHeight Then     '根据空间安置窗口在按钮的上边或下边
            PictureBox1.SetBounds(intX, rc.Bottom, lngWidth, lngHeight)        '把窗口移动到正确的位置
        Else
            PictureBox1.SetBounds(intX, rc.Top - lngHeight, lngWidth, lngHeight)
        End If

        PictureBox1.Visible = True        '显示颜色表
        ' Capture lets the drop-down see the click that dismisses it, even when that click falls
        ' outside it.
        SetCapture(PictureBox1.Handle.ToInt32())                    '捕获鼠标
    End Sub

    ''' <summary>
    ''' Each axis is scanned for the first cell whose swatch, padded by 3 pixels, contains the
    ''' coordinate. Padded cells touch each other (column 0 covers x 5-23, column 1 covers x 23-41),
    ''' so x=23 maps to column 0, and any x from 5 to 149 and any y from 29 to 119 hits a swatch.
    ''' </summary>
    Private Function GetColorIndex(ByVal x As Integer, ByVal y As Integer, ByRef intXIndex As Integer, ByRef intYIndex As Integer) As Boolean
        Dim i As Integer, j As Integer

        '定位颜色的下标
        For i = 0 To 7
            If x >= 8 + i * 18 - 3 AndAlso x <= 8 + i * 18 + 12 + 3 Then
                Exit For
            End If
        Next
        For j = 0 To 4
            If y >= 32 + j * 18 - 3 AndAlso y <= 32 + j * 18 + 12 + 3 Then
                Exit For

            End If
        Next

        ' When no cell matches, the For loop leaves its counter one past its last value (8 or 5),
        ' which signals a miss; the ByRef outputs are written only on a hit.
        If i >= 8 OrElse j >= 5 Then
            GetColorIndex = False
        Else
            intXIndex = i
            intYIndex = j
            GetColorIndex = True
        End If
    End Function

    ''' <summary>
    ''' Hidden from designer serialization, so the color is not written into form designer code; the
    ''' setter repaints right away so the color strip updates.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property Value() As Integer
        Get
            Return mintColor
        End Get
        Set(ByVal Value As Integer)
            mintColor = Value
            Invalidate()
        End Set
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property ButtonType() As Integer
        Get
            Return mintButtonType
        End Get
        Set(ByVal Value As Integer)
            ' No repaint here; a changed icon shows on the next paint.
            mintButtonType = Value
        End Set
    End Property

End Class
End Namespace
