Imports System.Windows.Forms.Control
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.CompilerServices


Namespace Designer
''' <summary>
''' Drop-down list drawn flat. The list is a ListBox that is made a top-level window while open, and
''' the control holds the mouse capture for it so clicks outside the list can close it.
''' </summary>
Public Class FlatComboBox
    Inherits PictureBox

    '// variables
    Private mintItemHeight As Integer
    ''' <summary>
    ''' True while the cursor is inside the list's client area. MouseUp only takes a selection when
    ''' this is set.
    ''' </summary>
    Private mblnInClient As Boolean
    Private mblnNoEvent As Boolean
    ''' <summary>
    ''' The shown text. It does not have to match an item.
    ''' </summary>
    Private mstrText As String = ""
    Private mintBorderColor As Integer
    Private mintFillColor As Integer
    Private mintDarkFillColor As Integer
    ''' <summary>
    ''' 0 is normal, 1 is hover and 2 is pressed. OnPaint picks the button colours from this value.
    ''' </summary>
    Private mintStatus As Integer       '// button status

    '=// Bitmap image
    Private mbmpArrow As Bitmap

    ''' <summary>
    ''' Raised only after an item is picked from the list. Handlers read the new value from Text.
    ''' </summary>
    Public Event Click(Sender As Object, e As EventArgs)

    '=// initialize control
    Public Sub New()

        '// This call is required by the Windows Form Designer.
        InitializeComponent()

        '=// Add any initialization after the InitializeComponent() call.
        mintItemHeight = GetItemHeight()
        ' Colours are kept as Win32 colour integers because the GDI drawing helpers take them in
        ' that form.
        mintBorderColor = ColorTranslator.ToWin32(Color.FromArgb(0, 102, 204))
        mintFillColor = ColorTranslator.ToWin32(Color.FromArgb(229, 241, 251))
        mintDarkFillColor = ColorTranslator.ToWin32(Color.FromArgb(204, 228, 247))

        '=// get DPI setting
        With CreateGraphics()
            ' 768 / DpiY keeps the pixel size fixed. At 96 DPI this is 8 pt, at 120 DPI it is 6.4
            ' pt, and both come to about 10.7 px.
            ListBox1.Font = New Font("Tahoma", 768 / .DpiY)
            .Dispose()
        End With

        '=// load resource bitmap
        mbmpArrow = My.Resources.arrow

    End Sub

    '=// when focus is gone
    Private Sub ComboBox_Leave(sender As Object, e As EventArgs) Handles MyBase.Leave

        ' Losing focus while the list is open must also drop the capture, or the hidden list would
        ' keep getting mouse input.
        If ListBox1.Visible Then

            '// release captured mouse cursor
            API.ReleaseCapture()

            '// hide ListBox
            ListBox1.Visible = False

            '// returen to normal status
            mintStatus = 0
            Invalidate()

            '// save button status
            Application.DoEvents()

        End If

    End Sub

    '=// mouse move on listbox
    Private Sub ListBox1_MouseMove(sender As Object, e As MouseEventArgs) Handles ListBox1.MouseMove

        Dim lintIndex As Integer
        Dim lrectSet As API.RECT

        '=// get ListBox boundary
        API.GetClientRect(ListBox1.Handle.ToInt32, lrectSet)

        ' This tests the client area only. The border and scroll bar fall outside it and are
        ' handled in the Else branch.
        If e.X > 0 AndAlso e.X < lrectSet.Right AndAlso e.Y > 0 AndAlso e.Y < lrectSet.Bottom Then

            mblnInClient = True

            '// Capture mouse
            API.SetCapture(ListBox1.Handle.ToInt32)

            '=// select items in ListBox
            lintIndex = Int(e.Y / mintItemHeight) + ListBox1.TopIndex

            '// when item selected
            If lintIndex >= 0 AndAlso lintIndex < ListBox1.Items.Count Then

                ListBox1.SelectedIndex = lintIndex

            End If

        Else

            mblnInClient = False

            ' The cursor is on the border or scroll bar. Capture is released so the scroll bar can
            ' be used, and the timer takes it back once the cursor moves off.
            If e.X > 0 AndAlso e.X < ListBox1.Width AndAlso e.Y > 0 AndAlso e.Y < ListBox1.Height Then

                '// release captured mouse cursor
                API.ReleaseCapture()
                Timer1.Enabled = True

            End If

        End If

    End Sub

    '=// mouse down on listbox
    Private Sub ListBox1_MouseDown(sender As Object, e As MouseEventArgs) Handles ListBox1.MouseDown

        ' With capture held, the list gets mouse-down even outside itself, so a press outside
        ' closes the list.
        If e.X < 0 OrElse e.X > ListBox1.Width OrElse e.Y < 0 OrElse e.Y > ListBox1.Height Then

            '// hide ListBox
            ListBox1.Visible = False

            '// release captured mouse cursor
            API.ReleaseCapture()

            '// returen to normal status
            mintStatus = 0
            Invalidate()

            '// save button status
            Application.DoEvents()

        ElseIf Not mblnInClient Then

            '// release captured mouse cursor
            API.ReleaseCapture()

        Else

            '// Capture mouse
            API.SetCapture(ListBox1.Handle.ToInt32)

        End If

    End Sub

    '=// mouse up on listbox
    Private Sub ListBox1_MouseUp(sender As Object, e As MouseEventArgs) Handles ListBox1.MouseUp

        On Error Resume Next

        If mblnInClient Then

            '// hide ListBox
            ListBox1.Visible = False

            '// release captured mouse cursor
            API.ReleaseCapture()

            '=// get selected text
            mstrText = Convert.ToString(ListBox1.SelectedItem)

            '// save button status
            Application.DoEvents()

            '// returen to normal status
            mintStatus = 0
            Invalidate()

            '// raise valus changed event
            RaiseEvent Click(Me, New EventArgs)

        ElseIf e.X < 0 OrElse e.X > ListBox1.Width OrElse e.Y < 0 OrElse e.Y > ListBox1.Height Then

            '// hide ListBox
            ListBox1.Visible = False

            '// release captured mouse cursor
            API.ReleaseCapture()

            '// returen to normal status
            mintStatus = 0
            Invalidate()

            '// save button status
            Application.DoEvents()

        End If

    End Sub

    '=// timer event after mouse left listbox
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick

        Dim lrectSet As Rectangle
        Dim lrectClient As Rectangle
        Dim lpntMousePosition As Point

        If Not ListBox1.Visible Then

            '// disable timer
            Timer1.Enabled = False

        Else

            '// get object's boundary and mouse position
            lrectSet = ListBox1.Bounds
            lrectClient = ListBox1.ClientRectangle
            lpntMousePosition = Cursor.Position

            '=// check if mouse cursor has left the non-client area of ListBox
            If lpntMousePosition.X < lrectSet.Left + lrectClient.Right OrElse lpntMousePosition.X > lrectSet.Right OrElse
              lpntMousePosition.Y < lrectSet.Top OrElse lpntMousePosition.Y > lrectSet.Bottom Then

                If API.GetCapture() <> ListBox1.Handle.ToInt32 Then

                    '// set capture again
                    API.SetCapture(ListBox1.Handle.ToInt32)

                End If

                '// disable itself
                Timer1.Enabled = False

            End If

        End If

    End Sub

    '=// access Items of ListBox
    Public ReadOnly Property Items As ListBox.ObjectCollection
        Get

            ' The list's own collection is returned. Changes show up in the height at the next
            ' DropDown.
            Return ListBox1.Items

        End Get
    End Property

    '=// get / set text of ComboBox
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Overrides Property Text As String
        Set(strText As String)

            ' The list selection is not changed here. DropDown matches it against the items later.
            mstrText = strText
            Invalidate()

        End Set
        Get

            Return mstrText

        End Get
    End Property

    '=// get height of each item in ListBox
    Private Function GetItemHeight() As Short

        Return CShort(API.SendMessage(ListBox1.Handle.ToInt32, API.LB_GETITEMHEIGHT, 0, 0))

    End Function

    '=// dropdown listbox
    Public Sub DropDown()

        On Error Resume Next

        Dim lrectSet As API.RECT
        Dim n As Integer
        Dim lblnFound As Boolean
        Dim lintLength As Integer
        Dim lintWidth As Integer

        '=// auto seelct items on ListBox
        If Len(mstrText) = 0 Then

            ListBox1.SelectedIndex = -1

        Else

            Dim lstrText As String = UCase(mstrText)
            lintLength = Len(mstrText)

            '=// try to find item with same text as in combobox
            For n = 0 To ListBox1.Items.Count - 1
                ' Case-insensitive prefix match, and the first match wins, e.g. "ab" selects
                ' "Abc".
                If Strings.Left(ListBox1.Items(n).ToString(), lintLength).ToUpper() = lstrText Then

                    ListBox1.SelectedIndex = n
                    lblnFound = True
                    Exit For

                End If
            Next n

            '// select first item only when don't have one with same text
            If Not lblnFound Then
                If ListBox1.Items.Count > 0 Then

                    ListBox1.SelectedIndex = 0

                End If
            End If

        End If

        '=// change style of listbox
        API.SetWindowLong(ListBox1.Handle.ToInt32, API.GWL_EXSTYLE, API.WS_EX_TOOLWINDOW Or API.WS_EX_TOPMOST)

        '=// change as non-child window
        API.SetParent(ListBox1.Handle.ToInt32, 0)

        '// set width of ListBox as same as width of combobox
        lintWidth = Width

        '// re-get item height
        mintItemHeight = GetItemHeight()

        '// set size of ListBox
        If ListBox1.Items.Count = 0 Then

            ' An empty list still opens one row high.
            ListBox1.Height = mintItemHeight + 2

        Else

            ' At most 10 rows are shown, plus 2 px for the border, e.g. 15 items at 12 px gives
            ' 122.
            ListBox1.Height = mintItemHeight * Math.Min(10, ListBox1.Items.Count) + 2

        End If


        '=// get boundary of object
        API.GetWindowRect(Handle.ToInt32, lrectSet)
        ' GetWindowRect gives screen coordinates, which SetBounds can take because the list has no
        ' parent. The list opens below when it fits above the primary screen's bottom, and
        ' otherwise above.
        If lrectSet.Bottom < Screen.PrimaryScreen.Bounds.Height - ListBox1.Height Then

            '// bound ListBox to show below ticket input box
            ListBox1.SetBounds(lrectSet.Left, lrectSet.Bottom - 1, lintWidth, ListBox1.Height)

        Else

            '// bound ListBox to show above ticket input box
            ListBox1.SetBounds(lrectSet.Left, lrectSet.Top - ListBox1.Height, lintWidth, ListBox1.Height)

        End If

        '// show ListBox
        ListBox1.Visible = True

        '// capture mouse after ListBox is drop down
        API.SetCapture(ListBox1.Handle.ToInt32)

    End Sub

    '=// paint button
    Protected Overrides Sub OnPaint(e As PaintEventArgs)

        Dim lhdcFormDC As IntPtr
        Dim lhdcMemDC As IntPtr
        Dim lhBmpPrev As IntPtr
        Dim lintBtnMinX As Integer
        Dim lintBtnWidth As Integer
        Dim lintBtnHeight As Integer

        '=// Get Form's DC
        lhdcFormDC = e.Graphics.GetHdc()

        '=// Create memory DC (for BitBlt)
        lhdcMemDC = modPublic.CreateMemoryDC(lhdcFormDC, ClientSize.Width, ClientSize.Height, lhBmpPrev)

        '=// set arrow bound
        lintBtnWidth = 15
        lintBtnHeight = ClientSize.Height
        ' The arrow button is the rightmost 15 px, e.g. a width of 120 starts it at 105.
        lintBtnMinX = ClientSize.Width - lintBtnWidth

        '=// fill background of combo box
        Select Case mintStatus

            Case 0
                ' The text box is one pixel wider so its border overlaps the button's left edge.
                modPublic.DrawRectangle(lhdcMemDC, 0, 0, lintBtnMinX + 1, lintBtnHeight,
                  ColorTranslator.ToWin32(SystemColors.Window), ColorTranslator.ToWin32(SystemColors.Window), False, 1)
                modPublic.DrawRectangle(lhdcMemDC, lintBtnMinX, 0, lintBtnWidth, lintBtnHeight,
                  ColorTranslator.ToWin32(SystemColors.Window), ColorTranslator.ToWin32(SystemColors.Control), False, 1)

            Case 1
                modPublic.DrawRectangle(lhdcMemDC, 0, 0, lintBtnMinX + 1, lintBtnHeight,
                  mintBorderColor, ColorTranslator.ToWin32(SystemColors.Window), False, 1)
                modPublic.DrawRectangle(lhdcMemDC, lintBtnMinX, 0, lintBtnWidth, lintBtnHeight,
                  mintBorderColor, mintFillColor, False, 1)

            Case 2
                modPublic.DrawRectangle(lhdcMemDC, 0, 0, lintBtnMinX + 1, lintBtnHeight,
                  mintBorderColor, ColorTranslator.ToWin32(SystemColors.Window), False, 1)
                modPublic.DrawRectangle(lhdcMemDC, lintBtnMinX, 0, lintBtnWidth, lintBtnHeight,
                  mintBorderColor, mintDarkFillColor, False, 1)

        End Select

        '=// draw text of combo box
        Dim hFont As IntPtr
        Dim hFontPrev As IntPtr
        Dim lrectTextSet As API.RECT

        ' A negative height in CreateFont asks for character height. 8 * 96 / 72 rounds to 11 px,
        ' whatever the actual DPI.
        hFont = API.CreateFont(-modPublic.MulDiv(8, 96, 72), 0, 0, 0, API.FW_NORMAL, 0, 0, 0, API.DEFAULT_CHARSET, API.OUT_DEFAULT_PRECIS, API.CLIP_DEFAULT_PRECIS, API.DEFAULT_QUALITY, API.FF_MODERN, "Tahoma")
        hFontPrev = API.SelectObject(lhdcMemDC, hFont)

        API.SetBkMode(lhdcMemDC, API.TRANSPARENT)

        ' The text stops short of the arrow button.
        API.SetRect(lrectTextSet, 2, 1, lintBtnMinX - 1, lintBtnHeight - 1)
        API.DrawTextW(lhdcMemDC, mstrText, -1, lrectTextSet, API.DT_SINGLELINE Or API.DT_VCENTER)


        ' The old font is put back before the new one is deleted, because a GDI object should not
        ' be deleted while selected into a DC.
        API.SelectObject(lhdcMemDC, hFontPrev)
        API.DeleteObject(hFont)

        '// draw arrow picture
        modPublic.DrawPictureEx(lhdcMemDC, ClientRectangle.Width - 10, 8, 5, 3,
          mbmpArrow, 0, 0, 5, 3, API.SRCAND)

        '=// copy memory dc to form dc
        API.BitBlt(lhdcFormDC, e.ClipRectangle.Left, e.ClipRectangle.Top, e.ClipRectangle.Width, e.ClipRectangle.Height,
          lhdcMemDC, e.ClipRectangle.Left, e.ClipRectangle.Top, API.SRCCOPY)

        '=// delete memory dc
        API.DeleteObject(API.SelectObject(lhdcMemDC, lhBmpPrev))
        API.DeleteDC(lhdcMemDC)

        '=// release form dc
        e.Graphics.ReleaseHdc(lhdcFormDC)

    End Sub

    Private Sub FlatComboBox_Disposed(sender As Object, e As EventArgs) Handles MyBase.Disposed

        '// release bitmap object
        mbmpArrow.Dispose()
        mbmpArrow = Nothing

    End Sub

    '=// when mouse enters
    Private Sub FlatComboBox_MouseEnter(sender As Object, e As EventArgs) Handles MyBase.MouseEnter

        mintStatus = 1
        Invalidate()

    End Sub

    '=// when mouse leaves
    Private Sub FlatComboBox_MouseLeave(sender As Object, e As EventArgs) Handles MyBase.MouseLeave

        ' While the list is open the control keeps its pressed look.
        If Not ListBox1.Visible Then
            mintStatus = 0
            Invalidate()
        End If

    End Sub

    '=// when mouse pressed
    Private Sub FlatComboBox_MouseDown(sender As Object, e As MouseEventArgs) Handles MyBase.MouseDown

        mintStatus = 2
        Invalidate()

    End Sub

    '=// when mouse released
    Private Sub FlatComboBox_MouseUp(sender As Object, e As MouseEventArgs) Handles MyBase.MouseUp

        ' The status stays 2 until the list closes through MouseUp, MouseDown outside the list, or
        ' Leave.
        Call DropDown()

        mintStatus = 2
        Invalidate()

    End Sub

End Class
End Namespace
