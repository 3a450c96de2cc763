' Draws a strip of toolbar buttons side by side, with each button's hit rectangle, icon, tooltip
' text and splitter flag kept in parallel arrays that AddButton grows. Mouse handlers find the
' hovered and pressed button by testing the cursor's X against those rectangles. They raise
' SetToolTip when the hovered button changes, and ButtonClick when a pressed non-splitter button
' is released. OnPaint fills a gradient, copies it into a memory DC, and draws the grip,
' splitters, highlights and icons there. It then copies the clipped area back. Button indices are
' array positions, counted from 0 in the order AddButton was called.
Namespace Designer
Public Class Toolbar
    Inherits PictureBox

    ''' <summary>
    ''' Index is the position the button got from AddButton; splitters take positions too.
    ''' </summary>
    Public Event ButtonClick(Sender As Object, e As ButtonClickEventArgs)
    Public Event SetToolTip(Sender As Object, e As ToolTipEventArgs)

    ''' <summary>
    ''' All four arrays share index n and are only resized in AddButton; until then they are
    ''' Nothing, but mintButtons is 0, so no loop reads them.
    ''' </summary>
    Private marrBound() As Rectangle
    Private marrIcon() As Icon
    Private marrTooltip() As String
    Private marrSplitter() As Boolean

    ''' <summary>
    ''' Left edge for the next added button; it starts at 6, leaving room for the grip dots drawn at
    ''' x 2 to 4.
    ''' </summary>
    Private mintTotalWidth As Integer
    Private mintButtons As Integer
    ''' <summary>
    ''' Both indices use -1 for no button.
    ''' </summary>
    Private mintClickedButton As Integer
    Private mintCurrentButton As Integer
    Private mintBorderColor As Integer
    Private mintFillColor As Integer
    Private mintDarkFillColor As Integer

    <System.Runtime.InteropServices.ProgId("ToolBar.ButtonClickEventArgs")>
    Public NotInheritable Class ButtonClickEventArgs
        Inherits EventArgs

        Public Index As Integer

        Public Sub New(Index As Integer)
            Me.Index = Index
        End Sub
    End Class

    <System.Runtime.InteropServices.ProgId("ToolBar.ToolTipEventArgs")>
    Public NotInheritable Class ToolTipEventArgs
        Inherits EventArgs

        Public Text As String

        Public Sub New(Text As String)
            Me.Text = Text
        End Sub
    End Class

    Public Sub New()

        '// This call is required by the Windows Form Designer.
        InitializeComponent()

        '=// Add any initialization after the InitializeComponent() call.
        mintTotalWidth = 6
        mintClickedButton = -1
        mintCurrentButton = -1
        mintBorderColor = ColorTranslator.ToWin32(Color.FromArgb(0, 102, 204))
        mintFillColor = ColorTranslator.ToWin32(Color.FromArgb(229, 241, 251))
        mintDarkFillColor = ColorTranslator.ToWin32(Color.FromArgb(204, 228, 247))

    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)

        '// draw gradient background
        Dim lbrushBack As New System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle,
         Color.FromArgb(Math.Min(SystemColors.Control.R * 1.15, 255), Math.Min(SystemColors.Control.G * 1.15, 255), Math.Min(SystemColors.Control.B * 1.15, 255)),
         Color.FromArgb(SystemColors.Control.R * 0.9, SystemColors.Control.G * 0.9, SystemColors.Control.B * 0.9),
         System.Drawing.Drawing2D.LinearGradientMode.Vertical)
        ' Top color is the control color raised 15% and capped at 255 per channel; bottom is 90%
        ' of it.
        e.Graphics.FillRectangle(lbrushBack, ClientRectangle)
        lbrushBack.Dispose()

        Dim hdcFormDC = e.Graphics.GetHdc()

        '=// Create Memory DC
        Dim hBmpPrev As IntPtr
        ' The gradient was painted through Graphics before GetHdc, so the first BitBlt carries it
        ' into the memory DC and GDI drawing lands on top.
        Dim hdcMemDC = modPublic.CreateMemoryDC(hdcFormDC, ClientSize.Width, ClientSize.Height, hBmpPrev)

        '=// copy form dc to memory dc
        API.BitBlt(hdcMemDC, e.ClipRectangle.Left, e.ClipRectangle.Top, e.ClipRectangle.Width, e.ClipRectangle.Height,
          hdcFormDC, e.ClipRectangle.Left, e.ClipRectangle.Top, API.SRCCOPY)

        '// draw splitter bar
        For n = 1 To 4
            ' Four grip dots: a dark 2x2 square with a white one offset by one pixel down and
            ' right, e.g. n = 1 puts dark at y 5 and white at y 6.
            modPublic.DrawRectangle(hdcMemDC, 3, n * 4 + 2, 2, 2, &HFFFFFF, &HFFFFFF, False, 1)
            modPublic.DrawRectangle(hdcMemDC, 2, n * 4 + 1, 2, 2, ColorTranslator.ToWin32(SystemColors.ControlDark), ColorTranslator.ToWin32(SystemColors.ControlDark), False, 1)
        Next

        Dim lintClr As Integer = ColorTranslator.ToWin32(SystemColors.Control)
        ' Paints the two left corner pixels in the plain control color.
        API.SetPixelV(hdcMemDC.ToInt32(), 0, 0, lintClr)
        API.SetPixelV(hdcMemDC.ToInt32(), 0, ClientSize.Height - 1, lintClr)

        '=// draw buttons
        For n = 0 To mintButtons - 1

            '=// draw splitter
            If marrSplitter(n) Then

                ' Splitters are 5 wide, so the gray line sits 2 px inside the left edge, from y 2
                ' to 22.
                modPublic.DrawLine(hdcMemDC, marrBound(n).Left + 2, 2, marrBound(n).Left + 2, 22, ColorTranslator.ToWin32(Color.Gray), 1, 0)

            Else

                '// draw icon stored in resource
                If Not marrIcon(n) Is Nothing Then

                    ' Pressed wins over hovered; buttons without an icon get no highlight.
                    If n = mintClickedButton Then

                        modPublic.DrawRectangle(hdcMemDC, marrBound(n).Left, marrBound(n).Top, marrBound(n).Width, marrBound(n).Height,
                      mintBorderColor, mintDarkFillColor, False, 1)

                    ElseIf n = mintCurrentButton Then

                        modPublic.DrawRectangle(hdcMemDC, marrBound(n).Left, marrBound(n).Top, marrBound(n).Width, marrBound(n).Height,
                      mintBorderColor, mintFillColor, False, 1)

                    End If

                    ' Icon is drawn 16x16, inset 4 px from the button's left edge and at y 4.
                    API.DrawIconEx(hdcMemDC, marrBound(n).Left + 4, 4, marrIcon(n).Handle.ToInt32, 16, 16, 0, 0, API.DI_NORMAL)

                End If

            End If
        Next n

        '=// copy memory dc to form dc
        API.BitBlt(hdcFormDC, e.ClipRectangle.Left, e.ClipRectangle.Top, e.ClipRectangle.Width, e.ClipRectangle.Height,
          hdcMemDC, e.ClipRectangle.Left, e.ClipRectangle.Top, API.SRCCOPY)

        '=// Delete Memory DC
        API.DeleteObject(API.SelectObject(hdcMemDC, hBmpPrev))
        API.DeleteDC(hdcMemDC)

        '=// dispose form dc
        e.Graphics.ReleaseHdc(hdcFormDC)

    End Sub

    ''' <summary>
    ''' Invalidate makes the gradient repaint at the new size.
    ''' </summary>
    Protected Overrides Sub OnResize(e As EventArgs)

        '=// redraw control
        Invalidate()

    End Sub

    '=// Button Collection
    Public Sub AddButton(Icon As Icon, TooltipText As String, Width As Integer, Splitter As Boolean)

        ' The new button's index equals the current count, so indices match call order.
        Dim Index As Integer = mintButtons

        '=// re-dimension array
        ReDim Preserve marrBound(0 To Index)
        ReDim Preserve marrIcon(0 To Index)
        ReDim Preserve marrTooltip(0 To Index)
        ReDim Preserve marrSplitter(0 To Index)

        If Splitter Then
            '// splitter
            marrSplitter(Index) = True
            ' Width is ignored for splitters; icon and tooltip stay Nothing. A first splitter
            ' spans x 6 to 11.
            marrBound(Index) = New Rectangle(mintTotalWidth, 1, 5, 22)
            mintTotalWidth += 5
        Else
            '// standard button
            marrSplitter(Index) = False
            ' A first button of width 24 spans x 6 to 30, and the next one starts at 30.
            marrBound(Index) = New Rectangle(mintTotalWidth, 1, Width, 22)
            marrIcon(Index) = Icon
            marrTooltip(Index) = TooltipText
            mintTotalWidth += Width
        End If

        mintButtons = mintButtons + 1

    End Sub

    Private Sub ToolBar_MouseLeave(sender As Object, e As EventArgs) Handles MyBase.MouseLeave

        '=// redraw control
        mintCurrentButton = -1
        mintClickedButton = -1
        Invalidate()

    End Sub

    Private Sub ToolBar_MouseMove(sender As Object, e As MouseEventArgs) Handles MyBase.MouseMove

        ' Hover is tracked only while no mouse button is held, so it stays fixed during a press.
        If e.Button = System.Windows.Forms.MouseButtons.None Then

            '=// check if current button is changed
            For n = 0 To mintButtons - 1

                ' Only X is tested; at a shared edge such as x 30 the earlier button matches first
                ' and the loop stops.
                If e.X >= marrBound(n).Left AndAlso e.X <= marrBound(n).Right Then

                    ' Leaving early stops SetToolTip from firing on every move inside the same
                    ' button; splitters match too and pass their unset tooltip.
                    If mintCurrentButton = n Then Exit For

                    mintCurrentButton = n
                    RaiseEvent SetToolTip(Me, New ToolTipEventArgs(marrTooltip(n)))
                    Exit For
                End If

            Next n

            '=// if mouse is not located on any button
            If mintCurrentButton = -1 Then

                RaiseEvent SetToolTip(Me, New ToolTipEventArgs(""))

            End If

            '=// redraw control
            Invalidate()

        End If
    End Sub

    Private Sub ToolBar_MouseDown(sender As Object, e As MouseEventArgs) Handles MyBase.MouseDown

        If e.Button = System.Windows.Forms.MouseButtons.Left Then

            '// get current button
            For n = 0 To mintButtons - 1

                ' If no rectangle matches, mintClickedButton keeps its value, which is -1 after
                ' any release.
                If e.X >= marrBound(n).Left AndAlso e.X <= marrBound(n).Right Then

                    mintClickedButton = n
                    Exit For

                End If

            Next n

            '=// redraw control
            Invalidate()

        End If

    End Sub

    Private Sub ToolBar_MouseUp(sender As Object, e As MouseEventArgs) Handles MyBase.MouseUp

        '=// get button number, and redraw control
        Dim lintIndex = mintClickedButton
        ' Cleared before raising the event, so the pressed highlight is gone whichever way the
        ' handler returns.
        mintClickedButton = -1
        Invalidate()

        '=// raise click event
        If lintIndex >= 0 Then
            ' Splitters never raise ButtonClick.
            If Not marrSplitter(lintIndex) Then
                RaiseEvent ButtonClick(Me, New ButtonClickEventArgs(lintIndex))
            End If
        End If

    End Sub

End Class
End Namespace
