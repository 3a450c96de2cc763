Imports FlexCell

''' <summary>
''' frmColumn opened on a grid: what Load reads, what OK writes, and what it refuses.
''' </summary>
Public Class ColumnDialogTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance, and so a new grid and dialog, for each test and calls Dispose
    ''' after it. Three rows and three columns are header row and column 0 plus data rows and
    ''' columns 1 and 2.
    ''' </summary>
    Private ReadOnly grid As New Grid With {.Rows = 3, .Cols = 3}
    Private ReadOnly frm As New frmColumn With {.Grid = grid}

    Public Sub Dispose() Implements IDisposable.Dispose
        frm.Dispose()
        grid.Dispose()
    End Sub

    Private Sub Open()
        ' DoEvents lets the messages queued by Show be handled before the test reads or sets
        ' fields.
        frm.Show()
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub LoadFillsEveryFieldFromTheActiveCellsColumn()
        With grid.Column(2)
            .CellType = CellTypeEnum.ComboBox
            .Mask = MaskEnum.Upper
            .Alignment = AlignmentEnum.RightCenter
            .UserSortIndicator = SortIndicatorEnum.Descending
            .MaxLength = 20
            .DecimalLength = 3
            .Locked = True
            .TabStop = True
            .Name = "price"
            .FormatString = "0.00"
        End With
        grid.Cell(0, 2).Alignment = AlignmentEnum.CenterTop
        grid.Cell(0, 2).Text = "单价"
        grid.ComboBox(2).Items.AddRange({"甲", "乙"})
        ' The second column, 80 pixels wide after the 40 of the header column.
        Ui.Click(grid, 140, 30)
        ' That point is row 1, column 2. x 140 less the header's 40 is 100, and 100 \ 80 + 1 is 2;
        ' y 30 \ 20 is 1.
        Open()
        Assert.Equal("设置列属性 - 第2列", frm.Text)
        ' The expected indexes equal the enum values set above, so each list holds its enum in
        ' order. For example, RightCenter is 3 * 4 + 2 = 14 and CenterTop is 2 * 4 + 1 = 9. Header
        ' row 0 supplies the title and the cell alignment.
        Assert.Equal({1, 4, 14, 9, 2}, {frm.cboCellType.SelectedIndex, frm.cboMask.SelectedIndex, frm.cboAlign.SelectedIndex, frm.cboCellAlign.SelectedIndex, frm.cboUserSortIndicator.SelectedIndex})
        Assert.Equal({"20", "3", "price", "单价", "0.00", "甲" & vbCrLf & "乙"}, {frm.txtMaxLength.Text, frm.txtDecimalLength.Text, frm.txtName.Text, frm.txtColTitle.Text, frm.txtFormatString.Text, frm.txtList.Text})
        Assert.True(frm.chkLocked.Checked)
        Assert.True(frm.chkTabStop.Checked)
    End Sub

    <Fact>
    Public Sub OkWritesEveryFieldBackAndTheListReplacesTheItems()
        ' No click is made, so the active cell stays at row 1, column 1 and OK writes column 1.
        ' Index 5 is LeftTop (1 * 4 + 1), and 10 is CenterCenter (2 * 4 + 2).
        grid.ComboBox(1).Items.Add("旧")
        Open()
        frm.cboCellType.SelectedIndex = 1
        frm.cboMask.SelectedIndex = 6
        frm.cboAlign.SelectedIndex = 5
        frm.cboCellAlign.SelectedIndex = 10
        frm.cboUserSortIndicator.SelectedIndex = 3
        frm.txtMaxLength.Text = "8"
        frm.txtDecimalLength.Text = "2"
        frm.chkLocked.Checked = True
        frm.chkTabStop.Checked = True
        frm.txtName.Text = "qty"
        frm.txtColTitle.Text = "数量"
        frm.txtFormatString.Text = "#"
        frm.txtList.Text = "一" & vbCrLf & "二"
        frm.cmdOK.PerformClick()
        Dim col As Column = grid.Column(1)
        Assert.Equal({CellTypeEnum.ComboBox, MaskEnum.Numeric, AlignmentEnum.LeftTop, AlignmentEnum.CenterCenter, SortIndicatorEnum.Disabled},
                     {CObj(col.CellType), col.Mask, col.Alignment, grid.Cell(0, 1).Alignment, col.UserSortIndicator})
        Assert.Equal({8, 2}, {col.MaxLength, col.DecimalLength})
        Assert.True(col.Locked)
        Assert.True(col.TabStop)
        Assert.Equal({"qty", "数量", "#"}, {col.Name, grid.Cell(0, 1).Text, col.FormatString})
        ' The list text replaces the old item rather than adding to it.
        Assert.Equal({"一", "二"}, grid.ComboBox(1).Items)
        ' A form opened with Show is disposed when it closes, so this shows that OK closed it.
        Assert.True(frm.IsDisposed)
    End Sub

    ''' <summary>
    ''' Shown as the main window shows it: after the message the dialog stays open for the
    ''' correction, and then takes it.
    ''' </summary>
    <Theory>
    <InlineData("八", "0")>
    <InlineData("32768", "0")>
    <InlineData("8", "二")>
    <InlineData("8", "7")>
    Public Sub BadLengthsShowAnErrorAndLeaveTheDialogOpenForTheCorrection(ByVal maxLength As String, ByVal decimals As String)
        ' Each row has one value the dialog refuses: a length that is not digits, 32768 (one past
        ' Int16.MaxValue), or decimals of 二 or 7 beside a length of 8. The typed name "qty" still
        ' reads "" after the refused OK, so a refused click writes no field.
        Dim shown As Boolean, openAfter As Boolean, nameAfter As String = Nothing
        Ui.WhenShown("frmColumn", Sub(f)
                                      frm.txtName.Text = "qty"
                                      frm.txtMaxLength.Text = maxLength
                                      frm.txtDecimalLength.Text = decimals
                                      Ui.WhenShown("MessageBoxForm", Sub(m)
                                                                         shown = True
                                                                         m.Close()
                                                                     End Sub)
                                      frm.cmdOK.PerformClick()
                                      Ui.WhenShown("frmColumn", Sub(f2)
                                                                    openAfter = True
                                                                    nameAfter = grid.Column(1).Name
                                                                    frm.txtMaxLength.Text = "20"
                                                                    frm.txtDecimalLength.Text = "2"
                                                                    frm.cmdOK.PerformClick()
                                                                End Sub)
                                  End Sub)
        ' ShowDialog returns only after the corrected OK closes the dialog, so the flags set in
        ' the callbacks are final here.
        Dim result As DialogResult = frm.ShowDialog()
        Assert.True(shown)
        Assert.True(openAfter)
        Assert.Equal("", nameAfter)
        Assert.Equal(DialogResult.OK, result)
        Assert.Equal({20, 2}, {grid.Column(1).MaxLength, grid.Column(1).DecimalLength})
    End Sub

    ''' <summary>
    ''' The mask is chosen first, then the cell type, as a user picks them.
    ''' </summary>
    <Theory>
    <InlineData(6, 0, True, False, True, False)>
    <InlineData(6, 6, True, False, True, True)>
    <InlineData(1, 6, True, True, True, True)>
    <InlineData(8, 6, False, False, False, False)>
    <InlineData(9, 0, False, False, True, False)>
    Public Sub CellTypeAndMaskChooseTheFieldsThatCanBeEdited(ByVal cellType As Integer, ByVal mask As Integer, ByVal maskEnabled As Boolean, ByVal listEnabled As Boolean, ByVal maxLengthEnabled As Boolean, ByVal decimalsEnabled As Boolean)
        ' Read from the rows: type 6 with mask 0 leaves mask and length editable, and mask 6 adds
        ' the decimals. Type 1 also opens the list, type 8 locks all four fields, and type 9
        ' leaves only the length.
        Open()
        frm.cboMask.SelectedIndex = mask
        frm.cboCellType.SelectedIndex = cellType
        Assert.Equal({maskEnabled, listEnabled, maxLengthEnabled, decimalsEnabled}, {frm.cboMask.Enabled, frm.txtList.Enabled, frm.txtMaxLength.Enabled, frm.txtDecimalLength.Enabled})
    End Sub
End Class
