' Stand-in for the grid library (namespace FlexCell): the enums its callers use, valued as the
' list indexes that frmColumn fills in order.
Namespace FlexCell
    Public Enum CellTypeEnum
        TextBox
        ComboBox
        CheckBox
        Calendar
        Button
        HyperLink
        [Default]
        Time
        DateTime
        BarCode
        QRCode
    End Enum

    Public Enum MaskEnum
        [Default]
        None
        Digital
        Letter
        Upper
        Lower
        Numeric
    End Enum

    ''' <summary>
    ''' Horizontal part first (General, Left, Center, Right), vertical part second (General, Top,
    ''' Center, Bottom): value = horizontal * 4 + vertical. BestFit scales the cell's image into it.
    ''' </summary>
    Public Enum AlignmentEnum
        GeneralGeneral
        GeneralTop
        GeneralCenter
        GeneralBottom
        LeftGeneral
        LeftTop
        LeftCenter
        LeftBottom
        CenterGeneral
        CenterTop
        CenterCenter
        CenterBottom
        RightGeneral
        RightTop
        RightCenter
        RightBottom
        BestFit
    End Enum

    Public Enum SortIndicatorEnum
        None
        Ascending
        Descending
        Disabled
    End Enum

    ''' <summary>
    ''' The lines a cell can draw: its four sides and its two diagonals.
    ''' </summary>
    Public Enum EdgeEnum
        Left
        Top
        Right
        Bottom
        DiagonalDown
        DiagonalUp
    End Enum
End Namespace
