Imports FlexCell

''' <summary>
''' One test a job of the main window, through frmMain as the program makes it.
''' </summary>
Public Class MainWindowTests
    Inherits OnMainWindow

    ''' <summary>
    ''' The toolbar's buttons, 24 wide from x 6, the splitter 5 wide: 列属性, 图片, splitter, 批注.
    ''' </summary>
    Private Sub ClickToolbar(ByVal index As Integer)
        ' Button i spans 6 + 24i to 30 + 24i, so 18 and 42 are the centres of the first two
        ' buttons. The splitter spans 54 to 59, and 56 lies inside it. The next button starts at
        ' 59, so 71 is its centre.
        Ui.Click(main.Toolbar1, {18, 42, 56, 71}(index), 10)
    End Sub

    ''' <summary>
    ''' Drags over the grid from cell (1, 1) to cell (2, 2): columns are 80 wide after a header 40
    ''' wide, rows 20 high.
    ''' </summary>
    Private Sub SelectTwoByTwo()
        ' The point (60, 30) is 20 pixels past the 40-pixel header, which makes it cell (1, 1).
        ' The point (140, 50) is 100 pixels past the header and 50 down, which makes it cell (2,
        ' 2).
        Ui.Mouse(main.Grid1, "OnMouseDown", 60, 30)
        Ui.Mouse(main.Grid1, "OnMouseMove", 140, 50)
    End Sub

    Private Function Cells() As Cell()
        ' The cells are listed row by row: (1, 1), (1, 2), (2, 1), (2, 2).
        Return {main.Grid1.Cell(1, 1), main.Grid1.Cell(1, 2), main.Grid1.Cell(2, 1), main.Grid1.Cell(2, 2)}
    End Function

    ''' <summary>
    ''' Opens the list and releases on its row (12 pixels high).
    ''' </summary>
    Private Sub PickFromList(ByVal combo As FlatComboBox, ByVal row As Integer)
        Ui.Click(combo, 5, 5)
        Application.DoEvents()
        ' Row 3, for example, is hit at y = 42, the middle of its 12 pixels. The move highlights
        ' the row and the release picks it.
        Ui.Mouse(combo.ListBox1, "OnMouseMove", 10, row * 12 + 6, MouseButtons.None)
        Ui.Mouse(combo.ListBox1, "OnMouseUp", 10, row * 12 + 6)
    End Sub

    <Theory>
    <InlineData(0, "frmColumn")>
    <InlineData(1, "frmImages")>
    Public Sub ButtonOpensItsDialogOnTheGrid(ByVal index As Integer, ByVal dialog As String)
        ' The variable is typed Object so that Grid can be read late-bound from either dialog
        ' type.
        Dim grid As Object = Nothing
        ' The timer has to be running before the click so that it can answer the dialog while it
        ' is shown.
        Ui.WhenShown(dialog, Sub(f)
                                 grid = CObj(f).Grid
                                 f.Close()
                             End Sub)
        ClickToolbar(index)
        Assert.Same(main.Grid1, grid)
    End Sub

    <Fact>
    Public Sub CommentButtonStoresTheCommentOnOkOnly()
        Dim shown As String = Nothing
        ' The cell starts with a comment so that the dialog can be checked to show it, and Cancel
        ' checked to leave it unchanged.
        main.Grid1.ActiveCell.Comment = "旧"
        Ui.WhenShown("frmComment", Sub(f)
                                       Dim frm As frmComment = f
                                       shown = frm.Comment
                                       frm.txtComment.Text = "新"
                                       frm.cmdCancel.PerformClick()
                                   End Sub)
        ' Index 3 is 批注, at x 71.
        ClickToolbar(3)
        Assert.Equal("旧", shown)
        Assert.Equal("旧", main.Grid1.ActiveCell.Comment)
        Ui.WhenShown("frmComment", Sub(f)
                                       Dim frm As frmComment = f
                                       frm.txtComment.Text = "新"
                                       frm.cmdOK.PerformClick()
                                   End Sub)
        ClickToolbar(3)
        Assert.Equal("新", main.Grid1.ActiveCell.Comment)
    End Sub

    <Fact>
    Public Sub SplitterRaisesNothing()
        Dim raised As Boolean
        AddHandler main.Toolbar1.ButtonClick, Sub(s, e) raised = True
        ' Index 2 is the splitter, at x 56.
        ClickToolbar(2)
        Assert.False(raised)
    End Sub

    <Fact>
    Public Sub HoveringAButtonShowsItsToolTip()
        ' No button is held, so this is a hover over 图片.
        Ui.Mouse(main.Toolbar1, "OnMouseMove", 42, 10, MouseButtons.None)
        Assert.Equal("图片", main.ToolTip1.GetToolTip(main.Toolbar1))
    End Sub

    <Fact>
    Public Sub FontNameListSetsTheSelectedCellsFont()
        SelectTwoByTwo()
        ' With empty text, the list opens with no item selected.
        main.cboFontName.Text = ""
        ' A font other than the cells' own.
        Dim row As Integer = If(main.cboFontName.Items(0) = main.Grid1.Font.Name, 1, 0)
        PickFromList(main.cboFontName, row)
        Assert.Equal(main.cboFontName.Items(row), main.cboFontName.Text)
        Assert.All(Cells(), Sub(c) Assert.Equal(main.cboFontName.Text, c.FontName))
    End Sub

    <Fact>
    Public Sub FontSizeListSetsTheSelectedCellsSize()
        SelectTwoByTwo()
        ' The fourth item in the list is the one the assertion expects to be 11.
        PickFromList(main.cboFontSize, 3)
        Assert.All(Cells(), Sub(c) Assert.Equal(11.0F, c.FontSize))
    End Sub

    <Fact>
    Public Sub BackColorButtonSetsTheSelectedCellsBackColor()
        SelectTwoByTwo()
        ' Clicking the left part applies the button's current colour without opening the palette.
        Ui.Click(main.cmdBackColor, 5, 5)
        Assert.All(Cells(), Sub(c) Assert.Equal(Color.Yellow.ToArgb(), c.BackColor.ToArgb()))
    End Sub

    <Fact>
    Public Sub TextColorButtonSetsTheSelectedCellsTextColor()
        SelectTwoByTwo()
        Ui.Click(main.cmdForeColor, 5, 5)
        Assert.All(Cells(), Sub(c) Assert.Equal(Color.Red.ToArgb(), c.ForeColor.ToArgb()))
    End Sub

    <Fact>
    Public Sub BorderPickerDrawsTheOutlineInTheBorderColor()
        SelectTwoByTwo()
        ' As a Win32 colour value, &HFF0000 is blue, which matches the assertions below.
        main.cmdBorderColor.Value = &HFF0000
        Ui.Click(main.cmdBorder, 30, 10)
        ' Column 2 of the picker's first row: outside.
        Ui.Click(main.cmdBorder.PictureBox1, 8 + 2 * 25 + 6, 14)
        Dim blue As Integer = Color.Blue.ToArgb()
        ' Only the outer edges of the 2 by 2 block get lines. Cell (1, 1) keeps its left and top
        ' edges, (2, 2) its right and bottom, and (1, 2) its top and right. Inner edges stay at 0.
        Assert.Equal({blue, blue, 0, 0}, Edges(main.Grid1.Cell(1, 1)))
        Assert.Equal({0, 0, blue, blue}, Edges(main.Grid1.Cell(2, 2)))
        Assert.Equal({0, blue, blue, 0}, Edges(main.Grid1.Cell(1, 2)))
    End Sub

    ''' <summary>
    ''' The colours of a cell's left, top, right and bottom edges; 0 where there is no line.
    ''' </summary>
    Private Shared Function Edges(ByVal c As Cell) As Integer()
        Return {c.Border(EdgeEnum.Left).ToArgb(), c.Border(EdgeEnum.Top).ToArgb(), c.Border(EdgeEnum.Right).ToArgb(), c.Border(EdgeEnum.Bottom).ToArgb()}
    End Function
End Class
