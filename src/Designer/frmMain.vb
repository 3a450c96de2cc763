Imports FlexCell

Namespace Designer
''' <summary>
''' Main window: the grid under a toolbar that opens the dialogs and formats the selected cells.
''' </summary>
Public Class frmMain

    ''' <summary>
    ''' Button positions 0 to 3 are the e.Index values that Toolbar1_ButtonClick tests. The third
    ''' entry, with no image, text or width, is index 2 and has no case there, so adding or moving
    ''' an entry here changes which dialog each case opens.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Toolbar1.AddButton(My.Resources._property, "列属性", 24, False)
        Toolbar1.AddButton(My.Resources.image, "图片", 24, False)
        Toolbar1.AddButton(Nothing, "", 0, True)
        Toolbar1.AddButton(My.Resources.pen, "批注", 24, False)
        For Each family As FontFamily In FontFamily.Families
            cboFontName.Items.Add(family.Name)
        Next
        cboFontName.Text = Grid1.Font.Name
        ' Split on spaces gives sixteen sizes. Setting Text below only shows a value; no cell
        ' changes until a Click handler runs.
        For Each strSize As String In Split("8 9 10 11 12 14 16 18 20 22 24 26 28 36 48 72")
            cboFontSize.Items.Add(strSize)
        Next
        cboFontSize.Text = "9"
    End Sub

    Private Sub Toolbar1_ButtonClick(ByVal Sender As Object, ByVal e As Toolbar.ButtonClickEventArgs) Handles Toolbar1.ButtonClick
        ' Cases 0 and 1 hand the grid itself to the dialog, so their result is not checked. Case 3
        ' copies only the active cell's comment in and writes it back only on OK, so Cancel leaves
        ' the cell as it was. Each dialog is disposed by hand because a form shown with ShowDialog
        ' is not disposed when it closes.
        Select Case e.Index
            Case 0 ' 列属性
                Dim frm As New frmColumn
                frm.Grid = Grid1
                frm.ShowDialog(Me)
                frm.Dispose()
            Case 1 ' 图片
                Dim frm As New frmImages
                frm.Grid = Grid1
                frm.ShowDialog(Me)
                frm.Dispose()
            Case 3 ' 批注
                Dim frm As New frmComment
                frm.Comment = Grid1.ActiveCell.Comment
                If frm.ShowDialog(Me) = DialogResult.OK Then
                    Grid1.ActiveCell.Comment = frm.Comment
                End If
                frm.Dispose()
        End Select
    End Sub

    Private Sub Toolbar1_SetToolTip(ByVal Sender As Object, ByVal e As Toolbar.ToolTipEventArgs) Handles Toolbar1.SetToolTip
        ToolTip1.SetToolTip(Toolbar1, e.Text)
    End Sub

    ''' <summary>
    ''' Changes every cell of the selection, with redraw held off until the last one.
    ''' </summary>
    Private Sub SetSelection(ByVal action As Action(Of Cell))
        Dim i As Integer, j As Integer
        ' With AutoRedraw off, a change made by action repaints nothing, and one Refresh after the
        ' loop draws the result. Cells are visited row by row, so rows 2 to 3 by columns 1 to 2
        ' calls action for (2,1), (2,2), (3,1) and then (3,2).
        Grid1.AutoRedraw = False
        For i = Grid1.Selection.FirstRow To Grid1.Selection.LastRow
            For j = Grid1.Selection.FirstCol To Grid1.Selection.LastCol
                action(Grid1.Cell(i, j))
            Next j
        Next i
        Grid1.AutoRedraw = True
        Grid1.Refresh()
    End Sub

    Private Sub cboFontName_Click(ByVal Sender As Object, ByVal e As EventArgs) Handles cboFontName.Click
        SetSelection(Sub(c) c.FontName = cboFontName.Text)
    End Sub

    Private Sub cboFontSize_Click(ByVal Sender As Object, ByVal e As EventArgs) Handles cboFontSize.Click
        ' Val reads the leading number, so "12pt" gives 12. Text with no leading digits gives 0,
        ' which is still written as the size.
        SetSelection(Sub(c) c.FontSize = Val(cboFontSize.Text))
    End Sub

    Private Sub cmdBackColor_Click(ByVal Sender As Object, ByVal e As EventArgs) Handles cmdBackColor.Click
        ' The button's Value is a Win32 colour with red in the low byte, so &HFF becomes red.
        SetSelection(Sub(c) c.BackColor = ColorTranslator.FromWin32(cmdBackColor.Value))
    End Sub

    Private Sub cmdForeColor_Click(ByVal Sender As Object, ByVal e As EventArgs) Handles cmdForeColor.Click
        SetSelection(Sub(c) c.ForeColor = ColorTranslator.FromWin32(cmdForeColor.Value))
    End Sub

    ''' <summary>
    ''' e.Value is the style's place in the border picker, read row by row: 0 none, 1 all, 2
    ''' outside, 3 inside, 4 left, 5 top, 6 right, 7 bottom, 8 inside vertical, 9 inside
    ''' horizontal, 10 diagonal down, 11 diagonal up. Lines take the border colour button's value.
    ''' </summary>
    Private Sub cmdBorder_Click(ByVal Sender As Object, ByVal e As BorderButton.ClickEventArgs) Handles cmdBorder.Click
        ' The selection and colour are read once, before any cell changes, so every cell is
        ' compared with the same bounds and drawn in the same colour.
        Dim sel As Range = Grid1.Selection
        Dim clr As Color = ColorTranslator.FromWin32(cmdBorderColor.Value)
        SetSelection(Sub(c)
                         ' For rows 2 to 4 by columns 1 to 3, style 2 gives (2,1) its left and top
                         ' edges and (3,2) none. Style 3 gives (3,2) all four edges and (2,1) only
                         ' its right and bottom edges. A single cell is first and last at once, so
                         ' outside draws all four sides and inside draws none.
                         Dim blnFirstRow As Boolean = c.Row = sel.FirstRow, blnLastRow As Boolean = c.Row = sel.LastRow
                         Dim blnFirstCol As Boolean = c.Col = sel.FirstCol, blnLastCol As Boolean = c.Col = sel.LastCol
                         Select Case e.Value
                             ' Only style 0 removes lines, diagonals included. The other styles
                             ' add edges and keep the rest of each cell's borders.
                             Case 0
                                 For edge As EdgeEnum = EdgeEnum.Left To EdgeEnum.DiagonalUp
                                     c.Border(edge) = Color.Empty
                                 Next
                             Case 1
                                 SetEdges(c, clr, True, True, True, True)
                             Case 2
                                 SetEdges(c, clr, blnFirstCol, blnFirstRow, blnLastCol, blnLastRow)
                             Case 3
                                 SetEdges(c, clr, Not blnFirstCol, Not blnFirstRow, Not blnLastCol, Not blnLastRow)
                             Case 4
                                 SetEdges(c, clr, blnFirstCol, False, False, False)
                             Case 5
                                 SetEdges(c, clr, False, blnFirstRow, False, False)
                             Case 6
                                 SetEdges(c, clr, False, False, blnLastCol, False)
                             Case 7
                                 SetEdges(c, clr, False, False, False, blnLastRow)
                             Case 8
                                 SetEdges(c, clr, Not blnFirstCol, False, Not blnLastCol, False)
                             Case 9
                                 SetEdges(c, clr, False, Not blnFirstRow, False, Not blnLastRow)
                             Case 10
                                 c.Border(EdgeEnum.DiagonalDown) = clr
                             Case 11
                                 c.Border(EdgeEnum.DiagonalUp) = clr
                         End Select
                     End Sub)
    End Sub

    ''' <summary>
    ''' An edge passed False keeps its current colour, so this never clears a line.
    ''' </summary>
    Private Sub SetEdges(ByVal c As Cell, ByVal clr As Color, ByVal blnLeft As Boolean, ByVal blnTop As Boolean, ByVal blnRight As Boolean, ByVal blnBottom As Boolean)
        If blnLeft Then c.Border(EdgeEnum.Left) = clr
        If blnTop Then c.Border(EdgeEnum.Top) = clr
        If blnRight Then c.Border(EdgeEnum.Right) = clr
        If blnBottom Then c.Border(EdgeEnum.Bottom) = clr
    End Sub

End Class
End Namespace
