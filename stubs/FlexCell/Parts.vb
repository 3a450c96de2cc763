' Stand-in for the grid library (namespace FlexCell): the parts of a grid that its callers read and
' write. Each value set through a member reads back through the same member.
Namespace FlexCell
    ''' <summary>
    ''' These settings are only stored. Apart from Alignment, which PaintCell uses when a cell's own
    ''' alignment is GeneralGeneral, this stub's grid reads none of them, so a CheckBox or ComboBox
    ''' CellType draws and edits as plain text here, unlike in FlexCell.
    ''' </summary>
    Public Class Column
        Public Property CellType As CellTypeEnum
        Public Property Mask As MaskEnum
        Public Property Alignment As AlignmentEnum
        Public Property UserSortIndicator As SortIndicatorEnum
        Public Property MaxLength As Integer
        Public Property DecimalLength As Integer
        Public Property Locked As Boolean
        Public Property TabStop As Boolean
        Public Property Name As String = ""
        Public Property FormatString As String = ""
    End Class

    Public Class Cell
        Private ReadOnly mBorders(EdgeEnum.DiagonalUp) As Color

        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Col As Integer
        Public Property Text As String = ""
        Public Property Alignment As AlignmentEnum
        Public Property BackColor As Color
        Public Property ForeColor As Color
        Public Property FontName As String
        Public Property FontSize As Single
        Public Property Comment As String = ""
        Public ReadOnly Property ImageKey As String

        Friend Sub New(ByVal row As Integer, ByVal col As Integer, ByVal grid As Grid)
            Me.Row = row
            Me.Col = col
            BackColor = grid.BackColor
            ForeColor = grid.ForeColor
            FontName = grid.Font.Name
            FontSize = grid.Font.SizeInPoints
        End Sub

        ''' <summary>
        ''' The colour the edge is drawn in; Color.Empty draws no line.
        ''' </summary>
        Public Property Border(ByVal edge As EdgeEnum) As Color
            Get
                Return mBorders(edge)
            End Get
            Set(ByVal value As Color)
                mBorders(edge) = value
            End Set
        End Property

        ''' <summary>
        ''' Shows the grid's image with this key in the cell.
        ''' </summary>
        Public Sub SetImage(ByVal key As String)
            _ImageKey = key
        End Sub
    End Class

    Public Class ComboBox
        Public ReadOnly Property Items As New List(Of String)
    End Class

    Public Class Range
        Public ReadOnly Property FirstRow As Integer
        Public ReadOnly Property LastRow As Integer
        Public ReadOnly Property FirstCol As Integer
        Public ReadOnly Property LastCol As Integer

        Friend Sub New(ByVal row1 As Integer, ByVal col1 As Integer, ByVal row2 As Integer, ByVal col2 As Integer)
            FirstRow = Math.Min(row1, row2)
            LastRow = Math.Max(row1, row2)
            FirstCol = Math.Min(col1, col2)
            LastCol = Math.Max(col1, col2)
        End Sub
    End Class

    Public Class ImageItem
        Public ReadOnly Property Key As String
        Public ReadOnly Property Picture As Bitmap

        Friend Sub New(ByVal key As String, ByVal picture As Bitmap)
            Me.Key = key
            Me.Picture = picture
        End Sub
    End Class

    ''' <summary>
    ''' The grid's images, numbered from 1.
    ''' </summary>
    Public Class ImageCollection
        Private ReadOnly mItems As New List(Of ImageItem)

        Public ReadOnly Property Count As Integer
            Get
                Return mItems.Count
            End Get
        End Property

        Public ReadOnly Property Item(ByVal index As Integer) As ImageItem
            Get
                Return mItems(index - 1)
            End Get
        End Property

        ''' <summary>
        ''' Loads the picture from the file and keeps it under the key.
        ''' </summary>
        Public Sub Add(ByVal fileName As String, ByVal key As String)
            Using img As Image = Image.FromFile(fileName)
                mItems.Add(New ImageItem(key, New Bitmap(img)))
            End Using
        End Sub

        Public Sub Remove(ByVal index As Integer)
            mItems.RemoveAt(index - 1)
        End Sub

        Friend Function Find(ByVal key As String) As ImageItem
            Return mItems.Find(Function(i) i.Key = key)
        End Function
    End Class
End Namespace
