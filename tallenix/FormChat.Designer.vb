<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormChat
    Inherits System.Windows.Forms.Form

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormChat))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.DongwuControl1 = New tallenix.dongwuControl()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.CheckBoxBGsend = New System.Windows.Forms.CheckBox()
        Me.ButtonGetHtml = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.LabelMsg = New System.Windows.Forms.Label()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.ComboBox3 = New System.Windows.Forms.ComboBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.PanelWeb = New System.Windows.Forms.Panel()
        Me.UserScriptCtr1 = New tallenix.UserScriptCtr()
        Me.ShowMessControl1 = New tallenix.ShowMessControl()
        Me.NpCcontrol1 = New tallenix.NPCcontrol()
        Me.webbe = New AxSHDocVw.AxWebBrowser()
        Me.MyZTControl1 = New tallenix.MyZTControl()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.UserAutoHtml1 = New tallenix.UserAutoHtml()
        Me.CheckBox_Htm_Auto = New System.Windows.Forms.CheckBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.ButtonGo = New System.Windows.Forms.Button()
        Me.ComboBoxAddr = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.PanelWeb.SuspendLayout()
        CType(Me.webbe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.DongwuControl1)
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Controls.Add(Me.PanelWeb)
        Me.Panel1.Location = New System.Drawing.Point(7, 41)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1457, 570)
        Me.Panel1.TabIndex = 2
        '
        'DongwuControl1
        '
        Me.DongwuControl1.BackColor = System.Drawing.SystemColors.Menu
        Me.DongwuControl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DongwuControl1.Location = New System.Drawing.Point(941, 120)
        Me.DongwuControl1.Name = "DongwuControl1"
        Me.DongwuControl1.Size = New System.Drawing.Size(581, 511)
        Me.DongwuControl1.TabIndex = 7
        Me.DongwuControl1.Visible = False
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.LightGray
        Me.Panel3.Controls.Add(Me.Button5)
        Me.Panel3.Controls.Add(Me.TextBox2)
        Me.Panel3.Controls.Add(Me.Button7)
        Me.Panel3.Controls.Add(Me.CheckBoxBGsend)
        Me.Panel3.Controls.Add(Me.ButtonGetHtml)
        Me.Panel3.Controls.Add(Me.Button9)
        Me.Panel3.Controls.Add(Me.Button8)
        Me.Panel3.Controls.Add(Me.TextBox1)
        Me.Panel3.Controls.Add(Me.LabelMsg)
        Me.Panel3.Controls.Add(Me.Button6)
        Me.Panel3.Controls.Add(Me.Button4)
        Me.Panel3.Controls.Add(Me.Label4)
        Me.Panel3.Controls.Add(Me.CheckBox3)
        Me.Panel3.Controls.Add(Me.ComboBox3)
        Me.Panel3.Controls.Add(Me.CheckBox1)
        Me.Panel3.Controls.Add(Me.Label2)
        Me.Panel3.Controls.Add(Me.ComboBox1)
        Me.Panel3.Location = New System.Drawing.Point(15, 526)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1439, 40)
        Me.Panel3.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.Panel3, "双击这个条。。。")
        Me.Panel3.Visible = False
        '
        'Button5
        '
        Me.Button5.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button5.ForeColor = System.Drawing.Color.Black
        Me.Button5.Location = New System.Drawing.Point(818, 6)
        Me.Button5.Margin = New System.Windows.Forms.Padding(4)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(49, 29)
        Me.Button5.TabIndex = 26
        Me.Button5.Text = "打架"
        Me.ToolTip1.SetToolTip(Me.Button5, "双击任务控件的蓝边可以快速隐藏")
        Me.Button5.UseVisualStyleBackColor = True
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(467, 6)
        Me.TextBox2.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(37, 25)
        Me.TextBox2.TabIndex = 25
        Me.TextBox2.Text = "99"
        Me.ToolTip1.SetToolTip(Me.TextBox2, "重复发言的次数")
        '
        'Button7
        '
        Me.Button7.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button7.Location = New System.Drawing.Point(636, 6)
        Me.Button7.Margin = New System.Windows.Forms.Padding(4)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(57, 29)
        Me.Button7.TabIndex = 18
        Me.Button7.Text = "发言"
        Me.ToolTip1.SetToolTip(Me.Button7, "发送内容")
        Me.Button7.UseVisualStyleBackColor = True
        '
        'CheckBoxBGsend
        '
        Me.CheckBoxBGsend.Location = New System.Drawing.Point(576, 11)
        Me.CheckBoxBGsend.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBoxBGsend.Name = "CheckBoxBGsend"
        Me.CheckBoxBGsend.Size = New System.Drawing.Size(64, 20)
        Me.CheckBoxBGsend.TabIndex = 23
        Me.CheckBoxBGsend.Text = "后台"
        Me.ToolTip1.SetToolTip(Me.CheckBoxBGsend, "如果选中，将从后台发送，不会弹窗")
        Me.CheckBoxBGsend.UseVisualStyleBackColor = True
        '
        'ButtonGetHtml
        '
        Me.ButtonGetHtml.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ButtonGetHtml.Location = New System.Drawing.Point(964, 4)
        Me.ButtonGetHtml.Margin = New System.Windows.Forms.Padding(4)
        Me.ButtonGetHtml.Name = "ButtonGetHtml"
        Me.ButtonGetHtml.Size = New System.Drawing.Size(40, 29)
        Me.ButtonGetHtml.TabIndex = 22
        Me.ButtonGetHtml.Text = "取"
        Me.ButtonGetHtml.UseVisualStyleBackColor = True
        Me.ButtonGetHtml.Visible = False
        '
        'Button9
        '
        Me.Button9.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button9.Location = New System.Drawing.Point(1084, 4)
        Me.Button9.Margin = New System.Windows.Forms.Padding(4)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(64, 31)
        Me.Button9.TabIndex = 21
        Me.Button9.Text = "轻功"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'Button8
        '
        Me.Button8.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button8.Location = New System.Drawing.Point(1012, 4)
        Me.Button8.Margin = New System.Windows.Forms.Padding(4)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(64, 31)
        Me.Button8.TabIndex = 20
        Me.Button8.Text = "拼命"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(421, 6)
        Me.TextBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(37, 25)
        Me.TextBox1.TabIndex = 17
        Me.TextBox1.Text = "3"
        Me.ToolTip1.SetToolTip(Me.TextBox1, "重复发言的时间，不能小于3秒")
        '
        'LabelMsg
        '
        Me.LabelMsg.Location = New System.Drawing.Point(1156, 10)
        Me.LabelMsg.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelMsg.Name = "LabelMsg"
        Me.LabelMsg.Size = New System.Drawing.Size(267, 16)
        Me.LabelMsg.TabIndex = 15
        '
        'Button6
        '
        Me.Button6.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button6.ForeColor = System.Drawing.Color.Black
        Me.Button6.Location = New System.Drawing.Point(759, 6)
        Me.Button6.Margin = New System.Windows.Forms.Padding(4)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(49, 29)
        Me.Button6.TabIndex = 12
        Me.Button6.Text = "任务"
        Me.ToolTip1.SetToolTip(Me.Button6, "双击任务控件的蓝边可以快速隐藏")
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button4.Location = New System.Drawing.Point(701, 6)
        Me.Button4.Margin = New System.Windows.Forms.Padding(4)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(49, 29)
        Me.Button4.TabIndex = 9
        Me.Button4.Text = "热键"
        Me.ToolTip1.SetToolTip(Me.Button4, "攻击的热键")
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(144, 12)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(30, 15)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "说:"
        '
        'CheckBox3
        '
        Me.CheckBox3.Location = New System.Drawing.Point(513, 11)
        Me.CheckBox3.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(64, 20)
        Me.CheckBox3.TabIndex = 7
        Me.CheckBox3.Text = "自动"
        Me.ToolTip1.SetToolTip(Me.CheckBox3, "自动重复发言，你懂的")
        Me.CheckBox3.UseVisualStyleBackColor = True
        '
        'ComboBox3
        '
        Me.ComboBox3.Location = New System.Drawing.Point(177, 8)
        Me.ComboBox3.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(237, 23)
        Me.ComboBox3.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.ComboBox3, "说话的内容，按回车保存")
        '
        'CheckBox1
        '
        Me.CheckBox1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.CheckBox1.Location = New System.Drawing.Point(888, 11)
        Me.CheckBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(49, 20)
        Me.CheckBox1.TabIndex = 4
        Me.CheckBox1.Text = "图"
        Me.ToolTip1.SetToolTip(Me.CheckBox1, "显示图片")
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 12)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(30, 15)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "对:"
        '
        'ComboBox1
        '
        Me.ComboBox1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(39, 8)
        Me.ComboBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(96, 23)
        Me.ComboBox1.TabIndex = 0
        Me.ComboBox1.Text = "大家"
        Me.ToolTip1.SetToolTip(Me.ComboBox1, "说话对象，按回车保存,可以输入敌人名字，点选后偷袭")
        '
        'PanelWeb
        '
        Me.PanelWeb.Controls.Add(Me.UserScriptCtr1)
        Me.PanelWeb.Controls.Add(Me.ShowMessControl1)
        Me.PanelWeb.Controls.Add(Me.NpCcontrol1)
        Me.PanelWeb.Controls.Add(Me.MyZTControl1)
        Me.PanelWeb.Controls.Add(Me.webbe)
        Me.PanelWeb.Location = New System.Drawing.Point(4, 4)
        Me.PanelWeb.Margin = New System.Windows.Forms.Padding(4)
        Me.PanelWeb.Name = "PanelWeb"
        Me.PanelWeb.Size = New System.Drawing.Size(849, 488)
        Me.PanelWeb.TabIndex = 4
        '
        'UserScriptCtr1
        '
        Me.UserScriptCtr1.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.UserScriptCtr1.Location = New System.Drawing.Point(199, 199)
        Me.UserScriptCtr1.Margin = New System.Windows.Forms.Padding(5)
        Me.UserScriptCtr1.MyKeyBoardHook = Nothing
        Me.UserScriptCtr1.Name = "UserScriptCtr1"
        Me.UserScriptCtr1.Size = New System.Drawing.Size(147, 156)
        Me.UserScriptCtr1.TabIndex = 1
        Me.UserScriptCtr1.Visible = False
        '
        'ShowMessControl1
        '
        Me.ShowMessControl1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ShowMessControl1.Location = New System.Drawing.Point(4, 4)
        Me.ShowMessControl1.Margin = New System.Windows.Forms.Padding(5)
        Me.ShowMessControl1.Name = "ShowMessControl1"
        Me.ShowMessControl1.Size = New System.Drawing.Size(384, 81)
        Me.ShowMessControl1.TabIndex = 3
        Me.ShowMessControl1.Visible = False
        '
        'NpCcontrol1
        '
        Me.NpCcontrol1.BackColor = System.Drawing.SystemColors.Menu
        Me.NpCcontrol1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.NpCcontrol1.Location = New System.Drawing.Point(199, 4)
        Me.NpCcontrol1.Margin = New System.Windows.Forms.Padding(5)
        Me.NpCcontrol1.Name = "NpCcontrol1"
        Me.NpCcontrol1.Size = New System.Drawing.Size(620, 446)
        Me.NpCcontrol1.TabIndex = 6
        Me.NpCcontrol1.Visible = False
        '
        'webbe
        '
        Me.webbe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.webbe.Enabled = True
        Me.webbe.Location = New System.Drawing.Point(0, 0)
        Me.webbe.Margin = New System.Windows.Forms.Padding(4)
        Me.webbe.OcxState = CType(resources.GetObject("webbe.OcxState"), System.Windows.Forms.AxHost.State)
        Me.webbe.Size = New System.Drawing.Size(849, 488)
        Me.webbe.TabIndex = 4
        '
        'MyZTControl1
        '
        Me.MyZTControl1.BackColor = System.Drawing.Color.LightGray
        Me.MyZTControl1.Location = New System.Drawing.Point(157, 42)
        Me.MyZTControl1.Margin = New System.Windows.Forms.Padding(5)
        Me.MyZTControl1.Name = "MyZTControl1"
        Me.MyZTControl1.Size = New System.Drawing.Size(628, 370)
        Me.MyZTControl1.TabIndex = 5
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.CheckBox2)
        Me.Panel2.Controls.Add(Me.TextBox3)
        Me.Panel2.Controls.Add(Me.UserAutoHtml1)
        Me.Panel2.Controls.Add(Me.CheckBox_Htm_Auto)
        Me.Panel2.Controls.Add(Me.Button3)
        Me.Panel2.Controls.Add(Me.Button2)
        Me.Panel2.Controls.Add(Me.Button1)
        Me.Panel2.Controls.Add(Me.ButtonGo)
        Me.Panel2.Controls.Add(Me.ComboBoxAddr)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Location = New System.Drawing.Point(7, 618)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1437, 174)
        Me.Panel2.TabIndex = 3
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(875, 6)
        Me.CheckBox2.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(59, 19)
        Me.CheckBox2.TabIndex = 27
        Me.CheckBox2.Text = "闯塔"
        Me.CheckBox2.UseVisualStyleBackColor = True
        Me.CheckBox2.Visible = False
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(716, 4)
        Me.TextBox3.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(37, 25)
        Me.TextBox3.TabIndex = 26
        Me.TextBox3.Text = "0"
        Me.ToolTip1.SetToolTip(Me.TextBox3, "重复发言的次数")
        '
        'UserAutoHtml1
        '
        Me.UserAutoHtml1.Location = New System.Drawing.Point(15, 38)
        Me.UserAutoHtml1.Margin = New System.Windows.Forms.Padding(5)
        Me.UserAutoHtml1.Name = "UserAutoHtml1"
        Me.UserAutoHtml1.Size = New System.Drawing.Size(937, 136)
        Me.UserAutoHtml1.TabIndex = 7
        '
        'CheckBox_Htm_Auto
        '
        Me.CheckBox_Htm_Auto.AutoSize = True
        Me.CheckBox_Htm_Auto.Location = New System.Drawing.Point(967, 6)
        Me.CheckBox_Htm_Auto.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox_Htm_Auto.Name = "CheckBox_Htm_Auto"
        Me.CheckBox_Htm_Auto.Size = New System.Drawing.Size(59, 19)
        Me.CheckBox_Htm_Auto.TabIndex = 6
        Me.CheckBox_Htm_Auto.Text = "展开"
        Me.CheckBox_Htm_Auto.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(768, 2)
        Me.Button3.Margin = New System.Windows.Forms.Padding(4)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(85, 26)
        Me.Button3.TabIndex = 5
        Me.Button3.Text = "取源码"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.Location = New System.Drawing.Point(591, 5)
        Me.Button2.Margin = New System.Windows.Forms.Padding(4)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(44, 24)
        Me.Button2.TabIndex = 4
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(651, 5)
        Me.Button1.Margin = New System.Windows.Forms.Padding(4)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(44, 24)
        Me.Button1.TabIndex = 3
        Me.Button1.UseVisualStyleBackColor = True
        '
        'ButtonGo
        '
        Me.ButtonGo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ButtonGo.Image = CType(resources.GetObject("ButtonGo.Image"), System.Drawing.Image)
        Me.ButtonGo.Location = New System.Drawing.Point(528, 5)
        Me.ButtonGo.Margin = New System.Windows.Forms.Padding(4)
        Me.ButtonGo.Name = "ButtonGo"
        Me.ButtonGo.Size = New System.Drawing.Size(44, 24)
        Me.ButtonGo.TabIndex = 2
        Me.ButtonGo.UseVisualStyleBackColor = True
        '
        'ComboBoxAddr
        '
        Me.ComboBoxAddr.FormattingEnabled = True
        Me.ComboBoxAddr.Location = New System.Drawing.Point(59, 5)
        Me.ComboBoxAddr.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBoxAddr.Name = "ComboBoxAddr"
        Me.ComboBoxAddr.Size = New System.Drawing.Size(457, 23)
        Me.ComboBoxAddr.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(4, 11)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(52, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "地址："
        '
        'Timer1
        '
        Me.Timer1.Interval = 950
        '
        'Timer2
        '
        Me.Timer2.Interval = 500
        '
        'Timer3
        '
        Me.Timer3.Interval = 15000
        '
        'FormChat
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1480, 834)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "FormChat"
        Me.Text = "新窗口"
        Me.Panel1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.PanelWeb.ResumeLayout(False)
        CType(Me.webbe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel

    Public Sub New()
        InitializeComponent()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents ButtonGo As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
