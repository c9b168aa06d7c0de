Partial Public Class UserFrm
    Public Sub New()
    End Sub

    Public Sub New(ByVal name As String, ByVal disp As dispFrm)
        OL.name = name
        DispFrmWh = disp
        UserData = New UserClass
        UserData.Load_userdata(name)
        OL.pass = UserData.ReadData("jh_pass")
    End Sub

    Public jhclient As JhClient
    Public CF_Cookie As String = ""

    Public Delegate Sub setListView1Dele(ByVal lis As scheduleEvent.RemainingObj())

    Public Function GetINI(ByVal key As String, ByVal defaul As String) As String
        GetINI = ini_r_w("", key, OPT_TYPE_NUM.system, "", 0)
        If GetINI = "" Then GetINI = defaul
    End Function

    Public Function SockExe2(ByVal Url As String, ByVal method As String, ByVal InputData As String, ByVal ReFerer As String, ByVal keywords As String, ByVal timeout As Short) As String
        Dim sss As New Winsock
        sss.cookies = IIf(CF_Cookie <> "", CF_Cookie, UserData.ReadData("cookies"))
        sss.ReFerer = ReFerer : sss.method = method : sss.InputData = InputData
        sss.Url = Url : sss.KeyWord = keywords : sss.timeout = timeout
        sss.jhip = JH_Data.ip : sss.jhport = JH_Data.port : sss.Host = JH_Data.host : sss.userfrmwh = Me
        sss.SockExe()
        Return sss.strRetPage
    End Function

    Public Sub Get_zt()
        Throw New NotImplementedException("issue 8")
    End Sub

    Public Function GetSUBBstring(ByVal html As String, ByVal sStart As String, ByVal sEnd As String) As String
        Throw New NotImplementedException("issue 8")
    End Function

    Public Sub TTnew_Pro(ByVal html As String)
        Throw New NotImplementedException("issue 8")
    End Sub

    Public Sub addmsg(ByVal level As Integer, ByVal msg As String)
        Throw New NotImplementedException("issue 8")
    End Sub

    Public Sub Says_SHowTOtxt_OK2(ByVal sy As String)
        Throw New NotImplementedException("issue 8")
    End Sub

    Public Function ReplaceHtml(ByVal html As String, ByVal tagStart As String) As String
        Throw New NotImplementedException("issue 8")
    End Function

    Public Function checkToken(ByVal expiry As String, ByVal serverDate As String) As Boolean
        Throw New NotImplementedException("issue 8")
    End Function

    Public Sub Zhongyao()
        Throw New NotImplementedException("issue 8")
    End Sub

    Public Sub _set_Cookies(ByVal text As String)
        Throw New NotImplementedException("issue 8")
    End Sub

    Public Sub seeip()
        Throw New NotImplementedException("issue 8")
    End Sub

    Public Sub ADD_ACT_name(ByVal name As String)
        Throw New NotImplementedException("issue 8")
    End Sub

    Public Sub REMOVE_ACT_name(ByVal name As String)
        Throw New NotImplementedException("issue 8")
    End Sub

    Public Sub Time_Run()
        Throw New NotImplementedException("issue 8")
    End Sub
End Class
