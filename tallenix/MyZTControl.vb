' A draggable panel that shows five character stats as value/maximum and sends typed commands
' through the chat window held in formchat. Loading the control starts a background thread that,
' while the panel is visible and formchat is set, fetches a page through formchat every five
' seconds. The thread cuts out a script block and hands it to the UI thread via Invoke, and GetVal
' then parses it into the labels. Showing or hiding the panel also writes a "1" or "0" flag
' through ini_r_w.
Option Explicit On
Imports System.Windows.Forms
Imports System.Drawing


''===============
Public Class MyZTControl
    Inherits System.Windows.Forms.UserControl
    '==============
#Region "====拖动应用窗体的房间"
    ''' <summary>
    ''' Set only on a left-button press and cleared on any mouse-up; MouseMove repositions the
    ''' control only while it is true.
    ''' </summary>
    Dim isMouseDown As Boolean = False
    Private FormLocation As Point     '窗体的位置
    Private mouseOffset As Point      '鼠标的按下位置
    Public Newlocation As System.Drawing.Point

#End Region
    '//===================================
    Public WindowStutse As String = "底部"
    Public formchat As FormChat

    ''=======================================================================
    Sub New()


        ''==============================================
        InitializeComponent()
        ''==========================

        ' 在 InitializeComponent() 调用之后添加任何初始化。

    End Sub


    Private Sub MyZTControl_DoubleClick(sender As Object, e As System.EventArgs) Handles Me.DoubleClick
        ZtHide()
    End Sub


    Private Sub MyZTControl_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        '鼠标按下了，记录当前的按下状态，以及该位置。
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Me.isMouseDown = True
            ' The start location and the screen cursor position are both kept, so each move is
            ' computed from the press point rather than added step by step. Example: control at
            ' (10,10), pressed at (100,200), cursor now at (130,190) gives offsets (-30,10) and a
            ' new location of (40,0).
            Me.FormLocation = Me.Location
            Me.mouseOffset = MousePosition
        End If
    End Sub

    Private Sub MyZTControl_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        '窗体移动的方法。
        Dim offsetX As Integer = 0
        Dim offsetY As Integer = 0
        If isMouseDown Then
            Try
                offsetX = mouseOffset.X - MousePosition.X
                offsetY = mouseOffset.Y - MousePosition.Y
                Dim p As New Point(Me.FormLocation.X - offsetX, Me.FormLocation.Y - offsetY)
                Me.Location = p
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub MyZTControl_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        '鼠标松开，停止移动。
        isMouseDown = False
    End Sub

    Private Sub PictureBox1_Click(sender As Object, e As System.EventArgs)

    End Sub
    Private Sub MyZTControl_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ''===========，启动==============
        Dim t As New System.Threading.Thread(AddressOf ZtRun)
        t.IsBackground = True
        ' As a background thread it does not keep the process running once the application's
        ' foreground threads end.
        t.Start()
    End Sub

    ' Reads the status page every five seconds while the panel is shown in the chat window (the
    ' one that sets formchat), until runstate is cleared.
    Private Sub ZtRun()
        Do While runstate
            If Me.Visible And formchat IsNot Nothing Then GetJHZThtml()
            System.Threading.Thread.Sleep(5000)
        Loop
    End Sub

    ''' <summary>
    ''' Clearing this ends the polling loop after at most one more five-second sleep.
    ''' </summary>
    Public runstate As Boolean = True
    Public Sub GetZt()

    End Sub



    Delegate Sub SetZt(ByVal html As String)

    Public Sub GetJHZThtml()
        Dim html As String = ""
        Dim i1, i2 As Long
        html = formchat.SockExe2("/chat/zt.asp", "GET", "", "", "", 3)
        i1 = 0 : i2 = 0

        ' InStr is 1-based and returns 0 when the marker is missing, which skips the update;
        ' CompareMethod.Text ignores case.
        i1 = InStr(html, "<script Language=Javascript>var jh_tl,jh_tlj,jh_nl,jh_nlj,jh_wg,jh_wgj,jh_fy,jh_fyj,jh_gj,jh_gjj;", CompareMethod.Text)
        If i1 > 0 Then
            ' Moves i1 to the first character after the marker, so the Mid below takes only the
            ' assignments before "</script>".
            i1 = i1 + Len("<script Language=Javascript>var jh_tl,jh_tlj,jh_nl,jh_nlj,jh_wg,jh_wgj,jh_fy,jh_fyj,jh_gj,jh_gjj;")
            i2 = InStr(i1, html, "</script>", CompareMethod.Text)
            If i2 > 0 Then
                Try
                    Dim html2 As String
                    html2 = Mid(html, i1, i2 - i1)
                    If html2 <> "" Then
                        ' Invoke runs SetZt2 on the UI thread and waits for it; any exception it
                        ' raises is swallowed by the empty Catch.
                        Me.Invoke(New SetZt(AddressOf SetZt2), New Object() {html2})
                    End If

                Catch ex As Exception
                End Try
            End If
        End If
    End Sub

    ' html holds the page's "jh_tl=…;jh_tlj=…;…" values, each shown as value/maximum.
    Public Sub SetZt2(ByVal html As String)
        ' A key that is missing yields an empty string, so a label can read "体力：/".
        Label1.Text = "体力：" & GetVal(html, "jh_tl") & "/" & GetVal(html, "jh_tlj")
        Label2.Text = "内力：" & GetVal(html, "jh_nl") & "/" & GetVal(html, "jh_nlj")
        Label3.Text = "武功：" & GetVal(html, "jh_wg") & "/" & GetVal(html, "jh_wgj")
        Label4.Text = "攻击：" & GetVal(html, "jh_gj") & "/" & GetVal(html, "jh_gjj")
        Label5.Text = "防御：" & GetVal(html, "jh_fy") & "/" & GetVal(html, "jh_fyj")
    End Sub

    Public Function GetVal(ByVal html As String, ByVal key As String) As String
        Dim ret As String = ""
        ' Wrapping in semicolons lets the first key match ";key=" and gives the last value a
        ' terminator. Example: "jh_tl=80;jh_tlj=100" becomes ";jh_tl=80;jh_tlj=100;", the match is
        ' at 1, i1 is 8, i2 is 10, and the result is "80". Including "=" stops "jh_tl" from
        ' matching "jh_tlj".
        html = ";" & html & ";"
        Dim i1, i2 As Long
        Try
            i1 = 0 : i2 = 0
            i1 = InStr(html, ";" & key & "=", CompareMethod.Text)
            If i1 > 0 Then
                i1 = i1 + Len(";" & key & "=")
                i2 = InStr(i1, html, ";", CompareMethod.Text)
                ' For an empty value such as "jh_tl=;", i2 equals i1, so "" is returned.
                If i2 > 0 And i2 > i1 Then
                    ret = Trim(Mid(html, i1, i2 - i1))
                End If
            End If
        Catch ex As Exception
        End Try
        Return ret
    End Function

    Public Sub ZtShow()
        Me.Visible = True
        ini_r_w("", OL.name & "_zt_window_show", "", "1", 1)
    End Sub

    Public Sub ZtHide()
        Me.Visible = False
        ini_r_w("", OL.name & "_zt_window_show", "", "0", 1)
    End Sub


    Public Sub Addmsg(msg As String)
        formchat.Show_alertMessOK2(msg)
    End Sub
    Sub Docmd(ByVal sy As String)
        Dim yh As String = Trim(formchat.ComboBox1.Text)
        ' The "%%" placeholder needs a chosen user, so a blank or "大家" selection is refused.
        ' Commands without "%%" are sent either way.
        If (yh = "" Or yh = "大家") And InStr(sy, "%%", CompareMethod.Binary) > 0 Then
            Addmsg("不能对大家操作")
            Exit Sub
        End If
        ' Every "%%" is replaced, with case-sensitive matching. Example: "打 %%" with "张三" selected
        ' becomes "打 张三".
        sy = Replace(sy, "%%", yh, 1, -1, CompareMethod.Binary)
        formchat.BackWork(sy)
    End Sub

    Private Sub Button6_Click(sender As Object, e As System.EventArgs)

    End Sub

    Private Sub Button1_Click(sender As Object, e As System.EventArgs) Handles Button1.Click
        Docmd(TextBox1.Text)
    End Sub
End Class
''===========
