' A split button that shows a chosen border style on its left and an arrow on its right; the
' chosen style is picked from a 4 by 3 grid of 13-pixel cells cut from one resource bitmap.
' Pressing the left part raises Click with the current item. Pressing the arrow shows PictureBox1
' as a floating popup that captures the mouse. Releasing the mouse over a cell stores that cell as
' the item, hides the popup and raises Click. The fields mintStatus, mintXIndex, mintYIndex and
' mblnMouseDown carry the state between the mouse handlers and the two paint routines, which
' trigger repaints through Invalidate.
Imports System.Runtime.InteropServices

Namespace Designer
Public Class BorderButton
    Inherits PictureBox
    Private mintBorderColor As Integer
    Private mintFillColor As Integer
    Private mintDarkFillColor As Integer
    ''' <summary>
    ''' Paint state: 0 is idle, 1 is hover, 2 is the left part pressed and 3 is the arrow part
    ''' pressed.
    ''' </summary>
    Private mintStatus As Integer
    ''' <summary>
    ''' Grid cell under the mouse in the popup, or -1 for both when no cell is highlighted.
    ''' </summary>
    Private mintXIndex As Integer
    Private mintYIndex As Integer
    ''' <summary>
    ''' Index of the chosen cell, column plus row times 4, so from 0 to 11.
    ''' </summary>
    Private mintSelectedItem As Integer
    Private mblnMouseDown As Boolean
    Private mbmpBorder As Bitmap
    Private mbmpArrow As Bitmap

    Public Event Click(ByVal Sender As Object, ByVal e As ClickEventArgs)

    Public Sub New()
        InitializeComponent()
        mintBorderColor = ColorTranslator.ToWin32(Color.FromArgb(0, 102, 204))
        mintFillColor = ColorTranslator.ToWin32(Color.FromArgb(229, 241, 251))
        mintDarkFillColor = ColorTranslator.ToWin32(Color.FromArgb(204, 228, 247))
        mbmpBorder = My.Resources.border
        mbmpArrow = My.Resources.arrow
    End Sub

    Private Sub BorderButton_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Forces a fixed 35 by 22 size, because every drawing offset and the 23-pixel hit split
        ' assume it.
        Width = 35 : Height = 22
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)

        Dim lngDC As IntPtr
        Dim lngTempDC As IntPtr
        Dim lngTempBmp As IntPtr = Nothing
        Dim lngXOffset As Integer
        Dim lngYOffset As Integer
        ' Splits mintSelectedItem into its row and column in the sprite sheet; for example, 6
        ' gives row 1 and column 2, so the source point is (26, 13).
        Select Case mintSelectedItem
            Case 0 To 3
                lngYOffset = 0
            Case 4 To 7
                lngYOffset = 1
            Case 8 To 11
                lngYOffset = 2
        End Select
        Select Case mintSelectedItem
            Case 0, 4, 8
                lngXOffset = 0
            Case 1, 5, 9
                lngXOffset = 1
            Case 2, 6, 10
                lngXOffset = 2
            Case 3, 7, 11
                lngXOffset = 3
        End Select

        ' Fill background with gradient
        Dim brshGradient As Drawing2D.LinearGradientBrush

        ' The top colour is the control colour brightened by 15 percent and capped at 255, and the
        ' bottom is darkened to 90 percent; a red channel of 240 gives 255 at the top and 216 at
        ' the bottom.
        brshGradient = New Drawing2D.LinearGradientBrush(ClientRectangle, Color.FromArgb(CInt(Math.Min(SystemColors.Control.R * 1.15, 255)), CInt(Math.Min(SystemColors.Control.G * 1.15, 255)), CInt(Math.Min(SystemColors.Control.B * 1.15, 255))), Color.FromArgb(CInt(SystemColors.Control.R * 0.9), CInt(SystemColors.Control.G * 0.9), CInt(SystemColors.Control.B * 0.9)), Drawing2D.LinearGradientMode.Vertical)

        e.Graphics.FillRectangle(brshGradient, ClientRectangle)
        brshGradient.Dispose()

        ' The gradient is drawn through Graphics before the HDC is taken, so the copy into the
        ' memory DC below picks it up as the background.
        lngDC = e.Graphics.GetHdc
        lngTempDC = CreateMemoryDC(lngDC, ClientSize.Width, ClientSize.Height, lngTempBmp)
        BitBlt(lngTempDC, e.ClipRectangle.Left, e.ClipRectangle.Top, e.ClipRectangle.Width, e.ClipRectangle.Height, lngDC, e.ClipRectangle.Left, e.ClipRectangle.Top, SRCCOPY)
        Select Case mintStatus
            Case 1
                ' The two boxes overlap by one pixel at x 22, so both parts share one border line;
                ' the pressed part gets the darker fill.
                DrawRectangle(lngTempDC, 0, 0, 23, 22, mintBorderColor, mintFillColor, False, 1)
                DrawRectangle(lngTempDC, 22, 0, 13, 22, mintBorderColor, mintFillColor, False, 1)
            Case 2
                DrawRectangle(lngTempDC, 0, 0, 23, 22, mintBorderColor, mintDarkFillColor, False, 1)
                DrawRectangle(lngTempDC, 22, 0, 13, 22, mintBorderColor, mintFillColor, False, 1)
            Case 3
                DrawRectangle(lngTempDC, 0, 0, 23, 22, mintBorderColor, mintFillColor, False, 1)
                DrawRectangle(lngTempDC, 22, 0, 13, 22, mintBorderColor, mintDarkFillColor, False, 1)
        End Select
        ' The icon for the current item is copied from its 13-pixel cell with SRCAND, so it is
        ' ANDed onto the painted background.
        DrawPictureEx(lngTempDC, 4, 4, 13, 13, mbmpBorder, lngXOffset * 13, lngYOffset * 13, 13, 13, SRCAND)
        DrawPictureEx(lngTempDC, 26, 10, 5, 3, mbmpArrow, 0, 0, 5, 3, SRCAND)
        BitBlt(lngDC, e.ClipRectangle.Left, e.ClipRectangle.Top, e.ClipRectangle.Width, e.ClipRectangle.Height, lngTempDC, e.ClipRectangle.Left, e.ClipRectangle.Top, SRCCOPY)
        ' Put the returned object back before DeleteDC, and delete the bitmap it replaces.
        DeleteObject(SelectObject(lngTempDC, lngTempBmp))
        DeleteDC(lngTempDC)
        ' The HDC must be released before anything else uses e.Graphics.
        e.Graphics.ReleaseHdc(lngDC)
    End Sub

    Private Sub BorderButton_Disposed(sender As Object, e As System.EventArgs) Handles Me.Disposed
        mbmpBorder.Dispose()
        mbmpArrow.Dispose()
        mbmpBorder = Nothing
        mbmpArrow = Nothing
    End Sub

    Private Sub BorderButton_MouseLeave(sender As Object, e As System.EventArgs) Handles Me.MouseLeave

        ' While the popup is open the arrow keeps its hover look, because the mouse leaves the
        ' button for the popup.
        If PictureBox1.Visible = False Then
            mintStatus = 0
            Me.Invalidate()
        End If
    End Sub

    Private Sub BorderButton_MouseEnter(sender As Object, e As System.EventArgs) Handles Me.MouseEnter

        mintStatus = 1
        Me.Invalidate()
    End Sub

    Private Sub BorderButton_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown

        ' Columns 0 to 23 belong to the main part and the rest to the arrow.
        If e.X <= 23 Then
            mintStatus = 2
        Else
            mintStatus = 3
        End If
        Me.Invalidate()
    End Sub

    Private Sub BorderButton_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp

        Dim intStatus As Integer

        intStatus = mintStatus
        ' The state is reset and repainted before the action runs, so the button looks released
        ' while Click handlers or the popup run.
        mintStatus = 1
        Me.Invalidate()
        If intStatus = 2 Then
            RaiseEvent Click(Me, New ClickEventArgs(mintSelectedItem))
        ElseIf intStatus = 3 Then
            DropDown()
        End If
    End Sub

    Private Sub PictureBox1_MouseDown(ByVal Sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown

        Dim intXIndex As Integer
        Dim intYIndex As Integer

        mblnMouseDown = False
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' The popup holds the capture, so clicks outside it arrive here with coordinates out
            ' of range; such a click closes the popup without changing the selection.
            If e.X < 0 OrElse e.X > PictureBox1.Width OrElse e.Y < 0 OrElse e.Y > PictureBox1.Height Then
                ReleaseCapture()
                PictureBox1.Visible = False
                mintStatus = 0
                Me.Invalidate()
            ElseIf GetBorderIndex(e.X, e.Y, intXIndex, intYIndex) = True Then
                mintXIndex = intXIndex
                mintYIndex = intYIndex
                mblnMouseDown = True
                PictureBox1.Invalidate()
            End If
        End If
    End Sub

    Private Sub PictureBox1_MouseMove(ByVal Sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove

        Dim intXIndex As Integer
        Dim intYIndex As Integer

        If e.Button = Windows.Forms.MouseButtons.None Then
            ' Sets the capture again on each hover move, so a later click outside the popup is
            ' still delivered here.
            SetCapture(PictureBox1.Handle.ToInt32)
            If GetBorderIndex(e.X, e.Y, intXIndex, intYIndex) = True Then
                mintXIndex = intXIndex
                mintYIndex = intYIndex
            Else
                mintXIndex = -1
                mintYIndex = -1
            End If
            PictureBox1.Invalidate()
        End If
    End Sub

    Private Sub PictureBox1_MouseUp(ByVal Sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseUp
        Dim intXIndex As Integer
        Dim intYIndex As Integer

        If GetBorderIndex(e.X, e.Y, intXIndex, intYIndex) = True Then
            ReleaseCapture()
            PictureBox1.Visible = False
            ' The same mapping that OnPaint reverses; row 2 and column 1 give item 9.
            mintSelectedItem = intXIndex + intYIndex * 4
            mintStatus = 0
            Me.Invalidate()
            RaiseEvent Click(Me, New ClickEventArgs(mintSelectedItem))
        End If
        mblnMouseDown = False

    End Sub

    Private Sub PictureBox1_Paint(ByVal Sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint
        Dim lngDC As IntPtr
        Dim lngTempDC As IntPtr
        Dim lngTempBmp As IntPtr

        lngDC = e.Graphics.GetHdc
        lngTempDC = CreateMemoryDC(lngDC, PictureBox1.ClientSize.Width, PictureBox1.ClientSize.Height, lngTempBmp)
        DrawRectangle(lngTempDC, 0, 0, PictureBox1.Width, PictureBox1.Height, ColorTranslator.ToWin32(SystemColors.Control), ColorTranslator.ToWin32(SystemColors.Control), False, 1)
        For intYIndex As Integer = 0 To 2
            For intXIndex As Integer = 0 To 3
                ' Each cell is drawn on a 25-pixel pitch starting at 8, so column 3 starts at x 83
                ' and ends at 96.
                DrawPictureEx(lngTempDC, 8 + intXIndex * 25, 8 + intYIndex * 25, 13, 13, mbmpBorder, intXIndex * 13, intYIndex * 13, 13, 13, SRCAND)
            Next
        Next
        Dim R As RECT
        If mintXIndex >= 0 AndAlso mintYIndex >= 0 Then
            ' The highlight frame reaches 3 pixels past the cell on every side, which matches the
            ' hit box in GetBorderIndex.
            SetRect(R, 8 + mintXIndex * 25 - 3, 8 + mintYIndex * 25 - 3, 8 + mintXIndex * 25 + 13 + 3, 8 + mintYIndex * 25 + 13 + 3)
            If mblnMouseDown = True Then
                DrawEdge(lngTempDC, R, BDR_SUNKENOUTER, BF_RECT)
            Else
                DrawEdge(lngTempDC, R, BDR_RAISEDINNER, BF_RECT)
            End If
        End If
        SetRect(R, 0, 0, PictureBox1.Width, PictureBox1.Height)
        DrawEdge(lngTempDC, R, BDR_RAISED, BF_RECT)
        BitBlt(lngDC, e.ClipRectangle.Left, e.ClipRectangle.Top, e.ClipRectangle.Width, e.ClipRectangle.Height, lngTempDC, e.ClipRectangle.Left, e.ClipRectangle.Top, SRCCOPY)
        DeleteObject(SelectObject(lngTempDC, lngTempBmp))
        DeleteDC(lngTempDC)
        e.Graphics.ReleaseHdc(lngDC)
    End Sub

    Private Sub DropDown()

        Dim rcButton As RECT
        Dim lngXPos As Integer
        Dim lngYPos As Integer

        ' Clears the highlight so the popup opens with no cell framed.
        mintXIndex = -1
        mintYIndex = -1
        SetWindowLong(PictureBox1.Handle.ToInt32, GWL_EXSTYLE, WS_EX_TOOLWINDOW Or WS_EX_TOPMOST)
        ' Removing the parent makes the popup a top-level tool window, so it can extend outside
        ' the form.
        SetParent(PictureBox1.Handle.ToInt32, 0)
        GetWindowRect(Me.Handle.ToInt32, rcButton)
        ' 104 is 8 + 3 * 25 + 13 + 8 and 79 is 8 + 2 * 25 + 13 + 8, which leaves an 8-pixel margin
        ' around the grid.
        Dim PicHeight As Integer = 79
        Dim PicWidth As Integer = 104
        ' The popup opens left-aligned below the button and flips to right-aligned or above when
        ' it would cross the primary screen's right or bottom edge.
        If rcButton.Right < Screen.PrimaryScreen.Bounds.Width - PicWidth Then
            lngXPos = rcButton.Left - 1
        Else
            lngXPos = rcButton.Right + 1 - PicWidth
        End If
        If rcButton.Bottom < Screen.PrimaryScreen.Bounds.Height - PicHeight Then
            lngYPos = rcButton.Bottom
        Else
            lngYPos = rcButton.Top - PicHeight
        End If
        PictureBox1.SetBounds(lngXPos, lngYPos, PicWidth, PicHeight)
        PictureBox1.Visible = True
        SetCapture(PictureBox1.Handle.ToInt32)
    End Sub

    Private Function GetBorderIndex(ByVal x As Integer, ByVal y As Integer, ByRef XIndex As Integer, ByRef YIndex As Integer) As Boolean

        Dim intXIndex As Integer
        Dim intYIndex As Integer
        For intXIndex = 0 To 3
            ' Each column's hit span is its cell widened by 3, so column 1 covers x 30 to 49; x 27
            ' falls in the gap between columns, and the loop then ends with the index at 4.
            If x >= 8 + intXIndex * 25 - 3 AndAlso x <= 8 + intXIndex * 25 + 13 + 3 Then
                Exit For
            End If
        Next
        For intYIndex = 0 To 2
            If y >= 8 + intYIndex * 25 - 3 AndAlso y <= 8 + intYIndex * 25 + 13 + 3 Then
                Exit For
            End If
        Next
        ' An index that passed the last column or row means no match, and the ByRef outputs are
        ' then left unchanged.
        If intXIndex >= 4 OrElse intYIndex >= 3 Then
            GetBorderIndex = False
        Else
            XIndex = intXIndex
            YIndex = intYIndex
            GetBorderIndex = True
        End If
    End Function

    <ProgId("BorderButton.ClickEventArgs")>
    Public NotInheritable Class ClickEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' The item index that Click reports, from 0 to 11.
        ''' </summary>
        Public Value As Integer

        Public Sub New(ByVal Value As Integer)
            Me.Value = Value
        End Sub

    End Class
End Class
End Namespace
