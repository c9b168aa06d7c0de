''' <summary>
''' Loads two dongwu settings from the ini store into text boxes, then on Button1 saves them,
''' reinitialises dongwulock, sends it an ini command and closes.
''' </summary>
Public Class FormHuifangSet

    ''' <summary>
    ''' Must be assigned before Button1 is clicked.
    ''' </summary>
    Public dongwulock As tallenix.UserDongwuLock
    Private Sub FormHuifangSet_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TextBox1.Text = CStr(ini_r("dongwu_huifang", ""))
        TextBox2.Text = CStr(ini_r("dongwu_huanfang", ""))
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ini_r_w("", "dongwu_huifang", "0", TextBox1.Text, 1)
        ini_r_w("", "dongwu_huanfang", "0", TextBox2.Text, 1)
        dongwulock.huifangInit()
        dongwulock.sendAllCmd("ini", "")
        Close()
    End Sub
End Class
