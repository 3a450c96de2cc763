' Stand-in for the grid library (namespace FlexCell): a grid control written for this designer from
' what it calls. It keeps cells, columns, images and the selection, paints them with System.Drawing,
' selects with the mouse, and takes typed text into the active cell (Backspace takes the last
' character off); it has no editor box, file format or printing.
Namespace FlexCell
    Public Class Grid
        Inherits Control

        Private Const RowHeight As Integer = 20
        Private Const ColWidth As Integer = 80
        Private Const HeaderWidth As Integer = 40

        Private ReadOnly mCells As New Dictionary(Of Point, Cell)
        Private ReadOnly mColumns As New Dictionary(Of Integer, Column)
        Private ReadOnly mComboBoxes As New Dictionary(Of Integer, ComboBox)
        Private mRows As Integer = 1
        Private mCols As Integer = 1
        ' The active cell is also the selection's anchor; the selection runs from it to mEnd.
        Private mActive As New Point(1, 1)
        Private mEnd As New Point(1, 1)

        ''' <summary>
        ''' While False the grid doesn't paint.
        ''' </summary>
        Public Property AutoRedraw As Boolean = True
        Public ReadOnly Property Images As New ImageCollection

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
            BackColor = SystemColors.Window
        End Sub

        ''' <summary>
        ''' The number of rows, the fixed header row 0 included.
        ''' </summary>
        Public Property Rows As Integer
            Get
                Return mRows
            End Get
            Set(ByVal value As Integer)
                mRows = value
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' The number of columns, the fixed header column 0 included.
        ''' </summary>
        Public Property Cols As Integer
            Get
                Return mCols
            End Get
            Set(ByVal value As Integer)
                mCols = value
                Invalidate()
            End Set
        End Property

        Public Function Cell(ByVal row As Integer, ByVal col As Integer) As Cell
            Dim key As New Point(col, row)
            If Not mCells.ContainsKey(key) Then mCells(key) = New Cell(row, col, Me)
            Return mCells(key)
        End Function

        Public Function Column(ByVal col As Integer) As Column
            If Not mColumns.ContainsKey(col) Then mColumns(col) = New Column()
            Return mColumns(col)
        End Function

        Public Function ComboBox(ByVal col As Integer) As ComboBox
            If Not mComboBoxes.ContainsKey(col) Then mComboBoxes(col) = New ComboBox()
            Return mComboBoxes(col)
        End Function

        Public ReadOnly Property ActiveCell As Cell
            Get
                Return Cell(mActive.Y, mActive.X)
            End Get
        End Property

        Public ReadOnly Property Selection As Range
            Get
                Return New Range(mActive.Y, mActive.X, mEnd.Y, mEnd.X)
            End Get
        End Property

        Private Function CellBounds(ByVal row As Integer, ByVal col As Integer) As Rectangle
            Dim x As Integer = If(col = 0, 0, HeaderWidth + (col - 1) * ColWidth)
            Return New Rectangle(x, row * RowHeight, If(col = 0, HeaderWidth, ColWidth), RowHeight)
        End Function

        ''' <summary>
        ''' The movable cell under a point, kept within the grid.
        ''' </summary>
        Private Function CellAt(ByVal x As Integer, ByVal y As Integer) As Point
            Dim col As Integer = If(x < HeaderWidth, 1, (x - HeaderWidth) \ ColWidth + 1)
            Dim row As Integer = Math.Max(y \ RowHeight, 1)
            Return New Point(Math.Min(col, mCols - 1), Math.Min(row, mRows - 1))
        End Function

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            Focus()
            Dim inside As Boolean = e.X >= HeaderWidth AndAlso e.X < HeaderWidth + (mCols - 1) * ColWidth AndAlso e.Y >= RowHeight AndAlso e.Y < mRows * RowHeight
            If e.Button = MouseButtons.Left AndAlso inside Then
                mActive = CellAt(e.X, e.Y)
                mEnd = mActive
                Invalidate()
            End If
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            If e.Button = MouseButtons.Left AndAlso CellAt(e.X, e.Y) <> mEnd Then
                mEnd = CellAt(e.X, e.Y)
                Invalidate()
            End If
        End Sub

        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            ' Typing changes the active cell whatever its column's Locked, MaxLength, Mask and
            ' CellType say, whereas the FlexCell grid keeps typed text out of a locked column and
            ' cuts it at the maximum length.
            Dim text As String = ActiveCell.Text
            If e.KeyChar = ControlChars.Back Then
                If text <> "" Then ActiveCell.Text = text.Remove(text.Length - 1)
            ElseIf Not Char.IsControl(e.KeyChar) Then
                ActiveCell.Text = text & e.KeyChar
            End If
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            If Not AutoRedraw Then Return
            Dim g As Graphics = e.Graphics
            g.Clear(SystemColors.AppWorkspace)
            For row As Integer = 0 To mRows - 1
                For col As Integer = 0 To mCols - 1
                    Dim rc As Rectangle = CellBounds(row, col)
                    Dim found As Cell = Nothing
                    mCells.TryGetValue(New Point(col, row), found)
                    If row = 0 OrElse col = 0 Then
                        g.FillRectangle(SystemBrushes.Control, rc)
                        g.DrawRectangle(SystemPens.ControlDark, rc.X, rc.Y, rc.Width - 1, rc.Height - 1)
                        Dim caption As String = If(col = 0, If(row = 0, "", CStr(row)), If(found Is Nothing, "", found.Text))
                        Using format As StringFormat = Placing(If(found Is Nothing, AlignmentEnum.GeneralGeneral, found.Alignment), StringAlignment.Center)
                            g.DrawString(caption, Font, SystemBrushes.ControlText, rc, format)
                        End Using
                    Else
                        g.FillRectangle(SystemBrushes.Window, rc)
                        g.DrawRectangle(Pens.Gainsboro, rc.X, rc.Y, rc.Width - 1, rc.Height - 1)
                        If found IsNot Nothing Then PaintCell(g, found, rc)
                    End If
                Next
            Next
            Dim sel As Range = Selection
            Dim area As Rectangle = Rectangle.Union(CellBounds(sel.FirstRow, sel.FirstCol), CellBounds(sel.LastRow, sel.LastCol))
            Using brush As New SolidBrush(Color.FromArgb(60, SystemColors.Highlight))
                g.FillRectangle(brush, area)
            End Using
            Dim active As Rectangle = CellBounds(mActive.Y, mActive.X)
            Using pen As New Pen(Color.Black, 2)
                g.DrawRectangle(pen, active.X + 1, active.Y + 1, active.Width - 2, active.Height - 2)
            End Using
            MyBase.OnPaint(e)
        End Sub

        Private Sub PaintCell(ByVal g As Graphics, ByVal c As Cell, ByVal rc As Rectangle)
            Using brush As New SolidBrush(c.BackColor)
                g.FillRectangle(brush, rc)
            End Using
            Dim align As AlignmentEnum = c.Alignment
            If align = AlignmentEnum.GeneralGeneral AndAlso mColumns.ContainsKey(c.Col) Then align = mColumns(c.Col).Alignment
            Dim image As ImageItem = If(c.ImageKey Is Nothing, Nothing, Images.Find(c.ImageKey))
            If image IsNot Nothing Then
                g.SetClip(rc)
                If align = AlignmentEnum.BestFit Then
                    Dim rate As Single = Math.Min(rc.Width / image.Picture.Width, rc.Height / image.Picture.Height)
                    Dim w As Integer = CInt(image.Picture.Width * rate), h As Integer = CInt(image.Picture.Height * rate)
                    g.DrawImage(image.Picture, rc.X + (rc.Width - w) \ 2, rc.Y + (rc.Height - h) \ 2, w, h)
                Else
                    g.DrawImage(image.Picture, rc.X, rc.Y, image.Picture.Width, image.Picture.Height)
                End If
                g.ResetClip()
            End If
            Using format As StringFormat = Placing(align, StringAlignment.Near), font As New Font(c.FontName, c.FontSize), brush As New SolidBrush(c.ForeColor)
                g.DrawString(c.Text, font, brush, rc, format)
            End Using
            Dim ends(,) As Point = {{rc.Location, New Point(rc.Left, rc.Bottom - 1)}, {rc.Location, New Point(rc.Right - 1, rc.Top)},
                {New Point(rc.Right - 1, rc.Top), New Point(rc.Right - 1, rc.Bottom - 1)}, {New Point(rc.Left, rc.Bottom - 1), New Point(rc.Right - 1, rc.Bottom - 1)},
                {rc.Location, New Point(rc.Right - 1, rc.Bottom - 1)}, {New Point(rc.Left, rc.Bottom - 1), New Point(rc.Right - 1, rc.Top)}}
            For edge As EdgeEnum = EdgeEnum.Left To EdgeEnum.DiagonalUp
                If c.Border(edge) <> Color.Empty Then
                    Using pen As New Pen(c.Border(edge))
                        g.DrawLine(pen, ends(edge, 0), ends(edge, 1))
                    End Using
                End If
            Next
            If c.Comment <> "" Then
                g.FillPolygon(Brushes.Red, {New Point(rc.Right - 6, rc.Top), New Point(rc.Right, rc.Top), New Point(rc.Right, rc.Top + 6)})
            End If
        End Sub

        ''' <summary>
        ''' Where text of this alignment is drawn; a General side takes the given place.
        ''' </summary>
        Private Shared Function Placing(ByVal align As AlignmentEnum, ByVal general As StringAlignment) As StringFormat
            ' BestFit is past the sixteen combinations and draws its text as GeneralGeneral.
            Dim value As Integer = If(align = AlignmentEnum.BestFit, 0, CInt(align))
            Return New StringFormat With {
                .Alignment = {general, StringAlignment.Near, StringAlignment.Center, StringAlignment.Far}(value \ 4),
                .LineAlignment = {StringAlignment.Center, StringAlignment.Near, StringAlignment.Center, StringAlignment.Far}(value Mod 4)}
        End Function
    End Class
End Namespace
