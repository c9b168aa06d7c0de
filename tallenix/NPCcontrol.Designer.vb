<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NPCcontrol
    Inherits System.Windows.Forms.UserControl

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.liaotianF = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBoxWg = New System.Windows.Forms.TextBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.liaotianF.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.SuspendLayout()
        '
        'liaotianF
        '
        Me.liaotianF.Controls.Add(Me.TabPage1)
        Me.liaotianF.Controls.Add(Me.TabPage2)
        Me.liaotianF.Location = New System.Drawing.Point(6, 6)
        Me.liaotianF.Name = "liaotianF"
        Me.liaotianF.Size = New System.Drawing.Size(606, 432)
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.CheckBox1)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Text = "NPC"
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(16, 16)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Text = "后台拾取NPC物品、修理、补给"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Label1)
        Me.TabPage2.Controls.Add(Me.TextBoxWg)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Text = "任务"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "任务武功："
        '
        'TextBoxWg
        '
        Me.TextBoxWg.Location = New System.Drawing.Point(100, 16)
        Me.TextBoxWg.Name = "TextBoxWg"
        Me.TextBoxWg.Size = New System.Drawing.Size(200, 25)
        '
        'Timer1
        '
        Me.Timer1.Interval = 3000
        '
        'NPCcontrol
        '
        Me.Controls.Add(Me.liaotianF)
        Me.Name = "NPCcontrol"
        Me.Size = New System.Drawing.Size(620, 446)
        Me.liaotianF.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents liaotianF As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBoxWg As System.Windows.Forms.TextBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
End Class
