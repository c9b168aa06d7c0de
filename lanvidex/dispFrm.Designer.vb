<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dispFrm
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader()
        Me.ButtonShow = New System.Windows.Forms.Button()
        Me.ButtonLogin = New System.Windows.Forms.Button()
        Me.ButtonChat = New System.Windows.Forms.Button()
        Me.ButtonControl = New System.Windows.Forms.Button()
        Me.ButtonZt = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'ListView1
        '
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3})
        Me.ListView1.FullRowSelect = True
        Me.ListView1.HideSelection = False
        Me.ListView1.Location = New System.Drawing.Point(12, 12)
        Me.ListView1.MultiSelect = False
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(460, 300)
        Me.ListView1.View = System.Windows.Forms.View.Details
        Me.ColumnHeader1.Text = "账号"
        Me.ColumnHeader1.Width = 140
        Me.ColumnHeader2.Text = "存点时间"
        Me.ColumnHeader2.Width = 140
        Me.ColumnHeader3.Text = "登录"
        Me.ColumnHeader3.Width = 140
        '
        'Buttons
        '
        Me.ButtonShow.Location = New System.Drawing.Point(12, 320)
        Me.ButtonShow.Size = New System.Drawing.Size(100, 28)
        Me.ButtonShow.Text = "显示窗口"
        Me.ButtonLogin.Location = New System.Drawing.Point(128, 320)
        Me.ButtonLogin.Size = New System.Drawing.Size(100, 28)
        Me.ButtonLogin.Text = "登录"
        Me.ButtonChat.Location = New System.Drawing.Point(244, 320)
        Me.ButtonChat.Size = New System.Drawing.Size(100, 28)
        Me.ButtonChat.Text = "聊天窗口"
        Me.ButtonControl.Location = New System.Drawing.Point(360, 320)
        Me.ButtonControl.Size = New System.Drawing.Size(100, 28)
        Me.ButtonControl.Text = "控制中心"
        Me.ButtonZt.Location = New System.Drawing.Point(360, 354)
        Me.ButtonZt.Size = New System.Drawing.Size(100, 28)
        Me.ButtonZt.Text = "状态"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 360)
        Me.Label3.Name = "Label3"
        '
        'dispFrm
        '
        Me.ClientSize = New System.Drawing.Size(484, 390)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.ButtonShow)
        Me.Controls.Add(Me.ButtonLogin)
        Me.Controls.Add(Me.ButtonChat)
        Me.Controls.Add(Me.ButtonControl)
        Me.Controls.Add(Me.ButtonZt)
        Me.Controls.Add(Me.Label3)
        Me.Name = "dispFrm"
        Me.Text = "我爱江湖"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ButtonShow As System.Windows.Forms.Button
    Friend WithEvents ButtonLogin As System.Windows.Forms.Button
    Friend WithEvents ButtonChat As System.Windows.Forms.Button
    Friend WithEvents ButtonControl As System.Windows.Forms.Button
    Friend WithEvents ButtonZt As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
End Class
