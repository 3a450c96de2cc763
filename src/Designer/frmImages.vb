' Shows the grid's image collection as a scrollable gallery, three columns wide with two rows
' visible, and lets the user add an image from a file, remove the selected one, or apply it to
' every cell in the grid's current selection. Load sizes the panel, scroll bar and buttons, then
' RefreshForm recounts the images and sets the scroll range. The scroll value becomes mintTopRow,
' which Paint and GetImageIndex both use to map between on-screen slots and 1-based image indices.
' The Grid property must be set before the form loads, because Load calls RefreshForm, which reads
' mGrid.Images.
Namespace Designer
Public Class frmImages

    Private mintImageCount As Integer ' 图片个数
    ''' <summary>
    ''' Index of the first visible gallery row, taken from the scroll bar value; rows mintTopRow and
    ''' mintTopRow + 1 are shown.
    ''' </summary>
    Private mintTopRow As Integer ' 第一个行
    ''' <summary>
    ''' 1-based index into mGrid.Images; 0 means nothing is selected, which the Remove and Apply
    ''' handlers reject.
    ''' </summary>
    Private mintSelectedImage As Integer ' 被选定的图片
    ''' <summary>
    ''' Saved on mouse-down because the DoubleClick event arguments carry no coordinates.
    ''' </summary>
    Private mintX As Integer, mintY As Integer ' 鼠标的坐标
    Private mintTextHeight As Integer
    Private mintItemSize As Integer
    Private mintSpace As Integer
    Private mGrid As FlexCell.Grid

    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property Grid() As FlexCell.Grid
        Get
            Return mGrid
        End Get
        Set(ByVal Value As FlexCell.Grid)
            mGrid = Value
        End Set
    End Property

    Sub New()

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。

    End Sub

    ''' <summary>
    ''' Moves one row per wheel event, whatever the size of Delta; the ValueChanged handler then
    ''' updates mintTopRow and repaints.
    ''' </summary>
    Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
        If VScrollBar1.Visible Then
            If e.Delta > 0 Then ' 向上
                If VScrollBar1.Value > 0 Then
                    VScrollBar1.Value -= 1
                End If
            Else ' 向下
                If VScrollBar1.Value < VScrollBar1.Maximum - 1 Then
                    VScrollBar1.Value += 1
                End If
            End If
        End If
    End Sub

    Private Sub frmImages_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim fgr As Graphics, SZ As SizeF, ButtonSize As Size

        fgr = Me.CreateGraphics()
        SZ = fgr.MeasureString("Remove", Button1.Font)
        fgr.Dispose()
        ' The buttons are sized from the measured text "Remove" plus padding, so they fit that
        ' caption in the button font.
        ButtonSize = New Size(SZ.Width + 30, SZ.Height + 8)

        mintTextHeight = SZ.Height + 6
        mintSpace = 10
        mintItemSize = 140

        VScrollBar1.Width = GetSystemMetrics(SM_CXVSCROLL)

        ' Room for three 140-pixel columns with four 10-pixel gaps plus the scroll bar (460 +
        ' scroll width), and two rows of image, caption and gap plus a top margin.
        Panel1.ClientSize = New System.Drawing.Size(mintItemSize * 3 + mintSpace * 4 + VScrollBar1.Width, (mintItemSize + mintTextHeight + mintSpace) * 2 + mintSpace)
        VScrollBar1.Height = Panel1.ClientSize.Height
        VScrollBar1.Left = Panel1.ClientSize.Width - VScrollBar1.Width

        PictureBox1.Size = Panel1.ClientSize

        ' The buttons are stacked 15 pixels to the right of the panel, each 15 pixels below the
        ' previous one, and the form is then sized to enclose the buttons and the panel.
        Dim i As Integer = Panel1.Left + Panel1.Width + 15
        Button1.Size = ButtonSize
        Button2.Size = ButtonSize
        Button3.Size = ButtonSize
        Button4.Size = ButtonSize
        Button1.Location = New Point(i, Button1.Top)
        Button2.Location = New Point(i, Button1.Top + Button2.Height + 15)
        Button3.Location = New Point(i, Button2.Top + Button3.Height + 15)
        Button4.Location = New Point(i, Button3.Top + Button4.Height + 15)

        Me.ClientSize = New System.Drawing.Size(Button1.Left + Button1.Width + 15, Panel1.Top + Panel1.Height + 10)

        Call RefreshForm()
    End Sub

    Private Sub PictureBox1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint
        ' Everything is drawn into a memory DC and then copied to the screen in one BitBlt, so the
        ' cleared background never flickers.
        Dim hDC As IntPtr = e.Graphics.GetHdc(), hMemDC As IntPtr, hMemOldBmp As IntPtr, hLocalFont As IntPtr, hLocalOldFont As IntPtr
        Dim i As Integer, x As Integer, y As Integer
        Dim r As RECT, sCaption As String

        ' 建立内存DC
        hMemDC = CreateMemoryDC(hDC, PictureBox1.ClientSize.Width, PictureBox1.ClientSize.Height, hMemOldBmp)
        ' 填充背景
        DrawRectangle(hMemDC, 0, 0, PictureBox1.ClientSize.Width, PictureBox1.ClientSize.Height, &HFFFFFF, &HFFFFFF, False, 1)
        ' 设置透明显示
        SetBkMode(hMemDC, TRANSPARENT)

        ' 设置字体
        Dim nHeight As Integer, nWidth As Integer, nEscapement As Integer, nOrientation As Integer, fnWeight As Integer
        Dim fdwItalic As Integer, fdwUnderline As Integer, fdwStrikeOut As Integer, fdwCharSet As Integer, fdwOutputPrecision As Integer
        Dim fdwClipPrecision As Integer, fdwQuality As Integer, fdwPitchAndFamily As Integer, lpszFace As String

        ' Requests an 8-point font in logical units; the negative value asks for character height,
        ' e.g. at 96 DPI MulDiv(8, 96, 72) rounds to 11, giving -11.
        nHeight = -MulDiv(8, GetDeviceCaps(hMemDC, LOGPIXELSY), 72)
        nWidth = 0
        nEscapement = 0
        nOrientation = 0
        fnWeight = FW_NORMAL
        fdwItalic = 0
        fdwUnderline = 0
        fdwStrikeOut = 0
        fdwCharSet = DEFAULT_CHARSET
        fdwOutputPrecision = OUT_DEFAULT_PRECIS
        fdwClipPrecision = CLIP_DEFAULT_PRECIS
        fdwQuality = DEFAULT_QUALITY
        fdwPitchAndFamily = DEFAULT_PITCH Or FF_SWISS
        lpszFace = "Tahoma"

        ' 创建字体
        hLocalFont = CreateFont(nHeight, nWidth, nEscapement, nOrientation, fnWeight, fdwItalic, fdwUnderline, fdwStrikeOut, fdwCharSet, fdwOutputPrecision, fdwClipPrecision, fdwQuality, fdwPitchAndFamily, lpszFace)
        hLocalOldFont = SelectObject(hMemDC, hLocalFont)

        ' Starts at the first image of the top visible row; the inner test stops after six slots.
        ' For example, with mintTopRow = 2, images 6 to 11 (0-based) are drawn.
        For i = mintTopRow * 3 To mintImageCount - 1
            If i <= mintTopRow * 3 + 5 Then
                ' For i = 7 and mintTopRow = 2: column 1 gives x = 10 + 150 = 160, and row 2 minus
                ' the top row 0 gives y = 10.
                x = mintSpace + (i Mod 3) * (mintItemSize + mintSpace)
                y = mintSpace + ((i - i Mod 3) / 3 - mintTopRow) * (mintItemSize + mintSpace + mintTextHeight)
                ' mintSelectedImage is 1-based while i is 0-based, hence the + 1 here and the - 1
                ' in the DrawImage call.
                If mintSelectedImage = i + 1 Then
                    ' 绘制聚焦矩形
                    DrawRectangle(hMemDC, x, y, mintItemSize + 1, mintItemSize + 1, RGB(&H9E, &HD3, &HFF), RGB(&HCC, &HE8, &HFF), False, 1)
                    ' 绘制左上边缘
                    SetPixelV(hMemDC, x, y, RGB(&HDB, &HEF, &HFF))
                    ' 绘制右上边缘
                    SetPixelV(hMemDC, x + mintItemSize, y, RGB(&HDB, &HEF, &HFF))
                    ' 绘制左下边缘
                    SetPixelV(hMemDC, x, y + mintItemSize, RGB(&HDB, &HEF, &HFF))
                    ' 绘制右下边缘
                    SetPixelV(hMemDC, x + mintItemSize, y + mintItemSize, RGB(&HDB, &HEF, &HFF))
                End If
                Call DrawImage(hMemDC, x, y, mGrid.Images.Item(i + 1).Picture, i = mintSelectedImage - 1)
                ' The caption box sits 2 pixels below the image cell and is mintTextHeight - 2
                ' high.
                y = y + mintItemSize + 2
                SetRect(r, x, y, x + mintItemSize, y + mintTextHeight - 2)
                sCaption = mGrid.Images.Item(i + 1).Key
                DrawTextW(hMemDC, sCaption, -1, r, DT_SINGLELINE Or DT_VCENTER Or DT_CENTER)
            End If
        Next i
        ' The old font is put back before the created font is deleted, so the DC never holds a
        ' deleted object.
        SelectObject(hMemDC, hLocalOldFont)
        DeleteObject(hLocalFont)
        ' 将内存DC的图片复制到目标DC
        BitBlt(hDC, e.ClipRectangle.Left, e.ClipRectangle.Top, e.ClipRectangle.Width, e.ClipRectangle.Height, hMemDC, e.ClipRectangle.Left, e.ClipRectangle.Top, SRCCOPY)
        ' 释放内存资源
        DeleteObject(SelectObject(hMemDC, hMemOldBmp))
        DeleteDC(hMemDC)
        e.Graphics.ReleaseHdc(hDC)
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim OpenFile As New OpenFileDialog, FilePath As String, i As Integer, s As String, n As Integer

        ' 设置属性
        OpenFile.Title = "打开" ' 标题
        OpenFile.Filter = "图片文件|*.bmp;*.gif;*.jpg;*.jpeg;*.png;" ' 过滤的文件
        OpenFile.FileName = "" ' 默认文件名
        ' 弹出“打开文件”对话框
        If OpenFile.ShowDialog() = DialogResult.OK Then
            FilePath = OpenFile.FileName
            ' Dir returns an empty string when the chosen file does not exist, so nothing is
            ' added.
            If Dir(FilePath) <> "" Then
                ' Finds the highest numeric suffix among keys starting with "IMAGE" in any case;
                ' with keys Image1, image4 and Logo, n is 4 and the new key is "Image5". A
                ' non-numeric suffix counts as 0.
                For i = 1 To mGrid.Images.Count
                    s = mGrid.Images.Item(i).Key
                    If UCase(Microsoft.VisualBasic.Left(s, 5)) = "IMAGE" Then
                        If Val(Mid(s, 6)) > n Then n = Val(Mid(s, 6))
                    End If
                Next i
                mGrid.Images.Add(FilePath, "Image" & n + 1)
                Call RefreshForm()
            End If
        End If
        OpenFile.Dispose()
        OpenFile = Nothing
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        If mintSelectedImage >= 1 AndAlso mintSelectedImage <= mintImageCount Then
            ' mintSelectedImage is not reset, so afterwards it names the image that moved into
            ' this slot, or exceeds the count if the last image was removed.
            mGrid.Images.Remove(mintSelectedImage)
            Call RefreshForm()
        Else
            MsgBox("请先选择一个图片。", MsgBoxStyle.Exclamation)
        End If
    End Sub

    Private Sub Button3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim i As Integer, j As Integer
        If mintSelectedImage >= 1 AndAlso mintSelectedImage <= mGrid.Images.Count() Then
            ' Turning AutoRedraw off stops the grid redrawing after every cell change; one Refresh
            ' follows the loop.
            mGrid.AutoRedraw = False
            For i = mGrid.Selection.FirstRow To mGrid.Selection.LastRow
                For j = mGrid.Selection.FirstCol To mGrid.Selection.LastCol
                    ' 设置指定单元格的图片
                    mGrid.Cell(i, j).SetImage(mGrid.Images.Item(mintSelectedImage).Key)
                    mGrid.Cell(i, j).Alignment = FlexCell.AlignmentEnum.BestFit
                Next j
            Next i
            mGrid.AutoRedraw = True
            mGrid.Refresh()
            Me.Close()
        Else
            MsgBox("请先选择一个图片。", MsgBoxStyle.Exclamation)
        End If
    End Sub

    Private Sub Button4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button4.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Scales the bitmap to fit a 120-pixel box while keeping its aspect ratio and centres it in
    ''' the 140-pixel cell. Images already within 120 pixels are drawn at full size with a 2-pixel
    ''' margin (i = 2); larger ones get no margin. For example, 240x60 gives rate 2 and is drawn at
    ''' 120x30, offset 10 and 55, while 50x40 gives a 54x44 border offset 43 and 48.
    ''' </summary>
    Private Sub DrawImage(ByVal hDC As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal bmp As Bitmap, ByVal Selected As Boolean)
        Dim w As Integer, h As Integer, i As Integer
        Dim BorderWidth As Integer, BorderHeight As Integer

        If bmp IsNot Nothing Then
            w = bmp.Width
            h = bmp.Height

            Dim wrate As Single, hrate As Single, rate As Single

            wrate = w / 120
            hrate = h / 120
            If wrate > hrate Then
                rate = wrate
            Else
                rate = hrate
            End If
            If rate <= 1 Then
                rate = 1
                i = 2
            End If
            BorderWidth = w / rate + 2 * i
            BorderHeight = h / rate + 2 * i
            x = x + Int((mintItemSize - BorderWidth) / 2)
            y = y + Int((mintItemSize - BorderHeight) / 2)

            ' A selected image gets a white backing, then a sunken-looking edge: grey top and left
            ' lines, white bottom and right lines.
            If Selected Then
                DrawRectangle(hDC, x, y, BorderWidth, BorderHeight, &HFFFFFF, &HFFFFFF, False, 1)
            End If
            DrawPictureEx(hDC, x + i, y + i, BorderWidth - 2 * i, BorderHeight - 2 * i, bmp, 0, 0, w, h, SRCCOPY)

            If Selected Then
                ' 左上角
                DrawLine(hDC, x, y, x + BorderWidth, y, RGB(&H80, &H80, &H80), 1, 0)
                DrawLine(hDC, x, y, x, y + BorderHeight, RGB(&H80, &H80, &H80), 1, 0)
                ' 右下角
                DrawLine(hDC, x + BorderWidth, y, x + BorderWidth, y + BorderHeight, RGB(&HFF, &HFF, &HFF), 1, 0)
                DrawLine(hDC, x, y + BorderHeight, x + BorderWidth + 1, y + BorderHeight, RGB(&HFF, &HFF, &HFF), 1, 0)
            End If
        End If
    End Sub

    Private Sub RefreshForm()
        mintImageCount = mGrid.Images.Count()

        Dim j As Integer
        ' -Int(-x) is the ceiling, so j is the number of rows beyond the two visible; 7 images
        ' give 3 - 2 = 1, and 6 give 0, which hides the bar.
        j = -Int(-mintImageCount / 3) - 2
        If j <= 0 Then
            VScrollBar1.Visible = False
            mintTopRow = 0
        Else
            VScrollBar1.Visible = True
            ' A scroll bar's highest reachable value is Maximum - LargeChange + 1, so this makes j
            ' the last top row the user can reach.
            VScrollBar1.Maximum = j + VScrollBar1.LargeChange - 1
        End If
        PictureBox1.Invalidate()
    End Sub

    Private Sub VScrollBar1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles VScrollBar1.ValueChanged
        ' The scroll value is used directly as the top row index.
        mintTopRow = VScrollBar1.Value
        PictureBox1.Invalidate()
    End Sub

    Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
        Dim i As Integer

        mintX = e.X : mintY = e.Y
        ' A click in a gap, or on an empty slot past the last image, leaves the selection
        ' unchanged.
        i = GetImageIndex(mintX, mintY)
        If i >= 1 AndAlso i <= mintImageCount Then
            mintSelectedImage = i
            PictureBox1.Invalidate()
        End If
    End Sub

    Private Sub PictureBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.DoubleClick
        Dim i As Integer

        ' Uses the point saved by the preceding MouseDown.
        i = GetImageIndex(mintX, mintY)
        If i >= 1 AndAlso i <= mintImageCount Then
            mintSelectedImage = i
            Button3.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Maps a point to a 1-based image index. Column col spans exactly its 140-pixel image, from 10
    ''' + col * 150 to (col + 1) * 150; a row spans its image plus its caption. When no range
    ''' matches, the loop runs out with col = 3 or row = 2, and 0 is returned. The result can exceed
    ''' the image count, so callers check it.
    ''' </summary>
    Private Function GetImageIndex(ByVal x As Integer, ByVal y As Integer) As Integer
        Dim row As Integer, col As Integer

        For col = 0 To 2
            If x >= mintSpace + col * (mintItemSize + mintSpace) AndAlso x <= (col + 1) * (mintItemSize + mintSpace) Then
                Exit For
            End If
        Next col
        For row = 0 To 1
            If y >= mintSpace + row * (mintItemSize + mintSpace + mintTextHeight) AndAlso y <= (row + 1) * (mintItemSize + mintSpace + mintTextHeight) Then
                Exit For
            End If
        Next row
        If col > 2 OrElse row > 1 Then
            Return 0
        End If
        ' For example, row 1, column 1 with mintTopRow = 2 gives 3 * 3 + 1 + 1 = 11.
        Return (row + mintTopRow) * 3 + col + 1
    End Function

End Class
End Namespace
