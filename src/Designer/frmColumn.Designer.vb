Namespace Designer
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmColumn
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtColTitle = New System.Windows.Forms.TextBox()
        Me.chkTabStop = New System.Windows.Forms.CheckBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.txtList = New System.Windows.Forms.TextBox()
        Me.txtFormatString = New System.Windows.Forms.TextBox()
        Me.chkLocked = New System.Windows.Forms.CheckBox()
        Me.txtDecimalLength = New System.Windows.Forms.TextBox()
        Me.txtMaxLength = New System.Windows.Forms.TextBox()
        Me.cboUserSortIndicator = New System.Windows.Forms.ComboBox()
        Me.cboCellAlign = New System.Windows.Forms.ComboBox()
        Me.cboAlign = New System.Windows.Forms.ComboBox()
        Me.cboMask = New System.Windows.Forms.ComboBox()
        Me.cboCellType = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.SuspendLayout
        '
        'txtColTitle
        '
        Me.txtColTitle.Location = New System.Drawing.Point(105, 207)
        Me.txtColTitle.Name = "txtColTitle"
        Me.txtColTitle.Size = New System.Drawing.Size(248, 21)
        Me.txtColTitle.TabIndex = 21
        '
        'chkTabStop
        '
        Me.chkTabStop.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkTabStop.Location = New System.Drawing.Point(281, 155)
        Me.chkTabStop.Name = "chkTabStop"
        Me.chkTabStop.Size = New System.Drawing.Size(16, 24)
        Me.chkTabStop.TabIndex = 17
        '
        'Label12
        '
        Me.Label12.AutoSize = true
        Me.Label12.Location = New System.Drawing.Point(193, 159)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(53, 12)
        Me.Label12.TabIndex = 16
        Me.Label12.Text = "Tab&Stop:"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdCancel.Location = New System.Drawing.Point(185, 337)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 22)
        Me.cmdCancel.TabIndex = 27
        Me.cmdCancel.Text = "取消(&C)"
        '
        'cmdOK
        '
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdOK.Location = New System.Drawing.Point(105, 337)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 22)
        Me.cmdOK.TabIndex = 26
        Me.cmdOK.Text = "确定(&O)"
        '
        'txtList
        '
        Me.txtList.Location = New System.Drawing.Point(105, 255)
        Me.txtList.Multiline = true
        Me.txtList.Name = "txtList"
        Me.txtList.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtList.Size = New System.Drawing.Size(248, 72)
        Me.txtList.TabIndex = 25
        '
        'txtFormatString
        '
        Me.txtFormatString.Location = New System.Drawing.Point(105, 231)
        Me.txtFormatString.Name = "txtFormatString"
        Me.txtFormatString.Size = New System.Drawing.Size(248, 21)
        Me.txtFormatString.TabIndex = 23
        '
        'chkLocked
        '
        Me.chkLocked.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkLocked.Location = New System.Drawing.Point(105, 155)
        Me.chkLocked.Name = "chkLocked"
        Me.chkLocked.Size = New System.Drawing.Size(16, 24)
        Me.chkLocked.TabIndex = 15
        '
        'txtDecimalLength
        '
        Me.txtDecimalLength.Location = New System.Drawing.Point(281, 129)
        Me.txtDecimalLength.Name = "txtDecimalLength"
        Me.txtDecimalLength.Size = New System.Drawing.Size(72, 21)
        Me.txtDecimalLength.TabIndex = 13
        '
        'txtMaxLength
        '
        Me.txtMaxLength.Location = New System.Drawing.Point(105, 129)
        Me.txtMaxLength.Name = "txtMaxLength"
        Me.txtMaxLength.Size = New System.Drawing.Size(72, 21)
        Me.txtMaxLength.TabIndex = 11
        '
        'cboUserSortIndicator
        '
        Me.cboUserSortIndicator.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUserSortIndicator.Location = New System.Drawing.Point(105, 105)
        Me.cboUserSortIndicator.Name = "cboUserSortIndicator"
        Me.cboUserSortIndicator.Size = New System.Drawing.Size(248, 20)
        Me.cboUserSortIndicator.TabIndex = 9
        '
        'cboCellAlign
        '
        Me.cboCellAlign.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCellAlign.Location = New System.Drawing.Point(105, 81)
        Me.cboCellAlign.Name = "cboCellAlign"
        Me.cboCellAlign.Size = New System.Drawing.Size(248, 20)
        Me.cboCellAlign.TabIndex = 7
        '
        'cboAlign
        '
        Me.cboAlign.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAlign.Location = New System.Drawing.Point(105, 57)
        Me.cboAlign.Name = "cboAlign"
        Me.cboAlign.Size = New System.Drawing.Size(247, 20)
        Me.cboAlign.TabIndex = 5
        '
        'cboMask
        '
        Me.cboMask.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMask.Location = New System.Drawing.Point(105, 33)
        Me.cboMask.Name = "cboMask"
        Me.cboMask.Size = New System.Drawing.Size(248, 20)
        Me.cboMask.TabIndex = 3
        '
        'cboCellType
        '
        Me.cboCellType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCellType.Location = New System.Drawing.Point(105, 9)
        Me.cboCellType.Name = "cboCellType"
        Me.cboCellType.Size = New System.Drawing.Size(248, 20)
        Me.cboCellType.TabIndex = 1
        '
        'Label11
        '
        Me.Label11.AutoSize = true
        Me.Label11.Location = New System.Drawing.Point(9, 259)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(65, 12)
        Me.Label11.TabIndex = 24
        Me.Label11.Text = "下拉项(&S):"
        '
        'Label10
        '
        Me.Label10.AutoSize = true
        Me.Label10.Location = New System.Drawing.Point(9, 235)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(65, 12)
        Me.Label10.TabIndex = 22
        Me.Label10.Text = "列格式(&F):"
        '
        'Label9
        '
        Me.Label9.AutoSize = true
        Me.Label9.Location = New System.Drawing.Point(9, 211)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(65, 12)
        Me.Label9.TabIndex = 20
        Me.Label9.Text = "列标题(&B):"
        '
        'Label8
        '
        Me.Label8.AutoSize = true
        Me.Label8.Location = New System.Drawing.Point(9, 159)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(53, 12)
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "锁定(&K):"
        '
        'Label7
        '
        Me.Label7.AutoSize = true
        Me.Label7.Location = New System.Drawing.Point(193, 133)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(77, 12)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "小数位数(&D):"
        '
        'Label6
        '
        Me.Label6.AutoSize = true
        Me.Label6.Location = New System.Drawing.Point(9, 133)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(89, 12)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "最大字符数(&L):"
        '
        'Label5
        '
        Me.Label5.AutoSize = true
        Me.Label5.Location = New System.Drawing.Point(9, 109)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(77, 12)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "排序标识(&I):"
        '
        'Label4
        '
        Me.Label4.AutoSize = true
        Me.Label4.Location = New System.Drawing.Point(9, 85)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(101, 12)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "列头对齐方式(&H):"
        '
        'Label3
        '
        Me.Label3.AutoSize = true
        Me.Label3.Location = New System.Drawing.Point(9, 61)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(77, 12)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "对齐方式(&A):"
        '
        'Label2
        '
        Me.Label2.AutoSize = true
        Me.Label2.Location = New System.Drawing.Point(9, 37)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 12)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "输入掩码(&M):"
        '
        'Label1
        '
        Me.Label1.AutoSize = true
        Me.Label1.Location = New System.Drawing.Point(9, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(89, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "单元格类型(&T):"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(105, 183)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(248, 21)
        Me.txtName.TabIndex = 19
        '
        'Label13
        '
        Me.Label13.AutoSize = true
        Me.Label13.Location = New System.Drawing.Point(9, 185)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(53, 12)
        Me.Label13.TabIndex = 18
        Me.Label13.Text = "列名(&N):"
        '
        'frmColumn
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96!, 96!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(362, 370)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.txtColTitle)
        Me.Controls.Add(Me.chkTabStop)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.txtList)
        Me.Controls.Add(Me.txtFormatString)
        Me.Controls.Add(Me.chkLocked)
        Me.Controls.Add(Me.txtDecimalLength)
        Me.Controls.Add(Me.txtMaxLength)
        Me.Controls.Add(Me.cboUserSortIndicator)
        Me.Controls.Add(Me.cboCellAlign)
        Me.Controls.Add(Me.cboAlign)
        Me.Controls.Add(Me.cboMask)
        Me.Controls.Add(Me.cboCellType)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = false
        Me.MinimizeBox = false
        Me.Name = "frmColumn"
        Me.ShowInTaskbar = false
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "设置列属性"
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Friend WithEvents txtColTitle As System.Windows.Forms.TextBox
    Friend WithEvents chkTabStop As System.Windows.Forms.CheckBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents txtList As System.Windows.Forms.TextBox
    Friend WithEvents txtFormatString As System.Windows.Forms.TextBox
    Friend WithEvents chkLocked As System.Windows.Forms.CheckBox
    Friend WithEvents txtDecimalLength As System.Windows.Forms.TextBox
    Friend WithEvents txtMaxLength As System.Windows.Forms.TextBox
    Friend WithEvents cboUserSortIndicator As System.Windows.Forms.ComboBox
    Friend WithEvents cboCellAlign As System.Windows.Forms.ComboBox
    Friend WithEvents cboAlign As System.Windows.Forms.ComboBox
    Friend WithEvents cboMask As System.Windows.Forms.ComboBox
    Friend WithEvents cboCellType As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
End Class
End Namespace
