'The chat program's start: "tallenix.exe <account name>".
Module StartModule

    Sub Main(ByVal args() As String)
        Start(If(args.Length > 0, args(0), ""))
        Application.Run(New FormIco)
    End Sub

    ''' <summary>
    ''' Reads the settings and the account's row, and points the requests at the game site the
    ''' settings name.
    ''' </summary>
    Public Sub Start(ByVal name As String)
        SystemSetupClass.Load_setup()
        ScriptFuncData.Load_func()
        userdata.Load_userdata(name)
        OL.name = name
        OL.pass = userdata.ReadData("jh_pass")
        OL.cookies = userdata.ReadData("cookies")
        OL.Say_timeoutLock = New Object
        JH_Data.host = ini_r_w("", "sjjh_host")
        JH_Data.ip = ini_r_w("", "sjjh_ip")
        JH_Data.port = Val(ini_r_w("", "sjjh_port"))
        ' GetMyIP keeps JH_Data.ip when the host name does not resolve.
        JH_Data.ip = GetMyIP(JH_Data.host)
        SockCont.Lock = New Object
        SockCont.SockcontMax = 10
    End Sub
End Module
