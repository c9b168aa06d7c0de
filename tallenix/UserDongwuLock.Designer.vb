<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserDongwuLock
    Inherits System.Windows.Forms.UserControl

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.Button15 = New System.Windows.Forms.Button()
        Me.Button16 = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "目标："
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(64, 10)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(200, 25)
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 280)
        Me.Label2.Name = "Label2"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(280, 6)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(100, 32)
        Me.Button1.Text = "体力查看"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(10, 50)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(120, 32)
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(140, 50)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(120, 32)
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(270, 50)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(120, 32)
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(10, 90)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(120, 32)
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(140, 90)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(120, 32)
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(270, 90)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(120, 32)
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(10, 130)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(120, 32)
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(140, 130)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(120, 32)
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(270, 130)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(120, 32)
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(10, 170)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(120, 32)
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(140, 170)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(120, 32)
        '
        'Button13
        '
        Me.Button13.Location = New System.Drawing.Point(270, 170)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(120, 32)
        '
        'Button14
        '
        Me.Button14.Location = New System.Drawing.Point(10, 230)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(120, 32)
        Me.Button14.Text = "回房"
        '
        'Button15
        '
        Me.Button15.Location = New System.Drawing.Point(140, 230)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(120, 32)
        Me.Button15.Text = "换房"
        '
        'Button16
        '
        Me.Button16.Location = New System.Drawing.Point(270, 230)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(120, 32)
        Me.Button16.Text = "回房设置"
        '
        'Timer1
        '
        Me.Timer1.Interval = 5000
        '
        'UserDongwuLock
        '
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.Button8)
        Me.Controls.Add(Me.Button9)
        Me.Controls.Add(Me.Button10)
        Me.Controls.Add(Me.Button11)
        Me.Controls.Add(Me.Button12)
        Me.Controls.Add(Me.Button13)
        Me.Controls.Add(Me.Button14)
        Me.Controls.Add(Me.Button15)
        Me.Controls.Add(Me.Button16)
        Me.Name = "UserDongwuLock"
        Me.Size = New System.Drawing.Size(548, 467)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents Button16 As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
End Class
