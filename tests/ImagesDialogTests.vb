Imports FlexCell

''' <summary>
''' frmImages opened on a grid: choosing, removing, setting and scrolling its images. The cells are
''' 140 pixels square at a pitch of 150 from (10, 10), three to a row; row pitches add the caption.
''' </summary>
Public Class ImagesDialogTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a fresh instance for each test, so every test starts from an empty 4 by 4 grid
    ''' and a dialog that has not been shown.
    ''' </summary>
    Private ReadOnly grid As New Grid With {.Rows = 4, .Cols = 4}
    Private ReadOnly frm As New frmImages With {.Grid = grid}

    ''' <summary>
    ''' The form is disposed before the grid it was given.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        frm.Dispose()
        grid.Dispose()
    End Sub

    ''' <summary>
    ''' The pictures are added before the dialog is shown, so it lists them from the start. With
    ''' count 3, the widths are 30, 60 and 90 and the keys are Image1 to Image3. DoEvents lets the
    ''' shown form lay out and paint before the test clicks on it.
    ''' </summary>
    Private Sub Open(ByVal count As Integer)
        For i As Integer = 1 To count
            grid.Images.Add(Ui.NewPicture(30 * i, 20), "Image" & i)
        Next
        frm.Show()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' The image collection is indexed from 1, so the keys come back in collection order starting
    ''' at Item(1).
    ''' </summary>
    Private Function Keys() As String()
        Return Enumerable.Range(1, grid.Images.Count).Select(Function(i) grid.Images.Item(i).Key).ToArray()
    End Function

    <Fact>
    Public Sub RemoveTakesTheSelectedImageAway()
        Open(3)
        ' Here (230 - 10) / 150 gives column 1 with an offset of 70, which lies inside the
        ' 140-pixel cell. The click therefore selects Image2.
        Ui.Click(frm.PictureBox1, 230, 80)
        frm.Button2.PerformClick()
        Assert.Equal({"Image1", "Image3"}, Keys())
    End Sub

    <Fact>
    Public Sub PaintingLeavesNoGdiObjectBehind()
        Open(2)
        Dim before As Integer = Ui.GdiObjects()
        frm.PictureBox1.Refresh()
        Assert.Equal(before, Ui.GdiObjects())
    End Sub

    <Fact>
    Public Sub AClickBetweenImagesSelectsNothingAndRemoveThenRemovesNothing()
        Dim shown As Boolean
        Open(3)
        ' Here (155 - 10) gives an offset of 145, which falls in the 10-pixel gap after the first
        ' cell.
        Ui.Click(frm.PictureBox1, 155, 80)
        ' The timer is started before Remove so that it can close the message box from within that
        ' box's own loop.
        Ui.WhenShown("MessageBoxForm", Sub(f)
                                           shown = True
                                           f.Close()
                                       End Sub)
        frm.Button2.PerformClick()
        Assert.True(shown)
        Assert.Equal(3, grid.Images.Count)
    End Sub

    <Fact>
    Public Sub SetPutsTheImageOnEverySelectedCellAndCloses()
        Open(3)
        ' The drag covers cells (1, 1) to (2, 2), which are the four cells the loop checks.
        Ui.Mouse(grid, "OnMouseDown", 60, 30)
        Ui.Mouse(grid, "OnMouseMove", 140, 50)
        Ui.Click(frm.PictureBox1, 230, 80)
        frm.Button3.PerformClick()
        For Each c As Cell In {grid.Cell(1, 1), grid.Cell(1, 2), grid.Cell(2, 1), grid.Cell(2, 2)}
            Assert.Equal("Image2", c.ImageKey)
            Assert.Equal(AlignmentEnum.BestFit, c.Alignment)
        Next
        Assert.Null(grid.Cell(3, 3).ImageKey)
        Assert.True(frm.IsDisposed)
    End Sub

    <Fact>
    Public Sub DoubleClickOnAnImageSetsIt()
        Open(3)
        ' Here (380 - 10) / 150 gives column 2 with an offset of 70, which selects Image3. The
        ' double click then sets it on the active cell.
        Ui.Mouse(frm.PictureBox1, "OnMouseDown", 380, 80)
        Ui.Raise(frm.PictureBox1, "OnDoubleClick", EventArgs.Empty)
        Assert.Equal("Image3", grid.ActiveCell.ImageKey)
        Assert.True(frm.IsDisposed)
    End Sub

    <Fact>
    Public Sub SevenImagesScrollByOneRow()
        ' Seven images at three to a row need three rows, more than the dialog shows, so the
        ' scroll bar appears.
        Open(7)
        Assert.True(frm.VScrollBar1.Visible)
        Ui.Mouse(frm, "OnMouseWheel", 0, 0, MouseButtons.None, -120)
        Ui.Mouse(frm, "OnMouseWheel", 0, 0, MouseButtons.None, -120)
        ' The scroll bar's value counts rows.
        Assert.Equal(1, frm.VScrollBar1.Value)
        ' The top row is now the second: its first image is the fourth.
        Ui.Click(frm.PictureBox1, 80, 80)
        ' Removing Image4 leaves six images in two rows, and these fit without scrolling.
        frm.Button2.PerformClick()
        Assert.Equal({"Image1", "Image2", "Image3", "Image5", "Image6", "Image7"}, Keys())
        Assert.False(frm.VScrollBar1.Visible)
    End Sub

    ''' <summary>
    ''' The added image's key is one above the highest ImageN key, whatever its case.
    ''' </summary>
    <Fact>
    Public Sub AnAddedImageIsKeyedAfterTheHighestImageKey()
        ' The ImageN keys are 3 and 5, whatever their case, and Logo9 does not match. The new key
        ' is therefore Image6.
        grid.Images.Add(Ui.NewPicture(10, 10), "image3")
        grid.Images.Add(Ui.NewPicture(10, 10), "Logo9")
        grid.Images.Add(Ui.NewPicture(10, 10), "IMAGE5")
        frm.Show()
        Dim picture As String = Ui.NewPicture(10, 10)
        Ui.WhenShown("DialogForm", Sub(f)
                                       ' The combo box must be exactly ComboBox rather than a
                                       ' derived type, and it must have empty text. It receives
                                       ' the new file's path before Open is pressed.
                                       f.Controls.OfType(Of Windows.Forms.ComboBox)().First(Function(c) c.GetType() Is GetType(Windows.Forms.ComboBox) AndAlso c.Text = "").Text = picture
                                       f.Controls.OfType(Of Button)().First(Function(b) b.Text = "Open").PerformClick()
                                   End Sub)
        frm.Button1.PerformClick()
        Assert.Equal({"image3", "Logo9", "IMAGE5", "Image6"}, Keys())
    End Sub
End Class
