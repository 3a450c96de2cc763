Imports FlexCell

''' <summary>
''' One test a job of the main window, through frmMain as the program makes it.
''' </summary>
Public Class MainWindowTests
    Implements IDisposable

    Private ReadOnly main As New frmMain

    Public Sub New()
        main.Show()
        Application.DoEvents()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        main.Dispose()
    End Sub

    ''' <summary>
    ''' The toolbar's buttons, 24 wide from x 6, the splitter 5 wide: 列属性, 图片, splitter, 批注.
    ''' </summary>
    Private Sub ClickToolbar(ByVal index As Integer)
        Ui.Click(main.Toolbar1, {18, 42, 56, 71}(index), 10)
    End Sub

    <Fact>
    Public Sub ColumnButtonOpensFrmColumnOnTheGrid()
        Dim shown As frmColumn = Nothing
        Ui.WhenShown("frmColumn", Sub(f)
                                      shown = f
                                      f.Close()
                                  End Sub)
        ClickToolbar(0)
        Assert.Same(main.Grid1, shown.Grid)
    End Sub
End Class
