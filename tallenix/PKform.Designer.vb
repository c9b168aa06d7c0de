<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PKform
    Inherits System.Windows.Forms.UserControl

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.Button13)
        Me.FlowLayoutPanel1.Controls.Add(Me.Button12)
        Me.FlowLayoutPanel1.Controls.Add(Me.Button11)
        Me.FlowLayoutPanel1.Controls.Add(Me.Button10)
        Me.FlowLayoutPanel1.Controls.Add(Me.Button9)
        Me.FlowLayoutPanel1.Controls.Add(Me.Button14)
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        '
        'Button13
        '
        Me.Button13.Image = My.Resources.Resources.发招
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(46, 30)
        Me.Button13.Tag = "/发招$"
        Me.Button13.Text = "发招"
        '
        'Button12
        '
        Me.Button12.Image = My.Resources.Resources.吃药
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(46, 30)
        Me.Button12.Tag = "/使用$ 极品灵芝草|100"
        Me.Button12.Text = "吃药"
        '
        'Button11
        '
        Me.Button11.Image = My.Resources.Resources.吃豆
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(46, 30)
        Me.Button11.Tag = "/用卡$ 吃豆卡"
        Me.Button11.Text = "吃豆"
        '
        'Button10
        '
        Me.Button10.Image = My.Resources.Resources.爆豆
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(46, 30)
        Me.Button10.Tag = "/暴豆$"
        Me.Button10.Text = "爆豆"
        '
        'Button9
        '
        Me.Button9.Image = My.Resources.Resources.陷害
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(46, 30)
        Me.Button9.Tag = "/用卡$ 陷害卡"
        Me.Button9.Text = "陷害"
        '
        'Button14
        '
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(46, 30)
        Me.Button14.Text = "状态"
        '
        'PKform
        '
        Me.BackColor = System.Drawing.Color.LightGray
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Name = "PKform"
        Me.Size = New System.Drawing.Size(600, 38)
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button14 As System.Windows.Forms.Button
End Class
