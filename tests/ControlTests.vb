''' <summary>
''' The toolbar and the drop-down controls on frmMain: which press, release and hover does what.
''' </summary>
Public Class ControlTests
    Inherits OnMainWindow

    ''' <summary>
    ''' The picker's 13-pixel tiles sit at a pitch of 25 from (8, 8), in 4 columns and 3 rows.
    ''' </summary>
    <Fact>
    Public Sub BorderButtonPicksByTileAndRepeatsOnItsLeftPart()
        Dim values As New List(Of Integer)
        AddHandler main.cmdBorder.Click, Sub(s, e) values.Add(e.Value)
        Dim picker As PictureBox = main.cmdBorder.PictureBox1
        Ui.Click(main.cmdBorder, 5, 10)
        Ui.Click(main.cmdBorder, 30, 10)
        Assert.True(picker.Visible)
        ' Between the first and second columns.
        Ui.Click(picker, 26, 14)
        Assert.True(picker.Visible)
        Ui.Click(picker, 8 + 3 * 25 + 6, 8 + 2 * 25 + 6)
        Assert.False(picker.Visible)
        Ui.Click(main.cmdBorder, 5, 10)
        Assert.Equal({0, 11, 11}, values)
        Ui.Click(main.cmdBorder, 30, 10)
        Ui.Mouse(picker, "OnMouseDown", -5, -5)
        Assert.False(picker.Visible)
    End Sub

    <Fact>
    Public Sub BorderPickerOpensAboveAButtonAtTheFootOfTheScreen()
        main.Top = Screen.PrimaryScreen.Bounds.Height - 60
        Application.DoEvents()
        Ui.Click(main.cmdBorder, 30, 10)
        Assert.Equal(main.cmdBorder.RectangleToScreen(main.cmdBorder.ClientRectangle).Top, main.cmdBorder.PictureBox1.Bottom)
    End Sub

    ''' <summary>
    ''' The palette's 12-pixel cells sit at a pitch of 18 from (8, 32), in 8 columns and 5 rows.
    ''' </summary>
    <Fact>
    Public Sub ColorButtonPicksFromThePaletteAndRepeatsOnItsLeftPart()
        Dim values As New List(Of Integer)
        AddHandler main.cmdBackColor.Click, Sub(s, e) values.Add(main.cmdBackColor.Value)
        Dim palette As PictureBox = main.cmdBackColor.PictureBox1
        Ui.Click(main.cmdBackColor, 5, 10)
        Ui.Click(main.cmdBackColor, 30, 10)
        Assert.True(palette.Visible)
        ' Between the custom colour entry and the palette.
        Ui.Click(palette, 50, 28)
        Assert.True(palette.Visible)
        ' Orange: column 1 of row 1.
        Ui.Click(palette, 8 + 18 + 6, 32 + 18 + 6)
        Assert.False(palette.Visible)
        Assert.Equal({&HFFFF, 26367}, values)
        Ui.Click(main.cmdBackColor, 30, 10)
        Ui.Mouse(palette, "OnMouseDown", 200, 5)
        Assert.False(palette.Visible)
    End Sub

    ''' <summary>
    ''' Painted through the Win32 stand-in: the current colour's bar under the icon.
    ''' </summary>
    <Fact>
    Public Sub ColorButtonShowsItsColourUnderItsIcon()
        main.cmdForeColor.Value = &HFF0000
        Using bmp As New Bitmap(35, 22)
            main.cmdForeColor.DrawToBitmap(bmp, New Rectangle(0, 0, 35, 22))
            Assert.Equal(Color.Blue.ToArgb(), bmp.GetPixel(10, 16).ToArgb())
            Assert.NotEqual(Color.Blue.ToArgb(), bmp.GetPixel(10, 19).ToArgb())
        End Using
    End Sub

    ''' <summary>
    ''' Each face and drop-down is drawn on a memory DC's own bitmap, which goes with the DC.
    ''' </summary>
    <Fact>
    Public Sub PaintingLeavesNoGdiObjectBehind()
        For Each c As Control In {main.cmdBackColor, main.cmdBackColor.PictureBox1, main.cmdBorder, main.cmdBorder.PictureBox1, main.Toolbar1, main.cboFontName}
            Dim before As Integer = Ui.GdiObjects()
            Using bmp As New Bitmap(c.Width, c.Height)
                c.DrawToBitmap(bmp, New Rectangle(0, 0, c.Width, c.Height))
            End Using
            Assert.True(before = Ui.GdiObjects(), c.Name)
        Next
    End Sub

    <Theory>
    <InlineData("BE", 1)>
    <InlineData("zz", 0)>
    <InlineData("", -1)>
    Public Sub FlatComboBoxOpensOnTheFirstItemStartingWithItsText(ByVal text As String, ByVal selected As Integer)
        Dim combo As FlatComboBox = main.cboFontName
        combo.Items.Clear()
        combo.Items.AddRange({"Alpha", "beta", "Beta2"})
        combo.ListBox1.SelectedIndex = 2
        combo.Text = text
        combo.DropDown()
        Assert.Equal(selected, combo.ListBox1.SelectedIndex)
    End Sub

    <Fact>
    Public Sub ToolbarTellsEachHoveredButtonsTipOnce()
        Dim tips As New List(Of String)
        AddHandler main.Toolbar1.SetToolTip, Sub(s, e) tips.Add(e.Text)
        Ui.Mouse(main.Toolbar1, "OnMouseMove", 10, 10, MouseButtons.None)
        Ui.Mouse(main.Toolbar1, "OnMouseMove", 20, 10, MouseButtons.None)
        Ui.Mouse(main.Toolbar1, "OnMouseMove", 40, 10, MouseButtons.None)
        Assert.Equal({"列属性", "图片"}, tips)
    End Sub

    <Fact>
    Public Sub LeavingTheToolbarBetweenPressAndReleaseClicksNothing()
        Dim raised As Boolean
        AddHandler main.Toolbar1.ButtonClick, Sub(s, e) raised = True
        ' Were the column dialog to open, this closes it.
        Using Ui.WhenShown("frmColumn")
            Ui.Mouse(main.Toolbar1, "OnMouseDown", 18, 10)
            Ui.Raise(main.Toolbar1, "OnMouseLeave", EventArgs.Empty)
            Ui.Mouse(main.Toolbar1, "OnMouseUp", 18, 10)
        End Using
        Assert.False(raised)
    End Sub
End Class
