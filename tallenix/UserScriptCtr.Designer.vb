<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserScriptCtr
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ButtonSave = New System.Windows.Forms.Button()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.ComboBoxTowho = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.HostKey_Use9 = New System.Windows.Forms.CheckBox()
        Me.HostKey_ActValue9 = New System.Windows.Forms.TextBox()
        Me.HostKey_KeyCode9 = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.HostKey_Use8 = New System.Windows.Forms.CheckBox()
        Me.HostKey_ActValue8 = New System.Windows.Forms.TextBox()
        Me.HostKey_KeyCode8 = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.HostKey_Use7 = New System.Windows.Forms.CheckBox()
        Me.HostKey_ActValue7 = New System.Windows.Forms.TextBox()
        Me.HostKey_KeyCode7 = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.HostKey_Use6 = New System.Windows.Forms.CheckBox()
        Me.HostKey_ActValue6 = New System.Windows.Forms.TextBox()
        Me.HostKey_KeyCode6 = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.HostKey_Use5 = New System.Windows.Forms.CheckBox()
        Me.HostKey_ActValue5 = New System.Windows.Forms.TextBox()
        Me.HostKey_KeyCode5 = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.HostKey_Use4 = New System.Windows.Forms.CheckBox()
        Me.HostKey_Use3 = New System.Windows.Forms.CheckBox()
        Me.HostKey_Use2 = New System.Windows.Forms.CheckBox()
        Me.HostKey_Use1 = New System.Windows.Forms.CheckBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.HostKey_ActValue4 = New System.Windows.Forms.TextBox()
        Me.HostKey_ActValue3 = New System.Windows.Forms.TextBox()
        Me.HostKey_ActValue2 = New System.Windows.Forms.TextBox()
        Me.HostKey_ActValue1 = New System.Windows.Forms.TextBox()
        Me.HostKey_KeyCode4 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.HostKey_KeyCode3 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.HostKey_KeyCode2 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.HostKey_KeyCode1 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.GroupBox1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ButtonSave)
        Me.GroupBox1.Controls.Add(Me.CheckBox1)
        Me.GroupBox1.Controls.Add(Me.ComboBoxTowho)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.HostKey_Use9)
        Me.GroupBox1.Controls.Add(Me.HostKey_ActValue9)
        Me.GroupBox1.Controls.Add(Me.HostKey_KeyCode9)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.HostKey_Use8)
        Me.GroupBox1.Controls.Add(Me.HostKey_ActValue8)
        Me.GroupBox1.Controls.Add(Me.HostKey_KeyCode8)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.HostKey_Use7)
        Me.GroupBox1.Controls.Add(Me.HostKey_ActValue7)
        Me.GroupBox1.Controls.Add(Me.HostKey_KeyCode7)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.HostKey_Use6)
        Me.GroupBox1.Controls.Add(Me.HostKey_ActValue6)
        Me.GroupBox1.Controls.Add(Me.HostKey_KeyCode6)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.HostKey_Use5)
        Me.GroupBox1.Controls.Add(Me.HostKey_ActValue5)
        Me.GroupBox1.Controls.Add(Me.HostKey_KeyCode5)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.HostKey_Use4)
        Me.GroupBox1.Controls.Add(Me.HostKey_Use3)
        Me.GroupBox1.Controls.Add(Me.HostKey_Use2)
        Me.GroupBox1.Controls.Add(Me.HostKey_Use1)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.HostKey_ActValue4)
        Me.GroupBox1.Controls.Add(Me.HostKey_ActValue3)
        Me.GroupBox1.Controls.Add(Me.HostKey_ActValue2)
        Me.GroupBox1.Controls.Add(Me.HostKey_ActValue1)
        Me.GroupBox1.Controls.Add(Me.HostKey_KeyCode4)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.HostKey_KeyCode3)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.HostKey_KeyCode2)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.HostKey_KeyCode1)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 4)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBox1.Size = New System.Drawing.Size(652, 379)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "打架配置"
        '
        'ButtonSave
        '
        Me.ButtonSave.Location = New System.Drawing.Point(520, 20)
        Me.ButtonSave.Name = "ButtonSave"
        Me.ButtonSave.Size = New System.Drawing.Size(80, 28)
        Me.ButtonSave.Text = "保存"
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(373, 26)
        Me.CheckBox1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(134, 19)
        Me.CheckBox1.TabIndex = 59
        Me.CheckBox1.Text = "使用聊天室对象"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'ComboBoxTowho
        '
        Me.ComboBoxTowho.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ComboBoxTowho.FormattingEnabled = True
        Me.ComboBoxTowho.Location = New System.Drawing.Point(197, 22)
        Me.ComboBoxTowho.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.ComboBoxTowho.Name = "ComboBoxTowho"
        Me.ComboBoxTowho.Size = New System.Drawing.Size(153, 23)
        Me.ComboBoxTowho.TabIndex = 58
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(103, 28)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(82, 15)
        Me.Label1.TabIndex = 57
        Me.Label1.Text = "攻击对象："
        '
        'HostKey_Use9
        '
        Me.HostKey_Use9.AutoSize = True
        Me.HostKey_Use9.Location = New System.Drawing.Point(552, 346)
        Me.HostKey_Use9.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.HostKey_Use9.Name = "HostKey_Use9"
        Me.HostKey_Use9.Size = New System.Drawing.Size(59, 19)
        Me.HostKey_Use9.TabIndex = 56
        Me.HostKey_Use9.Text = "使用"
        Me.HostKey_Use9.UseVisualStyleBackColor = True
        '
        'HostKey_ActValue9
        '
        Me.HostKey_ActValue9.Location = New System.Drawing.Point(199, 344)
        Me.HostKey_ActValue9.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.HostKey_ActValue9.Name = "HostKey_ActValue9"
        Me.HostKey_ActValue9.Size = New System.Drawing.Size(344, 25)
        Me.HostKey_ActValue9.TabIndex = 55
        '
        'HostKey_KeyCode9
        '
        Me.HostKey_KeyCode9.Location = New System.Drawing.Point(99, 344)
        Me.HostKey_KeyCode9.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.HostKey_KeyCode9.Name = "HostKey_KeyCode9"
        Me.HostKey_KeyCode9.ReadOnly = True
        Me.HostKey_KeyCode9.Size = New System.Drawing.Size(95, 25)
        Me.HostKey_KeyCode9.TabIndex = 54
        Me.HostKey_KeyCode9.Tag = "D"
        Me.HostKey_KeyCode9.Text = "Alt+D"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(27, 348)
        Me.Label12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(67, 15)
        Me.Label12.TabIndex = 53
        Me.Label12.Text = "热键九："
        '
        'HostKey_Use8
        '
        Me.HostKey_Use8.AutoSize = True
        Me.HostKey_Use8.Location = New System.Drawing.Point(552, 312)
        Me.HostKey_Use8.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.HostKey_Use8.Name = "HostKey_Use8"
        Me.HostKey_Use8.Size = New System.Drawing.Size(59, 19)
        Me.HostKey_Use8.TabIndex = 52
        Me.HostKey_Use8.Text = "使用"
        Me.HostKey_Use8.UseVisualStyleBackColor = True
        '
        'HostKey_ActValue8
        '
        Me.HostKey_ActValue8.Location = New System.Drawing.Point(199, 310)
        Me.HostKey_ActValue8.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.HostKey_ActValue8.Name = "HostKey_ActValue8"
        Me.HostKey_ActValue8.Size = New System.Drawing.Size(344, 25)
        Me.HostKey_ActValue8.TabIndex = 51
        Me.HostKey_ActValue8.Text = "/配药$ 炸药"
        '
        'HostKey_KeyCode8
        '
        Me.HostKey_KeyCode8.Location = New System.Drawing.Point(99, 310)
        Me.HostKey_KeyCode8.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.HostKey_KeyCode8.Name = "HostKey_KeyCode8"
        Me.HostKey_KeyCode8.ReadOnly = True
        Me.HostKey_KeyCode8.Size = New System.Drawing.Size(95, 25)
        Me.HostKey_KeyCode8.TabIndex = 50
        Me.HostKey_KeyCode8.Tag = "C"
        Me.HostKey_KeyCode8.Text = "Alt+C"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(27, 314)
        Me.Label13.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(67, 15)
        Me.Label13.TabIndex = 49
        Me.Label13.Text = "热键八："
        '
        'HostKey_Use7
        '
        Me.HostKey_Use7.AutoSize = True
        Me.HostKey_Use7.Location = New System.Drawing.Point(552, 279)
        Me.HostKey_Use7.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.HostKey_Use7.Name = "HostKey_Use7"
        Me.HostKey_Use7.Size = New System.Drawing.Size(59, 19)
        Me.HostKey_Use7.TabIndex = 48
        Me.HostKey_Use7.Text = "使用"
        Me.HostKey_Use7.UseVisualStyleBackColor = True
        '
        'HostKey_ActValue7
        '
        Me.HostKey_ActValue7.Location = New System.Drawing.Point(199, 276)
        Me.HostKey_ActValue7.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.HostKey_ActValue7.Name = "HostKey_ActValue7"
        Me.HostKey_ActValue7.Size = New System.Drawing.Size(344, 25)
        Me.HostKey_ActValue7.TabIndex = 47
        Me.HostKey_ActValue7.Text = "/用卡$ 陷害卡"
        '
        'HostKey_KeyCode7
        '
        Me.HostKey_KeyCode7.Location = New System.Drawing.Point(99, 276)
        Me.HostKey_KeyCode7.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.HostKey_KeyCode7.Name = "HostKey_KeyCode7"
        Me.HostKey_KeyCode7.ReadOnly = True
        Me.HostKey_KeyCode7.Size = New System.Drawing.Size(95, 25)
        Me.HostKey_KeyCode7.TabIndex = 46
        Me.HostKey_KeyCode7.Tag = "J"
        Me.HostKey_KeyCode7.Text = "Alt+J"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(27, 280)
        Me.Label14.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(67, 15)
        Me.Label14.TabIndex = 45
        Me.Label14.Text = "热键七："
        '
        'Button1
        '
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Image = My.Resources.Resources._00924
        Me.Button1.Location = New System.Drawing.Point(619, 12)
        Me.Button1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(25, 24)
        Me.Button1.TabIndex = 44
        Me.Button1.UseVisualStyleBackColor = True
        '
        'HostKey_Use6
        '
        Me.HostKey_Use6.AutoSize = True
        Me.HostKey_Use6.Location = New System.Drawing.Point(552, 245)
        Me.HostKey_Use6.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.HostKey_Use6.Name = "HostKey_Use6"
        Me.HostKey_Use6.Size = New System.Drawing.Size(59, 19)
        Me.HostKey_Use6.TabIndex = 43
        Me.HostKey_Use6.Text = "使用"
        Me.HostKey_Use6.UseVisualStyleBackColor = True
        '
        'HostKey_ActValue6
        '
        Me.HostKey_ActValue6.Location = New System.Drawing.Point(199, 242)
        Me.HostKey_ActValue6.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.HostKey_ActValue6.Name = "HostKey_ActValue6"
        Me.HostKey_ActValue6.Size = New System.Drawing.Size(344, 25)
        Me.HostKey_ActValue6.TabIndex = 42
        Me.HostKey_ActValue6.Text = "/用卡$ 解除卡"
        '
        'HostKey_KeyCode6
        '
        Me.HostKey_KeyCode6.Location = New System.Drawing.Point(99, 242)
        Me.HostKey_KeyCode6.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.HostKey_KeyCode6.Name = "HostKey_KeyCode6"
        Me.HostKey_KeyCode6.ReadOnly = True
        Me.HostKey_KeyCode6.Size = New System.Drawing.Size(95, 25)
        Me.HostKey_KeyCode6.TabIndex = 41
        Me.HostKey_KeyCode6.Tag = "X"
        Me.HostKey_KeyCode6.Text = "Alt+X"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(27, 246)
        Me.Label11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(67, 15)
        Me.Label11.TabIndex = 40
        Me.Label11.Text = "热键六："
        '
        'HostKey_Use5
        '
        Me.HostKey_Use5.AutoSize = True
        Me.HostKey_Use5.Location = New System.Drawing.Point(552, 211)
        Me.HostKey_Use5.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.HostKey_Use5.Name = "HostKey_Use5"
        Me.HostKey_Use5.Size = New System.Drawing.Size(59, 19)
        Me.HostKey_Use5.TabIndex = 39
        Me.HostKey_Use5.Text = "使用"
        Me.HostKey_Use5.UseVisualStyleBackColor = True
        '
        'HostKey_ActValue5
        '
        Me.HostKey_ActValue5.Location = New System.Drawing.Point(199, 209)
        Me.HostKey_ActValue5.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.HostKey_ActValue5.Name = "HostKey_ActValue5"
        Me.HostKey_ActValue5.Size = New System.Drawing.Size(344, 25)
        Me.HostKey_ActValue5.TabIndex = 38
        Me.HostKey_ActValue5.Text = "/更换房间$ 打架切换房"
        '
        'HostKey_KeyCode5
        '
        Me.HostKey_KeyCode5.Location = New System.Drawing.Point(99, 209)
        Me.HostKey_KeyCode5.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.HostKey_KeyCode5.Name = "HostKey_KeyCode5"
        Me.HostKey_KeyCode5.ReadOnly = True
        Me.HostKey_KeyCode5.Size = New System.Drawing.Size(95, 25)
        Me.HostKey_KeyCode5.TabIndex = 37
        Me.HostKey_KeyCode5.Tag = "H"
        Me.HostKey_KeyCode5.Text = "Alt+H"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(27, 212)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(67, 15)
        Me.Label10.TabIndex = 36
        Me.Label10.Text = "热键五："
        '
        'HostKey_Use4
        '
        Me.HostKey_Use4.AutoSize = True
        Me.HostKey_Use4.Location = New System.Drawing.Point(552, 171)
        Me.HostKey_Use4.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.HostKey_Use4.Name = "HostKey_Use4"
        Me.HostKey_Use4.Size = New System.Drawing.Size(59, 19)
        Me.HostKey_Use4.TabIndex = 35
        Me.HostKey_Use4.Text = "使用"
        Me.HostKey_Use4.UseVisualStyleBackColor = True
        '
        'HostKey_Use3
        '
        Me.HostKey_Use3.AutoSize = True
        Me.HostKey_Use3.Location = New System.Drawing.Point(552, 144)
        Me.HostKey_Use3.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.HostKey_Use3.Name = "HostKey_Use3"
        Me.HostKey_Use3.Size = New System.Drawing.Size(59, 19)
        Me.HostKey_Use3.TabIndex = 34
        Me.HostKey_Use3.Text = "使用"
        Me.HostKey_Use3.UseVisualStyleBackColor = True
        '
        'HostKey_Use2
        '
        Me.HostKey_Use2.AutoSize = True
        Me.HostKey_Use2.Location = New System.Drawing.Point(552, 110)
        Me.HostKey_Use2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.HostKey_Use2.Name = "HostKey_Use2"
        Me.HostKey_Use2.Size = New System.Drawing.Size(59, 19)
        Me.HostKey_Use2.TabIndex = 33
        Me.HostKey_Use2.Text = "使用"
        Me.HostKey_Use2.UseVisualStyleBackColor = True
        '
        'HostKey_Use1
        '
        Me.HostKey_Use1.AutoSize = True
        Me.HostKey_Use1.Location = New System.Drawing.Point(552, 76)
        Me.HostKey_Use1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.HostKey_Use1.Name = "HostKey_Use1"
        Me.HostKey_Use1.Size = New System.Drawing.Size(59, 19)
        Me.HostKey_Use1.TabIndex = 32
        Me.HostKey_Use1.Text = "使用"
        Me.HostKey_Use1.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(207, 55)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(97, 15)
        Me.Label7.TabIndex = 31
        Me.Label7.Text = "执行的脚本："
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(103, 55)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(52, 15)
        Me.Label6.TabIndex = 30
        Me.Label6.Text = "键码："
        '
        'HostKey_ActValue4
        '
        Me.HostKey_ActValue4.Location = New System.Drawing.Point(199, 175)
        Me.HostKey_ActValue4.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.HostKey_ActValue4.Name = "HostKey_ActValue4"
        Me.HostKey_ActValue4.Size = New System.Drawing.Size(344, 25)
        Me.HostKey_ActValue4.TabIndex = 22
        Me.HostKey_ActValue4.Text = "/更换房间$ 江湖大厅"
        '
        'HostKey_ActValue3
        '
        Me.HostKey_ActValue3.Location = New System.Drawing.Point(199, 141)
        Me.HostKey_ActValue3.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.HostKey_ActValue3.Name = "HostKey_ActValue3"
        Me.HostKey_ActValue3.Size = New System.Drawing.Size(344, 25)
        Me.HostKey_ActValue3.TabIndex = 21
        Me.HostKey_ActValue3.Text = "/配药$ 吸血虫"
        '
        'HostKey_ActValue2
        '
        Me.HostKey_ActValue2.Location = New System.Drawing.Point(199, 108)
        Me.HostKey_ActValue2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.HostKey_ActValue2.Name = "HostKey_ActValue2"
        Me.HostKey_ActValue2.Size = New System.Drawing.Size(344, 25)
        Me.HostKey_ActValue2.TabIndex = 20
        Me.HostKey_ActValue2.Text = "/投掷$ 吸血神镖|100"
        '
        'HostKey_ActValue1
        '
        Me.HostKey_ActValue1.Location = New System.Drawing.Point(199, 74)
        Me.HostKey_ActValue1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.HostKey_ActValue1.Name = "HostKey_ActValue1"
        Me.HostKey_ActValue1.Size = New System.Drawing.Size(344, 25)
        Me.HostKey_ActValue1.TabIndex = 19
        Me.HostKey_ActValue1.Text = "/攻击$ ※神鬼乱舞※"
        '
        'HostKey_KeyCode4
        '
        Me.HostKey_KeyCode4.Location = New System.Drawing.Point(99, 175)
        Me.HostKey_KeyCode4.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.HostKey_KeyCode4.Name = "HostKey_KeyCode4"
        Me.HostKey_KeyCode4.ReadOnly = True
        Me.HostKey_KeyCode4.Size = New System.Drawing.Size(95, 25)
        Me.HostKey_KeyCode4.TabIndex = 10
        Me.HostKey_KeyCode4.Tag = "T"
        Me.HostKey_KeyCode4.Text = "Alt+T"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(27, 179)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(67, 15)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "热键四："
        '
        'HostKey_KeyCode3
        '
        Me.HostKey_KeyCode3.Location = New System.Drawing.Point(99, 141)
        Me.HostKey_KeyCode3.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.HostKey_KeyCode3.Name = "HostKey_KeyCode3"
        Me.HostKey_KeyCode3.ReadOnly = True
        Me.HostKey_KeyCode3.Size = New System.Drawing.Size(95, 25)
        Me.HostKey_KeyCode3.TabIndex = 8
        Me.HostKey_KeyCode3.Tag = "S"
        Me.HostKey_KeyCode3.Text = "Alt+S"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(27, 145)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(67, 15)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "热键三："
        '
        'HostKey_KeyCode2
        '
        Me.HostKey_KeyCode2.Location = New System.Drawing.Point(99, 108)
        Me.HostKey_KeyCode2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.HostKey_KeyCode2.Name = "HostKey_KeyCode2"
        Me.HostKey_KeyCode2.ReadOnly = True
        Me.HostKey_KeyCode2.Size = New System.Drawing.Size(95, 25)
        Me.HostKey_KeyCode2.TabIndex = 6
        Me.HostKey_KeyCode2.Tag = "A"
        Me.HostKey_KeyCode2.Text = "Alt+A"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(27, 111)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(67, 15)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "热键二："
        '
        'HostKey_KeyCode1
        '
        Me.HostKey_KeyCode1.Location = New System.Drawing.Point(99, 74)
        Me.HostKey_KeyCode1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.HostKey_KeyCode1.Name = "HostKey_KeyCode1"
        Me.HostKey_KeyCode1.ReadOnly = True
        Me.HostKey_KeyCode1.Size = New System.Drawing.Size(95, 25)
        Me.HostKey_KeyCode1.TabIndex = 4
        Me.HostKey_KeyCode1.Tag = "Q"
        Me.HostKey_KeyCode1.Text = "Alt+Q"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(27, 78)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(67, 15)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "热键一："
        '
        'StatusStrip1
        '
        Me.StatusStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 401)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Padding = New System.Windows.Forms.Padding(1, 0, 19, 0)
        Me.StatusStrip1.Size = New System.Drawing.Size(687, 24)
        Me.StatusStrip1.TabIndex = 2
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.AutoSize = False
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(480, 19)
        '
        'UserScriptCtr
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Name = "UserScriptCtr"
        Me.Size = New System.Drawing.Size(687, 425)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents HostKey_KeyCode2 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents HostKey_KeyCode1 As System.Windows.Forms.TextBox
    Friend WithEvents HostKey_KeyCode4 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents HostKey_KeyCode3 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents HostKey_ActValue4 As System.Windows.Forms.TextBox
    Friend WithEvents HostKey_ActValue3 As System.Windows.Forms.TextBox
    Friend WithEvents HostKey_ActValue2 As System.Windows.Forms.TextBox
    Friend WithEvents HostKey_ActValue1 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents HostKey_Use4 As System.Windows.Forms.CheckBox
    Friend WithEvents HostKey_Use3 As System.Windows.Forms.CheckBox
    Friend WithEvents HostKey_Use2 As System.Windows.Forms.CheckBox
    Friend WithEvents HostKey_Use1 As System.Windows.Forms.CheckBox
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents HostKey_Use6 As System.Windows.Forms.CheckBox
    Friend WithEvents HostKey_ActValue6 As System.Windows.Forms.TextBox
    Friend WithEvents HostKey_KeyCode6 As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents HostKey_Use5 As System.Windows.Forms.CheckBox
    Friend WithEvents HostKey_ActValue5 As System.Windows.Forms.TextBox
    Friend WithEvents HostKey_KeyCode5 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents HostKey_Use9 As System.Windows.Forms.CheckBox
    Friend WithEvents HostKey_ActValue9 As System.Windows.Forms.TextBox
    Friend WithEvents HostKey_KeyCode9 As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents HostKey_Use8 As System.Windows.Forms.CheckBox
    Friend WithEvents HostKey_ActValue8 As System.Windows.Forms.TextBox
    Friend WithEvents HostKey_KeyCode8 As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents HostKey_Use7 As System.Windows.Forms.CheckBox
    Friend WithEvents HostKey_ActValue7 As System.Windows.Forms.TextBox
    Friend WithEvents HostKey_KeyCode7 As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxTowho As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonSave As System.Windows.Forms.Button

End Class
