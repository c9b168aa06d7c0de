<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserFrm
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Button32 = New System.Windows.Forms.Button()
        Me.ComboBoZy = New System.Windows.Forms.ComboBox()
        Me.ButtonZy = New System.Windows.Forms.Button()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.CheckBox4 = New System.Windows.Forms.CheckBox()
        Me.CheckBox6 = New System.Windows.Forms.CheckBox()
        Me.CheckBox7 = New System.Windows.Forms.CheckBox()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.复制到剪贴板ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.清屏ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader()
        Me.RichTextBox3 = New System.Windows.Forms.RichTextBox()
        Me.UserSayControlss = New UserSayControl1()
        Me.Msg_RichText = New System.Windows.Forms.RichTextBox()
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.复制到剪贴板ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.清除内容ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.SuspendLayout()
        '
        'Buttons, the cookie box and the switches
        '
        Me.Button5.Location = New System.Drawing.Point(6, 6)
        Me.Button5.Size = New System.Drawing.Size(80, 26)
        Me.Button5.Text = "宝宝命令"
        Me.Button6.Location = New System.Drawing.Point(90, 6)
        Me.Button6.Size = New System.Drawing.Size(80, 26)
        Me.Button6.Text = "重启线程"
        Me.Button7.Location = New System.Drawing.Point(174, 6)
        Me.Button7.Size = New System.Drawing.Size(90, 26)
        Me.Button7.Text = "设置Cookies"
        Me.TextBox1.Location = New System.Drawing.Point(268, 8)
        Me.TextBox1.Size = New System.Drawing.Size(150, 21)
        Me.Button8.Location = New System.Drawing.Point(422, 6)
        Me.Button8.Size = New System.Drawing.Size(80, 26)
        Me.Button8.Text = "清屏"
        Me.Button11.Location = New System.Drawing.Point(506, 6)
        Me.Button11.Size = New System.Drawing.Size(80, 26)
        Me.Button11.Text = "花园"
        Me.Button9.Location = New System.Drawing.Point(590, 6)
        Me.Button9.Size = New System.Drawing.Size(80, 26)
        Me.Button9.Text = "宝宝时间"
        Me.Button12.Location = New System.Drawing.Point(674, 6)
        Me.Button12.Size = New System.Drawing.Size(80, 26)
        Me.Button12.Text = "查看IP"
        Me.Button13.Location = New System.Drawing.Point(6, 36)
        Me.Button13.Size = New System.Drawing.Size(80, 26)
        Me.Button13.Text = "清空命令"
        Me.Button10.Location = New System.Drawing.Point(90, 36)
        Me.Button10.Size = New System.Drawing.Size(80, 26)
        Me.Button10.Text = "查看脚本"
        Me.Button32.Location = New System.Drawing.Point(174, 36)
        Me.Button32.Size = New System.Drawing.Size(90, 26)
        Me.Button32.Text = "PK"
        Me.ComboBoZy.Items.AddRange(New Object() {"采冰", "采矿", "伐木", "炼铁"})
        Me.ComboBoZy.Location = New System.Drawing.Point(268, 38)
        Me.ComboBoZy.Size = New System.Drawing.Size(80, 20)
        Me.ButtonZy.Location = New System.Drawing.Point(352, 36)
        Me.ButtonZy.Size = New System.Drawing.Size(80, 26)
        Me.ButtonZy.Text = "更换职业"
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Location = New System.Drawing.Point(440, 40)
        Me.CheckBox3.Text = "聊天室发言"
        Me.CheckBox4.AutoSize = True
        Me.CheckBox4.Location = New System.Drawing.Point(530, 40)
        Me.CheckBox4.Text = "记录网页"
        Me.CheckBox6.AutoSize = True
        Me.CheckBox6.Location = New System.Drawing.Point(610, 40)
        Me.CheckBox6.Text = "寻宝卡"
        Me.CheckBox7.AutoSize = True
        Me.CheckBox7.Location = New System.Drawing.Point(680, 40)
        Me.CheckBox7.Text = "种花"
        '
        'RichTextBox1: the chat lines
        '
        Me.RichTextBox1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.RichTextBox1.Location = New System.Drawing.Point(6, 68)
        Me.RichTextBox1.Size = New System.Drawing.Size(480, 300)
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.复制到剪贴板ToolStripMenuItem1, Me.清屏ToolStripMenuItem})
        Me.复制到剪贴板ToolStripMenuItem1.Text = "复制到剪贴板"
        Me.清屏ToolStripMenuItem.Text = "清屏"
        '
        'ListView1: the schedule
        '
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.ListView1.Location = New System.Drawing.Point(492, 68)
        Me.ListView1.Size = New System.Drawing.Size(262, 150)
        Me.ListView1.View = System.Windows.Forms.View.Details
        Me.ColumnHeader1.Text = "事件"
        Me.ColumnHeader1.Width = 160
        Me.ColumnHeader2.Text = "剩余时间"
        Me.ColumnHeader2.Width = 90
        '
        'RichTextBox3: the script and command text
        '
        Me.RichTextBox3.Location = New System.Drawing.Point(492, 224)
        Me.RichTextBox3.Size = New System.Drawing.Size(262, 144)
        '
        'UserSayControlss
        '
        Me.UserSayControlss.Location = New System.Drawing.Point(6, 374)
        Me.UserSayControlss.Size = New System.Drawing.Size(748, 24)
        '
        'Msg_RichText: the log
        '
        Me.Msg_RichText.ContextMenuStrip = Me.ContextMenuStrip2
        Me.Msg_RichText.Location = New System.Drawing.Point(6, 404)
        Me.Msg_RichText.Size = New System.Drawing.Size(748, 110)
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.复制到剪贴板ToolStripMenuItem2, Me.清除内容ToolStripMenuItem})
        Me.复制到剪贴板ToolStripMenuItem2.Text = "复制到剪贴板"
        Me.清除内容ToolStripMenuItem.Text = "清除内容"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2})
        Me.ToolStripStatusLabel1.Text = "就绪"
        '
        'UserFrm
        '
        Me.ClientSize = New System.Drawing.Size(760, 542)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Button8)
        Me.Controls.Add(Me.Button11)
        Me.Controls.Add(Me.Button9)
        Me.Controls.Add(Me.Button12)
        Me.Controls.Add(Me.Button13)
        Me.Controls.Add(Me.Button10)
        Me.Controls.Add(Me.Button32)
        Me.Controls.Add(Me.ComboBoZy)
        Me.Controls.Add(Me.ButtonZy)
        Me.Controls.Add(Me.CheckBox3)
        Me.Controls.Add(Me.CheckBox4)
        Me.Controls.Add(Me.CheckBox6)
        Me.Controls.Add(Me.CheckBox7)
        Me.Controls.Add(Me.RichTextBox1)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.RichTextBox3)
        Me.Controls.Add(Me.UserSayControlss)
        Me.Controls.Add(Me.Msg_RichText)
        Me.Controls.Add(Me.StatusStrip1)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button32 As System.Windows.Forms.Button
    Friend WithEvents ButtonZy As System.Windows.Forms.Button
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 复制到剪贴板ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 清屏ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 复制到剪贴板ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 清除内容ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
End Class
