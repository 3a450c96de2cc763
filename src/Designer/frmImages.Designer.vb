Namespace Designer
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmImages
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
        Button4 = New Button()
        Button3 = New Button()
        Button2 = New Button()
        Button1 = New Button()
        VScrollBar1 = New VScrollBar()
        Panel1 = New Panel()
        PictureBox1 = New PictureBox()
        Panel1.SuspendLayout()
        CType(PictureBox1, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' Button4
        ' 
        Button4.FlatStyle = FlatStyle.System
        Button4.Location = New Point(472, 105)
        Button4.Name = "Button4"
        Button4.Size = New Size(75, 22)
        Button4.TabIndex = 9
        Button4.Text = "关闭(&C)"
        ' 
        ' Button3
        ' 
        Button3.FlatStyle = FlatStyle.System
        Button3.Location = New Point(472, 73)
        Button3.Name = "Button3"
        Button3.Size = New Size(75, 22)
        Button3.TabIndex = 8
        Button3.Text = "设置(&S)"
        ' 
        ' Button2
        ' 
        Button2.FlatStyle = FlatStyle.System
        Button2.Location = New Point(472, 41)
        Button2.Name = "Button2"
        Button2.Size = New Size(75, 22)
        Button2.TabIndex = 7
        Button2.Text = "删除(&D)"
        ' 
        ' Button1
        ' 
        Button1.FlatStyle = FlatStyle.System
        Button1.Location = New Point(472, 9)
        Button1.Name = "Button1"
        Button1.Size = New Size(75, 22)
        Button1.TabIndex = 6
        Button1.Text = "添加(&A)"
        ' 
        ' VScrollBar1
        ' 
        VScrollBar1.LargeChange = 2
        VScrollBar1.Location = New Point(432, 0)
        VScrollBar1.Name = "VScrollBar1"
        VScrollBar1.Size = New Size(16, 320)
        VScrollBar1.TabIndex = 0
        ' 
        ' Panel1
        ' 
        Panel1.BorderStyle = BorderStyle.FixedSingle
        Panel1.Controls.Add(VScrollBar1)
        Panel1.Controls.Add(PictureBox1)
        Panel1.Location = New Point(8, 9)
        Panel1.Name = "Panel1"
        Panel1.Size = New Size(454, 324)
        Panel1.TabIndex = 5
        ' 
        ' PictureBox1
        ' 
        PictureBox1.BackColor = SystemColors.AppWorkspace
        PictureBox1.Location = New Point(0, 0)
        PictureBox1.Name = "PictureBox1"
        PictureBox1.Size = New Size(240, 192)
        PictureBox1.TabIndex = 1
        PictureBox1.TabStop = False
        ' 
        ' frmImages
        ' 
        AutoScaleMode = AutoScaleMode.None
        ClientSize = New Size(554, 343)
        Controls.Add(Button4)
        Controls.Add(Button3)
        Controls.Add(Button2)
        Controls.Add(Button1)
        Controls.Add(Panel1)
        Font = New Font("SimSun", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        Name = "frmImages"
        ShowInTaskbar = False
        SizeGripStyle = SizeGripStyle.Hide
        StartPosition = FormStartPosition.CenterScreen
        Text = "设置图片"
        Panel1.ResumeLayout(False)
        CType(PictureBox1, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents VScrollBar1 As System.Windows.Forms.VScrollBar
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
End Class
End Namespace
