Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.lanvidex.dispFrm
        End Sub

        ' Before the main window: the licence, the settings, the script functions and the game host.
        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As ApplicationServices.StartupEventArgs) Handles Me.Startup
            ' rPath is set first because getRegedit below reads the key under this path.
            rPath = "SOFTWARE\" & SOFTNAME
            regInit()
            ' OrElse skips checkReg when no key is stored, so a missing key alone makes TestUser
            ' true.
            TestUser = getRegedit(rPath, "key") = "" OrElse Not checkReg()
            SystemSetupClass.Load_setup()
            ScriptFuncData.Load_func()
            JH_Data.host = ini_r_w("", "sjjh_host", OPT_TYPE_NUM.system, "", 0)
            JH_Data.ip = ini_r_w("", "sjjh_ip", OPT_TYPE_NUM.system, "", 0)
            ' Val turns an empty or non-numeric stored port into 0.
            JH_Data.port = Val(ini_r_w("", "sjjh_port", OPT_TYPE_NUM.system, "", 0))
            JH_Data.ip = GetMyIP(JH_Data.host)
            SockCont.Lock = New Object
            SockCont.SockcontMax = 10
        End Sub
    End Class
End Namespace
