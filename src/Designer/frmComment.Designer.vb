Namespace Designer
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmComment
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
        cmdCancel = New Button()
        cmdOK = New Button()
        txtComment = New TextBox()
        Label11 = New Label()
        SuspendLayout()
        ' 
        ' cmdCancel
        ' 
        cmdCancel.DialogResult = DialogResult.Cancel
        cmdCancel.FlatStyle = FlatStyle.System
        cmdCancel.Font = New Font("SimSun", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        cmdCancel.Location = New Point(190, 165)
        cmdCancel.Name = "cmdCancel"
        cmdCancel.Size = New Size(75, 24)
        cmdCancel.TabIndex = 53
        cmdCancel.Text = "取消(&C)"
        ' 
        ' cmdOK
        ' 
        cmdOK.DialogResult = DialogResult.OK
        cmdOK.FlatStyle = FlatStyle.System
        cmdOK.Font = New Font("SimSun", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        cmdOK.Location = New Point(110, 165)
        cmdOK.Name = "cmdOK"
        cmdOK.Size = New Size(75, 24)
        cmdOK.TabIndex = 52
        cmdOK.Text = "确定(&O)"
        ' 
        ' txtComment
        ' 
        txtComment.Font = New Font("SimSun", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txtComment.Location = New Point(14, 33)
        txtComment.Multiline = True
        txtComment.Name = "txtComment"
        txtComment.Size = New Size(349, 118)
        txtComment.TabIndex = 51
        ' 
        ' Label11
        ' 
        Label11.AutoSize = True
        Label11.Font = New Font("SimSun", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label11.Location = New Point(12, 10)
        Label11.Name = "Label11"
        Label11.Size = New Size(101, 12)
        Label11.TabIndex = 50
        Label11.Text = "请输入批注内容："
        ' 
        ' frmComment
        ' 
        AutoScaleDimensions = New SizeF(96F, 96F)
        AutoScaleMode = AutoScaleMode.Dpi
        ClientSize = New Size(378, 202)
        Controls.Add(cmdCancel)
        Controls.Add(cmdOK)
        Controls.Add(txtComment)
        Controls.Add(Label11)
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        Name = "frmComment"
        ShowInTaskbar = False
        SizeGripStyle = SizeGripStyle.Hide
        StartPosition = FormStartPosition.CenterScreen
        Text = "批注"
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents cmdCancel As Button
    Friend WithEvents cmdOK As Button
    Friend WithEvents txtComment As TextBox
    Friend WithEvents Label11 As Label
End Class
End Namespace
