' A dialog that edits one grid column: its cell type, input mask, alignment, sort indicator,
' length limits, lock and tab settings, name, format, header text and combo list. The Grid
' property must be assigned before the form loads. The load handler then reads the active column
' into mintCol and copies that column's values into the controls. The two selection handlers
' enable only the fields that apply to the chosen cell type and mask. OK validates both numeric
' fields before it writes anything back to that same column.
Option Explicit On

Imports FlexCell

Namespace Designer
Public Class frmColumn
	''' <summary>
	''' Captured once at load; every later read and write uses it, so a change of the grid's active
	''' cell while the dialog is open does not retarget it.
	''' </summary>
	Private mintCol As Integer
	Private mGrid As FlexCell.Grid
	''' <summary>
	''' Hidden keeps the forms designer from serializing the Grid reference into generated code.
	''' </summary>
	<System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public Property Grid() As Grid
		Get
			Return mGrid
		End Get
		Set(ByVal Value As Grid)
			mGrid = Value
		End Set
	End Property
	Private Sub frmColumn_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Dim strList As String = ""
		' A statement that raises an error is skipped and the next one runs, so the form still
		' opens if any single read fails.
		On Error Resume Next
		mintCol = mGrid.ActiveCell.Col
		Text = "设置列属性" & " - 第" & CStr(mintCol) & "列"
		' Each list's item position equals the enum value, because selection uses CInt of the enum
		' directly; for example, CellType ComboBox (1) selects "1 - ComboBox". New entries must
		' keep this order.
		cboCellType.Items.Add("0 - TextBox")
		cboCellType.Items.Add("1 - ComboBox")
		cboCellType.Items.Add("2 - CheckBox")
		cboCellType.Items.Add("3 - Calendar")
		cboCellType.Items.Add("4 - Button")
		cboCellType.Items.Add("5 - HyperLink")
		cboCellType.Items.Add("6 - Default")
		cboCellType.Items.Add("7 - Time")
		cboCellType.Items.Add("8 - DateTime")
		cboCellType.Items.Add("9 - BarCode")
		cboCellType.Items.Add("10 - QRCode")
		cboMask.Items.Add("0 - Default")
		cboMask.Items.Add("1 - None")
		cboMask.Items.Add("2 - Digital")
		cboMask.Items.Add("3 - Letter")
		cboMask.Items.Add("4 - Upper")
		cboMask.Items.Add("5 - Lower")
		cboMask.Items.Add("6 - Numeric")
		cboAlign.Items.Add("0 - GeneralGeneral")
		cboAlign.Items.Add("1 - GeneralTop")
		cboAlign.Items.Add("2 - GeneralCenter")
		cboAlign.Items.Add("3 - GeneralBottom")
		cboAlign.Items.Add("4 - LeftGeneral")
		cboAlign.Items.Add("5 - LeftTop")
		cboAlign.Items.Add("6 - LeftCenter")
		cboAlign.Items.Add("7 - LeftBottom")
		cboAlign.Items.Add("8 - CenterGeneral")
		cboAlign.Items.Add("9 - CenterTop")
		cboAlign.Items.Add("10 - CenterCenter")
		cboAlign.Items.Add("11 - CenterBottom")
		cboAlign.Items.Add("12 - RightGeneral")
		cboAlign.Items.Add("13 - RightTop")
		cboAlign.Items.Add("14 - RightCenter")
		cboAlign.Items.Add("15 - RightBottom")
		cboCellAlign.Items.Add("0 - GeneralGeneral")
		cboCellAlign.Items.Add("1 - GeneralTop")
		cboCellAlign.Items.Add("2 - GeneralCenter")
		cboCellAlign.Items.Add("3 - GeneralBottom")
		cboCellAlign.Items.Add("4 - LeftGeneral")
		cboCellAlign.Items.Add("5 - LeftTop")
		cboCellAlign.Items.Add("6 - LeftCenter")
		cboCellAlign.Items.Add("7 - LeftBottom")
		cboCellAlign.Items.Add("8 - CenterGeneral")
		cboCellAlign.Items.Add("9 - CenterTop")
		cboCellAlign.Items.Add("10 - CenterCenter")
		cboCellAlign.Items.Add("11 - CenterBottom")
		cboCellAlign.Items.Add("12 - RightGeneral")
		cboCellAlign.Items.Add("13 - RightTop")
		cboCellAlign.Items.Add("14 - RightCenter")
		cboCellAlign.Items.Add("15 - RightBottom")
		cboUserSortIndicator.Items.Add("0 - None")
		cboUserSortIndicator.Items.Add("1 - Ascending")
		cboUserSortIndicator.Items.Add("2 - Descending")
		cboUserSortIndicator.Items.Add("3 - Disabled")
		' Setting this fires cboCellType_SelectedIndexChanged, which sets cboMask.Enabled. The
		' next line then fires cboMask_SelectedIndexChanged, which depends on that Enabled value,
		' so this order must stay.
		cboCellType.SelectedIndex = CInt(mGrid.Column(mintCol).CellType)
		cboMask.SelectedIndex = CInt(mGrid.Column(mintCol).Mask)
		cboAlign.SelectedIndex = CInt(mGrid.Column(mintCol).Alignment)
		' Row 0 is the header row, and its alignment is kept apart from the column's own
		' alignment.
		cboCellAlign.SelectedIndex = CInt(mGrid.Cell(0, mintCol).Alignment)
		cboUserSortIndicator.SelectedIndex = CInt(mGrid.Column(mintCol).UserSortIndicator)
		txtMaxLength.Text = CStr(mGrid.Column(mintCol).MaxLength)
		txtDecimalLength.Text = CStr(mGrid.Column(mintCol).DecimalLength)
		chkLocked.Checked = mGrid.Column(mintCol).Locked
		chkTabStop.Checked = mGrid.Column(mintCol).TabStop
		txtName.Text = mGrid.Column(mintCol).Name
		txtColTitle.Text = mGrid.Cell(0, mintCol).Text
		txtFormatString.Text = mGrid.Column(mintCol).FormatString
		' Stretches the list box down to 10 pixels above the OK button.
		txtList.Height = cmdOK.Top - txtList.Top - 10
		If mGrid.Column(mintCol).CellType = CellTypeEnum.ComboBox Then
			If mGrid.ComboBox(mintCol).Items.Count > 0 Then
				Dim i As Integer
				For i = 0 To mGrid.ComboBox(mintCol).Items.Count - 1
					strList = strList & mGrid.ComboBox(mintCol).Items(i) & vbCrLf
				Next
				' Drops the trailing vbCrLf of two characters: for items A and B the text "A␍␊B␍␊"
				' becomes "A␍␊B".
				txtList.Text = strList.Substring(0, strList.Length - 2)
			End If
		End If
	End Sub
	''' <summary>
	''' Text (0) and Default (6) allow a mask, and ComboBox (1) also allows the list. Decimal length
	''' is enabled only when mask 6 (Numeric) is chosen. Types 2, 3, 7 and 8 disable all four
	''' fields, while 4, 5, 9 and 10 keep only max length.
	''' </summary>
	Private Sub cboCellType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboCellType.SelectedIndexChanged
		Select Case cboCellType.SelectedIndex
			Case 0, 6
				cboMask.Enabled = True
				txtList.Enabled = False
				If cboMask.SelectedIndex = 6 Then
					txtMaxLength.Enabled = True
					txtDecimalLength.Enabled = True
				Else
					txtMaxLength.Enabled = True
					txtDecimalLength.Enabled = False
				End If
			Case 1
				cboMask.Enabled = True
				txtList.Enabled = True
				If cboMask.SelectedIndex = 6 Then
					txtMaxLength.Enabled = True
					txtDecimalLength.Enabled = True
				Else
					txtMaxLength.Enabled = True
					txtDecimalLength.Enabled = False
				End If
			Case 2, 3, 7, 8
				txtList.Enabled = False
				cboMask.Enabled = False
				txtMaxLength.Enabled = False
				txtDecimalLength.Enabled = False
			Case 4, 5, 9, 10
				txtList.Enabled = False
				cboMask.Enabled = False
				txtMaxLength.Enabled = True
				txtDecimalLength.Enabled = False
		End Select
	End Sub
	Private Sub cboMask_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMask.SelectedIndexChanged
		' Because of the Enabled check, a Numeric mask left selected under a type without masks
		' does not enable decimal length.
		If cboMask.SelectedIndex = 6 And cboMask.Enabled Then
			txtDecimalLength.Enabled = True
		Else
			txtDecimalLength.Enabled = False
		End If
	End Sub
	Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
		Close()
	End Sub
	Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
		Dim i As Integer
		Dim arr
		' All input is checked before the grid is touched, so any rejection leaves the column
		' unchanged, and the dialog open for the correction: only a passing OK sets DialogResult.
		If Not (IsNumeric(txtMaxLength.Text)) Then
			MsgBox("最大字符数只能输入数字。", MsgBoxStyle.Critical, "错误")
			Exit Sub
		End If
		' Val reads the text after IsNumeric accepts it, and CInt rounds later, so "2.5" is stored
		' as 2 (round half to even).
		If (Val(txtMaxLength.Text) < 0) Or (Val(txtMaxLength.Text) > 32767) Then
			MsgBox("最大字符数只能输入0~32767之间的数字。", MsgBoxStyle.Critical, "错误")
			Exit Sub
		End If
		If Not (IsNumeric(txtDecimalLength.Text)) Then
			MsgBox("小数位数只能输入数字。", MsgBoxStyle.Critical, "错误")
			Exit Sub
		End If
		If (Val(txtDecimalLength.Text) < 0) Or (Val(txtDecimalLength.Text) > 6) Then
			MsgBox("小数位数只能输入0~6之间的数字。", MsgBoxStyle.Critical, "错误")
			Exit Sub
		End If
		' Redraw stays off while the properties are written. It is turned back on with a single
		' Refresh at the end.
		mGrid.AutoRedraw = False
		mGrid.Column(mintCol).CellType = CType(cboCellType.SelectedIndex, CellTypeEnum)
		mGrid.Column(mintCol).Mask = CType(cboMask.SelectedIndex, MaskEnum)
		mGrid.Column(mintCol).Alignment = CType(cboAlign.SelectedIndex, AlignmentEnum)
		mGrid.Column(mintCol).UserSortIndicator = CType(cboUserSortIndicator.SelectedIndex, SortIndicatorEnum)
		mGrid.Column(mintCol).MaxLength = CInt(Val(txtMaxLength.Text))
		mGrid.Column(mintCol).DecimalLength = CInt(Val(txtDecimalLength.Text))
		mGrid.Column(mintCol).Locked = chkLocked.Checked
		mGrid.Column(mintCol).TabStop = chkTabStop.Checked
		mGrid.Column(mintCol).FormatString = txtFormatString.Text
		mGrid.Column(mintCol).Name = txtName.Text
		mGrid.Cell(0, mintCol).Text = txtColTitle.Text
		mGrid.Cell(0, mintCol).Alignment = CType(cboCellAlign.SelectedIndex, AlignmentEnum)
		' The combo list is written only for type 1; under any other type the stored items are
		' left as they were.
		If cboCellType.SelectedIndex = 1 Then
			' Each line becomes one item, replacing the old list: "A␍␊B" gives items A and B, and
			' a blank line gives an empty item.
			arr = Split(txtList.Text, vbCrLf)
			If UBound(arr) >= 0 Then
				mGrid.ComboBox(mintCol).Items.Clear()
				For i = 0 To UBound(arr)
					mGrid.ComboBox(mintCol).Items.Add(arr(i))
				Next
			End If
		End If
		mGrid.AutoRedraw = True
		mGrid.Refresh()
		' The caller can test for OK; closing through Cancel leaves DialogResult unset by this
		' code.
		DialogResult = DialogResult.OK
		Me.Close()
	End Sub
End Class
End Namespace
