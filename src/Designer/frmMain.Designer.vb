Namespace Designer
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Grid1 = New FlexCell.Grid()
        Toolbar1 = New Toolbar()
        cboFontName = New FlatComboBox()
        cboFontSize = New FlatComboBox()
        cmdBackColor = New ColorButton()
        cmdForeColor = New ColorButton()
        cmdBorderColor = New ColorButton()
        cmdBorder = New BorderButton()
        ToolTip1 = New ToolTip(components)
        Toolbar1.SuspendLayout()
        SuspendLayout()
        ' 
        ' Grid1
        ' 
        Grid1.Dock = DockStyle.Fill
        Grid1.Name = "Grid1"
        Grid1.Rows = 21
        Grid1.Cols = 11
        Grid1.TabIndex = 1
        ' 
        ' Toolbar1
        ' 
        Toolbar1.Controls.Add(cboFontName)
        Toolbar1.Controls.Add(cboFontSize)
        Toolbar1.Controls.Add(cmdBackColor)
        Toolbar1.Controls.Add(cmdForeColor)
        Toolbar1.Controls.Add(cmdBorderColor)
        Toolbar1.Controls.Add(cmdBorder)
        Toolbar1.Dock = DockStyle.Top
        Toolbar1.Name = "Toolbar1"
        Toolbar1.Size = New Size(860, 25)
        Toolbar1.TabIndex = 0
        ' 
        ' cboFontName
        ' 
        cboFontName.Location = New Point(92, 2)
        cboFontName.Name = "cboFontName"
        cboFontName.Size = New Size(150, 20)
        ' 
        ' cboFontSize
        ' 
        cboFontSize.Location = New Point(246, 2)
        cboFontSize.Name = "cboFontSize"
        cboFontSize.Size = New Size(50, 20)
        ' 
        ' cmdBackColor
        ' 
        cmdBackColor.ButtonType = 0
        cmdBackColor.Location = New Point(302, 1)
        cmdBackColor.Name = "cmdBackColor"
        cmdBackColor.Size = New Size(35, 22)
        cmdBackColor.Value = &HFFFF
        ' 
        ' cmdForeColor
        ' 
        cmdForeColor.ButtonType = 1
        cmdForeColor.Location = New Point(339, 1)
        cmdForeColor.Name = "cmdForeColor"
        cmdForeColor.Size = New Size(35, 22)
        cmdForeColor.Value = &HFF
        ' 
        ' cmdBorderColor
        ' 
        cmdBorderColor.ButtonType = 2
        cmdBorderColor.Location = New Point(376, 1)
        cmdBorderColor.Name = "cmdBorderColor"
        cmdBorderColor.Size = New Size(35, 22)
        cmdBorderColor.Value = 0
        ' 
        ' cmdBorder
        ' 
        cmdBorder.Location = New Point(413, 1)
        cmdBorder.Name = "cmdBorder"
        cmdBorder.Size = New Size(35, 22)
        ' 
        ' frmMain
        ' 
        AutoScaleMode = AutoScaleMode.None
        ClientSize = New Size(860, 450)
        Controls.Add(Grid1)
        Controls.Add(Toolbar1)
        Font = New Font("SimSun", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Name = "frmMain"
        StartPosition = FormStartPosition.CenterScreen
        Text = "表格设计器"
        Toolbar1.ResumeLayout(False)
        ResumeLayout(False)
    End Sub
    Friend WithEvents Grid1 As FlexCell.Grid
    Friend WithEvents Toolbar1 As Toolbar
    Friend WithEvents cboFontName As FlatComboBox
    Friend WithEvents cboFontSize As FlatComboBox
    Friend WithEvents cmdBackColor As ColorButton
    Friend WithEvents cmdForeColor As ColorButton
    Friend WithEvents cmdBorderColor As ColorButton
    Friend WithEvents cmdBorder As BorderButton
    Friend WithEvents ToolTip1 As ToolTip
End Class
End Namespace
